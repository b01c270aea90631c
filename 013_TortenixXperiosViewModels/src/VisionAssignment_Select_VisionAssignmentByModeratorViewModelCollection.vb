' Loads a moderator's vision assignment rows for a given period from the server proxy and wraps
' each row in an item view model tied to this collection. GetItemsAsync fetches the rows and
' passes the reply to LoadListAsync. It then returns the reply so callers can check whether it
' succeeded. The constructors set the parent links first, then call InitialiseViewModel and then
' DefineMenuToolBar.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class VisionAssignment_Select_VisionAssignmentByModeratorViewModelCollection
    Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of VisionAssignment_Select_VisionAssignmentByModeratorViewModel)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Top-level form: no updateable parent, not a dependency view model, only a container parent.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate ParentViewModel is given, the updateable parent also serves as
        ' ParentViewModel.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Builds an item view model tied to this collection, assigns the given model to it and returns
    ''' it to the caller.
    ''' </summary>
    Public Function Add(VisionAssignment_Select_VisionAssignmentByModeratorModel As VisionAssignment_Select_VisionAssignmentByModeratorModel) As VisionAssignment_Select_VisionAssignmentByModeratorViewModel
        Dim VisionAssignment_Select_VisionAssignmentByModeratorViewModel As New VisionAssignment_Select_VisionAssignmentByModeratorViewModel(Me, True)
        VisionAssignment_Select_VisionAssignmentByModeratorViewModel.ItemModel = VisionAssignment_Select_VisionAssignmentByModeratorModel
        Return VisionAssignment_Select_VisionAssignmentByModeratorViewModel
    End Function


    Public Async Function GetItemsAsync(Moderator As Guid, VisionPeriod As Guid) As Task(Of Core.ServerModelListReplyContext(Of VisionAssignment_Select_VisionAssignmentByModeratorModel))
        ' UseMaster comes from the base class and is passed straight through to the proxy.
        Dim SprocProxy As New VisionAssignmentProxy(UseMaster, False)
        Dim ServerReply As Core.ServerModelListReplyContext(Of VisionAssignment_Select_VisionAssignmentByModeratorModel) = Await SprocProxy.Select_VisionAssignmentByModeratorAsync(Moderator, VisionPeriod)
        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ServerReply As Core.ServerModelListReplyContext(Of VisionAssignment_Select_VisionAssignmentByModeratorModel)) As Task
        ' On a failed reply, VmList is left as it was.
        If ServerReply.Success = True Then
            VmList.Clear()
            For Each Model As VisionAssignment_Select_VisionAssignmentByModeratorModel In ServerReply.ModelList
                Dim ViewModel As New VisionAssignment_Select_VisionAssignmentByModeratorViewModel(Me, True)
                ViewModel.ItemModel = Model
                ' Each item's data load is awaited in turn, so items initialise one after another
                ' in reply order.
                Await ViewModel.InitialiseDataloadAsync()
            Next


            RaisePropertyChanged("vmList")
        End If
        ' Runs whether or not the reply succeeded, moving the current record to the first entry.
        RefreshCollectionList(Core.DataEnums.SetCurrentRecordEnum.First)
    End Function


End Class
