' Holds the service-type-category item view models and rebuilds them from model lists. The second
' constructor links the collection to its root and parent view models.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class GroupMember_FeeCalculation_ServiceTypeCategoryViewModelCollection
    Inherits ListBaseViewModelCollection(Of GroupMember_FeeCalculation_ServiceTypeCategoryViewModel)

    Public Sub New()
        IsDependancyViewModel = False

        InitialiseViewModel()

    End Sub

    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)

        MyBase.SetRootViewModel(RootViewModel)

        Me.ParentViewModel = ParentViewModel

        MyBase.ComplexViewModel = False
        InitialiseViewModel()
    End Sub

    Protected Friend Async Function LoadListAsync(ModelList As List(Of GroupMember_FeeCalculation_ServiceTypeCategoryModel)) As Task

        MyBase.VmList.Clear()
        For Each Item In ModelList
            ' Attach True makes each constructor append itself to VmList, so VmList keeps
            ' ModelList's order. ItemModel is set before each data load is awaited.
            Await New GroupMember_FeeCalculation_ServiceTypeCategoryViewModel(Me, True) With {.ItemModel = Item}.InitialiseDataloadAsync
        Next

        MyBase.RaisePropertyChanged("VmList")

        MyBase.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SetToFirstRecord)

    End Function

End Class
