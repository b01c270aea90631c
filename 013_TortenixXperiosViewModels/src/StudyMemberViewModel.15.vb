' Loads the Pupil lookup for this study member on demand, caching it until PupilID changes, and
' marks lookups loaded once the bulk lookup load completes. The selector loaders just start the
' matching ensure-loaded calls.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports VelneNor.SDK

Partial Public Class StudyMemberViewModel
    Implements ITaskPanelViewModel


#Region "Methods"

    Private Async Function BeforeUpdateUserCodeAsync() As Task(Of ServerReplyContext)

        ' Completes synchronously with a fresh, default reply, so the update hook adds no server
        ' round trip.
        Return Await Task.FromResult(New ServerReplyContext())

    End Function

#End Region

#Region "Create,Update,Delete"


#End Region

#Region "Load master data code"
    Public Async Function EnsurePupilID_PupilLKLoadedAsync() As Task
        ' PupilID_PupilLK
        If Not Me.m_PupilID_PupilLK Is Nothing Then
            ' The nullable comparison yields Nothing if either ID is Nothing, which defaults to
            ' False, so the cache is kept when the IDs match or either is null.
            If Not (Me.m_PupilID_PupilLK.ID <> Me.PupilID).GetValueOrDefault() Then Exit Function
        End If
        Dim oResponse As ServerLKModelReplyContext(Of LKPupilModel) = Await New DataProxy.PupilProxy(Me.UseMaster, False).PupilLookupItemAsync(CType(Me.PupilID, Guid))
        If Not oResponse.Success Then
            ' On failure the previously cached lookup and its bindings stay unchanged.
            Call BaseViewModel.DisplayErrorMessage("Lookup Pupil", oResponse.ErrorContext, Nothing)
        Else
            Me.m_PupilID_PupilLK = New LKPupilViewModel With {.LKPupilModel = oResponse.Model}
            ' Both properties are raised because the display name is read from the replaced
            ' lookup.
            MyBase.RaisePropertyChanged("PupilID_PupilLK")
            MyBase.RaisePropertyChanged("PupilID_DisplayName")
            Me.LookupPopulated("PupilID_PupilLK")
        End If
    End Function

    Protected Async Function LoadLookupDataBoundAsync() As Task(Of Boolean)

        Await LoadLookupsAsync()

        ' Set only once LoadLookupsAsync has finished, so it never marks lookups loaded part-way.
        LookupsLoaded = True

        Return True

    End Function

#End Region

#Region "Load selector data"

    ''' <summary>
    ''' As Async Sub, callers cannot await completion or catch its exceptions.
    ''' </summary>
    Private Async Sub LoadAuditionApplicantLKAsync()

        Await EnsureAuditionApplicant_AuditionApplicantLKLoadedAsync()

    End Sub

    Private Async Sub LoadDebtorLKAsync()

        Await EnsureDebtor_DebtorLKLoadedAsync()

    End Sub

    Private Async Sub LoadInvoiceTransLKAsync()

        Await EnsureInvoiceTransID_DLInvoiceLKLoadedAsync()

    End Sub

#End Region        

End Class
