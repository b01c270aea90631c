' Holds the item view models for one pupil's debtor records and loads them from the server.
' GetItemsAsync calls the pupil proxy; LoadListAsync then replaces VmList with attached items
' built from the reply and refreshes the current record. The non-design constructors link parent
' view models before calling InitialiseViewModel and DefineMenuToolBar.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Public Class Pupil_SplitIntoDebtorViewModelCollection
  Inherits ListBaseViewModelCollection(Of Pupil_SplitIntoDebtorViewModel)

  Public Sub New()
    'Design time.
  End Sub

  Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
    ' Container-only parent: there is no updateable or parent view model, and the collection is
    ' not marked as a dependency.
    ParentUpdateableViewModel = Nothing
    ParentViewModel = Nothing
    IsDependancyViewModel = False

    Me.ParentContainerViewModel = ParentContainerViewModel
    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub

  Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    ' ParentViewModel defaults to the updateable parent when none is given.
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
  ''' Add an already existing Pupil_SplitIntoDebtor to this PupilContainer ViewModel
  ''' </summary>
  Public Function Add(ByVal Pupil_SplitIntoDebtorModel As Xperios.Models.Pupil_SplitIntoDebtorModel) As Pupil_SplitIntoDebtorViewModel
    ' The item constructor, with Attach True, adds the item to VmList. Unlike LoadListAsync, this
    ' does not await InitialiseDataloadAsync.
    Return New Pupil_SplitIntoDebtorViewModel(Me, True) With {.ItemModel = Pupil_SplitIntoDebtorModel}
  End Function

  Public Overloads Async Function GetItemsAsync(ByVal PupilID As Guid) As Task(Of ServerModelListReplyContext(Of Models.Pupil_SplitIntoDebtorModel))
    Dim ServerReply As ServerModelListReplyContext(Of Models.Pupil_SplitIntoDebtorModel)

    'Call Server to get List of Recods
    ServerReply = Await New DataProxy.PupilProxy(UseMaster, False).SplitIntoDebtorAsync(PupilID)

    'Load records into the collection
    Await LoadListAsync(ServerReply)

    ' Returned so the caller can check Success.
    Return ServerReply

  End Function

  Private Overloads Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Models.Pupil_SplitIntoDebtorModel)) As Task 'Loads the list of records into this Collection ViewModel
    'Make sure received OK
    If ServerReply.Success = True Then
      ' Cleared only on a successful reply, so a failed call keeps the previous items.
      VmList.Clear()
      For Each item As Models.Pupil_SplitIntoDebtorModel In ServerReply.ModelList
        ' Each item attaches itself in its constructor, and items are loaded one after another,
        ' one await at a time.
        Await (New Pupil_SplitIntoDebtorViewModel(Me, True) With {.ItemModel = item}).InitialiseDataloadAsync()
      Next
      RaisePropertyChanged("vmList")
    End If

    ' Runs whether or not the reply succeeded, and selects the first record.
    RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
  End Function


End Class
