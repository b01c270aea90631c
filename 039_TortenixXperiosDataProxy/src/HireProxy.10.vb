' Finds hire records by one of seven Guid keys: a discount code or one of six term invoice lines.
' Each method picks a table name from UseMasterDatabase, builds a single-column equality filter
' qualified by that table, and awaits HireLookupAsync with it, returning that reply unchanged. The
' flag is read on every call, so changing it between calls switches the table used.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class HireProxy

    Inherits TortenixBaseProxy

    Public Async Function HireLookupByDiscountCodeIDAsync(ByVal DiscountCodeID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKHireModel))

        ' The column is qualified with the same table name the flag selects: True gives
        ' tblHireMaster.DiscountCodeID and False gives tblHire.DiscountCodeID.
        Dim Table As String = If(Me.UseMasterDatabase = True, "tblHireMaster", "tblHire")

        ' The Guid is formatted in its default hyphenated form of 36 characters inside the single
        ' quotes.
        Return Await Me.HireLookupAsync(String.Format("{0}.DiscountCodeID = '{1}'", Table, DiscountCodeID))

    End Function

    Public Async Function HireLookupByTerm1InvoiceLineIDAsync(ByVal Term1InvoiceLineID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKHireModel))

        Dim Table As String = If(Me.UseMasterDatabase = True, "tblHireMaster", "tblHire")

        ' This is the same pattern as the discount code lookup, keyed on the first term's invoice
        ' line column.
        Return Await Me.HireLookupAsync(String.Format("{0}.Term1InvoiceLineID = '{1}'", Table, Term1InvoiceLineID))

    End Function

    Public Async Function HireLookupByTerm2InvoiceLineIDAsync(ByVal Term2InvoiceLineID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKHireModel))

        Dim Table As String = If(Me.UseMasterDatabase = True, "tblHireMaster", "tblHire")

        Return Await Me.HireLookupAsync(String.Format("{0}.Term2InvoiceLineID = '{1}'", Table, Term2InvoiceLineID))

    End Function

    Public Async Function HireLookupByTerm3InvoiceLineIDAsync(ByVal Term3InvoiceLineID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKHireModel))

        Dim Table As String = If(Me.UseMasterDatabase = True, "tblHireMaster", "tblHire")

        Return Await Me.HireLookupAsync(String.Format("{0}.Term3InvoiceLineID = '{1}'", Table, Term3InvoiceLineID))

    End Function

    Public Async Function HireLookupByTerm4InvoiceLineIDAsync(ByVal Term4InvoiceLineID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKHireModel))

        Dim Table As String = If(Me.UseMasterDatabase = True, "tblHireMaster", "tblHire")

        ' Each term number maps to its own column, so a lookup matches only on the term that is
        ' asked for.
        Return Await Me.HireLookupAsync(String.Format("{0}.Term4InvoiceLineID = '{1}'", Table, Term4InvoiceLineID))

    End Function

    Public Async Function HireLookupByTerm5InvoiceLineIDAsync(ByVal Term5InvoiceLineID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKHireModel))

        Dim Table As String = If(Me.UseMasterDatabase = True, "tblHireMaster", "tblHire")

        Return Await Me.HireLookupAsync(String.Format("{0}.Term5InvoiceLineID = '{1}'", Table, Term5InvoiceLineID))

    End Function

    Public Async Function HireLookupByTerm6InvoiceLineIDAsync(ByVal Term6InvoiceLineID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKHireModel))

        Dim Table As String = If(Me.UseMasterDatabase = True, "tblHireMaster", "tblHire")

        ' Term 6 is the last invoice line column with a lookup here.
        Return Await Me.HireLookupAsync(String.Format("{0}.Term6InvoiceLineID = '{1}'", Table, Term6InvoiceLineID))

    End Function

End Class
