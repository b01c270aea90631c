Imports Tortenix.Core
Imports Tortenix.Core.DataProxy
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.DataProxy.XperiosCommandProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceLineViewModel

    Public Overrides Async Function EnsureLedgerItemLoadedAsync() As Task(Of ServerReplyContext)
        'Ensure that we really have the dlinvoicelineid and that we do not have the viewmodelid
        'in this case it is the invoice item ID
        Dim Reply As ServerReplyContext
        ' Runs only when ID holds a value and DLInvoiceLineID is empty or zero. ID is moved into
        ' DLInvoiceLineID and reset to 0 before loading, so the load goes by the line ID. In all
        ' other cases the method returns success without loading anything.
        If ID.HasValue AndAlso (DLInvoiceLineID Is Nothing OrElse DLInvoiceLineID = 0) Then
            DLInvoiceLineID = ID.Value
            ID = 0
            Reply = Await EnsureLoadedAsync()
            ' A successful load with TransValue 0 is still reported as success, but the message
            ' explains that no invoice was found.
            If Reply.Success AndAlso TransValue = 0 Then
                Reply.SuccessMessage = "No Invoice was found associated with this adjustment, either it is currently unallocated or it fell outside the bounds of the currently selected period"
            End If
            Return Reply
        End If

        Return New ServerReplyContext With {.Success = True}

    End Function

End Class
