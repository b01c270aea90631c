' Loads and holds the pupil progression summary rows for one tuition applicant as item view
' models. GetItemsAsync asks the tuition applicant proxy for the rows and hands the reply to
' LoadListAsync. LoadListAsync rebuilds the list and moves the current record to the first entry.
' Each item view model is built with this collection as its owner, and its data load finishes
' before the next one is built.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels

Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Public Class TuitionApplicant_SelectPupilProgressionSummaryViewModelCollection
  Inherits ListBaseViewModelCollection(Of TuitionApplicant_SelectPupilProgressionSummaryViewModel)

  Public Sub New()
    MyBase.New
  End Sub
  ''' <summary>
  ''' Used when the collection stands alone under a container: both parent view models are cleared
  ''' and it is not marked as a dependency, then initialisation and toolbar setup run in that order.
  ''' </summary>
  Public Sub New(ParentContainerViewModel As IContainerViewModel)
    MyBase.New
    ParentUpdateableViewModel = Nothing
    ParentViewModel = Nothing
    IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel

    'Run any initialisation routines
    InitialiseViewModel()

    'Define the menutoolbar for this viewmodel
    DefineMenuToolBar()
  End Sub
  Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
    MyBase.New
    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    ' When no separate parent is given, the updateable parent doubles as the parent view model.
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentUpdateableViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.ParentContainerViewModel = ParentContainerViewModel

    'Run any initialisation routines
    InitialiseViewModel()

    'Define the menutoolbar for this viewmodel
    DefineMenuToolBar()
  End Sub

  Public Shadows Function Add(TuitionApplicant_SelectPupilProgressionSummaryModel As TuitionApplicant_SelectPupilProgressionSummaryModel) As TuitionApplicant_SelectPupilProgressionSummaryViewModel
    Dim TuitionApplicant_SelectPupilProgressionSummaryViewModel As New TuitionApplicant_SelectPupilProgressionSummaryViewModel(Me, True) With {.ItemModel = TuitionApplicant_SelectPupilProgressionSummaryModel}
    Return TuitionApplicant_SelectPupilProgressionSummaryViewModel
  End Function

  Public Async Function GetItemsAsync(TuitionApplicant As System.Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_SelectPupilProgressionSummaryModel))

    Dim ServerModelListReply As ServerModelListReplyContext(Of TuitionApplicant_SelectPupilProgressionSummaryModel) = Await New TuitionApplicantProxy(Me.UseMaster, False).SelectPupilProgressionSummaryAsync(TuitionApplicant)

    Await LoadListAsync(ServerModelListReply)

    ' The reply is returned so the caller can check Success, even though the list is already
    ' loaded.
    Return ServerModelListReply

  End Function
  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of TuitionApplicant_SelectPupilProgressionSummaryModel)) As Task

    ' A failed reply leaves the list untouched, so it keeps the items it held before.
    If ServerReply.Success = True Then

      VmList.Clear()
      For Each Model As TuitionApplicant_SelectPupilProgressionSummaryModel In ServerReply.ModelList

        Dim viewmodel As TuitionApplicant_SelectPupilProgressionSummaryViewModel = New TuitionApplicant_SelectPupilProgressionSummaryViewModel(Me, True) With {.ItemModel = Model}
        Await viewmodel.InitialiseDataloadAsync()
      Next
      RaisePropertyChanged("vmList")
    End If

    ' Runs whether or not the reply succeeded, so the current record is reset to the first item in
    ' both cases.
    RefreshCollectionList(SetCurrentRecordEnum.NavigateFirst)

  End Function

End Class
