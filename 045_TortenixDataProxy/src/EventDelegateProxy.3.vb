' Fetches lists of event delegate records filtered by one GUID-valued field. Each method builds a
' single "Name=value" parameter string. It passes that string, an endpoint path and the UseMaster
' flag to the inherited GetListAsync and returns its reply unchanged.
Imports Tortenix.Core

Partial Public Class EventDelegateProxy
    Inherits TortenixBaseProxy

#Region "Implementations - Getters"

    ''' <summary>
    ''' Every getter below follows this shape. Only the key before "=" and the endpoint path differ,
    ''' so a new filter must set both to what the server route expects.
    ''' </summary>
    Public Async Function GetEventDelegateByDepositInvoiceTransIDAsync(DepositInvoiceTransID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of Xperios.Models.EventDelegateModel))
        ' String.Format writes the Guid in its default hyphenated form, only hex digits and
        ' hyphens, so the value needs no escaping in the parameter string.
        Dim _param As String = String.Format("DepositInvoiceTransID={0}", DepositInvoiceTransID)
        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' synchronization context. UseMaster is passed through as given.
        Return Await Me.GetListAsync(Of Xperios.Models.EventDelegateModel)("EventDelegate/GetEventDelegateByDepositInvoiceTransIDAsync", _param, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetEventDelegateByDebtorAsync(Debtor As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of Xperios.Models.EventDelegateModel))
        Dim _param As String = String.Format("Debtor={0}", Debtor)
        Return Await Me.GetListAsync(Of Xperios.Models.EventDelegateModel)("EventDelegate/GetEventDelegateByDebtorAsync", _param, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetEventDelegateByInterestSourceAsync(InterestSource As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of Xperios.Models.EventDelegateModel))
        Dim _param As String = String.Format("InterestSource={0}", InterestSource)
        Return Await Me.GetListAsync(Of Xperios.Models.EventDelegateModel)("EventDelegate/GetEventDelegateByInterestSourceAsync", _param, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetEventDelegateByBursary1Async(Bursary1 As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of Xperios.Models.EventDelegateModel))
        Dim _param As String = String.Format("Bursary1={0}", Bursary1)
        Return Await Me.GetListAsync(Of Xperios.Models.EventDelegateModel)("EventDelegate/GetEventDelegateByBursary1Async", _param, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Bursary1 and Bursary2 each have their own endpoint and key, so finding delegates by either
    ''' bursary takes two calls.
    ''' </summary>
    Public Async Function GetEventDelegateByBursary2Async(Bursary2 As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of Xperios.Models.EventDelegateModel))
        Dim _param As String = String.Format("Bursary2={0}", Bursary2)
        Return Await Me.GetListAsync(Of Xperios.Models.EventDelegateModel)("EventDelegate/GetEventDelegateByBursary2Async", _param, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetEventDelegateByDiscountCodeIDAsync(DiscountCodeID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of Xperios.Models.EventDelegateModel))
        Dim _param As String = String.Format("DiscountCodeID={0}", DiscountCodeID)
        Return Await Me.GetListAsync(Of Xperios.Models.EventDelegateModel)("EventDelegate/GetEventDelegateByDiscountCodeIDAsync", _param, UseMaster).ConfigureAwait(False)
    End Function

#End Region ' Implementations - Getters

End Class
