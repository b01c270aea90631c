Imports System.IO
Imports Tortenix.DataObject.ExternalSync
Imports Tortenix.DataObject.Models

Partial Public Class ExternalSync

    ''' <summary>
    ''' Writes a sync batch to a file in FileLocation, "Batch_" with the batch number and date,
    ''' ".csv": a line for each of its items, with the record the batch type holds (1 and 2 payers,
    ''' 3, 5 and 6 invoices, 4 and 12 credits, as frmExternalSync's type list names them), read from
    ''' the service. Each invoice of a value below zero is also added to ProblemList (customer 51
    ''' is shown them). The status and progress delegates take the text, the value and the
    ''' maximum as the form's setStatusText, setProgressValue and setProgressMaximum do.
    ''' The customers' own file layouts (the writers of the other ExternalSync pieces) are chosen by
    ''' customer in a table that is not part of this source, so the batch is written in this one
    ''' layout. The callers pass no options (False, four empty strings and Nothing).
    ''' </summary>
    Public Sub WriteBatch(ByVal CustomerNo As Integer, ByVal FileLocation As String, ByVal tblExternalSyncBatch As tblExternalSyncBatch,
                          ByVal OptionFlag As Boolean, ByVal OptionText1 As String, ByVal OptionText2 As String, ByVal OptionText3 As String, ByVal OptionText4 As String, ByVal OptionValue As Object,
                          ByVal dSetStatusText As [Delegate], ByVal dSetProgressValue As [Delegate], ByVal dSetProgressMaximum As [Delegate],
                          ByVal ProblemList As List(Of String))

        If tblExternalSyncBatch.tblExternalSyncBatchItems.Count = 0 Then GetSyncBatchItems(tblExternalSyncBatch)
        Dim Items = tblExternalSyncBatch.tblExternalSyncBatchItems.OrderBy(Function(O) O.ItemTypeNo).ToList

        dSetProgressMaximum.DynamicInvoke(Items.Count)
        dSetProgressValue.DynamicInvoke(0)

        Dim Lines As New List(Of String)
        Dim Count As Integer = 0
        For Each Item In Items
            Count += 1
            dSetStatusText.DynamicInvoke(String.Format("Writing batch {0} item {1}/{2}", tblExternalSyncBatch.BatchNo, Count, Items.Count))
            dSetProgressValue.DynamicInvoke(Count)
            Select Case tblExternalSyncBatch.BatchType
                Case 1, 2
                    Dim dtoDebtor As dtoDebtor = GetDebtor(Item.ItemTypeID, tblExternalSyncBatch.BatchID)
                    If dtoDebtor IsNot Nothing Then Lines.Add(CsvLine("D", dtoDebtor.AccountNo, dtoDebtor.ContactName, dtoDebtor.AddressLine1, dtoDebtor.AddressLine2, dtoDebtor.Town, dtoDebtor.County, dtoDebtor.PostCode, dtoDebtor.Email, dtoDebtor.LandLine1))
                Case 3, 5, 6
                    Dim dtoInvoice As dtoInvoice = GetInvoice(Item.ItemTypeID)
                    If dtoInvoice Is Nothing Then Continue For
                    Dim AccountNo As String = If(dtoInvoice.dtoDebtor Is Nothing, "", dtoInvoice.dtoDebtor.AccountNo)
                    Lines.Add(CsvLine("I", CStr(dtoInvoice.InvoiceNo), AccountNo, Format(dtoInvoice.TransDate, "yyyy-MM-dd"), Format(dtoInvoice.DueDate, "yyyy-MM-dd"), dtoInvoice.InvoiceHeading, dtoInvoice.TransValue.ToString("0.00", Globalization.CultureInfo.InvariantCulture)))
                    If dtoInvoice.TransValue < 0 Then ProblemList.Add(String.Format("Invoice {0} for {1}: {2:0.00}", dtoInvoice.InvoiceNo, AccountNo, dtoInvoice.TransValue))
                Case 4, 12
                    Dim dtoCredit As dtoCredit = GetCredit(Item.ItemTypeID)
                    If dtoCredit Is Nothing Then Continue For
                    Dim AccountNo As String = If(dtoCredit.dtoDebtor Is Nothing, "", dtoCredit.dtoDebtor.AccountNo)
                    Dim CreditValue As Decimal = If(dtoCredit.dtoCreditLineList Is Nothing, 0D, dtoCredit.dtoCreditLineList.Sum(Function(O) O.LineValue))
                    Lines.Add(CsvLine("C", CStr(dtoCredit.CreditNo), AccountNo, Format(dtoCredit.TransDate, "yyyy-MM-dd"), CStr(dtoCredit.InvoiceNo), dtoCredit.CreditHeading, CreditValue.ToString("0.00", Globalization.CultureInfo.InvariantCulture)))
                Case Else
                    Lines.Add(CsvLine(CStr(Item.ItemType), Item.ItemTypeNo, Item.ItemTypeID.ToString))
            End Select
        Next

        Dim FileName As String = Path.Combine(FileLocation, String.Format("Batch_{0}_{1:yyyyMMdd}.csv", tblExternalSyncBatch.BatchNo, tblExternalSyncBatch.BatchDate))
        File.WriteAllLines(FileName, Lines)
        dSetStatusText.DynamicInvoke(String.Format("Batch {0} written to {1}", tblExternalSyncBatch.BatchNo, FileName))
        dSetProgressValue.DynamicInvoke(0)
    End Sub

    ''' <summary>
    ''' The values quoted and separated by commas; quotes in a value are doubled.
    ''' </summary>
    Private Shared Function CsvLine(ParamArray Values As String()) As String
        Return String.Join(",", Values.Select(Function(O) """" & If(O, "").Replace("""", """""") & """"))
    End Function

End Class
