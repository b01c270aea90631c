' Loads a server-supplied list of schedule notification models and presents each one as an item
' view model for list binding. GetItems fetches the reply through the schedule proxy and passes it
' to LoadList, which rebuilds the items only when the reply succeeded and then raises change
' notices for vmList and vmFilteredList. The constructors set the parent links, and a shared
' property builds a design-time instance.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports System.Threading.Tasks
Imports Tortenix.Models
Imports Tortenix.DataProxy
Public Class CardSchedule_SelectNotificationsViewModelCollection
    Inherits ListBaseViewModelCollection(Of CardSchedule_SelectNotificationsViewModel)

    '********************************************************************************
    Public Sub New()
        ' No parent viewmodel 
    End Sub

    '********************************************************************************
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        ' Container-only construction leaves both parent references empty and marks the collection
        ' as not a dependency.
        Me.ParentRecordCardViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

    '********************************************************************************
    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As ICommonViewModel = Nothing)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        ' Falls back to the record card as the parent view model when no separate parent is given.
        If ParentViewModel Is Nothing Then Me.ParentViewModel = ParentRecordCardViewModel Else Me.ParentViewModel = ParentViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

    '********************************************************************************
    Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of CardSchedule_SelectNotificationsModel))
        ' On a failed reply the existing items are left untouched.
        If ServerReply.Success = True Then
            'Fill List
            Me.vmList.Clear()
            For Each Model In ServerReply.ModelList
                ' Each item is built with this collection as its owner and the server model
                ' attached.
                Dim itm = New CardSchedule_SelectNotificationsViewModel(Me, True) With {.ItemModel = Model}
            Next
            Me.RaisePropertyChanged("vmList")
            Me.RaisePropertyChanged("vmFilteredList")
        End If
        ' This runs whether or not the reply succeeded, so a failed reload still reselects among
        ' the items already held.
        If vmList.Count > 0 Then SetSelected(-1, True)
    End Sub

    '********************************************************************************
    Public Function Add(ByVal CardSchedule_SelectNotificationsModel As CardSchedule_SelectNotificationsModel) As CardSchedule_SelectNotificationsViewModel
        ' Builds the item the same way LoadList does, then returns it to the caller.
        Dim itm = New CardSchedule_SelectNotificationsViewModel(Me, True) With {.ItemModel = CardSchedule_SelectNotificationsModel}
        Return itm
    End Function

    '********************************************************************************
    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
    End Sub

    '****************************************************************
    'Return a DesignMode added CardSchedule_SelectNotificationsViewModelCollection
    Public Shared ReadOnly Property CardSchedule_SelectNotificationsViewModelCollection_DesignMode As CardSchedule_SelectNotificationsViewModelCollection
        Get
            ' A single Nothing argument resolves to the container-only constructor, so every
            ' parent link stays Nothing.
            Dim Collection As New CardSchedule_SelectNotificationsViewModelCollection(Nothing)   'Set Parents to Nothing
            Collection.vmList.Add(CardSchedule_SelectNotificationsViewModel.CardSchedule_SelectNotificationsViewModel_DesignMode)
            Return Collection
        End Get
    End Property

    '****************************************************************
    Public Async Function GetItems() As Task(Of ServerModelListReplyContext(Of CardSchedule_SelectNotificationsModel))
        Dim ServerReply As ServerModelListReplyContext(Of CardSchedule_SelectNotificationsModel)
        Dim dp As New CardScheduleProxy()
        ServerReply = Await dp.SelectNotificationsAsync(False)
        ' The reply is returned even after a failure, so callers can check Success themselves.
        LoadList(ServerReply)
        Return ServerReply
    End Function

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' Nothing needs loading, so an already completed task reports True.
        Return Await Task.FromResult(True)
    End Function

End Class
