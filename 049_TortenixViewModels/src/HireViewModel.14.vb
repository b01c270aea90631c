' Loads a hire row's data only when it is needed: the hirer and pupil lookups are fetched when
' missing or stale, and switching tabs loads the full record or its billing rows. Each load goes
' through a proxy. A failed reply shows an error and stops. Otherwise the result is stored and
' property-changed notifications are raised so bound views refresh. After every tab change the
' parent record card's toolbar is refreshed.
Imports Tortenix


Imports Zendevio.ViewModels
Imports Zendevio.Models.Public
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.DataProxy




Partial Public Class HireViewModel
    Inherits PupilActivityViewModel


#Region " HirerID_ContactLK & helper methods "

    Public Async Function EnsureHirerID_ContactLKLoaded() As Task
        ' The lookup is reloaded when nothing is cached or when the cached contact's ID differs
        ' from the current HirerID, so changing HirerID makes the cached lookup stale.
        If m_HirerID_ContactLK Is Nothing OrElse m_HirerID_ContactLK.ID <> HirerID Then
            Dim oContactProxy = New ContactProxy
            Dim oServerReply = Await oContactProxy.ContactLookupItemAsync(HirerID, False)
            If Not oServerReply.Success Then
                ' On failure the previous cached value is kept, so a later call will try the
                ' lookup again.
                BaseViewModel.DisplayErrorMessage("Lookup Contact", oServerReply.ErrorContext, Nothing) : Exit Function
            End If
            m_HirerID_ContactLK = New LKContactViewModel With {.LKContactModel = oServerReply.Model}
            RaisePropertyChanged("HirerID_ContactLK")
            RaisePropertyChanged("HirerID_DisplayName")
            LookupPopulated("HirerID_ContactLK")
        End If
    End Function
#End Region

#Region " PupilID_PupilLK & helper methods "

    Public Async Function EnsurePupilID_PupilLKLoaded() As Task
        ' Uses the same staleness test as the hirer lookup, keyed on PupilID, whose value is
        ' passed to the proxy.
        If m_PupilID_PupilLK Is Nothing OrElse (m_PupilID_PupilLK.ID <> PupilID) Then
            Dim oUserProxy = New PupilProxy
            Dim oServerReply = Await oUserProxy.PupilLookupItemAsync(PupilID.Value, False)
            If Not oServerReply.Success Then
                BaseViewModel.DisplayErrorMessage("Lookup Pupil", oServerReply.ErrorContext, Nothing) : Exit Function
            End If
            m_PupilID_PupilLK = New LKPupilViewModel With {.LKPupilModel = oServerReply.Model}
            RaisePropertyChanged("PupilID_PupilLK")
            RaisePropertyChanged("PupilID_DisplayName")
            LookupPopulated("PupilID_PupilLK")
        End If
    End Function
#End Region

    Public Enum vmHireListLookupEnum
        ContactTag
        Teacher
        Pupil
        School
        Group
        Centre
    End Enum


    ''' <summary>
    ''' The hire's detail tabs: the summary, the full hire record and its billing (the order the
    ''' other activity rows' detail tabs take).
    ''' </summary>
    Private Enum vmDetailTabs
        Summary = 0
        Information = 1
        Billing = 2
    End Enum

    ''' <summary>
    ''' The Summary tab loads nothing but still refreshes the toolbar, which happens only after any
    ''' awaited load has finished.
    ''' </summary>
    Public Overrides Async Sub TabIndexChanged(NewTabIndex As Integer)
        Select Case NewTabIndex
            Case vmDetailTabs.Information
                Await LoadHireAsync()
            Case vmDetailTabs.Billing
                Await LoadLookupHireBillingAsync()
        End Select
        DirectCast(ParentCollection.ParentRecordCardViewModel, Tortenix.Core.ViewModels.ICommonViewModel).RefreshToolBar()
    End Sub
    ' Returns server reply context

    Public Async Function LoadHireAsync() As Task(Of ServerReplyContext)
        Dim oServerReply As ServerReplyContext
        ' The full record is fetched at most once; when ItemModel already exists, a new empty
        ' reply is returned and the server is not called.
        If ItemModel Is Nothing Then
            oServerReply = Await GetItem(0)
            If Not oServerReply.Success Then
                BaseViewModel.DisplayErrorMessage("Load Group Member", oServerReply.ErrorContext, Nothing) : Return oServerReply
            End If
            ' The parent collection's lookups are loaded only after the item arrives successfully.
            Await ParentCollection.LoadLookups()

            RaisePropertyChanged("AdditionalInformationXML_Formatted")
            Return oServerReply
        Else
            Return New ServerReplyContext
        End If
    End Function

    ' Returns server reply context

    Public Async Function LoadLookupHireBillingAsync() As Task(Of ServerReplyContext)
        Dim oHireBillingProxy = New HireBillingProxy
        Dim oServerReply As ServerReplyContext

        ' The collection is assigned before its rows are fetched, so after a failed fetch it stays
        ' non-Nothing and later calls return an empty reply instead of retrying.
        If HireBillingViewModelCollection Is Nothing Then

            HireBillingViewModelCollection = New HireBillingViewModelCollection(ParentCollection.ParentRecordCardViewModel, ParentCollection.ParentContainerViewModel, Me, True)

            oServerReply = Await HireBillingViewModelCollection.GetHireBillingLookupItems(HireID)
            If Not oServerReply.Success Then
                BaseViewModel.DisplayErrorMessage("Load Group Member Billing", oServerReply.ErrorContext, Nothing)
            Else
                RaisePropertyChanged("HireBillingViewModelCollection")
            End If
            Return oServerReply
        Else
            Return New ServerReplyContext
        End If
    End Function

End Class
