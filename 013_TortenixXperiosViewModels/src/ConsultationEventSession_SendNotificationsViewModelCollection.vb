' Loads notification-sending items from the server and wraps each returned model in a view model
' for list display. Either constructor that takes parents records its parent links first and then
' calls InitialiseViewModel and DefineMenuToolBar, so those steps can see the parents.
' GetItemsAsync fetches through ConsultationEventSessionProxy, passes the reply to LoadListAsync,
' and returns that same reply so callers can check whether it succeeded.
Imports Microsoft.VisualStudio.Threading
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy

Public Class ConsultationEventSession_SendNotificationsViewModelCollection
    Inherits ListBaseViewModelCollection(Of ConsultationEventSession_SendNotificationsViewModel)

    Public Sub New()
    End Sub

    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        ' This constructor sets no parent view models and no dependency flag, only the container.
        MyBase.ParentUpdateableViewModel = Nothing
        MyBase.ParentViewModel = Nothing
        MyBase.IsDependancyViewModel = False
        MyBase.ParentContainerViewModel = ParentContainerViewModel
        Call Me.InitialiseViewModel()
        Call Me.DefineMenuToolBar()
    End Sub

    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        MyBase.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate parent is given, the updateable parent also serves as the parent view
        ' model.
        MyBase.ParentViewModel = If(ParentViewModel Is Nothing, ParentUpdateableViewModel, ParentViewModel)
        MyBase.ParentContainerViewModel = ParentContainerViewModel
        Call Me.InitialiseViewModel()
        Call Me.DefineMenuToolBar()
    End Sub

#Region "Public implementations of hidden methods in base class"

    Public Shadows Function Add(ConsultationEventSession_SendNotificationsModel As Models.ConsultationEventSession_SendNotificationsModel) As ConsultationEventSession_SendNotificationsViewModel
        Add = New ConsultationEventSession_SendNotificationsViewModel(Me, True) With {.ItemModel = ConsultationEventSession_SendNotificationsModel}
    End Function

    Public Shadows Async Function GetItemsAsync() As Task(Of ServerModelListReplyContext(Of Models.ConsultationEventSession_SendNotificationsModel))
        ' UseMaster is passed on to the proxy, while the second argument is always False.
        Dim ServerReply = Await (New ConsultationEventSessionProxy(Me.UseMaster, False)).SendNotificationsAsync()
        Await Me.LoadListAsync(ServerReply)
        Return ServerReply
    End Function

#End Region

    Private Shadows Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Models.ConsultationEventSession_SendNotificationsModel)) As Task
        If ServerReply.Success Then
            ' The list is cleared only on success, so a failed reply leaves the previous items in
            ' place.
            Me.VmList.Clear()
            For Each ConsultationEventSession_SendNotificationsModel In ServerReply.ModelList
                ' Items are initialised one at a time in reply order, each awaited before the next
                ' starts.
                Await (New ConsultationEventSession_SendNotificationsViewModel(Me, True) With {.ItemModel = ConsultationEventSession_SendNotificationsModel}).InitialiseDataloadAsync()
            Next
            MyBase.RaisePropertyChanged("vmList")
        End If
        ' This refresh runs whether or not the reply succeeded, and makes the first item current.
        Call MyBase.RefreshCollectionList(SetCurrentRecordEnum.SetCurrentToFirstItem)
    End Function


End Class
