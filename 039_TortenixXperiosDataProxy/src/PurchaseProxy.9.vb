' Two async queries build one name=value parameter string from a Guid and pass it with a Purchase
' route to the inherited GetModelListAsync, returning its reply unchanged. They hold no state and
' differ only in route and parameter name.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class PurchaseProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Get the list of purchase models
    ''' </summary>
    Public Async Function GetPurchaseModelListByDebtorAsync(
                                                           ByVal Debtor As Guid
                                                           ) As Task(Of ServerModelListReplyContext(Of PurchaseModel))

        ' The Guid interpolates in its default hyphenated hex form, so the value needs no
        ' escaping.
        Dim parameters As String = $"Debtor={Debtor}"
        ' ConfigureAwait(False) avoids resuming on the caller's context, since nothing after the
        ' await depends on it.
        Dim reply As ServerModelListReplyContext(Of PurchaseModel) = Await Me.GetModelListAsync(Of PurchaseModel)($"Purchase/GetPurchaseModelListByDebtor", parameters).ConfigureAwait(False)
        Return reply

    End Function

    ''' <summary>
    ''' Get the list of purchase models
    ''' </summary>
    Public Async Function GetPurchaseModelListByTerm1InvoiceLineIDAsync(
                                                           ByVal Term1InvoiceLineID As Guid
                                                           ) As Task(Of ServerModelListReplyContext(Of PurchaseModel))

        ' This uses the same shape as the debtor query: name=value.
        Dim parameters As String = $"Term1InvoiceLineID={Term1InvoiceLineID}"
        ' Only the route and parameter name differ from the debtor query.
        Dim reply As ServerModelListReplyContext(Of PurchaseModel) = Await Me.GetModelListAsync(Of PurchaseModel)($"Purchase/GetPurchaseModelListByTerm1InvoiceLineID", parameters).ConfigureAwait(False)
        ' The reply is not checked here, so callers must inspect it themselves.
        Return reply

    End Function

End Class
