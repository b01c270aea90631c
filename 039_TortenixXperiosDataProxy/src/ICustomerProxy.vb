' Declares a disposable, asynchronous contract for reading customers by number or through a
' lookup, and for setting a customer's sync flag.
Imports System.Data.Common
Imports System.Net.Http
Imports System.Text.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Interface ICustomerProxy
    Inherits IDisposable

    Function GetCustomerByCustomerNoAsync(CustomerNo As Integer) As Task(Of ServerModelListReplyContext(Of CustomerModel))
    Function CustomerLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKCustomerModel))
    ''' <summary>
    ''' The sync flag is passed together with the full customer model that it applies to.
    ''' </summary>
    Function UpdateCustomerToSyncAsync(RecordInSync As Boolean, syncCustomerModel As CustomerModel) As Task(Of ServerReplyContext)

End Interface
