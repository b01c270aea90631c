' Builds and refreshes a list of progress-group-member view models under a parent container. Each
' constructor sets up the parent references, then initialises the view model and defines the
' toolbar. GetItemsAsync fetches the models through the group proxy, and LoadListAsync rebuilds
' the list from a successful reply before selecting the first record.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class Group_ProgressGroupMembersViewModelCollection
    Inherits ListBaseViewModelCollection(Of Group_ProgressGroupMembersViewModel)
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Used when there is no updateable parent: both parent references are cleared and the
    ''' collection is marked as not a dependency.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        ParentUpdateableViewModel = Nothing
        ParentViewModel = Nothing
        IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()

        DefineMenuToolBar()
    End Sub

    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate ParentViewModel is passed, the updateable parent is used for both.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()

        DefineMenuToolBar()
    End Sub

    Public Function Add(Group_ProgressGroupMembersModel As Group_ProgressGroupMembersModel) As Group_ProgressGroupMembersViewModel
        ' Returns the new item without loading its data, unlike LoadListAsync, which awaits
        ' InitialiseDataloadAsync for each item.
        Return New Group_ProgressGroupMembersViewModel(Me, True) With {.ItemModel = Group_ProgressGroupMembersModel}
    End Function

    Public Async Function GetItemsAsync() As Task(Of ServerModelListReplyContext(Of Group_ProgressGroupMembersModel))
        Dim ServerReply = Await New DataProxy.GroupProxy(UseMaster, False).ProgressGroupMembersAsync
        ' The reply is returned even when it failed, so the caller can check Success.
        Await LoadListAsync(ServerReply)

        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Group_ProgressGroupMembersModel)) As Task
        If ServerReply.Success Then
            ' The list is cleared only on success, so a failed fetch keeps the existing items.
            VmList.Clear()

            For Each ItemModel In ServerReply.ModelList
                ' Items are initialised one at a time, each awaited before the next starts.
                Await New Group_ProgressGroupMembersViewModel(Me, True) With {.ItemModel = ItemModel}.InitialiseDataloadAsync
            Next

            RaisePropertyChanged("vmList")
        End If

        ' Runs whether or not the fetch succeeded.
        RefreshCollectionList(SetCurrentRecordEnum.First)
    End Function
End Class
