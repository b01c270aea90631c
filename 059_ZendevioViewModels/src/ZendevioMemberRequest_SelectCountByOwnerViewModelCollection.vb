' Holds the view models for a member-request count query and fills them from a data proxy call
' keyed by an id. GetItemsAsync fetches the reply, LoadListAsync rebuilds VmList from it on
' success, and the reply is returned to the caller. Items join VmList through the item
' constructor, not through an explicit list add.
Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels


Public Class ZendevioMemberRequest_SelectCountByOwnerViewModelCollection
  Inherits ListBaseViewModelCollection(Of ZendevioMemberRequest_SelectCountByOwnerViewModel)

#Region " Constructors "

  ''' <summary>
  ''' Used by the design-mode factory on the item view model.
  ''' </summary>
  Public Sub New()
    MyBase.New
  End Sub

  ''' <summary>
  ''' Creates a top-level collection with no updateable parent, not treated as a dependency.
  ''' </summary>
  Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
    ParentUpdateableViewModel = Nothing
    ParentViewModel = Nothing
    MyBase.IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel
    InitialiseViewModel()
  End Sub

  Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, _
                 ByVal ParentContainerViewModel As IContainerViewModel, _
                 Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    ' ParentViewModel defaults to the updateable parent when none is given.
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentUpdateableViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.ParentContainerViewModel = ParentContainerViewModel
    InitialiseViewModel()
  End Sub

#End Region

  ''' <summary>
  ''' The constructor has already added the item to VmList, so the model is assigned after the item
  ''' is in the list.
  ''' </summary>
  Public Overloads Function Add(ByVal ZendevioMemberRequest_SelectCountByOwnerModel As ZendevioMemberRequest_SelectCountByOwnerModel) As ZendevioMemberRequest_SelectCountByOwnerViewModel
    Dim vm = New ZendevioMemberRequest_SelectCountByOwnerViewModel(Me, True)
    vm.ItemModel = ZendevioMemberRequest_SelectCountByOwnerModel
    Return vm
  End Function

  Public Overrides Sub RefreshModifiedItem(ID as Guid)
  End Sub

  ''' <summary>
  ''' Returns the raw reply so the caller can check Success, because on failure the list is left
  ''' unchanged.
  ''' </summary>
  Public Async Function GetItemsAsync(ZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioMemberRequest_SelectCountByOwnerModel))
    Dim ZendevioMemberRequest_SelectCountByOwner_ServerReply = Await New ZendevioMemberRequestProxy(UseMaster).SelectCountByOwnerAsync(ZendevioID)
    Await LoadListAsync(ZendevioMemberRequest_SelectCountByOwner_ServerReply)
    Return ZendevioMemberRequest_SelectCountByOwner_ServerReply
  End Function

  Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ZendevioMemberRequest_SelectCountByOwnerModel)) As Task
    If ServerReply.Success Then
      ' Clears only on success, so a failed call keeps the previously loaded items.
      VmList.Clear()
      For Each ItemModel In ServerReply.ModelList
        ' The constructor attaches each item; the With block then assigns its model before
        ' data-load initialisation.
        Dim vm = New ZendevioMemberRequest_SelectCountByOwnerViewModel(Me, True) With {.ItemModel = ItemModel}
        Await vm.InitialiseDataloadAsync()
      Next
      RaisePropertyChanged("vmList")
    End If
    ' Runs even when the call failed, moving the current record to the first item of whatever list
    ' remains.
    RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
  End Function

End Class
