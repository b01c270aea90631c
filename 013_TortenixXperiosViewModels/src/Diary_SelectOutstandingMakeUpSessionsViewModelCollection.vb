''' <summary>
''' Loads the outstanding make-up sessions for one contact from the diary data proxy and wraps each
''' returned model in an item view model created with this collection as its owner. GetItemsAsync
''' fetches the server reply, passes it to LoadListAsync, and returns the same reply so callers can
''' check whether it succeeded. The view-model constructors record the parent view models, then run
''' InitialiseViewModel followed by DefineMenuToolBar.
''' </summary>
Public Class Diary_SelectOutstandingMakeUpSessionsViewModelCollection
  Inherits ListBaseViewModelCollection(Of Diary_SelectOutstandingMakeUpSessionsViewModel)

#Region " New () "

  ''' <summary>
  ''' New () - Top level dataContext form
  ''' </summary>
  Public Sub New()

    MyBase.New()

  End Sub ' New

  ''' <summary>
  ''' New () - Top level dataContext viewmodel
  ''' </summary>
  Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)

    MyBase.New()

    ' As a top-level view model it has no updateable parent and is not a dependency, so both
    ' parent links are cleared.
    Me.ParentUpdateableViewModel = Nothing
    Me.ParentViewModel = Nothing
    Me.IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel

    InitialiseViewModel()

    DefineMenuToolBar()

  End Sub ' New

  ''' <summary>
  ''' New () - Dependancy ViewModel
  ''' </summary>
  Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)

    MyBase.New()

    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    ' When no separate parent is given, the updateable parent also serves as ParentViewModel.
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentUpdateableViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.ParentContainerViewModel = ParentContainerViewModel

    InitialiseViewModel()

    DefineMenuToolBar()

  End Sub ' New 


#End Region ' "New ()"

#Region " Collection Methods "

  Public Overloads Function Add(ByVal Diary_SelectOutstandingMakeUpSessionsModel As Models.Diary_SelectOutstandingMakeUpSessionsModel) As Diary_SelectOutstandingMakeUpSessionsViewModel

    Return New Diary_SelectOutstandingMakeUpSessionsViewModel(Me, True) With {.ItemModel = Diary_SelectOutstandingMakeUpSessionsModel}

  End Function

  Public Async Function GetItemsAsync(ContactID As Guid) As Task(Of Core.ServerModelListReplyContext(Of Models.Diary_SelectOutstandingMakeUpSessionsModel))

    Dim ServerReply = Await New DataProxy.DiaryProxy(UseMaster, False).SelectOutstandingMakeUpSessionsAsync(ContactID)

    Await LoadListAsync(ServerReply)

    Return ServerReply

  End Function

  Private Async Function LoadListAsync(ServerReply As Core.ServerModelListReplyContext(Of Models.Diary_SelectOutstandingMakeUpSessionsModel)) As Task

    If ServerReply.Success Then

      ' The list is only cleared on a successful reply, so a failed call leaves the previously
      ' loaded items in place.
      VmList.Clear()

      For Each Diary_SelectOutstandingMakeUpSessionsModel In ServerReply.ModelList

        Dim Diary_SelectOutstandingMakeUpSessionsViewModel = New Diary_SelectOutstandingMakeUpSessionsViewModel(Me, True) With {.ItemModel = Diary_SelectOutstandingMakeUpSessionsModel}

        ' Each item's data load is awaited before the next item is created, so items initialise
        ' one after another in the order the server returned them.
        Dim InitialisationResult = Await Diary_SelectOutstandingMakeUpSessionsViewModel.InitialiseDataloadAsync

      Next

      RaisePropertyChanged(NameOf(vmList))

    End If

    ' This runs whether or not the reply succeeded, resetting the current record to the list
    ' default.
    RefreshCollectionList(Core.DataEnums.SetCurrentRecordEnum.ListDefault)

  End Function ' LoadList

#End Region ' "Collection Methods"

End Class ' Diary_SelectOutstandingMakeUpSessionsViewModelCollection
