' Builds a query string for each customer lookup and passes it, with a route under "Customer", to
' the inherited GetModelAsync or GetModelListAsync, returning that reply unchanged. String
' arguments become empty when Nothing and are URI-escaped; Guid, Integer and Boolean values are
' interpolated directly.
Imports Tortenix.Xperios.Common
Imports Tortenix.Xperios.Common.Utils
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class CustomerProxy

    Inherits TortenixBaseProxy

    Implements ICustomerProxy

    Public Async Function GetCustomerModelAsync(ByVal CustomerID As Guid, ByVal IncludeContact As Boolean) As Task(Of ServerModelReplyContext(Of CustomerModel))
        ' IncludeContact formats through Boolean.ToString, so the query ends in
        ' IncludeContact=True or IncludeContact=False.
        Dim Parms = $"CustomerID={CustomerID}&IncludeContact={IncludeContact}"
        ' ConfigureAwait(False) lets the continuation resume without capturing the caller's
        ' synchronization context.
        Return Await GetModelAsync(Of CustomerModel)("Customer", Parms).ConfigureAwait(False)
    End Function

    Public Async Function GetCustomerModelListByCustomerIDAsync(CustomerID As Guid) As Task(Of ServerModelListReplyContext(Of CustomerModel))
        ' A Guid interpolates in its default hyphenated hex form, which contains no characters
        ' that need escaping.
        Dim Parms = $"CustomerID={CustomerID}"
        Return Await GetModelListAsync(Of CustomerModel)($"Customer/GetCustomerModelListByCustomerID", Parms).ConfigureAwait(False)
    End Function

    Public Async Function GetCustomerModelListByCustomerNoAsync(CustomerNo As Integer) As Task(Of ServerModelListReplyContext(Of CustomerModel))
        Dim Parms = $"CustomerNo={CustomerNo}"
        Return Await GetModelListAsync(Of CustomerModel)($"Customer/GetCustomerModelListByCustomerNo", Parms).ConfigureAwait(False)
    End Function

    Public Async Function GetCustomerModelListByCustomerPrefixAsync(CustomerPrefix As String) As Task(Of ServerModelListReplyContext(Of CustomerModel))
        ' Nothing becomes an empty value, giving "CustomerPrefix=" instead of passing Nothing to
        ' EscapeDataString; spaces or & are percent-encoded so they cannot split the query.
        Dim Parms = $"CustomerPrefix={Uri.EscapeDataString(If(CustomerPrefix, ""))}"
        Return Await GetModelListAsync(Of CustomerModel)($"Customer/GetCustomerModelListByCustomerPrefix", Parms).ConfigureAwait(False)
    End Function

    Public Async Function GetCustomerModelListByCustomerSuffixAsync(CustomerSuffix As String) As Task(Of ServerModelListReplyContext(Of CustomerModel))
        Dim Parms = $"CustomerSuffix={Uri.EscapeDataString(If(CustomerSuffix, ""))}"
        Return Await GetModelListAsync(Of CustomerModel)($"Customer/GetCustomerModelListByCustomerSuffix", Parms).ConfigureAwait(False)
    End Function

    Public Async Function GetCustomerModelListByContactNameContactIDAsync(ByVal ContactName As String, ByVal ContactID As Guid) As Task(Of ServerModelListReplyContext(Of CustomerModel))
        ' Only ContactName is escaped, because ContactID is a Guid.
        Dim Parms = $"ContactName={Uri.EscapeDataString(If(ContactName, ""))}&ContactID={ContactID}"
        Return Await GetModelListAsync(Of CustomerModel)($"Customer/GetCustomerModelListByContactNameContactID", Parms).ConfigureAwait(False)


    End Function


End Class
