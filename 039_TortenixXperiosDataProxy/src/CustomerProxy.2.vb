' Customer operations for the proxy, each handing the "Customer" route to a generic base-class
' call for querying, saving or syncing. Queries build a URL-encoded request string of name=value
' pairs. Saves call AcceptAllChanges on the affected models only when the server reply reports
' success. Single-record sync wraps the model in a list and reuses the list method.
Imports System.Net.Http
Imports System.Text.Json
Imports System.Text.Json.Serialization
Imports Azure.Core
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

Partial Public Class CustomerProxy
    Inherits TortenixBaseProxy
    Implements ICustomerProxy
#Region "GetCustomerByWorkEmail"
    Public Async Function GetCustomerModelListByWorkEmailAsync(WorkEmail As String) As Task(Of ServerModelListReplyContext(Of CustomerModel))
        ' The request string takes the form "WorkEmail=value", with the address URL-encoded.
        Dim ReqStr = String.Format("WorkEmail={0}", System.Uri.EscapeDataString(If(WorkEmail, String.Empty)))
        Return Await GetModelListAsync(Of CustomerModel)("Customer/GetCustomerModelListByWorkEmail", ReqStr).ConfigureAwait(False)
    End Function
#End Region

#Region "GetCustomerModelListByIndividualContactNameFirstNameLastNameEmailFinanceEmail"
    Public Async Function GetCustomerModelListByIndividualContactNameFirstNameLastNameEmailFinanceEmailAsync(Individual As Boolean, ContactName As String, FirstName As String, LastName As String, Email As String, FinanceEmail As String) As Task(Of ServerModelListReplyContext(Of CustomerModel))
        ' Individual goes in unescaped as "True" or "False", and each Nothing string becomes an
        ' empty value, so all six keys are always sent; for example LastName "Smith & Co" becomes
        ' "LastName=Smith%20%26%20Co".
        Dim ReqStr = String.Format("Individual={0}&ContactName={1}&FirstName={2}&LastName={3}&Email={4}&FinanceEmail={5}", Individual, System.Uri.EscapeDataString(If(ContactName, String.Empty)), System.Uri.EscapeDataString(If(FirstName, String.Empty)), System.Uri.EscapeDataString(If(LastName, String.Empty)), System.Uri.EscapeDataString(If(Email, String.Empty)), System.Uri.EscapeDataString(If(FinanceEmail, String.Empty)))
        Return Await GetModelListAsync(Of CustomerModel)("Customer/GetCustomerModelListByIndividualContactNameFirstNameLastNameEmailFinanceEmail", ReqStr).ConfigureAwait(False)
    End Function
#End Region

#Region "UpdateCustomerModel"
    Public Async Function UpdateCustomerModelAsync(CustomerModel As CustomerModel) As Task(Of ServerReplyContext)
        Dim RtnReply = Await UpdateModelAsync(Of CustomerModel)("Customer", CustomerModel).ConfigureAwait(False)
        ' Changes are accepted only after a successful save, so a failed save keeps the model's
        ' pending changes for a retry.
        If RtnReply.Success = True Then
            CustomerModel.AcceptAllChanges()
        End If
        Return RtnReply
    End Function
#End Region

#Region "UpdateCustomerModelList"
    Public Async Function UpdateCustomerModelListAsync(CustomerModels As List(Of CustomerModel)) As Task(Of ServerReplyContext)
        ' An empty list makes no server call and returns a new ServerReplyContext; the list itself
        ' must not be Nothing.
        If CustomerModels.Count() > 0 Then
            ' Unchanged models are filtered out; if every model is unchanged, an empty list is
            ' still sent.
            Dim UpdateCustomerModelList = CustomerModels.Where(Function(m) m.IsAddedOrModified = True Or m.IsDeleted = True).ToList
            Dim UpdateServerReply = Await UpdateModelListAsync(Of CustomerModel)("Customer", UpdateCustomerModelList).ConfigureAwait(False)
            If UpdateServerReply.Success = True Then
                ' Only the models that were actually sent have their changes accepted.
                For Each c In UpdateCustomerModelList
                    c.AcceptAllChanges()
                Next
            End If
            Return UpdateServerReply
        Else
            Return New ServerReplyContext
        End If
    End Function
#End Region

#Region "GetCustomerToSync"
    Public Async Function GetCustomerToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of CustomerModel))
        ' The paging window (Offset, Take) and the split mode pass through unchanged to the
        ' generic sync query.
        Return Await GetToSyncAsync(Of CustomerModel)("Customer", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function
#End Region

#Region "UpdateCustomerToSync"
    Public Async Function UpdateCustomerToSyncAsync(RecordInSync As Boolean, CustomerModel As CustomerModel) As Task(Of ServerReplyContext)
        ' The single model becomes a one-element list, so it follows the same path as a list sync.
        Return Await UpdateCustomerListToSyncAsync(RecordInSync, New List(Of CustomerModel) From {CustomerModel}).ConfigureAwait(False)
    End Function
#End Region
End Class
