' Holds a list of diary task result view models, filled from a server query keyed by activity plan
' year, academic year term and teacher. GetItemsAsync calls the diary proxy and passes the reply
' to LoadListAsync. LoadListAsync rebuilds VmList only when the reply succeeded, then refreshes
' the collection and selects the first record either way. Each constructor sets the parent links
' first, then initialises the view model and defines the toolbar.
Imports Tortenix.Core
Imports Tortenix.Xperios.Models.Extensions
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.DataEnums

Public Class Diary_SelectTaskResultsByActivityPlanYearAcademicYearTermViewModelCollection : Inherits ListBaseViewModelCollection(Of Diary_SelectTaskResultsByActivityPlanYearAcademicYearTermViewModel)

#Region " Constructors "
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' This container-only constructor clears both parent view model links and marks the collection
  ''' as not a dependency.
  ''' </summary>
  Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
    Me.ParentUpdateableViewModel = Nothing
    Me.ParentViewModel = Nothing
    Me.IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel
    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub
  Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel,
                 ParentContainerViewModel As IContainerViewModel,
                 Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    ' When no separate parent view model is passed, the updateable parent fills both parent roles.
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

#Region "ViewModel Methods"
  ''' <summary>
  ''' Create a new viewmodel and add it to the collection
  ''' </summary>
  ''' <param name="Diary_SelectTaskResultsByActivityPlanYearAcademicYearTermModel">Diary_SelectTaskResultsByActivityPlanYearAcademicYearTermModel</param>
  ''' <returns>The newly created view model, therefore allowing property overrides</returns>
  Public Function Add(Diary_SelectTaskResultsByActivityPlanYearAcademicYearTermModel As Models.Diary_SelectTaskResultsByActivityPlanYearAcademicYearTermModel) As Diary_SelectTaskResultsByActivityPlanYearAcademicYearTermViewModel
    ' ItemModel is set by the object initializer, so it is assigned only after the view model's
    ' constructor has run.
    Return New Diary_SelectTaskResultsByActivityPlanYearAcademicYearTermViewModel(Me, True) With {.ItemModel = Diary_SelectTaskResultsByActivityPlanYearAcademicYearTermModel}
  End Function 'Add
#End Region

#Region "Queries"
  ''' <summary>
  ''' Get Diary_SelectTaskResultsByActivityPlanYearAcademicYearTerm Items
  ''' </summary>
  ''' <returns>A list of results</returns>
  Public Async Function GetItemsAsync(ActivityPlanYear As Guid, AcademicYearTerm As Guid, TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of Models.Diary_SelectTaskResultsByActivityPlanYearAcademicYearTermModel))
    ' The reply is returned to the caller even when the call failed, so callers can check Success
    ' themselves.
    Dim ServerReply As ServerModelListReplyContext(Of Models.Diary_SelectTaskResultsByActivityPlanYearAcademicYearTermModel) = Await New DataProxy.DiaryProxy(UseMaster, False).SelectTaskResultsByActivityPlanYearAcademicYearTermAsync(ActivityPlanYear, AcademicYearTerm, TeacherID)
    Await LoadListAsync(ServerReply)
    Return ServerReply
  End Function
#End Region


#Region "Private Functions"
  ''' <summary>
  ''' Load the server reply into the collection
  ''' </summary>
  ''' <param name="ServerReply">The reply from the server</param>
  Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Models.Diary_SelectTaskResultsByActivityPlanYearAcademicYearTermModel)) As Task
    If ServerReply.Success Then
      ' Clearing happens only on success, so a failed reply keeps the previous items, while a
      ' successful empty reply leaves the list empty.
      VmList.Clear()
      For Each Model As Models.Diary_SelectTaskResultsByActivityPlanYearAcademicYearTermModel In ServerReply.ModelList
        ' Each item's data load is awaited before the next view model is built, so the loads run
        ' one at a time in server order.
        Await New Diary_SelectTaskResultsByActivityPlanYearAcademicYearTermViewModel(Me, True) With {.ItemModel = Model}.InitialiseDataloadAsync()
      Next
      RaisePropertyChanged("vmList")
    End If
    ' This also runs after a failed reply, so the current record is reset to the first item in
    ' whatever list remains.
    RefreshCollectionList(SetCurrentRecordEnum.SetFirst)
  End Function 'LoadListAsync
#End Region


End Class 'ViewModelCollection
