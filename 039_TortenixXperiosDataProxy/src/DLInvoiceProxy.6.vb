' Builds filtered invoice lookups. Each public method picks the invoice table from
' UseMasterDatabase, writes a condition string over that table's columns from its arguments, and
' awaits DLInvoiceLookupAsync with it, returning that reply unchanged. The methods share only
' UseMasterDatabase and need no call order.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DLInvoiceProxy
    Inherits TortenixBaseProxy

    Public Async Function DLInvoiceLookupByAcademicYearTermAsync(ByVal AcademicYearTerm As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLInvoiceModel))

        ' The column prefix follows UseMasterDatabase, so the same column reads as
        ' tblDLInvoiceMaster.X when it is True and tblDLInvoice.X otherwise.
        Dim invoiceTable As String = If(UseMasterDatabase, "tblDLInvoiceMaster", "tblDLInvoice")
        ' A Guid formats in its hyphenated form, giving e.g. tblDLInvoice.AcademicYearTerm =
        ' 'xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx'.
        Return Await DLInvoiceLookupAsync(String.Format("{0}.AcademicYearTerm = '{1}'", invoiceTable, AcademicYearTerm))

    End Function

    Public Async Function DLInvoiceLookupByDebtorAsync(ByVal Debtor As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLInvoiceModel))

        Dim invoiceTable As String = If(UseMasterDatabase, "tblDLInvoiceMaster", "tblDLInvoice")
        Return Await DLInvoiceLookupAsync(String.Format("{0}.Debtor = '{1}'", invoiceTable, Debtor))

    End Function

    Public Async Function DLInvoiceLookupByPaymentScheduleAsync(ByVal PaymentSchedule As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLInvoiceModel))

        Dim invoiceTable As String = If(UseMasterDatabase, "tblDLInvoiceMaster", "tblDLInvoice")
        Return Await DLInvoiceLookupAsync(String.Format("{0}.PaymentSchedule = '{1}'", invoiceTable, PaymentSchedule))

    End Function

    Public Async Function DLInvoiceLookupByCreatedByAsync(ByVal CreatedBy As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLInvoiceModel))

        Dim invoiceTable As String = If(UseMasterDatabase, "tblDLInvoiceMaster", "tblDLInvoice")
        Return Await DLInvoiceLookupAsync(String.Format("{0}.CreatedBy = '{1}'", invoiceTable, CreatedBy))

    End Function

    Public Async Function DLInvoiceLookupByTransIDDebtorAsync(ByVal TransID As Guid, ByVal Debtor As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLInvoiceModel))

        Dim invoiceTable As String = If(UseMasterDatabase, "tblDLInvoiceMaster", "tblDLInvoice")
        ' The table name is joined into the format text itself, so only the two Guids are
        ' placeholders, and both conditions must hold.
        Return Await DLInvoiceLookupAsync(String.Format(invoiceTable & ".TransID = '{0}' And " & invoiceTable & ".Debtor = '{1}'", TransID, Debtor))

    End Function

    Public Async Function DLInvoiceLookupByStatusAsync(ByVal Status As String) As Task(Of ServerLKModelListReplyContext(Of LKDLInvoiceModel))

        Dim invoiceTable As String = If(UseMasterDatabase, "tblDLInvoiceMaster", "tblDLInvoice")
        ' Doubling single quotes turns a status like a'b into 'a''b', keeping it one quoted
        ' literal; Nothing skips Replace, which cannot be called on it.
        Return Await DLInvoiceLookupAsync(String.Format(invoiceTable & ".Status = '{0}'", If(Status Is Nothing, Status, Status.Replace("'", "''"))))

    End Function

    Public Async Function DLInvoiceLookupByDebtorAcademicYearInvoiceTypeAsync(Debtor As Guid, AcademicYear As Guid, InvoiceType As Byte) As Task(Of ServerLKModelListReplyContext(Of LKDLInvoiceModel))
        Dim invoiceTable As String = If(UseMasterDatabase, "tblDLInvoiceMaster", "tblDLInvoice")
        ' The Byte prints as decimal digits inside quotes, e.g. 2 gives InvoiceType = '2', and all
        ' three conditions are joined with And.
        Return Await DLInvoiceLookupAsync(String.Format(invoiceTable & ".Debtor = '{0}' And " & invoiceTable & ".AcademicYear = '{1}' And " & invoiceTable & ".InvoiceType = '{2}'", Debtor, AcademicYear, InvoiceType))
    End Function

End Class
