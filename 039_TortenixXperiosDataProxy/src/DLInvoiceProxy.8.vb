' Runs two async DLInvoice queries, each turning one Guid into a query string and fetching a typed
' model list through the inherited GetModelListAsync.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Partial Public Class DLInvoiceProxy
    Inherits TortenixBaseProxy


    Public Async Function SelectPaymentDueByAsync(TransID As Guid) As Task(Of ServerModelListReplyContext(Of DLInvoice_SelectPaymentDueByModel))
        Dim listOut As ServerModelListReplyContext(Of DLInvoice_SelectPaymentDueByModel)
        ' String.Format writes the Guid in its default D form (hyphenated hex) after the key name.
        Dim property_vars As String = String.Format("TransID={0}", TransID)
        ' ConfigureAwait(False) means the code after the await does not resume on the caller's
        ' captured context.
        listOut = Await GetModelListAsync(Of DLInvoice_SelectPaymentDueByModel)("DLInvoice/SelectPaymentDueBy", property_vars).ConfigureAwait(False)
        Return listOut
    End Function

    Public Async Function Select_OutstandingByDebtorAsync(Debtor As Guid) As Task(Of ServerModelListReplyContext(Of DLInvoice_Select_OutstandingByDebtorModel))
        Dim listOut As ServerModelListReplyContext(Of DLInvoice_Select_OutstandingByDebtorModel)
        ' Same pattern, keyed by Debtor on the Select_OutstandingByDebtor route.
        Dim property_vars As String = String.Format("Debtor={0}", Debtor)
        listOut = Await GetModelListAsync(Of DLInvoice_Select_OutstandingByDebtorModel)("DLInvoice/Select_OutstandingByDebtor", property_vars).ConfigureAwait(False)
        Return listOut
    End Function

End Class
