' Each public function here turns one Guid filter into a single "Name=value" field string and
' hands it, with a fixed "EventDelegate/GetEventDelegateModelListBy..." route, to
' GetModelListAsync inherited from TortenixBaseProxy. The reply context that method produces is
' returned unchanged. The functions share no state and need no call order, so any of them can be
' awaited alone or concurrently. In each one, the route suffix and the field name come from the
' same filter name.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class EventDelegateProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' 按Booker获取委托理事列表
    ''' </summary>
    ''' <param name="Booker"></param>
    ''' <returns></returns>
    Public Async Function GetEventDelegateModelListByBookerAsync(Booker As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))
        Dim Fields As String
        ' Field layout is the name, "=", then the Guid in its default 36-character hyphenated
        ' form. For Booker that is 7 + 36 = 43 characters. The text before "=" must match the
        ' server's parameter name exactly.
        Fields = String.Format("Booker={0}", Booker)
        ' ConfigureAwait(False) lets the rest of the method run off the caller's captured context;
        ' nothing after the await needs that context, since the result is simply returned.
        Return Await GetModelListAsync(Of EventDelegateModel)("EventDelegate/GetEventDelegateModelListByBooker", Fields).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' 按Debtor获取委托理事列表
    ''' </summary>
    ''' <param name="Debtor"></param>
    ''' <returns></returns>
    Public Async Function GetEventDelegateModelListByDebtorAsync(Debtor As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))
        Dim Fields As String
        ' Guid is a value type, so Debtor can never be Nothing, and every value formats to the
        ' same fixed 36-character form.
        Fields = String.Format("Debtor={0}", Debtor)
        ' The route suffix and the field name are both Debtor; renaming either one here means
        ' matching it on the server as well.
        Return Await GetModelListAsync(Of EventDelegateModel)("EventDelegate/GetEventDelegateModelListByDebtor", Fields).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' 按DiscountCodeID获取委托理事列表
    ''' </summary>
    ''' <param name="DiscountCodeID"></param>
    ''' <returns></returns>
    Public Async Function GetEventDelegateModelListByDiscountCodeIDAsync(DiscountCodeID As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))
        Dim Fields As String
        ' "DiscountCodeID=" is 15 characters, so the field string is 15 + 36 = 51 characters.
        Fields = String.Format("DiscountCodeID={0}", DiscountCodeID)
        Return Await GetModelListAsync(Of EventDelegateModel)("EventDelegate/GetEventDelegateModelListByDiscountCodeID", Fields).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' 按InvoiceTransID获取委托理事列表
    ''' </summary>
    ''' <param name="InvoiceTransID"></param>
    ''' <returns></returns>
    Public Async Function GetEventDelegateModelListByInvoiceTransIDAsync(InvoiceTransID As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))
        Dim Fields As String
        ' Guid formatting does not depend on culture, so String.Format yields the same text under
        ' any machine locale.
        Fields = String.Format("InvoiceTransID={0}", InvoiceTransID)
        Return Await GetModelListAsync(Of EventDelegateModel)("EventDelegate/GetEventDelegateModelListByInvoiceTransID", Fields).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' 按DepositInvoiceTransID获取委托理事列表
    ''' </summary>
    ''' <param name="DepositInvoiceTransID"></param>
    ''' <returns></returns>
    Public Async Function GetEventDelegateModelListByDepositInvoiceTransIDAsync(DepositInvoiceTransID As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))
        Dim Fields As String
        ' With the 22-character prefix "DepositInvoiceTransID=", the field string runs to 22 + 36
        ' = 58 characters.
        Fields = String.Format("DepositInvoiceTransID={0}", DepositInvoiceTransID)
        Return Await GetModelListAsync(Of EventDelegateModel)("EventDelegate/GetEventDelegateModelListByDepositInvoiceTransID", Fields).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' 按EventID获取委托理事列表
    ''' </summary>
    ''' <param name="EventID"></param>
    ''' <returns></returns>
    Public Async Function GetEventDelegateModelListByEventIDAsync(EventID As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))
        Dim Fields As String
        Fields = String.Format("EventID={0}", EventID)
        Return Await GetModelListAsync(Of EventDelegateModel)("EventDelegate/GetEventDelegateModelListByEventID", Fields).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' 按InterestSource获取委托理事列表
    ''' </summary>
    ''' <param name="InterestSource"></param>
    ''' <returns></returns>
    Public Async Function GetEventDelegateModelListByInterestSourceAsync(InterestSource As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))
        Dim Fields As String
        ' InterestSource is taken as a Guid like the other filters, so it is sent in the same
        ' hyphenated form.
        Fields = String.Format("InterestSource={0}", InterestSource)
        Return Await GetModelListAsync(Of EventDelegateModel)("EventDelegate/GetEventDelegateModelListByInterestSource", Fields).ConfigureAwait(False)
    End Function

End Class
