' Loads the adjustment breakdown rows for one transaction ID from the server and holds them as a
' list of item view models. GetItemsAsync asks the proxy for the rows, then LoadListAsync rebuilds
' the list from the reply and refreshes the collection's current record. Each constructor sets the
' parent links before InitialiseViewModel runs.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.DataEnums

Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class DLAdjustment_SelectBreakdownByTransIDViewModelCollection
    Inherits ListBaseViewModelCollection(Of DLAdjustment_SelectBreakdownByTransIDViewModel)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Standalone form: there is no updateable parent, the list is not a dependency view model, and
    ''' only the container is linked.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing

        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        Me.InitialiseViewModel()
    End Sub

    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel,
                    Optional ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate parent is given, the updateable parent also serves as ParentViewModel.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        Me.ParentContainerViewModel = ParentContainerViewModel
        Me.InitialiseViewModel()
    End Sub

    Public Function Add(DLAdjustment_SelectBreakdownByTransIDModel As DLAdjustment_SelectBreakdownByTransIDModel) As DLAdjustment_SelectBreakdownByTransIDViewModel
        Dim DLAdjustment_SelectBreakdownByTransIDViewModel As DLAdjustment_SelectBreakdownByTransIDViewModel

        ' Wraps the model in a view model that refers back to this collection and hands the new
        ' item to the caller.
        DLAdjustment_SelectBreakdownByTransIDViewModel = New DLAdjustment_SelectBreakdownByTransIDViewModel(Me, True) With {
            .ItemModel = DLAdjustment_SelectBreakdownByTransIDModel
        }

        Return DLAdjustment_SelectBreakdownByTransIDViewModel
    End Function

    Public Async Function GetItemsAsync(TransID As Guid) As Task(Of ServerModelListReplyContext(Of DLAdjustment_SelectBreakdownByTransIDModel))
        Dim ServerReply As ServerModelListReplyContext(Of DLAdjustment_SelectBreakdownByTransIDModel)

        ' The whole reply is returned, including a failed one, so callers can check Success
        ' themselves.
        ServerReply = Await New DLAdjustmentProxy(Me.UseMaster, False).SelectBreakdownByTransIDAsync(TransID)
        Await Me.LoadListAsync(ServerReply)

        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of DLAdjustment_SelectBreakdownByTransIDModel)) As Task
        Dim DLAdjustment_SelectBreakdownByTransIDViewModel As DLAdjustment_SelectBreakdownByTransIDViewModel

        ' A failed reply leaves the existing list as it is; only a successful one clears and
        ' rebuilds it.
        If ServerReply.Success Then
            VmList.Clear()

            For Each DLAdjustment_SelectBreakdownByTransIDModel As DLAdjustment_SelectBreakdownByTransIDModel In ServerReply.ModelList
                DLAdjustment_SelectBreakdownByTransIDViewModel = New DLAdjustment_SelectBreakdownByTransIDViewModel(Me, True) With {
                    .ItemModel = DLAdjustment_SelectBreakdownByTransIDModel
                }

                ' Each item is awaited before the next is built, so items load one at a time in
                ' reply order.
                Await DLAdjustment_SelectBreakdownByTransIDViewModel.InitialiseDataloadAsync()
            Next
            RaisePropertyChanged(NameOf(vmList))
        End If

        ' Runs whether or not the reply succeeded, moving the current record to the first item of
        ' whatever list is now held.
        RefreshCollectionList(SetCurrentRecordEnum.First)
    End Function

End Class
