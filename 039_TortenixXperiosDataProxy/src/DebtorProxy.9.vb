' Builds text filter conditions from caller values and passes each to DebtorLookupAsync, returning
' its debtor lookup list reply unchanged; two further methods send a test-mode flag to Debtor/
' server endpoints through PostAsync. String values are wrapped in single quotes with embedded
' quotes doubled, and Nothing becomes an empty string. The methods do not depend on one another
' and need no call order.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DebtorProxy
    Inherits TortenixBaseProxy

    Public Async Function DebtorLookupByZendevioContactIDAsync(ZendevioContactID As System.Guid) As Task(Of ServerLKModelListReplyContext(Of LKDebtorModel))
        ' The contact columns come from the joined tblContact, which the debtor table lacks, so
        ' the conditions do not prefix them with the debtor table name.
        Dim Table As String = If(UseMasterDatabase, "tblDebtorMaster", "tblDebtor")
        ' The Guid goes in its default hyphenated text form, which holds no quote, so it is
        ' inserted without the doubling the string lookups apply.
        Return Await DebtorLookupAsync(String.Format("ZendevioContactID = '{0}'", ZendevioContactID))
    End Function

    Public Async Function DebtorLookupByTownAsync(Town As String) As Task(Of ServerLKModelListReplyContext(Of LKDebtorModel))
        Dim Table As String = If(UseMasterDatabase, "tblDebtorMaster", "tblDebtor")
        ' Example: O'Brien becomes Town = 'O''Brien', and a Nothing town gives Town = '' instead
        ' of an error, so it matches only empty values.
        Return Await DebtorLookupAsync(String.Format("Town = '{0}'", If(Town, String.Empty).Replace("'", "''")))
    End Function

    Public Async Function DebtorLookupByEmailAsync(Email As String) As Task(Of ServerLKModelListReplyContext(Of LKDebtorModel))
        Dim Table As String = If(UseMasterDatabase, "tblDebtorMaster", "tblDebtor")
        ' Quote doubling and the Nothing-to-empty rule work as in the town lookup.
        Return Await DebtorLookupAsync(String.Format("Email = '{0}'", If(Email, String.Empty).Replace("'", "''")))
    End Function

    Public Async Function DebtorLookupByWorkEmailAsync(WorkEmail As String) As Task(Of ServerLKModelListReplyContext(Of LKDebtorModel))
        Dim Table As String = If(UseMasterDatabase, "tblDebtorMaster", "tblDebtor")
        ' Same quoting rule, applied to the WorkEmail column.
        Return Await DebtorLookupAsync(String.Format("WorkEmail = '{0}'", If(WorkEmail, String.Empty).Replace("'", "''")))
    End Function

    Public Async Function DebtorLookupByIndividualContactNameFirstNameLastNameEmailFinanceEmailAsync(Individual As Boolean, ContactName As String, FirstName As String, LastName As String, Email As String, FinanceEmail As String) As Task(Of ServerLKModelListReplyContext(Of LKDebtorModel))
        ' Each string is quoted separately, so a Nothing argument still adds its condition and
        ' demands an empty column instead of being skipped.
        Dim Table As String = If(UseMasterDatabase, "tblDebtorMaster", "tblDebtor")
        ' All six columns must match at once; Individual is stored as 0 or 1, so it is compared
        ' as a number.
        Return Await DebtorLookupAsync(String.Format("Individual = {0} And ContactName = '{1}' And FirstName = '{2}' And LastName = '{3}' And Email = '{4}' And FinanceEmail = '{5}'", If(Individual, 1, 0), If(ContactName, String.Empty).Replace("'", "''"), If(FirstName, String.Empty).Replace("'", "''"), If(LastName, String.Empty).Replace("'", "''"), If(Email, String.Empty).Replace("'", "''"), If(FinanceEmail, String.Empty).Replace("'", "''")))
    End Function

    Public Async Function ProcessDebtorReminderNotificationsAsync(InTestMode As Boolean) As Task(Of ServerReplyContext)
        ' String.Format writes the Boolean as True or False, so the body is InTestMode=True or
        ' InTestMode=False.
        Dim params As String = String.Format("InTestMode={0}", InTestMode)
        ' ConfigureAwait(False) lets the continuation run off the caller's synchronization
        ' context.
        Return Await PostAsync("Debtor/ProcessDebtorReminderNotifications", params).ConfigureAwait(False)
    End Function

    Public Async Function CalculateIndividualInvoicesAsync(InTestMode As Boolean) As Task(Of ServerReplyContext)
        ' Same body format as the reminder call; only the endpoint differs.
        Dim params As String = String.Format("InTestMode={0}", InTestMode)
        Return Await PostAsync("Debtor/CalculateIndividualInvoices", params).ConfigureAwait(False)
    End Function
End Class
