' Builds DLAdjustmentModel list lookups for a partial proxy class that extends TortenixBaseProxy.
' Every method pairs a fixed route, "DLAdjustment/" plus its own name without the Async suffix,
' with a query string made from its Guid arguments, then awaits GetModelListAsync with both. The
' methods keep no state and share only that call, so they can run in any order or at the same
' time. Error and empty-result handling come entirely from GetModelListAsync.
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Text.Json
Imports System.Threading.Tasks
Imports Newtonsoft
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DLAdjustmentProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Each method sends one Guid key (two for the debtor lookup) as query text to
    ''' GetModelListAsync and returns its reply unchanged.
    ''' </summary>
    Public Async Function GetDLAdjustmentModelListByDiscountCodeIDAsync(ByVal DiscountCodeID As Guid) As Task(Of ServerModelListReplyContext(Of DLAdjustmentModel))
        ' Reply starts as Nothing but is always replaced by the awaited result; if the call
        ' throws, the exception surfaces through the returned task instead.
        Dim Reply As ServerModelListReplyContext(Of DLAdjustmentModel) = Nothing
        ' The route must match the server action name exactly, because nothing here checks it
        ' before the request is sent.
        Dim UrlHead As String = "DLAdjustment/GetDLAdjustmentModelListByDiscountCodeID"
        ' A Guid formats as 36 hex digits and hyphens, so the value needs no URL escaping.
        Dim Params As String = String.Format("DiscountCodeID={0}", DiscountCodeID)
        ' ConfigureAwait(False) lets the method resume on any thread; nothing after the await
        ' depends on the caller's context.
        Reply = Await GetModelListAsync(Of DLAdjustmentModel)(UrlHead, Params).ConfigureAwait(False)
        Return Reply
    End Function

    Public Async Function GetDLAdjustmentModelListByDebtorInvoiceTransIDAsync(ByVal Debtor As Guid, ByVal InvoiceTransID As Guid) As Task(Of ServerModelListReplyContext(Of DLAdjustmentModel))
        Dim Reply As ServerModelListReplyContext(Of DLAdjustmentModel) = Nothing
        Dim UrlHead As String = "DLAdjustment/GetDLAdjustmentModelListByDebtorInvoiceTransID"
        ' The two pairs are joined with an ampersand, Debtor first, e.g. "Debtor=<36
        ' chars>&InvoiceTransID=<36 chars>".
        Dim Params As String = String.Format("Debtor={0}&InvoiceTransID={1}", Debtor, InvoiceTransID)
        Reply = Await GetModelListAsync(Of DLAdjustmentModel)(UrlHead, Params).ConfigureAwait(False)
        Return Reply
    End Function

    Public Async Function GetDLAdjustmentModelListByLedgerCodeAsync(ByVal LedgerCode As Guid) As Task(Of ServerModelListReplyContext(Of DLAdjustmentModel))
        Dim Reply As ServerModelListReplyContext(Of DLAdjustmentModel) = Nothing
        Dim UrlHead As String = "DLAdjustment/GetDLAdjustmentModelListByLedgerCode"
        ' Guid's default format gives lowercase hex in 8-4-4-4-12 groups, so a key
        ' 3F2504E0-4F89-11D3-9A0C-0305E82C3301 is sent as
        ' LedgerCode=3f2504e0-4f89-11d3-9a0c-0305e82c3301.
        Dim Params As String = String.Format("LedgerCode={0}", LedgerCode)
        Reply = Await GetModelListAsync(Of DLAdjustmentModel)(UrlHead, Params).ConfigureAwait(False)
        Return Reply
    End Function

    Public Async Function GetDLAdjustmentModelListByPupilIDAsync(ByVal PupilID As Guid) As Task(Of ServerModelListReplyContext(Of DLAdjustmentModel))
        Dim Reply As ServerModelListReplyContext(Of DLAdjustmentModel) = Nothing
        Dim UrlHead As String = "DLAdjustment/GetDLAdjustmentModelListByPupilID"
        Dim Params As String = String.Format("PupilID={0}", PupilID)
        Reply = Await GetModelListAsync(Of DLAdjustmentModel)(UrlHead, Params).ConfigureAwait(False)
        Return Reply
    End Function

    Public Async Function GetDLAdjustmentModelListByRemissionAsync(ByVal Remission As Guid) As Task(Of ServerModelListReplyContext(Of DLAdjustmentModel))
        Dim Reply As ServerModelListReplyContext(Of DLAdjustmentModel) = Nothing
        Dim UrlHead As String = "DLAdjustment/GetDLAdjustmentModelListByRemission"
        Dim Params As String = String.Format("Remission={0}", Remission)
        Reply = Await GetModelListAsync(Of DLAdjustmentModel)(UrlHead, Params).ConfigureAwait(False)
        Return Reply
    End Function

    Public Async Function GetDLAdjustmentModelListByServiceTypeAsync(ByVal ServiceType As Guid) As Task(Of ServerModelListReplyContext(Of DLAdjustmentModel))
        Dim Reply As ServerModelListReplyContext(Of DLAdjustmentModel) = Nothing
        Dim UrlHead As String = "DLAdjustment/GetDLAdjustmentModelListByServiceType"
        ' Only the key name and the route differ from the other single-key lookups; the request
        ' and reply handling are the same.
        Dim Params As String = String.Format("ServiceType={0}", ServiceType)
        Reply = Await GetModelListAsync(Of DLAdjustmentModel)(UrlHead, Params).ConfigureAwait(False)
        Return Reply
    End Function

End Class
