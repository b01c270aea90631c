' Builds a list of view models for the member requests of one group, loaded from a server reply.
' Each constructor sets the parent links before calling InitialiseViewModel. GetItemsAsync asks
' the proxy for the group's requests, hands the reply to LoadListAsync to rebuild the list, and
' returns the reply so the caller can check Success.
Imports System.Threading.Tasks

Imports Tortenix.Core.ViewModels
Imports Tortenix.Core

Imports Zendevio.DataProxy


Public Class ZendevioMemberRequest_SelectByGroupViewModelCollection
  Inherits ListBaseViewModelCollection(Of ZendevioMemberRequest_SelectByGroupViewModel)


#Region " Constructors "

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ParentContainerViewModel As IContainerViewModel)
    MyClass.New()
    ' Parent links are cleared and the dependency flag is turned off, so this collection has no
    ' parent view model.
    MyBase.ParentUpdateableViewModel = Nothing
    MyBase.ParentViewModel = Nothing
    MyBase.IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel
    Call InitialiseViewModel()
  End Sub

  Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel,
                 ParentContainerViewModel As IContainerViewModel,
                 Optional ParentViewModel As IUpdateableViewModel = Nothing)
    MyClass.New()
    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    ' When no separate ParentViewModel is passed, the updateable parent also serves as the
    ' ParentViewModel.
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentUpdateableViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.ParentContainerViewModel = ParentContainerViewModel
    Call InitialiseViewModel()
  End Sub

#End Region

#Region " Add Function "

  Public Function Add(ZendevioMemberRequest_SelectByGroupModel As Models.ZendevioMemberRequest_SelectByGroupModel) As ZendevioMemberRequest_SelectByGroupViewModel
    Return New ZendevioMemberRequest_SelectByGroupViewModel(Me, True) With {.ItemModel = ZendevioMemberRequest_SelectByGroupModel}
  End Function

#End Region

#Region " Overrides May not be needed "

  ''' <summary>
  ''' The body is empty, so refreshing one item by ID does nothing in this collection.
  ''' </summary>
  Public Overrides Sub RefreshModifiedItem(ID As Guid)
  End Sub

#End Region

#Region " Custom methods "

  Public Async Function GetItemsAsync(ZendevioGroupID As System.Guid) As Task(Of ServerModelListReplyContext(Of Models.ZendevioMemberRequest_SelectByGroupModel))

    Dim ServerReply = Await New ZendevioMemberRequestProxy(UseMaster).SelectByGroupAsync(ZendevioGroupID)
    Await LoadListAsync(ServerReply)
    Return ServerReply

  End Function

  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Models.ZendevioMemberRequest_SelectByGroupModel)) As Task
    ' On a failed reply, the current list is kept and no change notification is raised.
    If Not ServerReply.Success Then Return
    VmList.Clear()
    For Each LoopModel In ServerReply.ModelList
      ' Each item's data load is awaited before the next item is created, so items load one at a
      ' time.
      Await New ZendevioMemberRequest_SelectByGroupViewModel(Me, True) With {.ItemModel = LoopModel}.InitialiseDataloadAsync
    Next
    RaisePropertyChanged("vmList")
    RefreshCollectionList()
  End Function

#End Region


End Class
