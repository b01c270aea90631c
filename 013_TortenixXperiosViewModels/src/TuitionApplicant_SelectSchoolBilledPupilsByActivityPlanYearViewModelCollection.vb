' Wraps rows fetched through TuitionApplicantProxy.SelectSchoolBilledPupilsByActivityPlanYearAsync
' for one Guid key into item view models owned by this collection. GetItemsAsync fetches the
' reply, hands it to LoadListAsync, then returns the reply to the caller. The constructors store
' parent references before calling InitialiseViewModel and DefineMenuToolBar, so both can read
' those parents.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class TuitionApplicant_SelectSchoolBilledPupilsByActivityPlanYearViewModelCollection
  Inherits ListBaseViewModelCollection(Of TuitionApplicant_SelectSchoolBilledPupilsByActivityPlanYearViewModel)

#Region "Constructors"

  ''' <summary>
  ''' Leaves every parent reference unset and skips InitialiseViewModel and DefineMenuToolBar.
  ''' </summary>
  Public Sub New()

  End Sub

  ''' <summary>
  ''' UI constructor
  ''' </summary>
  ''' <param name="ParentContainerViewModel">The parent container view model. Usually a Search list. This is needed so that 
  ''' the UI can return search results when a search is made.</param>
  Public Sub New(ParentContainerViewModel As IContainerViewModel)
    ' UI use has no updateable parent, so both parent references are cleared and the collection is
    ' marked as not a dependency.
    ParentUpdateableViewModel = Nothing
    ParentViewModel = Nothing
    MyBase.IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel
    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub

  ''' <summary>
  ''' Dependancy constructor.
  ''' </summary>
  ''' <param name="ParentUpdateableViewModel">
  ''' A reference to the parent view model.
  ''' </param>
  Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel,
                ParentContainerViewModel As IContainerViewModel,
                Optional ParentViewModel As IUpdateableViewModel = Nothing)
    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    ' When no separate ParentViewModel is given, the updateable parent fills both roles.
    If ParentViewModel Is Nothing Then Me.ParentViewModel = ParentUpdateableViewModel Else Me.ParentViewModel = ParentViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel
    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub

#End Region

#Region "Properties"

#End Region

#Region "Control Bindings"


#End Region

#Region "Methods"

  Public Function Add(TuitionApplicant_SelectSchoolBilledPupilsByActivityPlanYearModel As TuitionApplicant_SelectSchoolBilledPupilsByActivityPlanYearModel) As TuitionApplicant_SelectSchoolBilledPupilsByActivityPlanYearViewModel
    ' Builds the item view model with this collection as owner and returns it; VmList is not
    ' touched here.
    Return New TuitionApplicant_SelectSchoolBilledPupilsByActivityPlanYearViewModel(Me, True) With {.ItemModel = TuitionApplicant_SelectSchoolBilledPupilsByActivityPlanYearModel}
  End Function

#Region "User Defined Stored Procs"
  Public Async Function GetItemsAsync(ActivityPlanYear As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_SelectSchoolBilledPupilsByActivityPlanYearModel))
    ' UseMaster is passed through to the proxy unchanged.
    Dim ServerReply As ServerModelListReplyContext(Of TuitionApplicant_SelectSchoolBilledPupilsByActivityPlanYearModel) = Await New TuitionApplicantProxy(UseMaster, False).SelectSchoolBilledPupilsByActivityPlanYearAsync(ActivityPlanYear)
    Await LoadListAsync(ServerReply)
    Return ServerReply
  End Function
#End Region

  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of TuitionApplicant_SelectSchoolBilledPupilsByActivityPlanYearModel)) As Task

    ' A failed reply leaves the current list untouched.
    If ServerReply.Success Then
      VmList.Clear() 'We must clear the list before adding new items. 
      For Each Model As TuitionApplicant_SelectSchoolBilledPupilsByActivityPlanYearModel In ServerReply.ModelList
        Dim SelectSchoolBilledPupilsByActivityPlanYearViewModel As New TuitionApplicant_SelectSchoolBilledPupilsByActivityPlanYearViewModel(Me, True) With {.ItemModel = Model}
        ' Each item's load is awaited before the next item is built, so loads run one at a time,
        ' and an exception ends the loop partway.
        Await SelectSchoolBilledPupilsByActivityPlanYearViewModel.InitialiseDataloadAsync
      Next
      RaisePropertyChanged("vmList")
    End If
    ' Runs whether or not the reply succeeded.
    Call RefreshCollectionList(DataEnums.SetCurrentRecordEnum.FirstItemInList)
  End Function

#End Region

End Class
