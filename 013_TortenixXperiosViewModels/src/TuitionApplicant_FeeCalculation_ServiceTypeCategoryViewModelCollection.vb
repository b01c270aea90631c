' Holds the list of service-type-category item view models. LoadListAsync rebuilds the list from a
' list of models.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Public Class TuitionApplicant_FeeCalculation_ServiceTypeCategoryViewModelCollection
    Inherits ListBaseViewModelCollection(Of TuitionApplicant_FeeCalculation_ServiceTypeCategoryViewModel)
    Public Sub New()
        Me.IsDependancyViewModel = False
        Me.InitialiseViewModel()
    End Sub
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        MyBase.ComplexViewModel = False
        Me.InitialiseViewModel()
    End Sub

 
    ''' <summary>
    ''' Items are created, attached and initialised one at a time in list order, then the change is
    ''' announced and the last record is selected.
    ''' </summary>
    Protected Friend Async Function LoadListAsync(ModelList As List(Of TuitionApplicant_FeeCalculation_ServiceTypeCategoryModel)) As Task
        ' In design mode the list is not cleared, and new items do not add themselves to it
        ' either.
        If Not Bootstrapper.IsDesignMode Then Me.VmList.Clear()
        For Each Item In ModelList
            Dim newViewModel = New TuitionApplicant_FeeCalculation_ServiceTypeCategoryViewModel(Me, True)
            newViewModel.ItemModel = Item
            ' Each item's data load is awaited before the next item starts; ConfigureAwait(False)
            ' lets the loop continue off the calling context.
            Await newViewModel.InitialiseDataloadAsync.ConfigureAwait(False)
        Next
        RaisePropertyChanged("VmList")
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.last)
    End Function
 
End Class
