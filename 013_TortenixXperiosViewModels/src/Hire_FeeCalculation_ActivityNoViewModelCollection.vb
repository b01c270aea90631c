Option Explicit On
Option Strict On
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


'Generated View Model Code

''' <summary>
'''     Collection View Model for Hire FeeCalculation ActivityNos.
''' </summary>
Public Class Hire_FeeCalculation_ActivityNoViewModelCollection
    Inherits ListBaseViewModelCollection(Of Hire_FeeCalculation_ActivityNoViewModel)


    ''' <summary>
    '''     Default constructor for a new View Model Collection.
    ''' </summary>
    Public Sub New()
        ' The default collection is marked as not a dependency view model before
        ' InitialiseViewModel runs.
        IsDependancyViewModel = False
        InitialiseViewModel()
    End Sub

    ''' <summary>
    '''     Constructor to set the parent view model.  Used with collections.
    ''' </summary>
    ''' <param name="RootViewModel">The Root View Model.</param>
    ''' <param name="ParentViewModel">The Parent View Model.</param>
    Public Sub New(ByVal RootViewModel as IUpdateableViewModel,ByVal ParentViewModel As IUpdateableViewModel)
        ' Root and parent are assigned before InitialiseViewModel, so both are in place when it
        ' runs.
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        MyBase.ComplexViewModel = False
        InitialiseViewModel()
    End Sub


    ''' <summary>
    '''     Used to load the List from a list of Hire FeeCalculation ActivityNoModels.
    ''' </summary>
    ''' <param name="ModelList">The list of Hire FeeCalculation ActivityNoModels to load.</param>
    Protected Friend Async Function LoadListAsync(ByVal ModelList As List(Of Hire_FeeCalculation_ActivityNoModel)) As Task
        ' Clearing first makes a reload replace the list rather than add to it.
        VmList.Clear()
        For Each ModelRecord As Hire_FeeCalculation_ActivityNoModel In ModelList
            ' Creating each item with Attach set to True adds it to VmList, so the loop never adds
            ' it. The loads are awaited in order.
            Await New Hire_FeeCalculation_ActivityNoViewModel(Me, True) With {.ItemModel = ModelRecord}.InitialiseDataloadAsync()
        Next
        ' The notice is raised once after loading, and then the first record is made current.
        RaisePropertyChanged("VmList")
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
    End Function


End Class
