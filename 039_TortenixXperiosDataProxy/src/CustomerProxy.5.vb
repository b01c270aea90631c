' Customer lookups that each turn one or two search values into a filter text and pass it to
' CustomerLookupAsync, returning that reply unchanged. Every method first reads UseMasterDatabase
' to choose between tblCustomerMaster and tblCustomer, then prefixes each column in the filter
' with that table name. String values have every single quote doubled before being wrapped in
' quotes. Guid and Integer values are wrapped in quotes as formatted, without that step.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class CustomerProxy
    Inherits TortenixBaseProxy
    Implements ICustomerProxy

#Region "Customer"

    Public Async Function CustomerLookupByCustomerIDAsync(CustomerID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKCustomerModel))

        ' The table name is read on each call, so a change to UseMasterDatabase takes effect on
        ' the next lookup with no other step.
        Dim DBTable As String = If(UseMasterDatabase, "tblCustomerMaster", "tblCustomer")

        Return Await CustomerLookupAsync($"{DBTable}.CustomerID = '{CustomerID}'")

    End Function

    Public Async Function CustomerLookupByCustomerNoAsync(CustomerNo As Integer) As Task(Of ServerLKModelListReplyContext(Of LKCustomerModel))

        Dim DBTable As String = If(UseMasterDatabase, "tblCustomerMaster", "tblCustomer")

        Return Await CustomerLookupAsync($"{DBTable}.CustomerNo = '{CustomerNo}'")

    End Function

    Public Async Function CustomerLookupByCustomerPrefixAsync(CustomerPrefix As String) As Task(Of ServerLKModelListReplyContext(Of LKCustomerModel))

        Dim DBTable As String = If(UseMasterDatabase, "tblCustomerMaster", "tblCustomer")

        ' Doubling quotes keeps the value inside its own quotes: a prefix of O'K becomes 'O''K' in
        ' the filter.
        Return Await CustomerLookupAsync($"{DBTable}.CustomerPrefix = '{Replace(CustomerPrefix, "'", "''")}'")

    End Function

    Public Async Function CustomerLookupByCustomerSuffixAsync(CustomerSuffix As String) As Task(Of ServerLKModelListReplyContext(Of LKCustomerModel))

        Dim DBTable As String = If(UseMasterDatabase, "tblCustomerMaster", "tblCustomer")

        Return Await CustomerLookupAsync($"{DBTable}.CustomerSuffix = '{Replace(CustomerSuffix, "'", "''")}'")

    End Function

    Public Async Function CustomerLookupByContactNameContactIDAsync(ContactName As String, ContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKCustomerModel))

        Dim DBTable As String = If(UseMasterDatabase, "tblCustomerMaster", "tblCustomer")

        ' The two conditions are joined with And, so a row must match the name and the contact ID
        ' together.
        Return Await CustomerLookupAsync($"{DBTable}.ContactName = '{Replace(ContactName, "'", "''")}' And {DBTable}.ContactID = '{ContactID}'")

    End Function

    Public Async Function CustomerLookupByLastNameContactIDAsync(LastName As String, ContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKCustomerModel))

        Dim DBTable As String = If(UseMasterDatabase, "tblCustomerMaster", "tblCustomer")

        Return Await CustomerLookupAsync($"{DBTable}.LastName = '{Replace(LastName, "'", "''")}' And {DBTable}.ContactID = '{ContactID}'")

    End Function

    Public Async Function CustomerLookupByPostCodeAsync(PostCode As String) As Task(Of ServerLKModelListReplyContext(Of LKCustomerModel))

        Dim DBTable As String = If(UseMasterDatabase, "tblCustomerMaster", "tblCustomer")

        ' Only the post code needs escaping here, because the table name always comes from the
        ' fixed pair chosen above.
        Return Await CustomerLookupAsync($"{DBTable}.PostCode = '{Replace(PostCode, "'", "''")}'")

    End Function

#End Region

End Class
