''' <summary>
''' Holds the list of availability item view models for one event extra and fills it from the
''' server. GetItems calls the EventExtra proxy, then LoadList rebuilds vmList from a successful
''' reply. Each item joins the list on its own because it is built with Attach set, and Add relies
''' on the same rule. The constructors only record parent links, which items read back through
''' ParentCollection.
''' </summary>
Public Class EventExtra_SelectAvailabilityViewModelCollection : Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of EventExtra_SelectAvailabilityViewModel)

    Public Sub New()
    End Sub
    Public Sub New(ParentContainerViewModel As Core.ViewModels.IContainerViewModel)
        Me.ParentRecordCardViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub
    Public Sub New(ParentRecordCardViewModel As Core.ViewModels.IRecordCardBaseViewModel, ParentContainerViewModel As Core.ViewModels.IContainerViewModel, Optional ParentViewModel As Core.ViewModels.ICommonViewModel = Nothing)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        ' When no separate parent view model is given, the record card doubles as the parent.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

#Region "Load List"

    Private Sub LoadList(ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Models.EventExtra_SelectAvailabilityModel))
        If ServerReply.Success Then
            ' A failed reply leaves the previous list untouched; only a successful one replaces
            ' it.
            vmList.Clear()
            For Each ItemModel In ServerReply.ModelList
                ' The constructor with Attach True appends vm to vmList, so no explicit add is
                ' needed.
                Dim vm = New EventExtra_SelectAvailabilityViewModel(Me, True) With {.ItemModel = ItemModel}
            Next
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If
        ' Checked after either outcome, so a failed reply still calls SetSelected when the old
        ' list holds items.
        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If
    End Sub

    Public Function Add(EventExtra_SelectAvailabilityModel As Models.EventExtra_SelectAvailabilityModel) _
                                                                As EventExtra_SelectAvailabilityViewModel
        ' Attached on construction, so the returned item is already in vmList.
        Dim vm = New EventExtra_SelectAvailabilityViewModel(Me, True) With {.ItemModel = EventExtra_SelectAvailabilityModel}
        Return vm
    End Function

    Public Overrides Sub RefreshModifiedItem(ID As System.Guid)

    End Sub

    Public Shared ReadOnly Property EventExtra_SelectAvailabilityViewModelCollection_DesignMode As EventExtra_SelectAvailabilityViewModelCollection
        Get
            Dim vmList As New EventExtra_SelectAvailabilityViewModelCollection(Nothing)
            ' Design data holds one sample item, and the collection is given no parent container.
            vmList.vmList.Add(EventExtra_SelectAvailabilityViewModel.EventExtra_SelectAvailabilityViewModel_DesignMode)
            Return vmList
        End Get
    End Property

#End Region

#Region "GetItems"
    'Calls the Web API to return a list of EventExtra_SelectAvailabilityModel
    Public Async Function GetItems(EventExtra As Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Models.EventExtra_SelectAvailabilityModel))
        Dim EventExtraProxy As New DataProxy.EventExtraProxy()
        Dim ServerReply = Await EventExtraProxy.SelectAvailabilityAsync(EventExtra, False)
        ' The list is loaded before the reply is returned, so callers see the updated vmList and
        ' can still check Success themselves.
        LoadList(ServerReply)
        Return ServerReply
    End Function

#End Region

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' There are no lookups to load, so this completes at once with True.
        Return Await Task.FromResult(True)
    End Function
End Class
