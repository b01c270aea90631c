' Holds the item view models for a per-group post summary list. GetItemsAsync fetches rows through
' the post proxy and hands the reply to LoadListAsync. On a successful reply, LoadListAsync
' rebuilds VmList: each item attaches itself through its constructor and then awaits its data-load
' initialisation. The current record is reset to the first one after every load attempt.
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Public Class ZendevioPost_SelectSummaryByGroupViewModelCollection
    Inherits ListBaseViewModelCollection(Of ZendevioPost_SelectSummaryByGroupViewModel)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Standalone list with no updateable parent, marked as not being a dependency view model.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)

        ParentUpdateableViewModel = Nothing
        ParentViewModel = Nothing
        MyBase.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        Call InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' When no separate ParentViewModel is given, ParentUpdateableViewModel is used for both roles.
    ''' </summary>
    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        MyBase.New()
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        Call InitialiseViewModel()
    End Sub

    Public Function Add(ZendevioPost_SelectSummaryByGroupModel As Zendevio.Models.ZendevioPost_SelectSummaryByGroupModel) As ZendevioPost_SelectSummaryByGroupViewModel
        ' The item constructor with Attach True already appends the item to VmList, so this only
        ' wraps the model and returns the new item.
        Return New ZendevioPost_SelectSummaryByGroupViewModel(Me, True) With {.ItemModel = ZendevioPost_SelectSummaryByGroupModel}
    End Function

    Public Overrides Sub RefreshModifiedItem(ID As Guid)

    End Sub

    Public Overloads Async Function GetItemsAsync(ZendevioGroup As Guid) As Task(Of ServerModelListReplyContext(Of Zendevio.Models.ZendevioPost_SelectSummaryByGroupModel))
        ' UseMaster is passed through to the proxy for the selection.
        Dim ServerReply = Await (New DataProxy.ZendevioPostProxy(UseMaster)).SelectSummaryByGroupAsync(ZendevioGroup)
        Await Me.LoadListAsync(ServerReply)
        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Zendevio.Models.ZendevioPost_SelectSummaryByGroupModel)) As Task
        ' On a failed reply the existing items are kept, but the list is still refreshed below.
        If ServerReply.Success Then
            VmList.Clear()
            For Each ZendevioPost_SelectSummaryByGroupModel As Zendevio.Models.ZendevioPost_SelectSummaryByGroupModel In ServerReply.ModelList
                ' Items are created and initialised one at a time, in the order the server
                ' returned them.
                Await (New ZendevioPost_SelectSummaryByGroupViewModel(Me, True) With {.ItemModel = ZendevioPost_SelectSummaryByGroupModel}).InitialiseDataloadAsync()
            Next
            Call RaisePropertyChanged("vmList")
        End If
        ' Runs whether or not the reply succeeded, and moves the current record to the first item.
        Call RefreshCollectionList(SetCurrentRecordEnum.First)
    End Function

End Class
