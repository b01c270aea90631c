' Fetches school-billed pupil summary records for an activity plan year and session number through
' the diary proxy, and holds them as item view models. GetItemsAsync awaits the server reply,
' hands it to LoadListAsync to rebuild the list, then returns the reply so callers can check its
' outcome.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models

Public Class Diary_SelectSchoolBilledPupilSummaryViewModelCollection
  Inherits ListBaseViewModelCollection(Of Diary_SelectSchoolBilledPupilSummaryViewModel)

#Region "Constructors"

  '*** This is being used as a main form by itself so override the default!

  Public Sub New()
    ' Only the base constructor runs here, so no parents or menu toolbar are set up.
    MyBase.New()

  End Sub

  Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
    MyBase.New()

    ' When hosted only by a container, both parents are cleared and the collection is marked as
    ' not a dependency, all before the initialisation calls run.
    Me.ParentUpdateableViewModel = Nothing
    Me.ParentViewModel = Nothing
    IsDependancyViewModel = False

    Me.ParentContainerViewModel = ParentContainerViewModel

    InitialiseViewModel()
    DefineMenuToolBar()

  End Sub

  Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
    MyBase.New()

    Me.ParentUpdateableViewModel = ParentUpdateableViewModel

    ' When no separate parent is passed, the updateable parent also serves as the parent view
    ' model.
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


#Region "ViewModelCollection Handlers"

  Public Overloads Function Add(Diary_SelectSchoolBilledPupilSummaryModel As Diary_SelectSchoolBilledPupilSummaryModel) As Diary_SelectSchoolBilledPupilSummaryViewModel

    Dim NewViewModel As New Diary_SelectSchoolBilledPupilSummaryViewModel(Me, True) With {.ItemModel = Diary_SelectSchoolBilledPupilSummaryModel}

    Return NewViewModel

  End Function


#End Region

#Region "OverRidable Database Calls"
  Public Async Function GetItemsAsync(ActivityPlanYear As Guid, SessionNo As Integer) As Task(Of Core.ServerModelListReplyContext(Of Diary_SelectSchoolBilledPupilSummaryModel))

    Dim ServerReply = Await New Xperios.DataProxy.DiaryProxy(UseMaster, False).SelectSchoolBilledPupilSummaryAsync(ActivityPlanYear, SessionNo)

    Await LoadListAsync(ServerReply)

    Return ServerReply

  End Function



  Private Async Function LoadListAsync(ServerReply As Core.ServerModelListReplyContext(Of Diary_SelectSchoolBilledPupilSummaryModel)) As Task

    ' On failure the list is left untouched and no change is raised, but the refresh below still
    ' runs.
    If ServerReply.Success Then

      VmList.Clear()

      For Each ItemModel In ServerReply.ModelList
        Dim NewVM As New Diary_SelectSchoolBilledPupilSummaryViewModel(Me, True) With {.ItemModel = ItemModel}
        ' Each item finishes its own data load before the next one is built, so items load one
        ' after another.
        Await NewVM.InitialiseDataloadAsync
      Next

      RaisePropertyChanged("vmList")

    End If

    RefreshCollectionList(Core.DataEnums.SetCurrentRecordEnum.FirstRecord)

  End Function

#End Region


End Class
