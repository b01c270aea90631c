' Fetches the assignment rows for one vision period and workflow pair from the server and turns
' each returned model into a child view model owned by this collection. Callers use GetItemsAsync,
' which calls the proxy and passes the reply to LoadListAsync. LoadListAsync rebuilds the list
' only when the reply succeeded, then refreshes the collection either way. The parameterised
' constructors set the parent links before initialising, so initialisation and the toolbar setup
' run with those links in place.
Option Explicit On
Option Infer On
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.Interfaces
Imports Tortenix.Core.ServerService.Interfaces
Imports Tortenix.Core.Shared
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' This viewmodel collection allows the user to interact with a collection of VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowModel models
''' </summary>
Public Class VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowViewModelCollection
    Inherits ListBaseViewModelCollection(Of VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowViewModel)

#Region "New code"
    ''' <summary>
    ''' Sets no parents and calls neither InitialiseViewModel nor DefineMenuToolBar.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Attaches only to a container, with no updateable parent, and is marked as not a dependency
    ''' view model.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel)
        ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Sub New(
                  ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel,
                  ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel,
                  Optional ParentViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate ParentViewModel is given, the updateable parent fills both roles.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub
#End Region

#Region "Overrides"
    ''' <summary>Creates new VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowViewModel viewmodel, populates with given model and adds view model to model list</summary>
    ''' <param name="VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowModel">Model to be added to the view model and collection</param>
    ''' <returns>VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowViewModel</returns>
    Public Overloads Function Add(VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowModel As VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowModel) As VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowViewModel
        ' The new view model receives this collection and True, but nothing here adds it to
        ' VmList.
        Return New VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowViewModel(Me, True) With {.ItemModel = VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowModel}
    End Function
#End Region

#Region "Get List Async"
    Public Async Function GetItemsAsync(VisionPeriod As Guid, VisionWorkflow As Guid) As Task(Of ServerModelListReplyContext(Of VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowModel))
        ' UseMaster comes from the base collection and is handed to the proxy unchanged.
        Dim ServerReply As ServerModelListReplyContext(Of VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowModel) = Await New VisionAssignmentProxy(UseMaster, False).Select_VisionAssignmentByPeriodVisionWorkflowAsync(VisionPeriod, VisionWorkflow)
        Await LoadListAsync(ServerReply)

        ' The reply is returned as received, so callers can check Success or inspect the models
        ' themselves.
        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowModel)) As Task
        ' A failed reply leaves the current VmList untouched rather than clearing it.
        If ServerReply.Success Then
            MyBase.VmList.Clear()
            For Each Model As VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowModel In ServerReply.ModelList
                ' Each view model is created against this collection, and its data load is awaited
                ' before the next one, so items load one at a time.
                Await New VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowViewModel(Me, True) With {.ItemModel = Model}.InitialiseDataloadAsync()
            Next
            MyBase.RaisePropertyChanged("vmList")
        End If

        ' This runs even when the reply failed.
        RefreshCollectionList(SetCurrentRecordEnum.IdsSet)
    End Function
#End Region

End Class
