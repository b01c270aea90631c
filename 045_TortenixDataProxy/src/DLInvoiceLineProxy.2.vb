' Each method fetches the list of invoice lines whose single Guid column matches the given value.
' It formats that value as a "Name=value" parameter string and passes it, with a route named after
' the method itself, to the inherited GetListAsync, forwarding UseMaster unchanged. The methods
' share no state, so they can be called in any order.
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class DLInvoiceLineProxy
    Inherits TortenixBaseProxy

    ' Get DLInvoiceLine By properties...
    'Bursary1 As Guid?
    Public Async Function GetDLInvoiceLineByBursary1Async(ByVal Bursary1 As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))
        ' A Guid formats in its default form of hyphen-separated hex digits, so this gives
        ' "Bursary1=" followed by 36 characters that need no escaping.
        Dim parms As String = String.Format("Bursary1={0}", Bursary1)
        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' synchronisation context.
        Return Await GetListAsync(Of DLInvoiceLineModel)("DLInvoiceLine/GetDLInvoiceLineByBursary1Async", parms, UseMaster).ConfigureAwait(False)
    End Function
    'Bursary2 As Guid?
    Public Async Function GetDLInvoiceLineByBursary2Async(ByVal Bursary2 As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))
        Dim parms As String = String.Format("Bursary2={0}", Bursary2)
        ' The route and the parameter name are separate literal strings, so renaming a column
        ' means editing both by hand.
        Return Await GetListAsync(Of DLInvoiceLineModel)("DLInvoiceLine/GetDLInvoiceLineByBursary2Async", parms, UseMaster).ConfigureAwait(False)
    End Function
    'Remission As Guid?
    Public Async Function GetDLInvoiceLineByRemissionAsync(ByVal Remission As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))
        Dim parms As String = String.Format("Remission={0}", Remission)
        Return Await GetListAsync(Of DLInvoiceLineModel)("DLInvoiceLine/GetDLInvoiceLineByRemissionAsync", parms, UseMaster).ConfigureAwait(False)
    End Function
    'DiscountCodeID As Guid?
    Public Async Function GetDLInvoiceLineByDiscountCodeIDAsync(ByVal DiscountCodeID As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))
        ' DiscountCodeID is taken as a non-nullable Guid although the column comment marks it
        ' Guid?, so no null can be sent as the filter.
        Dim parms As String = String.Format("DiscountCodeID={0}", DiscountCodeID)
        Return Await GetListAsync(Of DLInvoiceLineModel)("DLInvoiceLine/GetDLInvoiceLineByDiscountCodeIDAsync", parms, UseMaster).ConfigureAwait(False)
    End Function
    ' Common...
    'CreatedBy As Guid
    Public Async Function GetDLInvoiceLineByCreatedByAsync(ByVal CreatedBy As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))
        Dim parms As String = String.Format("CreatedBy={0}", CreatedBy)
        ' UseMaster is only forwarded here, and GetListAsync alone decides what it changes.
        Return Await GetListAsync(Of DLInvoiceLineModel)("DLInvoiceLine/GetDLInvoiceLineByCreatedByAsync", parms, UseMaster).ConfigureAwait(False)
    End Function
    'AuthorisedBy As Guid
    Public Async Function GetDLInvoiceLineByAuthorisedByAsync(ByVal AuthorisedBy As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))
        Dim parms As String = String.Format("AuthorisedBy={0}", AuthorisedBy)
        ' The reply context from GetListAsync is returned as is, with no checks on its contents.
        Return Await GetListAsync(Of DLInvoiceLineModel)("DLInvoiceLine/GetDLInvoiceLineByAuthorisedByAsync", parms, UseMaster).ConfigureAwait(False)
    End Function

End Class
