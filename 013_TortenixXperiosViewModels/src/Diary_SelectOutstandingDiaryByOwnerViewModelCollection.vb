' Loads the outstanding diary entries for one owner from the server and keeps them as a list of
' item view models. The constructors set the parent links first, then call InitialiseViewModel and
' DefineMenuToolBar. GetItemsAsync fetches the rows through DiaryProxy and hands the reply to
' LoadListAsync, which rebuilds VmList and moves to the first record.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class Diary_SelectOutstandingDiaryByOwnerViewModelCollection
    Inherits ListBaseViewModelCollection(Of Diary_SelectOutstandingDiaryByOwnerViewModel)

#Region "Constructors"

    Public Sub New()
    End Sub

    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        ' With no updateable parent, this collection is not marked as a dependency view model.
        MyBase.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate ParentViewModel is given, the updateable parent fills both roles.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

#End Region

    Public Function Add(Diary_SelectOutstandingDiaryByOwnerModel As Diary_SelectOutstandingDiaryByOwnerModel) As Diary_SelectOutstandingDiaryByOwnerViewModel
        ' Unlike LoadListAsync, this awaits no InitialiseDataloadAsync on the new item.
        Return New Diary_SelectOutstandingDiaryByOwnerViewModel(Me, True) With {.ItemModel = Diary_SelectOutstandingDiaryByOwnerModel}
    End Function

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
    End Sub

#Region "Proxy Methods"

    Public Async Function GetItemsAsync(Owner As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectOutstandingDiaryByOwnerModel))
        ' The reply is returned even when it failed, so the caller can inspect Success.
        Dim ServerReply As ServerModelListReplyContext(Of Diary_SelectOutstandingDiaryByOwnerModel) = Await New DiaryProxy(UseMaster, False).SelectOutstandingDiaryByOwnerAsync(Owner)
        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Diary_SelectOutstandingDiaryByOwnerModel)) As Task
        ' On a failed reply VmList is left untouched rather than cleared.
        If ServerReply.Success Then
            VmList.Clear()
            For Each Item As Diary_SelectOutstandingDiaryByOwnerModel In ServerReply.ModelList
                Await (New Diary_SelectOutstandingDiaryByOwnerViewModel(Me, True) With {.ItemModel = Item}).InitialiseDataloadAsync()
            Next
            RaisePropertyChanged("vmList")
        End If
        ' This runs on failure too, so the current record still resets to the first item of the
        ' old list.
        RefreshCollectionList(SetCurrentRecordEnum.First)
    End Function

#End Region

End Class
