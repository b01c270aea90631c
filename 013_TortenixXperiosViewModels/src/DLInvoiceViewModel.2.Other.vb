Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Threading.Tasks
Imports Tortenix.Xperios.DataProxy

Partial Public Class DLInvoiceViewModel
    '' Special overload for paged VMs
    Public Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)

        ' Returns the helper's task directly, so callers await it to know the item model is
        ' loaded.
        EnsureItemLoadedAsync = ViewModelHelper.EnsureItemLoadedAsync(Me.ItemModel, "")

    End Function

    Public Overrides Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' Me.ItemModel.ID is read before the call, so a Nothing ItemModel throws here at once
        ' rather than through the returned task.
        GetItemAsync = ViewModelHelper.GetItemAsync_Main(Me.ItemModel, IncludeDependantsMask, Me.Label, Me.ItemModel.TransID)

    End Function

    Public Overrides Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' Same as the overload above, but takes the ID from the caller instead of from ItemModel.
        GetItemAsync = ViewModelHelper.GetItemAsync_Main(Me.ItemModel, IncludeDependantsMask, Me.Label, ID)

    End Function

    ''' <summary>
    ''' Visible only to derived types and this assembly, and works on the current ItemModel.
    ''' </summary>
    Protected Friend Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)

        GetLinkedTablesAsync = ViewModelHelper.GetLinkedTablesAsync(Me.ItemModel)

    End Function

End Class
