' Holds a list of dashboard summary view models built from model records and linked to parent view
' models. The constructors set those parent links and then call InitialiseViewModel. LoadListAsync
' clears the list, creates and loads one child per model, raises a change for VmList and refreshes
' the collection with the first record current.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class Contact_SelectDashBoardSummaryByContact_ActivityIDViewModelCollection
    Inherits ListBaseViewModelCollection(Of Contact_SelectDashBoardSummaryByContact_ActivityIDViewModel)

#Region " Constructors "

    ''' <summary>
    ''' Sets no parent links and does not call InitialiseViewModel.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary> Constructor to initialise a new control VmList with the required parents set - used by Insert commands to ensure sub models can notify the list of state change</summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
    End Sub

    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' With no separate ParentViewModel, the updateable parent also serves as ParentViewModel;
        ' ParentContainerViewModel is set the same either way.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
            Me.ParentContainerViewModel = ParentContainerViewModel
        Else
            Me.ParentViewModel = ParentViewModel
            Me.ParentContainerViewModel = ParentContainerViewModel
        End If
        InitialiseViewModel()
    End Sub

#End Region

#Region " Public methods "

#End Region

#Region " Private methods "

    Protected Friend Async Function LoadListAsync(ModelList As List(Of Contact_SelectDashBoardSummaryByContact_ActivityIDModel)) As Task
        VmList.Clear()
        For Each Model In ModelList
            Dim ViewModel As New Contact_SelectDashBoardSummaryByContact_ActivityIDViewModel(Me, True)
            ViewModel.ItemModel = Model
            ' Children load one at a time in list order, and a failure ends the load before the
            ' notification and refresh below run.
            Await ViewModel.InitialiseDataloadAsync
        Next
        MyBase.RaisePropertyChanged("VmList")
        RefreshCollectionList(SetCurrentRecordEnum.First)
    End Function

#End Region

End Class
