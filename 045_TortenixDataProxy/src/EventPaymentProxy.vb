' Wraps the EventPayment server endpoints for callers working with EventPaymentModel objects. Each
' read method turns its arguments into a query string and hands it, with a route and the UseMaster
' flag, to the inherited GetAsync or GetListAsync, returning the reply context unchanged. The
' update methods send models through the inherited UpdateAsync or UpdateListAsync. Only when the
' reply reports success do they call AcceptAllChanges, so the models' change tracking starts
' fresh. No state is kept here beyond what the base class holds, such as the API key.
Imports Tortenix.Core
Imports Tortenix.Models

Public Class EventPaymentProxy
    Inherits TortenixBaseProxy

#Region " Constructors "
    Public Sub New()

        MyBase.New()

    End Sub

    ''' <summary>
    ''' The base class's parameterless constructor still runs implicitly before the key is stored.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub
#End Region

    Public Async Function GetEventPaymentListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventPaymentModel))

        ' String.Format writes the Boolean as True or False, so for example True, 20, 10 gives
        ' IncludeArchive=True&Offset=20&Take=10.
        Dim Query As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)

        Return Await GetListAsync(Of EventPaymentModel)("EventPayment/GetEventPaymentListAsync", Query, UseMaster).ConfigureAwait(False)

    End Function

    Public Async Function GetEventPaymentAsync(EventPayment As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of EventPaymentModel))

        Dim Query As String = String.Format("EventPayment={0}", EventPayment)

        ' The single-item fetch uses the plain EventPayment route rather than a route named after
        ' the method.
        Return Await GetAsync(Of EventPaymentModel)("EventPayment", Query, UseMaster).ConfigureAwait(False)

    End Function

    Public Async Function GetEventPaymentByEventDelegateAsync(EventDelegate As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventPaymentModel))

        Dim Query As String = String.Format("EventDelegate={0}", EventDelegate)

        Return Await GetListAsync(Of EventPaymentModel)("EventPayment/GetEventPaymentByEventDelegateAsync", Query, UseMaster).ConfigureAwait(False)

    End Function


    Public Async Function GetEventPaymentByCardScheduleAsync(CardSchedule As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventPaymentModel))

        Dim Query As String = String.Format("CardSchedule={0}", CardSchedule)

        Return Await GetListAsync(Of EventPaymentModel)("EventPayment/GetEventPaymentByCardScheduleAsync", Query, UseMaster).ConfigureAwait(False)

    End Function

    Public Async Function GetEventPaymentByCardTransactionAsync(CardTransaction As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventPaymentModel))

        Dim Query As String = String.Format("CardTransaction={0}", CardTransaction)

        Return Await GetListAsync(Of EventPaymentModel)("EventPayment/GetEventPaymentByCardTransactionAsync", Query, UseMaster).ConfigureAwait(False)

    End Function

    Public Async Function GetEventPaymentByInvoiceTransIDAsync(InvoiceTransID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventPaymentModel))

        Dim Query As String = String.Format("InvoiceTransID={0}", InvoiceTransID)

        Return Await GetListAsync(Of EventPaymentModel)("EventPayment/GetEventPaymentByInvoiceTransIDAsync", Query, UseMaster).ConfigureAwait(False)

    End Function

    Public Async Function GetEventPaymentByPaymentTransactionRefAsync(PaymentTransactionRef As String, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventPaymentModel))

        ' This is the only free-text argument, so it is escaped for the query string, and Nothing
        ' becomes an empty value instead of failing inside EscapeDataString.
        Dim Query As String = String.Format("PaymentTransactionRef={0}", Uri.EscapeDataString(If(PaymentTransactionRef, "")))

        Return Await GetListAsync(Of EventPaymentModel)("EventPayment/GetEventPaymentByPaymentTransactionRefAsync", Query, UseMaster).ConfigureAwait(False)

    End Function

    Public Async Function UpdateEventPaymentAsync(EventPaymentModel As EventPaymentModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim Reply As ServerReplyContext = Await UpdateAsync(Of EventPaymentModel)("EventPayment", EventPaymentModel, UseMaster).ConfigureAwait(False)

        ' Changes are accepted only on success, so a failed save leaves the model marked as
        ' changed and it can be sent again.
        If (Reply.Success) Then
            EventPaymentModel.AcceptAllChanges()
        End If

        Return Reply

    End Function

    Public Async Function UpdateEventPaymentListAsync(EventPaymentModels As List(Of EventPaymentModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        If (EventPaymentModels.Count > 0) Then
            ' Unchanged models are filtered out so only added, modified or deleted rows are sent.
            ' If the input has items but none qualify, an empty list is still sent to the server.
            Dim UpdateList As List(Of EventPaymentModel) = (From m As EventPaymentModel In EventPaymentModels Where m.IsAddedOrModified Or m.IsDeleted).ToList

            Dim Reply As ServerReplyContext = Await UpdateListAsync(Of EventPaymentModel)("EventPayment", UpdateList, UseMaster).ConfigureAwait(False)
            If Reply.Success Then
                For Each m As EventPaymentModel In UpdateList
                    m.AcceptAllChanges()
                Next
            End If

            Return Reply
        Else
            Return New ServerReplyContext

        End If

    End Function

End Class
