' Requests a fee calculation from the server for one tuition applicant and turns each returned
' model into a view model carrying six nested child collections. GetItemsAsync passes its twelve
' identifiers and the start date straight to the proxy, then hands the reply to LoadListAsync,
' which rebuilds the list only when the reply reports success. Every nested collection gets the
' same root view model and this collection as its parent, so the whole tree shares one root.
' Whether or not the call succeeded, the current record is finally set to the last item.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Client.Tools
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class TuitionApplicant_FeeCalculationViewModelCollection
  Inherits ListBaseViewModelCollection(Of TuitionApplicant_FeeCalculationViewModel)

  Public Sub New()
    IsDependancyViewModel = False
    InitialiseViewModel()
  End Sub

  ''' <summary>
  ''' Used when the collection sits under another view model; the root is required (asserted only in
  ''' debug builds), while the parent is stored as given.
  ''' </summary>
  Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)
#If DEBUG Then
    System.Diagnostics.Debug.Assert(Not RootViewModel Is Nothing, "RootViewModel must be specified")
#End If
    SetRootViewModel(RootViewModel)
    Me.ParentViewModel = ParentViewModel

    MyBase.ComplexViewModel = False
    InitialiseViewModel()
  End Sub

#Region " Add "

  ''' <summary>
  ''' Shadows the base Add, so a caller holding a base-typed reference reaches the base method
  ''' instead; this version wraps the given model in a new view model built with this collection as
  ''' its first argument and returns it.
  ''' </summary>
  Public Shadows Function Add(TuitionApplicant_FeeCalculationModel As TuitionApplicant_FeeCalculationModel) As TuitionApplicant_FeeCalculationViewModel

    Dim ViewModel As TuitionApplicant_FeeCalculationViewModel
    ViewModel = New TuitionApplicant_FeeCalculationViewModel(Me, True) With {.ItemModel = TuitionApplicant_FeeCalculationModel}

    Return ViewModel

  End Function

#End Region


  Public Async Function GetItemsAsync(
    AcademicYear As System.Guid,
    AcademicYearTerm As System.Guid,
    StartDate As System.DateTime,
    ActivityRate As System.Guid,
    ActivityPlan As System.Guid,
    Subsidy As System.Guid,
    Remission As System.Guid,
    DiscountCodeID As System.Guid,
    Debtor As System.Guid,
    PupilID As System.Guid,
    TuitionApplicant As System.Guid,
    VATCode As System.Guid,
    ServiceType As System.Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_FeeCalculationModel))

    ' A new proxy is created for each call, with UseMaster passed through and the second flag set
    ' to False.
    Dim Proxy As New TuitionApplicantProxy(Me.UseMaster, False)
    Dim ServerReply As ServerModelListReplyContext(Of TuitionApplicant_FeeCalculationModel)

    ServerReply = Await Proxy.FeeCalculationAsync(AcademicYear,
        AcademicYearTerm,
        StartDate,
        ActivityRate,
        ActivityPlan,
        Subsidy,
        Remission,
        DiscountCodeID,
        Debtor,
        PupilID,
        TuitionApplicant,
        VATCode,
        ServiceType)
    ' Loading is awaited before the reply is returned, so the list already reflects the reply when
    ' the caller gets it, and the caller can still check Success on the reply.
    Await LoadListAsync(ServerReply)
    Return ServerReply
  End Function

  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of TuitionApplicant_FeeCalculationModel)) As Task
    Dim ViewModel As TuitionApplicant_FeeCalculationViewModel

    ' On a failed reply the existing items are left as they were; control jumps to the refresh
    ' below without raising the VmList change.
    If Not ServerReply.Success Then GoTo ExitPoint

    ' Clearing first makes a repeated call replace the earlier results rather than add to them.
    VmList.Clear()

    For Each Model In ServerReply.ModelList
      ViewModel = New TuitionApplicant_FeeCalculationViewModel(Me, True) With {.ItemModel = Model}
      ' Data-load initialisation is awaited before any child collection is attached, so each item
      ' is set up before its children are loaded.
      Await ViewModel.InitialiseDataloadAsync()
      ' Each child collection is rooted at the shared root view model, parented to this
      ' collection, and then filled from the matching list carried on the same model.
      ViewModel.TuitionApplicant_FeeCalculation_TermNoViewModelCollection = New TuitionApplicant_FeeCalculation_TermNoViewModelCollection(Me.RootViewModel, Me)
      Await ViewModel.TuitionApplicant_FeeCalculation_TermNoViewModelCollection.LoadListAsync(Model.TuitionApplicant_FeeCalculation_TermNoModelList)

      ViewModel.TuitionApplicant_FeeCalculation_StartDateTimeViewModelCollection = New TuitionApplicant_FeeCalculation_StartDateTimeViewModelCollection(Me.RootViewModel, Me)
      Await ViewModel.TuitionApplicant_FeeCalculation_StartDateTimeViewModelCollection.LoadListAsync(Model.TuitionApplicant_FeeCalculation_StartDateTimeModelList)

      ViewModel.TuitionApplicant_FeeCalculation_SiblingActivityViewModelCollection = New TuitionApplicant_FeeCalculation_SiblingActivityViewModelCollection(Me.RootViewModel, Me)
      Await ViewModel.TuitionApplicant_FeeCalculation_SiblingActivityViewModelCollection.LoadListAsync(Model.TuitionApplicant_FeeCalculation_SiblingActivityModelList)

      ViewModel.TuitionApplicant_FeeCalculation_ActivityNoViewModelCollection = New TuitionApplicant_FeeCalculation_ActivityNoViewModelCollection(Me.RootViewModel, Me)
      Await ViewModel.TuitionApplicant_FeeCalculation_ActivityNoViewModelCollection.LoadListAsync(Model.TuitionApplicant_FeeCalculation_ActivityNoModelList)

      ViewModel.TuitionApplicant_FeeCalculation_PaymentScheduleViewModelCollection = New TuitionApplicant_FeeCalculation_PaymentScheduleViewModelCollection(Me.RootViewModel, Me)
      Await ViewModel.TuitionApplicant_FeeCalculation_PaymentScheduleViewModelCollection.LoadListAsync(Model.TuitionApplicant_FeeCalculation_PaymentScheduleModelList)

      ViewModel.TuitionApplicant_FeeCalculation_ServiceTypeCategoryViewModelCollection = New TuitionApplicant_FeeCalculation_ServiceTypeCategoryViewModelCollection(Me.RootViewModel, Me)
      Await ViewModel.TuitionApplicant_FeeCalculation_ServiceTypeCategoryViewModelCollection.LoadListAsync(Model.TuitionApplicant_FeeCalculation_ServiceTypeCategoryModelList)
    Next

    RaisePropertyChanged("VmList")
ExitPoint:
    ' Runs for both outcomes, so after a failed reply the previously loaded list is still
    ' refreshed with the last item made current.
    RefreshCollectionList(DataEnums.SetCurrentRecordEnum.LastItem)

  End Function

End Class
