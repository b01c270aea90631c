' Asynchronous customer access contract: predicate lookup, fetch by customer number, and sync-flag
' update; implementations are disposable.
Imports Tortenix.Core
Imports Tortenix.Xperios.Models

Public Interface ICustomerProxy
    Inherits IDisposable

    Function CustomerLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKCustomerModel))
    ''' <summary>
    ''' Replies with a model list even though one customer number is given.
    ''' </summary>
    Function GetCustomerByCustomerNoAsync(CustomerNo As Integer) As Task(Of ServerModelListReplyContext(Of CustomerModel))
    Function UpdateCustomerToSyncAsync(RecordInSync As Boolean, syncCustomerModel As CustomerModel) As Task(Of ServerReplyContext)
End Interface
