' Fetches member requests for one owner ID through the data proxy and rebuilds this collection
' from the server reply. GetItemsAsync calls the proxy, passing UseMaster, hands the reply to
' LoadListAsync, and then returns that same reply. LoadListAsync changes the list only when the
' reply succeeded. The constructors set the parent links before InitialiseViewModel runs.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.DataEnums

Imports Zendevio.Models
Imports Zendevio.DataProxy


Public Class ZendevioMemberRequest_SelectByOwnerViewModelCollection
    Inherits ListBaseViewModelCollection(Of ZendevioMemberRequest_SelectByOwnerViewModel)
    ''' <summary>
    ''' Sets no parents and does not call InitialiseViewModel.
    ''' </summary>
    Public Sub New()
    End Sub
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        Call Me.InitialiseViewModel()
    End Sub
    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' If no separate ParentViewModel is given, the updateable parent is used for both links.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        Call Me.InitialiseViewModel()
    End Sub

    Public Function Add(ZendevioMemberRequest_SelectByOwnerModel As ZendevioMemberRequest_SelectByOwnerModel) As ZendevioMemberRequest_SelectByOwnerViewModel
        Return New ZendevioMemberRequest_SelectByOwnerViewModel(Me, True) With {.ItemModel = ZendevioMemberRequest_SelectByOwnerModel}
    End Function
#Region "Parent Object Refresh"
    ''' <summary>
    ''' Left empty, so a modified item is not reloaded by its ID here.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
    End Sub
#End Region
#Region "List Loading And Saving"
    Public Async Function GetItemsAsync(ZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioMemberRequest_SelectByOwnerModel))
        Dim retVal = Await (New ZendevioMemberRequestProxy(Me.UseMaster)).SelectByOwnerAsync(ZendevioID)

        Await Me.LoadListAsync(retVal)

        ' The reply is returned even when it failed, so callers can check Success themselves.
        Return retVal

    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ZendevioMemberRequest_SelectByOwnerModel)) As Task
        ' On a failed reply the current items are kept, not cleared.
        If ServerReply.Success Then
            Call Me.VmList.Clear()
            For Each ZendevioMemberRequest_SelectByOwnerModel In ServerReply.ModelList
                Await (New ZendevioMemberRequest_SelectByOwnerViewModel(Me, True) With {.ItemModel = ZendevioMemberRequest_SelectByOwnerModel}).InitialiseDataloadAsync
            Next
            Call Me.RaisePropertyChanged("vmList")
        End If
        ' Runs on success and on failure, and restores the previous current record.
        Call Me.RefreshCollectionList(SetCurrentRecordEnum.LoadPrevious)
    End Function
#End Region
End Class
