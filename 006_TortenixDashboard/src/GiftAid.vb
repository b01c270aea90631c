' Builds a gift aid Excel workbook from invoice data fetched through the service client and
' reports progress through delegates supplied by the caller. ExportGiftAidExtract reads the
' invoice list and writes a header row. For each invoice it fetches the invoice lines with their
' payments and adjustments and hands them to WriteInvoiceDetailsToWorkSheet. That method writes
' one or more rows per line and moves a shared row index forward by reference. Column positions
' come from GAColumns, and every row a line produces repeats the invoice and line fields. The
' workbook is saved to disk only after all invoices have been written.
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess
Imports Tortenix.Core
Imports Tortenix.DataObject.Enumerations
Imports Tortenix.Core.ClassBaseFunctions

Public Class GiftAid
    Inherits DashboardWCFClientBase(Of IGiftAid)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        ' The address comes from DashboardCloudService.getEndpointAddress called with "GiftAid"
        ' and "EducationFinance".
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("GiftAid", "EducationFinance"))
    End Function

#Region "Functions"


    ''' <summary>
    ''' The delegates are called through DynamicInvoke on the thread that runs this method, so their
    ''' signatures must accept the arguments given. dsetProgressMaximum, dsetProgressValue and
    ''' dComplete receive one Integer; dSetStatusText receives one String.
    ''' </summary>
    Public Function ExportGiftAidExtract(ByVal GroupMembershipOnly As Boolean, ByVal InvoicefromDate As Date, ByVal InvoiceToDate As Date, ByVal GARegisteredFromDate As Date, ByVal GARegisteredToDate As Date, ByVal OutputFilePath As String, ByVal dsetProgressMaximum As [Delegate], ByVal dsetProgressValue As [Delegate], ByVal dSetStatusText As [Delegate], dComplete As [Delegate]) As List(Of dtoGiftAidInvoice)
        'Steps: 
        '1. Read list of dtoGiftAidInvoice from database
        '2. Set progress min & max based on number of invoices
        '3. Open/create spreadsheet and write header row
        '4. Loop through invoices... for each invoice, loop through it's lines & write their data as a row in the spreadsheet. If the line has more than 1 payment or adjustment, then write more than one row.
        '   - Increment a counter each time we write a row to the spreadsheet, so that we can align the AdjPaid amount cell with the first row of each invoice line.

        dSetStatusText.DynamicInvoke("Reading Gift Aid Invoice Data...")

        ' GroupMembershipOnly is passed to the service here. It is also used below to choose which
        ' line fetch runs for each invoice.
        Dim listInvoices = Me.GetGroupMemberInvoiceList(GroupMembershipOnly, InvoicefromDate, InvoiceToDate, GARegisteredFromDate, GARegisteredToDate)
        Dim Total As Integer = listInvoices.Count
        dsetProgressMaximum.DynamicInvoke(Total)

        Dim Current As Integer = 0
        dSetStatusText.DynamicInvoke(String.Format("Processing Gift Aid Invoices (1/{0})", Total))

        Dim wb As New Infragistics.Documents.Excel.Workbook
        Dim ws As Infragistics.Documents.Excel.Worksheet = wb.Worksheets.Add("1")
        ' Row 0 holds the header. After each invoice, WriteInvoiceDetailsToWorkSheet leaves this
        ' index on the next free row because it takes the index ByRef.
        Dim intCurrentRowIndex As Integer = 0

        WriteHeaderToWorksheetRow(ws.Rows(intCurrentRowIndex))
        intCurrentRowIndex += 1

        For Each dtoGiftAidInvoice In listInvoices

            Dim listInvoiceLinesAndPayments As List(Of dtoGiftAidInvoiceLine)

            ' Group membership mode fetches lines through the group member service call; otherwise
            ' all invoice lines are fetched.
            If GroupMembershipOnly Then
                listInvoiceLinesAndPayments = Me.GetGroupMemberInvoiceLinesAndPaymentsByInvoiceID(dtoGiftAidInvoice.InvoiceID)
            Else
                listInvoiceLinesAndPayments = Me.GetInvoiceLinesAndPaymentsByInvoiceID(dtoGiftAidInvoice.InvoiceID)
            End If
            WriteInvoiceDetailsToWorkSheet(dtoGiftAidInvoice, listInvoiceLinesAndPayments, ws, intCurrentRowIndex)

            Current += 1
            dsetProgressValue.DynamicInvoke(Current)
            dSetStatusText.DynamicInvoke(String.Format("Processing Gift Aid Invoices ({0}/{1})", Current, Total))
        Next

        ' Freezing one row keeps the header visible while scrolling.
        ws.DisplayOptions.FrozenPaneSettings.FrozenRows = 1

        ' Nothing is written to OutputFilePath until the loop finishes, so an exception during
        ' processing leaves no file from this call.
        wb.Save(OutputFilePath)

        dSetStatusText.DynamicInvoke("Complete.")
        ' Progress is reset to 0, and dComplete receives the number of invoices processed.
        dsetProgressValue.DynamicInvoke(0)
        dComplete.DynamicInvoke(listInvoices.Count)

        Return Nothing

    End Function



    Private Function GetInvoiceLinesAndPaymentsByInvoiceID(TransID As Guid) As List(Of dtoGiftAidInvoiceLine)

        ' The service result is copied into a new List before it is returned.
        Dim lstInvoiceLines = New List(Of dtoGiftAidInvoiceLine)(Me.Client.GetInvoiceLinesAndPaymentsByInvoiceID(ConnectionKey, TransID))
        Return lstInvoiceLines

    End Function

    Private Function GetGroupMemberInvoiceLinesAndPaymentsByInvoiceID(TransID As Guid) As List(Of dtoGiftAidInvoiceLine)

        Dim lstInvoiceLines = New List(Of dtoGiftAidInvoiceLine)(Me.Client.GetGroupMemberInvoiceLinesAndPaymentsByInvoiceID(ConnectionKey, TransID))

        Return lstInvoiceLines

    End Function

    Private Function GetGroupMemberInvoiceList(GroupMembershipOnly As Boolean, ByVal InvoicefromDate As Date, ByVal InvoiceToDate As Date, ByVal GARegisteredFromDate As Date, ByVal GARegisteredToDate As Date) As List(Of dtoGiftAidInvoice)

        Dim lstInvoices = New List(Of dtoGiftAidInvoice)(Me.Client.GetGroupMemberInvoiceList(ConnectionKey, GroupMembershipOnly, InvoicefromDate, InvoiceToDate, GARegisteredFromDate, GARegisteredToDate))

        Return lstInvoices

    End Function

    Private Sub WriteInvoiceDetailsToWorkSheet(ByVal dtoGiftAidInvoice As dtoGiftAidInvoice, ByVal dtoGiftAidInvoiceLineList As List(Of dtoGiftAidInvoiceLine), ByVal ws As Infragistics.Documents.Excel.Worksheet, ByRef CurrentRowIndex As Integer)

        ' Only lines with at least one payment produce rows. A line that has adjustments but no
        ' payments writes nothing.
        For Each dtoInvoiceLine As dtoGiftAidInvoiceLine In dtoGiftAidInvoiceLineList.Where(Function(O As dtoGiftAidInvoiceLine) O.PaymentList.Count > 0)

            'Write a row for each payment on a line first
            Dim intCurrentPaymentRow As Integer = 0
            ' The line's first row is remembered so the paid total, known only after all its rows
            ' are written, can be placed there.
            Dim intCurrentRow As Integer = CurrentRowIndex

            'Reset the paid amount for each invoice line 
            Dim decPaidAmount As Decimal = 0.0

            For Each dtoInvoicePayment In dtoInvoiceLine.PaymentList
                ' Each payment row repeats the invoice and line details. The literal cells 16, 17
                ' and 18 are GAColumns PaymentType, PaymentDate and PaymentAmount.
                WriteInvoiceLineDetailsToWorksheetRow(dtoGiftAidInvoice, dtoInvoiceLine, ws.Rows(CurrentRowIndex))

                ws.Rows(CurrentRowIndex).Cells(16).Value = GetReceiptTypeDsc(dtoInvoicePayment.ReceiptType)
                ' Amounts are written with their sign reversed, while decPaidAmount adds them as
                ' they are.
                ws.Rows(CurrentRowIndex).Cells(18).Value = (-dtoInvoicePayment.Amount)
                ws.Rows(CurrentRowIndex).Cells(17).Value = (dtoInvoicePayment.PaymentDate)

                decPaidAmount = decPaidAmount + dtoInvoicePayment.Amount

                'If there's an adjustment to show on the same row as the payment, write it's details here.
                If dtoInvoiceLine.AdjustmentList.Count > intCurrentPaymentRow Then
                    ' Adjustments are paired with payments by position: adjustment n goes on the
                    ' row of payment n. Cells 19 and 20 are AdjustmentNarrative and
                    ' AdjustmentAmount.
                    ws.Rows(CurrentRowIndex).Cells(19).Value = dtoInvoiceLine.AdjustmentList(intCurrentPaymentRow).Narrative
                    ws.Rows(CurrentRowIndex).Cells(20).Value = (-dtoInvoiceLine.AdjustmentList(intCurrentPaymentRow).Amount)
                    decPaidAmount = decPaidAmount + dtoInvoiceLine.AdjustmentList(intCurrentPaymentRow).Amount
                End If

                CurrentRowIndex += 1
                intCurrentPaymentRow += 1
            Next

            'Rows have been written for the payments.
            'If there are any remaining adjustments, write them here.
            For intNextAdjustment As Integer = intCurrentPaymentRow To dtoInvoiceLine.AdjustmentList.Count - 1
                ' The loop starts at the payment count, so only unpaired adjustments get their own
                ' rows, and their payment cells stay empty. intCurrentPaymentRow steps in step
                ' with intNextAdjustment, so indexing by it reaches the same adjustment.
                WriteInvoiceLineDetailsToWorksheetRow(dtoGiftAidInvoice, dtoInvoiceLine, ws.Rows(CurrentRowIndex))
                ws.Rows(CurrentRowIndex).Cells(19).Value = dtoInvoiceLine.AdjustmentList(intCurrentPaymentRow).Narrative
                ws.Rows(CurrentRowIndex).Cells(20).Value = (-dtoInvoiceLine.AdjustmentList(intCurrentPaymentRow).Amount)
                decPaidAmount = decPaidAmount + dtoInvoiceLine.AdjustmentList(intCurrentPaymentRow).Amount
                intCurrentPaymentRow += 1
                CurrentRowIndex += 1
            Next

            ' Cell 15 is InvoiceLinePaidAmount. Example: payments 10 and 5 with adjustments 2, 1
            ' and 4 give three rows (10 with 2, 5 with 1, then 4 alone). decPaidAmount is 22, so
            ' the first row shows -22.
            ws.Rows(intCurrentRow).Cells(15).Value = (-decPaidAmount)


        Next

    End Sub

    ''' <summary>
    ''' The first nine members are set to 0 through 8, and the rest continue from 9 to 20. The
    ''' literal cell numbers in WriteInvoiceDetailsToWorkSheet match this order, so inserting or
    ''' reordering members would put those values in the wrong columns.
    ''' </summary>
    Private Enum GAColumns
        GATitle = 0
        GALastName = 1
        GAInitials = 2
        GAAddressLine1 = 3
        GAAddressLine2 = 4
        GATown = 5
        GAPostcode = 6
        GAApplicationDate = 7
        GAAccountNo = 8
        InvoiceSetName
        InvoiceDate
        InvoiceNo
        LedgerCode
        Narrative
        InvoiceLineAmount
        InvoiceLinePaidAmount
        PaymentType
        PaymentDate
        PaymentAmount
        AdjustmentNarrative
        AdjustmentAmount
    End Enum

    Private Sub WriteHeaderToWorksheetRow(CurrentRow As Infragistics.Documents.Excel.WorksheetRow)

        CurrentRow.Cells(GAColumns.GATitle).Value = "Title"
        CurrentRow.Cells(GAColumns.GALastName).Value = "Last Name"
        CurrentRow.Cells(GAColumns.GAInitials).Value = "Initials"
        CurrentRow.Cells(GAColumns.GAAddressLine1).Value = "Add1"
        CurrentRow.Cells(GAColumns.GAAddressLine2).Value = "Add2"
        CurrentRow.Cells(GAColumns.GATown).Value = "Town"
        CurrentRow.Cells(GAColumns.GAPostcode).Value = "Postcode"
        CurrentRow.Cells(GAColumns.GAApplicationDate).Value = "Registered"
        CurrentRow.Cells(GAColumns.GAAccountNo).Value = "Account No"
        CurrentRow.Cells(GAColumns.InvoiceSetName).Value = "Invoice Set"
        CurrentRow.Cells(GAColumns.InvoiceDate).Value = "Invoice Date"
        CurrentRow.Cells(GAColumns.InvoiceNo).Value = "Invoice No"
        CurrentRow.Cells(GAColumns.LedgerCode).Value = "Ledger Code"
        CurrentRow.Cells(GAColumns.Narrative).Value = "Narrative"
        CurrentRow.Cells(GAColumns.InvoiceLineAmount).Value = "Invoiced Amount"
        CurrentRow.Cells(GAColumns.PaymentType).Value = "Payment Type"
        CurrentRow.Cells(GAColumns.PaymentAmount).Value = "Payment Amount"
        CurrentRow.Cells(GAColumns.PaymentDate).Value = "Payment Date"
        CurrentRow.Cells(GAColumns.AdjustmentNarrative).Value = "Adj Narrative"
        CurrentRow.Cells(GAColumns.AdjustmentAmount).Value = "Adj Amount"
        ' Column 15, InvoiceLinePaidAmount, is labelled "Adj Paid Amount".
        CurrentRow.Cells(GAColumns.InvoiceLinePaidAmount).Value = "Adj Paid Amount"


    End Sub

    ''' <summary>
    ''' Fills columns 0 through 14 only. The payment, adjustment and paid amount cells are set by
    ''' WriteInvoiceDetailsToWorkSheet.
    ''' </summary>
    Private Sub WriteInvoiceLineDetailsToWorksheetRow(dtoGiftAidInvoice As dtoGiftAidInvoice, dtoGiftAidInvoiceLine As dtoGiftAidInvoiceLine, CurrentRow As Infragistics.Documents.Excel.WorksheetRow)

        CurrentRow.Cells(GAColumns.GATitle).Value = dtoGiftAidInvoice.GATitle
        CurrentRow.Cells(GAColumns.GALastName).Value = dtoGiftAidInvoice.GALastName
        CurrentRow.Cells(GAColumns.GAInitials).Value = dtoGiftAidInvoice.GAInitials
        CurrentRow.Cells(GAColumns.GAAddressLine1).Value = dtoGiftAidInvoice.GAAddressLine1
        CurrentRow.Cells(GAColumns.GAAddressLine2).Value = dtoGiftAidInvoice.GAAddressLine2
        CurrentRow.Cells(GAColumns.GATown).Value = dtoGiftAidInvoice.GATown
        CurrentRow.Cells(GAColumns.GAPostcode).Value = dtoGiftAidInvoice.GAPostcode
        CurrentRow.Cells(GAColumns.GAApplicationDate).Value = dtoGiftAidInvoice.GARegistered
        CurrentRow.Cells(GAColumns.GAAccountNo).Value = dtoGiftAidInvoice.DebtorAccountNo
        CurrentRow.Cells(GAColumns.InvoiceSetName).Value = dtoGiftAidInvoice.InvoiceSetDsc
        CurrentRow.Cells(GAColumns.InvoiceDate).Value = dtoGiftAidInvoice.InvoiceDate
        CurrentRow.Cells(GAColumns.InvoiceNo).Value = dtoGiftAidInvoice.InvoiceNo
        CurrentRow.Cells(GAColumns.LedgerCode).Value = dtoGiftAidInvoiceLine.LedgerCodeShortCode
        CurrentRow.Cells(GAColumns.Narrative).Value = dtoGiftAidInvoiceLine.Narrative
        CurrentRow.Cells(GAColumns.InvoiceLineAmount).Value = dtoGiftAidInvoiceLine.Amount


    End Sub

    ''' <summary>
    ''' A ReceiptType byte outside the seven listed values returns an empty string, which leaves the
    ''' Payment Type cell blank.
    ''' </summary>
    Private Function GetReceiptTypeDsc(ReceiptType As Byte) As String

        Select Case ReceiptType
            Case ReceiptTypeEnum.Cash
                Return "Cash"
            Case ReceiptTypeEnum.Cheque
                Return "Cheque"
            Case ReceiptTypeEnum.Other
                Return "Other"
            Case ReceiptTypeEnum.Card
                Return "Card"
            Case ReceiptTypeEnum.Online
                Return "Online"
            Case ReceiptTypeEnum.StandingOrder
                Return "Standing Order"
            Case ReceiptTypeEnum.PostalOrder
                Return "Postal Order"
            Case Else
                Return ""
        End Select

    End Function

#End Region

End Class
