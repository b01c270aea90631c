' Looks up invoice lines by one Guid-valued column per method. Each method picks a table name from
' UseMasterDatabase, builds a where clause of the form table.column = 'guid', and awaits
' DLInvoiceLineLookupAsync with that text. No state is kept between calls, so only the
' UseMasterDatabase value at call time changes which table is queried.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DLInvoiceLineProxy
 Inherits TortenixBaseProxy

  Public Async Function DLInvoiceLineLookupBySubsidyTransLineIDAsync(SubsidyTransLineID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLInvoiceLineModel))
    Dim tableName As String = If(Me.UseMasterDatabase, "tblDLInvoiceLineMaster", "tblDLInvoiceLine")
    ' String.Format writes the Guid in its default 36-character hyphenated form inside single
    ' quotes, so the column is compared to a quoted text literal.
    Dim whereText As String = String.Format("{0}.SubsidyTransLineID = '{1}'", tableName, SubsidyTransLineID)
    ' The shared lookup's reply is returned unchanged, so empty or failed results come back
    ' exactly as DLInvoiceLineLookupAsync reports them.
    Return Await DLInvoiceLineLookupAsync(whereText)
  End Function

  Public Async Function DLInvoiceLineLookupByActivityRateAsync(ActivityRate As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLInvoiceLineModel))
    Dim tableName As String = If(Me.UseMasterDatabase, "tblDLInvoiceLineMaster", "tblDLInvoiceLine")
    ' With UseMasterDatabase set, this yields tblDLInvoiceLineMaster.ActivityRate = '<guid>'.
    Dim whereText As String = String.Format("{0}.ActivityRate = '{1}'", tableName, ActivityRate)
    Return Await DLInvoiceLineLookupAsync(whereText)
  End Function

  ''' <summary>
  ''' Bursary1 and Bursary2 are separate columns, so a line that matches only on Bursary2 is not
  ''' returned here.
  ''' </summary>
  Public Async Function DLInvoiceLineLookupByBursary1Async(Bursary1 As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLInvoiceLineModel))
    Dim tableName As String = If(Me.UseMasterDatabase, "tblDLInvoiceLineMaster", "tblDLInvoiceLine")
    Dim whereText As String = String.Format("{0}.Bursary1 = '{1}'", tableName, Bursary1)
    Return Await DLInvoiceLineLookupAsync(whereText)
  End Function

  Public Async Function DLInvoiceLineLookupByBursary2Async(Bursary2 As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLInvoiceLineModel))
    Dim tableName As String = If(Me.UseMasterDatabase, "tblDLInvoiceLineMaster", "tblDLInvoiceLine")
    Dim whereText As String = String.Format("{0}.Bursary2 = '{1}'", tableName, Bursary2)
    Return Await DLInvoiceLineLookupAsync(whereText)
  End Function

  Public Async Function DLInvoiceLineLookupByDiscountCodeIDAsync(DiscountCodeID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLInvoiceLineModel))
    Dim tableName As String = If(Me.UseMasterDatabase, "tblDLInvoiceLineMaster", "tblDLInvoiceLine")
    Dim whereText As String = String.Format("{0}.DiscountCodeID = '{1}'", tableName, DiscountCodeID)
    Return Await DLInvoiceLineLookupAsync(whereText)
  End Function

  Public Async Function DLInvoiceLineLookupByTransIDAsync(TransID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLInvoiceLineModel))
    Dim tableName As String = If(Me.UseMasterDatabase, "tblDLInvoiceLineMaster", "tblDLInvoiceLine")
    Dim whereText As String = String.Format("{0}.TransID = '{1}'", tableName, TransID)
    Return Await DLInvoiceLineLookupAsync(whereText)
  End Function

  Public Async Function DLInvoiceLineLookupByLedgerCodeAsync(LedgerCode As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLInvoiceLineModel))
    Dim tableName As String = If(Me.UseMasterDatabase, "tblDLInvoiceLineMaster", "tblDLInvoiceLine")
    ' The column is prefixed with the same table name chosen above, keeping the clause consistent
    ' with the selected table.
    Dim whereText As String = String.Format("{0}.LedgerCode = '{1}'", tableName, LedgerCode)
    Return Await DLInvoiceLineLookupAsync(whereText)
  End Function

End Class
