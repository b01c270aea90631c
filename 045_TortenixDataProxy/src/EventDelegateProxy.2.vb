' Fetches EventDelegateModel records by a single Guid key, either one record by its own key or
' lists filtered by a related key. Each method builds a one-pair query string, name=value, and
' passes it with a route name and the caller's UseMaster flag unchanged to the inherited GetAsync
' or GetListAsync. No state is kept between calls, so the methods can be called in any order.
Imports Tortenix.Core
Imports Tortenix.Models


Partial Public Class EventDelegateProxy
    Inherits TortenixBaseProxy


#Region "Get"
    ''' <summary>
    ''' This is the only lookup here that returns a single-model reply, and it uses the bare
    ''' "EventDelegate" route rather than a method-specific one.
    ''' </summary>
    Public Async Function GetEventDelegateAsync(EventDelegate As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of EventDelegateModel))
        ' The Guid is written in its default hyphenated hex form, so the value holds only hex
        ' digits and hyphens.
        Dim CollectString As String = $"EventDelegate={EventDelegate}"
        Return Await Me.GetAsync(Of EventDelegateModel)("EventDelegate", CollectString, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Each list lookup uses the route "EventDelegate/" plus its own method name, with a query key
    ''' equal to its parameter name; a new filter must keep both in step.
    ''' </summary>
    Public Async Function GetEventDelegateByVATCodeAsync(VATCode As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))
        Dim CollectString As String = $"VATCode={VATCode}"
        ' ConfigureAwait(False) lets the rest of the method resume without returning to the
        ' caller's synchronization context.
        Return Await Me.GetListAsync(Of EventDelegateModel)("EventDelegate/GetEventDelegateByVATCodeAsync", CollectString, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetEventDelegateByAdditionalInformationFormAsync(AdditionalInformationForm As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))
        Dim CollectString As String = $"AdditionalInformationForm={AdditionalInformationForm}"
        Return Await Me.GetListAsync(Of EventDelegateModel)("EventDelegate/GetEventDelegateByAdditionalInformationFormAsync", CollectString, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetEventDelegateByPupilIDAsync(PupilID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))
        Dim CollectString As String = $"PupilID={PupilID}"
        Return Await Me.GetListAsync(Of EventDelegateModel)("EventDelegate/GetEventDelegateByPupilIDAsync", CollectString, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetEventDelegateByEventIDAsync(EventID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))
        Dim CollectString As String = $"EventID={EventID}"
        Return Await Me.GetListAsync(Of EventDelegateModel)("EventDelegate/GetEventDelegateByEventIDAsync", CollectString, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetEventDelegateByBookerAsync(Booker As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))
        Dim CollectString As String = $"Booker={Booker}"
        Return Await Me.GetListAsync(Of EventDelegateModel)("EventDelegate/GetEventDelegateByBookerAsync", CollectString, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' This filters by invoice transaction key and, like the other list lookups, returns a list
    ''' reply rather than a single record.
    ''' </summary>
    Public Async Function GetEventDelegateByInvoiceTransIDAsync(InvoiceTransID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))
        Dim CollectString As String = $"InvoiceTransID={InvoiceTransID}"
        Return Await Me.GetListAsync(Of EventDelegateModel)("EventDelegate/GetEventDelegateByInvoiceTransIDAsync", CollectString, UseMaster).ConfigureAwait(False)
    End Function
#End Region

End Class
