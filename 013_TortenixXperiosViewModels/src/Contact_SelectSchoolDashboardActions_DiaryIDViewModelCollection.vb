' Holds the diary child view models of a dashboard actions item and builds them from model rows.
' The constructors record the updateable, plain and container parents and then initialise the
' collection and its toolbar; the parameterless one does neither. LoadListAsync rebuilds the list
' from models.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models

Public Class Contact_SelectSchoolDashboardActions_DiaryIDViewModelCollection
    Inherits ListBaseViewModelCollection(Of Contact_SelectSchoolDashboardActions_DiaryIDViewModel)
    Public Sub New()

    End Sub
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub
    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel,
                   ParentContainerViewModel As IContainerViewModel,
                   Optional ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' ParentViewModel defaults to ParentUpdateableViewModel when none is supplied.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub


    Protected Friend Async Function LoadListAsync(ModelList As List(Of Contact_SelectSchoolDashboardActions_DiaryIDModel)) As Task
        ' The list is cleared first, and each model is then loaded in order, awaiting each item's
        ' load before the next starts. Items are built with this collection as parent and Attach
        ' True, and nothing here adds them to VmList. An empty ModelList still raises the notice
        ' and refreshes, moving to the first record.
        VmList.Clear()
        For Each ItemModel In ModelList
            Dim vmModel = New Contact_SelectSchoolDashboardActions_DiaryIDViewModel(Me, True)
            vmModel.ItemModel = ItemModel
            Await vmModel.InitialiseDataloadAsync()
        Next
        RaisePropertyChanged("vmList")
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.MoveFirst)
    End Function

End Class
