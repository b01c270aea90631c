''' <summary>
''' Holds the term start date view models for one diary, built from a server reply. GetItemsAsync
''' fetches the models through DiaryProxy and passes the reply to LoadListAsync. LoadListAsync
''' rebuilds the list only on success, then resets the collection to its initial row. The
''' constructors that take parents set the parent links before calling InitialiseViewModel and
''' DefineMenuToolBar.
''' </summary>
Public Class Diary_SelectTermStartDatesViewModelCollection
  Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of Tortenix.Xperios.ViewModels.Diary_SelectTermStartDatesViewModel)

  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' With only a container parent, both updateable parent links are cleared and the collection is
  ''' marked as not a dependency view model.
  ''' </summary>
  Public Sub New(ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel)
    MyBase.New()

    Me.ParentUpdateableViewModel = Nothing
    Me.ParentViewModel = Nothing

    MyBase.IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel

    InitialiseViewModel()
    DefineMenuToolBar()

  End Sub

  Public Sub New(ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel, ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel, Optional ByVal ParentViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel = Nothing)
    MyBase.New()

    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    ' If no separate ParentViewModel is passed, the updateable parent fills both roles.
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentUpdateableViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.ParentContainerViewModel = ParentContainerViewModel

    InitialiseViewModel()
    DefineMenuToolBar()

  End Sub

  ''' <summary>
  ''' Wraps one model in a new item view model tied to this collection, without running
  ''' InitialiseDataloadAsync.
  ''' </summary>
  Public Function Add(Diary_SelectTermStartDatesModel As Tortenix.Xperios.Models.Diary_SelectTermStartDatesModel) As Tortenix.Xperios.ViewModels.Diary_SelectTermStartDatesViewModel

    Dim NewDiary_SelectTermStartDatesViewModel As New Tortenix.Xperios.ViewModels.Diary_SelectTermStartDatesViewModel(Me, True)

    NewDiary_SelectTermStartDatesViewModel.ItemModel = Diary_SelectTermStartDatesModel

    Return NewDiary_SelectTermStartDatesViewModel
  End Function

  ''' <summary>
  ''' The reply is returned after loading, so callers can check Success themselves.
  ''' </summary>
  Public Async Function GetItemsAsync(DiaryID As Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.Diary_SelectTermStartDatesModel))
    Dim ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.Diary_SelectTermStartDatesModel) = Await New Tortenix.Xperios.DataProxy.DiaryProxy(Me.UseMaster, False).SelectTermStartDatesAsync(DiaryID)
    Await Me.LoadListAsync(ServerReply)
    Return ServerReply
  End Function

  Private Async Function LoadListAsync(ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.Diary_SelectTermStartDatesModel)) As Task
    If ServerReply.Success Then
      ' The list is cleared only after a successful reply, so a failed call keeps the existing
      ' items.
      Me.VmList.Clear()

      For Each mItemModel In ServerReply.ModelList
        Await New Tortenix.Xperios.ViewModels.Diary_SelectTermStartDatesViewModel(Me, True) With {.ItemModel = mItemModel}.InitialiseDataloadAsync

      Next
      Me.RaisePropertyChanged("vmList")
    End If
    ' This also runs when the call fails, so the current record is reset either way.
    Me.RefreshCollectionList(Tortenix.Xperios.Core.DataEnums.SetCurrentRecordEnum.SetInitialRow)

  End Function

End Class
