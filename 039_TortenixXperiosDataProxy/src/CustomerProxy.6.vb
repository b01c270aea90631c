' Each customer lookup here builds one filter condition on the customer table and passes it to
' CustomerLookupAsync, which returns the matching lookup models. When UseMasterDatabase is set,
' the table qualifier becomes the master table, so the condition names the same table the lookup
' reads. Text values go inside single quotes, and any apostrophe in them is doubled so the value
' stays inside its literal. The last two methods call server endpoints directly and pass their
' arguments as query strings through the shared base-proxy helpers.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class CustomerProxy
    Inherits TortenixBaseProxy
    Implements ICustomerProxy

    Public Async Function CustomerLookupByZendevioContactIDAsync(ZendevioContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKCustomerModel))
        ' The prefix is chosen on every call, so a change to UseMasterDatabase takes effect at the
        ' next lookup.
        Dim TblNamePrefix As String = "tblCustomer"
        If UseMasterDatabase Then
            TblNamePrefix = "tblCustomerMaster"
        End If
        ' A Guid formats as hex digits and hyphens only, so this value is not escaped the way the
        ' text values are.
        Dim result = Await CustomerLookupAsync(String.Format(TblNamePrefix & ".ZendevioContactID = '{0}'", ZendevioContactID))

        Return result
    End Function

    Public Async Function CustomerLookupByTownAsync(Town As String) As Task(Of ServerLKModelListReplyContext(Of LKCustomerModel))
        Dim TblNamePrefix As String = "tblCustomer"
        If UseMasterDatabase Then
            TblNamePrefix = "tblCustomerMaster"
        End If
        ' For example, the town O'Neill becomes 'O''Neill' in the condition.
        Dim result = Await CustomerLookupAsync(String.Format(TblNamePrefix & ".Town = '{0}'", Replace(Town, "'", "''")))

        Return result
    End Function

    Public Async Function CustomerLookupByEmailAsync(Email As String) As Task(Of ServerLKModelListReplyContext(Of LKCustomerModel))
        Dim TblNamePrefix As String = "tblCustomer"
        If UseMasterDatabase Then
            TblNamePrefix = "tblCustomerMaster"
        End If
        Dim result = Await CustomerLookupAsync(String.Format(TblNamePrefix & ".Email = '{0}'", Replace(Email, "'", "''")))

        Return result
    End Function

    Public Async Function CustomerLookupByWorkEmailAsync(WorkEmail As String) As Task(Of ServerLKModelListReplyContext(Of LKCustomerModel))
        Dim TblNamePrefix As String = "tblCustomer"
        If UseMasterDatabase Then
            TblNamePrefix = "tblCustomerMaster"
        End If
        Dim result = Await CustomerLookupAsync(String.Format(TblNamePrefix & ".WorkEmail = '{0}'", Replace(WorkEmail, "'", "''")))

        Return result
    End Function

    Public Async Function CustomerLookupByIndividualContactNameFirstNameLastNameEmailFinanceEmailAsync(Individual As Boolean, ContactName As String, FirstName As String, LastName As String, Email As String, FinanceEmail As String) As Task(Of ServerLKModelListReplyContext(Of LKCustomerModel))
        Dim TblNamePrefix As String = "tblCustomer"
        If UseMasterDatabase Then
            TblNamePrefix = "tblCustomerMaster"
        End If
        ' The six conditions are joined with And, so a row must match every value exactly.
        ' Individual is written as its Boolean text inside quotes.
        Dim result = Await CustomerLookupAsync(String.Format(TblNamePrefix & ".Individual = '{0}' And " & TblNamePrefix & ".ContactName = '{1}' And " & TblNamePrefix & ".FirstName = '{2}' And " & TblNamePrefix & ".LastName = '{3}' And " & TblNamePrefix & ".Email = '{4}' And " & TblNamePrefix & ".FinanceEmail = '{5}'", Individual, Replace(ContactName, "'", "''"), Replace(FirstName, "'", "''"), Replace(LastName, "'", "''"), Replace(Email, "'", "''"), Replace(FinanceEmail, "'", "''")))

        Return result
    End Function

    ''' <summary>
    ''' Offset and Take page the list, and with the defaults the request asks for the first 10000
    ''' rows.
    ''' </summary>
    Public Async Function GetCustomerModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of CustomerModel))
        Return Await GetModelListAsync(Of CustomerModel)("Customer/GetCustomerModelList", String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)).ConfigureAwait(False)
    End Function

    Public Async Function EnsureAssociationExistAsync(ZendevioID As Guid, CustomerID As Guid) As Task(Of ServerReplyContext)
        ' Both IDs are formatted into the query string sent to the endpoint.
        Return Await PostAsync("Customer/EnsureAssociationExist", String.Format("&ZendevioID={0}&CustomerID={1}", ZendevioID, CustomerID)).ConfigureAwait(False)
    End Function
End Class
