' Runs a hire fee calculation on the server and turns the results into a list of view models.
' GetItemsAsync passes the twelve criteria to a new HireProxy, hands the reply to LoadListAsync
' and then returns that same reply to the caller. LoadListAsync rebuilds VmList only when the
' reply succeeded. It gives each item five child collections, built from the matching model lists.
' Add wraps a single model in a view model owned by this collection.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Public Class Hire_FeeCalculationViewModelCollection
    Inherits ListBaseViewModelCollection(Of Hire_FeeCalculationViewModel)

#Region " Constructors "
    ''' <summary>
    ''' The parameterless form marks the collection as not a dependency view model before
    ''' initialising it.
    ''' </summary>
    Public Sub New()
        Me.IsDependancyViewModel = False
        Me.InitialiseViewModel()
    End Sub    'New

    ''' <summary>
    ''' LoadListAsync uses this form for child collections, passing this collection's root and
    ''' itself as parent.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel)
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = False
        Me.InitialiseViewModel()
    End Sub    'New
#End Region

#Region " AddNew "
    ''' <summary>
    ''' The new view model gets this collection as owner and the given model, but the code shown
    ''' here does not insert it into VmList.
    ''' </summary>
    Public Overloads Function Add(ByVal Hire_FeeCalculationModel As Hire_FeeCalculationModel) As Hire_FeeCalculationViewModel
        Return New Hire_FeeCalculationViewModel(Me, True) With {.ItemModel = Hire_FeeCalculationModel}
    End Function    'Add

    Public Async Function GetItemsAsync(ByVal AcademicYear As System.Guid, ByVal AcademicYearTerm As System.Guid, ByVal StartDate As System.DateTime, ByVal ActivityRate As System.Guid, ByVal Subsidy As System.Guid, ByVal Remission As System.Guid, ByVal DiscountCodeID As System.Guid, ByVal Debtor As System.Guid, ByVal PupilID As System.Guid, ByVal HireID As System.Guid, ByVal VATCode As System.Guid, ByVal ServiceType As System.Guid) As Task(Of ServerModelListReplyContext(Of Hire_FeeCalculationModel))
        ' A fresh proxy is created for every call, with its first argument taken from UseMaster.
        Dim _ServerReply As ServerModelListReplyContext(Of Hire_FeeCalculationModel) = Await (New HireProxy(Me.UseMaster, False)).FeeCalculationAsync(AcademicYear, AcademicYearTerm, StartDate, ActivityRate, Subsidy, Remission, DiscountCodeID, Debtor, PupilID, HireID, VATCode, ServiceType)
        ' Loading finishes before the reply is returned, so the caller can check Success while the
        ' list already matches it.
        Await Me.LoadListAsync(_ServerReply)
        Return _ServerReply
    End Function

    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Hire_FeeCalculationModel)) As Task
        ' On a failed reply VmList is left as it was, so earlier results stay on show.
        If ServerReply.Success Then
            Me.VmList.Clear()
            For Each _Hire_FeeCalculationModel As Hire_FeeCalculationModel In ServerReply.ModelList
                Dim _Hire_FeeCalculationViewModel As Hire_FeeCalculationViewModel = New Hire_FeeCalculationViewModel(Me, True) With {.ItemModel = _Hire_FeeCalculationModel}
                ' Items are processed one after another, and each item's data load completes
                ' before its child collections are attached.
                Await _Hire_FeeCalculationViewModel.InitialiseDataloadAsync

                ' Each of the five child collections is built with the root view model and this
                ' collection as parent, then filled from the item's matching model list.
                _Hire_FeeCalculationViewModel.Hire_FeeCalculation_TermNoViewModelCollection = New Hire_FeeCalculation_TermNoViewModelCollection(Me.RootViewModel, Me)
                Await _Hire_FeeCalculationViewModel.Hire_FeeCalculation_TermNoViewModelCollection.LoadListAsync(_Hire_FeeCalculationModel.Hire_FeeCalculation_TermNoModelList)
                _Hire_FeeCalculationViewModel.Hire_FeeCalculation_SiblingActivityViewModelCollection = New Hire_FeeCalculation_SiblingActivityViewModelCollection(Me.RootViewModel, Me)
                Await _Hire_FeeCalculationViewModel.Hire_FeeCalculation_SiblingActivityViewModelCollection.LoadListAsync(_Hire_FeeCalculationModel.Hire_FeeCalculation_SiblingActivityModelList)
                _Hire_FeeCalculationViewModel.Hire_FeeCalculation_ActivityNoViewModelCollection = New Hire_FeeCalculation_ActivityNoViewModelCollection(Me.RootViewModel, Me)
                Await _Hire_FeeCalculationViewModel.Hire_FeeCalculation_ActivityNoViewModelCollection.LoadListAsync(_Hire_FeeCalculationModel.Hire_FeeCalculation_ActivityNoModelList)
                _Hire_FeeCalculationViewModel.Hire_FeeCalculation_PaymentScheduleViewModelCollection = New Hire_FeeCalculation_PaymentScheduleViewModelCollection(Me.RootViewModel, Me)
                Await _Hire_FeeCalculationViewModel.Hire_FeeCalculation_PaymentScheduleViewModelCollection.LoadListAsync(_Hire_FeeCalculationModel.Hire_FeeCalculation_PaymentScheduleModelList)
                _Hire_FeeCalculationViewModel.Hire_FeeCalculation_ServiceTypeCategoryViewModelCollection = New Hire_FeeCalculation_ServiceTypeCategoryViewModelCollection(Me.RootViewModel, Me)
                Await _Hire_FeeCalculationViewModel.Hire_FeeCalculation_ServiceTypeCategoryViewModelCollection.LoadListAsync(_Hire_FeeCalculationModel.Hire_FeeCalculation_ServiceTypeCategoryModelList)
            Next
            ' Only one change notification is raised, after the whole list is built, rather than
            ' one per item.
            Me.RaisePropertyChanged("VmList")
        End If
        ' This runs even when the reply failed, moving the current record to the first one in
        ' whatever list remains.
        Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.FirstRecord)
    End Function
#End Region

End Class    ' Hire_FeeCalculationViewModelCollection 
