Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Models

Partial Public Class EventDelegateViewModel
    ''' <summary>
    ''' Loads the main invoice through the deposit invoice's own lookup, then sets the pay badge
    ''' from it. InvoiceTransID_DLInvoiceLK_Loaded works as a three-state flag: 0 means not
    ''' started, 1 means loading and 2 means done. Only the first caller does the work, and
    ''' later callers wait for it to finish, so the lookup and badge are set once per instance.
    ''' </summary>
    Public Async Function EnsureDepositInvoiceTransID_DLInvoiceLKLoadedAsync() As Task
        If InvoiceTransID_DLInvoiceLK_Loaded = 0 Then
            ' The flag is set to 1 before the first Await. A caller that arrives while the
            ' deposit lookup is loading then skips this block and waits in the loop below,
            ' instead of starting a second load.
            InvoiceTransID_DLInvoiceLK_Loaded = 1
            ' With no deposit record, InvoiceTransID_DLInvoiceLK keeps whatever it already
            ' held. The badge below is still set if it held a record.
            If Not Me.DepositInvoiceTransID_DLInvoiceLK Is Nothing Then
                Dim _EventDeposit As LKDLInvoiceViewModel = Me.DepositInvoiceTransID_DLInvoiceLK
                Await _EventDeposit.EnsureTransID_DLInvoiceLKLoadedAsync
                ' The invoice is taken from the deposit record's TransID lookup, so it exists
                ' only after that lookup has been awaited.
                Me.InvoiceTransID_DLInvoiceLK = _EventDeposit.TransID_DLInvoiceLK
            End If
            If Not Me.InvoiceTransID_DLInvoiceLK Is Nothing Then
                ' The badge text comes from the invoice's FriendlyName. The colour is always
                ' the "STORE" badge colour, whatever the invoice.
                Me.Badge_PayStatus = Me.InvoiceTransID_DLInvoiceLK.FriendlyName
                Me.Badge_PayBadge = Ultils.ctlBadgeColor("STORE")
            End If
            ' Marking the load done releases any callers polling below. The first caller
            ' passes straight through the loop.
            InvoiceTransID_DLInvoiceLK_Loaded = 2
        End If

        ' Callers that found the load in progress poll every 10 ms until the flag leaves 1.
        ' They return only once the invoice and badge have been set.
        While InvoiceTransID_DLInvoiceLK_Loaded = 1
            Await Task.Delay(10)
        End While
    End Function


End Class
