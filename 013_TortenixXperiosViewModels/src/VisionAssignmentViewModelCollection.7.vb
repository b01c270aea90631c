' Turns server model data into view models for this collection, either reloading from a server
' reply or merging a model list into the current items by their VisionAssignment value, awaiting
' each item's loading before the next.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class VisionAssignmentViewModelCollection
    Inherits ListBaseViewModelCollection(Of VisionAssignmentViewModel)
#Region "Data Loading"

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of VisionAssignmentModel), Optional ClearList As Boolean = True) As Task

        'Check if we got the data from the server okay
        If ServerReply.Success = False Then Exit Function

        ' Passing False keeps the current items and adds to them instead of replacing them.
        If ClearList = True Then VmList.Clear()


        For Each itemModelItem In ServerReply.ModelList
            Dim ItemVm As New VisionAssignmentViewModel(Me, True, itemModelItem, Nothing, False)
            Await ItemVm.InitialiseDataloadAsync()
        Next

        'We modified the list, so give our treeview a poke to update
        RaisePropertyChanged(NameOf(VmList))
        RaisePropertyChanged(NameOf(VmFilteredList))
    End Function


    ''' <summary>
    ''' Unlike the full load, this raises no property-change notification for the lists.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ItemList As List(Of VisionAssignmentModel)) As Task

        For Each itemModelItem In ItemList

            ' Duplicates resolve to the first match; no match gives Nothing, which leads to a new
            ' view model.
            Dim ItemVm As VisionAssignmentViewModel = VmList.Where(Function(x) x.VisionAssignment = itemModelItem.VisionAssignment).FirstOrDefault
            If IsNothing(ItemVm) Then
                ItemVm = New VisionAssignmentViewModel(Me, True, itemModelItem, Nothing, False)
            Else
                ' A matched view model is reused, with the new model swapped in.
                ItemVm.ItemModel = itemModelItem
            End If

            Await ItemVm.InitialiseDataloadAsync
            ' Linked tables load only after this item's initialisation has completed.
            Await ItemVm.GetLinkedTablesAsync
        Next

    End Function

#End Region

End Class
