Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

Public Class ZendevioMemberInvite_SelectByOwnerViewModelCollection
  Inherits ListBaseViewModelCollection(Of ZendevioMemberInvite_SelectByOwnerViewModel)

#Region "Constructors"

  Public Sub New()
    'Parameterless NEW can be publicly accessible for x:Static Resources to be useful in markup

  End Sub

  Public Sub New(ParentContainerViewModel As IContainerViewModel)
    'IList Children
    'Parent is a Container
    'Sibblings will be notified via Container AfterRefresh event.
    Me.ParentUpdateableViewModel = Nothing
    Me.ParentViewModel = Nothing
    Me.IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel
    InitialiseViewModel()
  End Sub

  Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
    'IList Children when importing the model
    'Peers may add other childen on the parent model
    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    ' When omitted, ParentViewModel falls back to ParentUpdateableViewModel.
    If ParentViewModel Is Nothing Then Me.ParentViewModel = ParentUpdateableViewModel Else Me.ParentViewModel = ParentViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel
    InitialiseViewModel()
  End Sub

#End Region

#Region "Add & Remove from Model & ViewModel"

  Public Function Add(ZendevioMemberInvite_SelectByOwnerModel As ZendevioMemberInvite_SelectByOwnerModel) As ZendevioMemberInvite_SelectByOwnerViewModel
    ' Unlike LoadListAsync, this does not await InitialiseDataloadAsync.
    Return New ZendevioMemberInvite_SelectByOwnerViewModel(Me, True) With {.ItemModel = ZendevioMemberInvite_SelectByOwnerModel}
  End Function

#End Region

#Region "Model and Data transfer"

  Public Overrides Sub RefreshModifiedItem(ID As Guid)

  End Sub

  Async Function GetItemsAsync(ZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioMemberInvite_SelectByOwnerModel))
    Dim serverReply = Await New DataProxy.ZendevioMemberInviteProxy(UseMaster).SelectByOwnerAsync(ZendevioID)
    Await LoadListAsync(serverReply)
    Return serverReply
  End Function

  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ZendevioMemberInvite_SelectByOwnerModel)) As Task
    ' On a failed reply the current list is kept as it is; the reply still goes back to the
    ' caller, who must check Success.
    If Not ServerReply.Success Then Exit Function
    ' The list is cleared only after a successful reply, so a reload replaces entries instead of
    ' adding duplicates.
    VmList.Clear()

    For Each vModel In ServerReply.ModelList
      ' Each invitation's data load is awaited before the next one starts, so they load one at a
      ' time.
      Dim viewModel = Await New ZendevioMemberInvite_SelectByOwnerViewModel(Me, True) _
                         With {.ItemModel = vModel}.InitialiseDataloadAsync
    Next

    ' Change is raised once, after every item is loaded.
    MyBase.RaisePropertyChanged("vmList")

    'Adder is the currentItem in the UI
    RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Adder)
  End Function
#End Region


End Class
