' Holds the Hire_FeeCalculation_PaymentScheduleViewModel items built from payment schedule models.
' LoadListAsync rebuilds the whole list and then selects its first entry.
Option Explicit On 
Option Strict On

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

Public Class Hire_FeeCalculation_PaymentScheduleViewModelCollection
    Inherits ListBaseViewModelCollection(Of Hire_FeeCalculation_PaymentScheduleViewModel)

    Public Sub New()
        IsDependancyViewModel = False
        InitialiseViewModel()
    End Sub


    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        ComplexViewModel = False
        InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' Models are wrapped one at a time, in list order. Each item is created attached to this
    ''' collection, then given its model and awaited load before the next one starts. An empty list
    ''' still raises VmList and refreshes.
    ''' </summary>
    Protected Friend Async Function LoadListAsync(ModelList As List(Of Hire_FeeCalculation_PaymentScheduleModel)) As Task

        VmList.Clear()

        For Each Model In ModelList
            Dim ListVM = New Hire_FeeCalculation_PaymentScheduleViewModel(Me, True)
            ListVM.ItemModel = Model
            Await ListVM.InitialiseDataloadAsync()
        Next

        RaisePropertyChanged("VmList")

        RefreshCollectionList(SetCurrentRecordEnum.SetFirst)

    End Function

End Class
