Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Do not modify the contents of this file - you will lose your changes
''' when the model is regenerated. Instead extend the automatically generated 
''' class by adding properties/functions to the automatically generated partial class
''' </summary>
Public Class Diary_SelectPupilSummary_ResourceIDViewModelCollection
    Inherits ListBaseViewModelCollection(Of Diary_SelectPupilSummary_ResourceIDViewModel)

    Public Sub New()

        IsDependancyViewModel = False

        InitialiseViewModel()

    End Sub

    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)

        SetRootViewModel(RootViewModel)

        Me.ParentViewModel = ParentViewModel
        
        MyBase.ComplexViewModel = False
        
        InitialiseViewModel()

    End Sub

    Protected Friend Async Function LoadListAsync(ModelList As System.Collections.Generic.List(Of Diary_SelectPupilSummary_ResourceIDModel)) As Task
        
        VmList.Clear()

        For Each m As Diary_SelectPupilSummary_ResourceIDModel In ModelList

            Dim li As New Diary_SelectPupilSummary_ResourceIDViewModel(Me, True) With {.ItemModel = m}

            Await li.InitialiseDataloadAsync()

        Next
        
        RaisePropertyChanged("VmList")
        
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)

    End Function

End Class
