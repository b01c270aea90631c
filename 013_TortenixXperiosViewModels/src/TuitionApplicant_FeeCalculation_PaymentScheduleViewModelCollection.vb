' Holds the payment-schedule item view models for a root and parent view model and rebuilds them
' from a model list: LoadListAsync clears VmList, wraps and loads each model in order, then raises
' the list notifications.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Public Class TuitionApplicant_FeeCalculation_PaymentScheduleViewModelCollection
    Inherits ListBaseViewModelCollection(Of TuitionApplicant_FeeCalculation_PaymentScheduleViewModel)

    Public Sub New()
        Me.IsDependancyViewModel = False
        InitialiseViewModel()
    End Sub

    Public Sub New(ByVal RootViewModel As IUpdateableViewModel,
                   ByVal ParentViewModel As IUpdateableViewModel)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = False
        InitialiseViewModel()
    End Sub

    Protected Friend Async Function LoadListAsync(ModelList As List(Of TuitionApplicant_FeeCalculation_PaymentScheduleModel)) As Task


        'Copy Model List to Vm List 
        Me.VmList.Clear()
        For Each LoopModel In ModelList

            ' Items are built and awaited one at a time in ModelList order; the loop never adds to
            ' VmList itself, so passing True is the only step here that can fill it.
            Dim LoopVm As New TuitionApplicant_FeeCalculation_PaymentScheduleViewModel(Me, True)
            LoopVm.ItemModel = LoopModel
            Await LoopVm.InitialiseDataloadAsync()

        Next

        RaisePropertyChanged("VmList")
        RefreshCollectionList()

    End Function

End Class
