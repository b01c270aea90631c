' Wraps bursary lookup models in view models and gives a filtered, size-capped list of them for
' lookup selection. LoadLookupItemsAsync fetches the models through BursaryProxy, rebuilds VMLK,
' may reselect the current item, and then signals VMFilteredLK to refresh. VMFilteredLK is worked
' out again on each read, from VMLK and the settings on XperiosViewModel. Each item view model
' reads its values from the model stored in the inherited LKBaseModel. Its labels and visibility
' flags check user settings first and fall back to language strings.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class LKBursaryViewModelCollection
    Inherits LKBaseViewModelCollection


#Region "Collections"
    Private m_vmLK As ObservableCollection(Of LKBursaryViewModel)

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKBursaryViewModel)
        Get
            ' A filter shaped like a Guid (36 characters, dash at position 8) is matched against
            ' the item ID, but this branch skips the archive rule and the LookupTakeNo
            ' cap.
            If Not VMLK Is Nothing AndAlso LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(x) String.Equals(x.ID.ToString(), LKFilter, StringComparison.OrdinalIgnoreCase))
            End If

            Try
                If VMLK Is Nothing Then Return Nothing

                ' The base filter result is used when it is present; when it is Nothing, the code
                ' falls back to matching on BursaryDsc below.
                Dim Res As IEnumerable(Of LKBursaryViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKBursaryViewModel))

                Dim TakeNo As Integer = XperiosViewModel.LookupTakeNo

                If Not Res Is Nothing Then
                    If XperiosViewModel.IncludeArchive Then
                        ' Take caps the result at TakeNo items, so with TakeNo 50 and 120 matches
                        ' only the first 50 are returned.
                        Return Res.Take(TakeNo)
                    Else
                        Return Res.Where(Function(x) x.Archive = False).Take(TakeNo)
                    End If
                Else
                    If XperiosViewModel.IncludeArchive Then
                        ' This is a case-insensitive prefix match made by lowering both sides, so
                        ' the filter "sch" matches "Scholarship Fund".
                        Return VMLK.Where(Function(x) x.BursaryDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(TakeNo)
                    Else
                        Return VMLK.Where(Function(x) x.BursaryDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(TakeNo)
                    End If
                End If
            Catch ex As Exception
                ' Any exception during filtering gives Nothing, so bound views get no list instead
                ' of an error.
                Return Nothing
            End Try
        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKBursaryViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKBursaryViewModel))
            ' The handler is detached from the old collection before the swap and attached to the
            ' new one, so only the current collection reports to ListChanged.
            If Not m_vmLK Is Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged

            m_vmLK = value

            If Not m_vmLK Is Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged

            RaisePropertyChanged("VMLK")
        End Set
    End Property
#End Region


#Region "Methods"
    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' The null-conditional call makes this a no-op when no item has that ID.
        VMLK.Where(Function(x) x.ID = ID).FirstOrDefault?.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim replyLKItems As ServerLKModelListReplyContext(Of LKBursaryModel) = Await New BursaryProxy().BursaryLookupAsync(Predicate)

        ' A failed reply still leaves VMLK as an empty collection rather than Nothing, so the code
        ' after this can read Count safely.
        If Not replyLKItems.Success Then
            VMLK = New ObservableCollection(Of LKBursaryViewModel)
        Else
            VMLK = New ObservableCollection(Of LKBursaryViewModel)
            For Each itm As LKBursaryModel In replyLKItems.ModelList
                ' Each wrapper gets this collection as ParentCollection, which links the item back
                ' to its owning lookup.
                VMLK.Add(New LKBursaryViewModel() With {.LKBursaryModel = itm, .ParentCollection = Me})
            Next
        End If

        If AutoSelect Then
            ' Index -1 reselects the item matching the current model's ID, and only when the load
            ' produced items.
            If VMLK.Count > 0 Then Await SetSelectedAsync(-1)
        End If

        ' VMFilteredLK is derived from VMLK, so it needs its own notification once the new list is
        ' in place.
        RaisePropertyChanged("VMFilteredLK")

        ' The reply is returned whether or not it succeeded, so callers can inspect Success
        ' themselves.
        Return replyLKItems
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' If CurrentLKModel is Nothing, the ID comparison yields Nothing, which If turns into
            ' False, so nothing matches and Nothing is passed on.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) If(x.ID = CurrentLKModel?.ID, False)).FirstOrDefault)
        Else
            ' A non-negative index picks the item at that position in the filtered sequence, not
            ' in VMLK.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function
#End Region

End Class

Public Partial Class LKBursaryViewModel
    Inherits LKBaseViewModel
    Implements ILKBursaryViewModel


#Region "Business Model"
    Public Property LKBursaryModel As LKBursaryModel Implements ILKBursaryViewModel.LKBursaryModel
        Get
            ' The typed model is kept in the inherited LKBaseModel, so base members and this
            ' property share one object.
            Return LKBaseModel
        End Get
        Set(value As LKBursaryModel)
            LKBaseModel = value
            RaisePropertyChanged("LKBursaryModel")
        End Set
    End Property
#End Region


#Region "ILKBaseModel members"
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' In design mode or before a model is assigned, a fixed placeholder ID is returned
            ' instead of reading the model.
            If Bootstrapper.IsDesignMode OrElse LKBursaryModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKBursaryModel.ID
        End Get
    End Property
#End Region


#Region "Properties"

    Public ReadOnly Property Bursary_Label() As String
        Get
            Dim sDsc As String = ""
            ' A user-defined label wins; when UserGetLabelDsc returns False, the language string
            ' for the key is used, with the given default text.
            If Not UserGetLabelDsc("Bursary", sDsc) Then
                sDsc = XperiosLanguage.GetLanguageString("Bursary", "Bursary")
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property Bursary_Visible() As Boolean
        Get
            ' Hide maps to False, Show and Notspecified map to True, and any other value hides the
            ' field.
            Select Case UserCodeCheckVisibility("Bursary")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property BursaryDsc As String Implements ILKBursaryViewModel.BursaryDsc
        Get
            ' Placeholder text lets designers show a value without a loaded model.
            If Bootstrapper.IsDesignMode OrElse LKBursaryModel Is Nothing Then Return "(BursaryDsc Value)"
            Return LKBursaryModel.BursaryDsc
        End Get
    End Property

    Public ReadOnly Property BursaryDsc_Label() As String
        Get
            Dim sDsc As String = ""
            If Not UserGetLabelDsc("BursaryDsc", sDsc) Then
                sDsc = XperiosLanguage.GetLanguageString("BursaryDsc", "Bursary")
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property BursaryDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("BursaryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no explicit setting, the description field is hidden when it is empty.
                    If Me.BursaryDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' Items with no model count as not archived, so they pass the archive filter in
            ' VMFilteredLK.
            If Bootstrapper.IsDesignMode OrElse LKBursaryModel Is Nothing Then Return False
            Return LKBursaryModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label() As String
        Get
            Dim sDsc As String = ""
            If Not UserGetLabelDsc("Archive", sDsc) Then
                sDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return sDsc
        End Get
    End Property

    Public ReadOnly Property Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
End Class

#Region "Override Members "
Partial Public Class LKBursaryViewModel
    Inherits LKBaseViewModel

#Region "Overriden Properties"
    Public Overrides ReadOnly Property DisplayName As String
        Get

            Dim Res As String = GetDisplayName()

            ' When the base display name is empty, the bursary description is shown instead.
            If Res = "" Then Res = Me.BursaryDsc

            Return Res
        End Get
    End Property
#End Region

#Region "Overridden Methods"

    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        ' When a model is already present, no server call is made and a new reply is returned at
        ' once.
        If Not Me.LKBursaryModel Is Nothing Then Return New ServerReplyContext

        Dim replyLKModel As ServerLKModelReplyContext(Of LKBursaryModel) = Await New BursaryProxy().BursaryLookupItemAsync(ID)

        ' On failure the proxy's reply is passed back and LKBursaryModel stays Nothing.
        If Not replyLKModel.Success Then Return replyLKModel.ToServerReplyContext

        ' Assigning through the property raises PropertyChanged for LKBursaryModel.
        LKBursaryModel = replyLKModel.Model

        Return New ServerReplyContext()
    End Function

#End Region

End Class
#End Region
