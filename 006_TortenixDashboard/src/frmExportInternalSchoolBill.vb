' Exports internal billing records for the current customer, either new ones or a batch exported
' on an earlier date. The constructor fills the export-date combo, and StartProcess, which
' overrides the base form, loads records through GetData into the hidden grid and stamps the
' unfiltered ones with a new export date. It then hands them to one customer-specific writer (CSV
' for ExportHackney, journal workbooks for ExportJallevo and ExportFendazo) or, for any other
' customer, to a plain grid-to-Excel export. Every writer saves under an Export folder in the
' shared location, passes the new date to UpdateInternalBillingExportDate and reloads the combo.
' The field tblInternalBillingList is shared state: GetData sets it, and ExportHackney and the
' generic branch read it.
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

Public Class frmExportInternalSchoolBill


    ''' <summary>
    ''' Set once in the constructor from the current customer. StartProcess compares it with fixed
    ''' customer numbers to pick both the data shape and the export format.
    ''' </summary>
    Private m_CustomerNo As Integer

    Private m_UpdateContext As UpdateContext

    ''' <summary>
    ''' Filled only by GetData and also bound to bsInternalBilling. ExportHackney iterates this
    ''' field rather than its list parameter, so GetData must have run first.
    ''' </summary>
    Private tblInternalBillingList As List(Of tblInternalBilling)

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        dgInternalBilling.Visible = False

        ' Loads the dates of earlier exports; the same call reloads the combo after each export so
        ' a new date appears.
        ComboLookup.LookupInternalBilling(cbxExportDate)

        ' Count is an Integer used as a condition, so any non-zero row count is True. The first
        ' row is preselected only when at least one earlier export exists.
        If cbxExportDate.Rows.Count Then
            cbxExportDate.Value = cbxExportDate.Rows(0).Cells("ExportDate").Value
        End If

        m_CustomerNo = CoreV4.Common.CurrentCustomer.CustomerNo

        ' Built from the current user's ID and the function key that SetFunctionKey supplies.
        m_UpdateContext = New UpdateContext(CurrenttblUser.UserID, m_FunctionKey)

    End Sub

    Private Sub frmExportInternalSchoolBill_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        InitialiseFunction()

    End Sub

    ''' <summary>
    ''' The function key identifies this process; the constructor also passes it into the
    ''' UpdateContext.
    ''' </summary>
    Protected Overrides Sub SetFunctionKey()
        MyBase.m_FunctionKey = "ExportBilling"
    End Sub

    ''' <summary>
    ''' Returns True when nothing is found or an export finishes. It returns False only when the
    ''' generic branch catches an exception; exceptions in the customer-specific writers are not
    ''' caught here.
    ''' </summary>
    Public Overrides Function StartProcess() As Boolean

        setStatusText("Exporting...")

        ' Captured once so every stamped row, the generic file name and the stored export date all
        ' share the same timestamp.
        Dim newExportDate As DateTime = Now()

        'Are we exporting one line per cost code, or a seperate line for each School/Cost code

        Dim OneRecordPerLine As Boolean = False

        Dim updatedInternalBillingList As New List(Of tblInternalBilling)

        ' Customer 1798 asks GetData for one record per line, and every other customer gets the
        ' grouped form. The same flag later decides whether the generic branch keeps the Narrative
        ' column.
        Select Case m_CustomerNo
            Case 1798 ' Hackney

                OneRecordPerLine = True
                GetData(OneRecordPerLine)

            Case Else
                OneRecordPerLine = False
                GetData(OneRecordPerLine)

        End Select

        ' Only mark those lines as exported in this file
        For Each uGridRow In dgInternalBilling.Rows
            ' Only rows the user has not filtered out of the grid are stamped and collected, so a
            ' grid filter narrows what is exported.
            If Not uGridRow.IsFilteredOut Then

                ' ListObject is the bound tblInternalBilling object, so setting ExportDate changes
                ' the in-memory record itself and not a copy held by the grid.
                Dim tilRecord As tblInternalBilling = uGridRow.ListObject

                tilRecord.ExportDate = newExportDate

                updatedInternalBillingList.Add(tilRecord)

            End If
        Next

        ' Covers re-export mode when the combo has no earlier export dates to choose from. In new
        ' mode ("N") this test is skipped and the count check below decides.
        If optExport.Value <> "N" And cbxExportDate.DataSource.Count = 0 Then
            ShowMessage("There are no records to export", "Export To Excel")
            setStatusText("")

            Return True
        End If

        ' An empty list here also protects ExportFendazo, which reads InternalBillingList(0) to
        ' find the billing period.
        If updatedInternalBillingList.Count = 0 Then
            ShowMessage("There are no records to export", "Export To Excel")
            setStatusText("")
            Return True
        End If


        ' Customers 1798, 51 and 2067 each have a dedicated writer; any other customer number
        ' falls through to the grid export.
        Select Case m_CustomerNo
            Case 1798 ' Hackney

                ExportHackney(newExportDate, updatedInternalBillingList)

            Case 51 ' Jallevo

                ExportJallevo(newExportDate, updatedInternalBillingList)

            Case 2067   ' Cyleno

                ExportFendazo(newExportDate, updatedInternalBillingList)

            Case Else
                ' The columns to be displayed will become clear as more clients, use this area of code to change out the columns if needed
                Try

                    Dim saveFileDialog As New SaveFileDialog

                    ' Start off with the directory
                    Dim strDirectory As String = curConfiguration.SharedLocation
                    ' When SharedLocation is missing, strDirectory keeps its value and the dialog
                    ' opens there. Otherwise the Export subfolder is created on first use.
                    If IO.Directory.Exists(strDirectory) Then
                        ' Create the directory
                        strDirectory = IO.Path.Combine(curConfiguration.SharedLocation, "Export")

                        If Not IO.Directory.Exists(strDirectory) Then
                            IO.Directory.CreateDirectory(strDirectory)
                        End If
                    End If

                    Dim excelWorkbook As Workbook = New Workbook()

                    ' Add one sheet...
                    excelWorkbook.Worksheets.Add("sheet1")
                    Dim worksheet As Worksheet = excelWorkbook.Worksheets(0)

                    ' we're starting with a nice gap at the beginning...
                    Dim startPosition As Integer = 1
                    Dim billTotal As Decimal = 0


                    saveFileDialog.InitialDirectory = strDirectory
                    saveFileDialog.Filter = "xls|*.xls"
                    ' Produces a default name of InternalBilling_ followed by the four-digit year,
                    ' then the zero-padded month and day. For example, month 3, day 7 gives "0307"
                    ' after the year.
                    saveFileDialog.FileName = String.Format("InternalBilling_{0}{1}{2}",
                                                            newExportDate.Year,
                                                            Format(newExportDate.Month, "00"),
                                                            Format(newExportDate.Day, "00"))

                    Dim result As System.Windows.Forms.DialogResult = saveFileDialog.ShowDialog()

                    If result = DialogResult.OK Then

                        If Not OneRecordPerLine Then
                            ' Hidden columns are left out of the exported sheet, so grouped
                            ' exports carry no Narrative column. The grid keeps this setting for
                            ' any later export from the same form.
                            Me.dgInternalBilling.DisplayLayout.Bands(0).Columns("Narrative").Hidden = True
                        End If



                        Dim excelExporter As UltraGridExcelExporter = New UltraGridExcelExporter
                        ' ExportFormattingOptions.None exports the values without the grid's
                        ' appearance settings.
                        excelExporter.ExportFormattingOptions = ExportFormattingOptions.None
                        excelExporter.Export(Me.dgInternalBilling, saveFileDialog.FileName)


                        ShowMessage(String.Format("Export Complete - {0} records exported", tblInternalBillingList.Count), "Export To Excel")

                        setStatusText("Export Complete")

                    End If

                    'Update the export date
                    Using mgrInternalBilling As New InternalBilling(ConnectionKey)
                        mgrInternalBilling.UpdateInternalBillingExportDate(newExportDate)
                    End Using

                    ComboLookup.LookupInternalBilling(cbxExportDate)

                Catch ex As Exception
                    setStatusText("")
                    ShowMessage("The export failed with the following issue - " & ex.Message, "Export To Excel")
                    Return False
                End Try
        End Select

        Return True

    End Function

    ''' <summary>
    ''' Options is filled with one readable description of the user's choice, which lets the run's
    ''' settings be saved as text. The date uses dd-MMM-yyyy, giving a day, a three-letter month and
    ''' a four-digit year.
    ''' </summary>
    Public Overrides Sub GetProcessOptions(ByRef Options As System.Collections.Generic.List(Of String))

        ' Get a list of User Selected Options, as strings, so that we can save them
        If optExport.Value = "N" Then
            Options.Add("New Internal Billing")
        Else
            Options.Add(String.Format("Previously exported internal billing, exported on {0}", Format(cbxExportDate.Value, "dd-MMM-yyyy")))
        End If

    End Sub

#Region "DefaultMethods"

    Private Sub ProgressPercent(ByVal msg As String, ByVal Percent As Integer)

        Application.DoEvents()

    End Sub

#End Region

    ''' <summary>
    ''' Export-date selection only matters when re-exporting, so the label and combo are hidden in
    ''' new mode ("N").
    ''' </summary>
    Private Sub optExport_ValueChanged(sender As Object, e As EventArgs) Handles optExport.ValueChanged
        If optExport.Value = "N" Then
            lblExported.Visible = False
            cbxExportDate.Visible = False
        Else
            lblExported.Visible = True
            cbxExportDate.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' A Nothing export date asks for records not yet exported; otherwise the combo value picks an
    ''' earlier batch. Each call replaces the shared list and rebinds the binding source, which
    ''' refreshes the grid.
    ''' </summary>
    Public Sub GetData(OneRecordPerLine As Boolean)

        Dim ExportDate As DateTime?

        If optExport.Value = "N" Then
            ExportDate = Nothing
        Else
            ExportDate = cbxExportDate.Value
        End If

        Using mgrInternalBilling As New InternalBilling(ConnectionKey)
            tblInternalBillingList = mgrInternalBilling.GetInternalBilling(ExportDate, OneRecordPerLine)
        End Using

        bsInternalBilling.DataSource = tblInternalBillingList

    End Sub

    Private Function extendText(s As String, length As Integer)
        Return s.PadRight(length)
    End Function

    Private Function extendDecimal(D As Decimal, length As Integer)
        Return D.ToString().PadRight(length, "0"c)
    End Function

    Private Function extendNumber(N As Integer, length As Integer)
        Return N.ToString().PadRight(length, "0"c)
    End Function

    Private Sub cbxExportDate_ValueChanged(sender As Object, e As EventArgs)


        If cbxExportDate.IsItemInList Then
        End If

    End Sub

    ''' <summary>
    ''' Writes one CSV line per record and uses an eight-column header that
    ''' Hackney_GetInternalBillingLine must match field for field. The file name is MusicSOPImp
    ''' followed by the two-digit day, then the two-digit month, then the four-digit year.
    ''' </summary>
    Private Sub ExportHackney(newExportDate As DateTime, InternalBillingList As List(Of tblInternalBilling))

        Dim InternalBillingCSV As New Text.StringBuilder

        InternalBillingCSV.AppendLine("Account Reference,Product Number,Quantity,Price,Order Taken by Name,Reference No,Notes,SchoolName")

        ' Get a list of the billing periods
        Dim billingPeriodList As List(Of dtoBillingPeriodLookup)

        Dim strDirectory As String

        Using mgrBillingType As New BillingType(ConnectionKey)
            ' All billing periods are loaded once, up front, so each line can find its period in
            ' memory instead of querying per record.
            billingPeriodList = mgrBillingType.BillingPeriodLookup(Guid.Empty, 0)
        End Using


        Using mgrInternalBilling As New InternalBilling(ConnectionKey)
            For Each InternalBillingLine As tblInternalBilling In tblInternalBillingList

                ' Records with a zero TransValue produce no CSV line, yet the completion message
                ' still counts the whole list passed in.
                If InternalBillingLine.TransValue = 0 Then Continue For

                ' Get the school billing period
                Dim dtoBillingPeriod As dtoBillingPeriodLookup = billingPeriodList.Single(Function(O) O.ID = InternalBillingLine.BillingPeriod)

                ' Now we have the school billing period we can get the End of term billing
                Dim csvInternalBillingLine As String = Hackney_GetInternalBillingLine(InternalBillingLine.GoodValue,
                                                                                      InternalBillingLine.VATValue,
                                                                                      InternalBillingLine.Narrative,
                                                                                      InternalBillingLine.FinancialCode,
                                                                                      InternalBillingLine.LedgerCodeShortDsc,
                                                                                      1, InternalBillingLine.Name,
                                                                                      dtoBillingPeriod)

                InternalBillingCSV.AppendLine(csvInternalBillingLine)

            Next
        End Using


        ' Start off with the directory
        strDirectory = curConfiguration.SharedLocation
        ' A missing shared location writes no file and shows an error. The export date is still
        ' updated below.
        If IO.Directory.Exists(strDirectory) Then
            ' Create the directory
            strDirectory = IO.Path.Combine(curConfiguration.SharedLocation, "Export")

            If Not IO.Directory.Exists(strDirectory) Then
                IO.Directory.CreateDirectory(strDirectory)
            End If

            ' The second argument False overwrites any file of the same name, so a second export
            ' on the same day replaces the first one.
            Using oWriter As IO.StreamWriter = New System.IO.StreamWriter(String.Format("{0}\MusicSOPImp{1}{2}{3}.csv", strDirectory, Format(Now.Day, "00"), Format(Now.Month, "00"), Format(Now.Year, "0000")), False, System.Text.Encoding.UTF8)
                oWriter.Write(InternalBillingCSV.ToString)
            End Using

            ShowMessage(String.Format("Export Complete - {0} records exported", InternalBillingList.Count), "Export To Excel")
            setStatusText("Export Complete")

        Else
            ShowErrorMessage("Export path does not exist", "Export Billing")
            setStatusText("Export Failed")
        End If



        'Update the export date
        Using mgrInteralBilling As New InternalBilling(ConnectionKey)
            mgrInteralBilling.UpdateInternalBillingExportDate(newExportDate)
        End Using

        ComboLookup.LookupInternalBilling(cbxExportDate)

    End Sub

    ''' <summary>
    ''' Builds one CSV line in header order: account, product, quantity, price, a fixed order-taker
    ''' text, a reference, notes and the school name. Values are appended without quoting, so each
    ''' field must be free of commas or the columns shift.
    ''' </summary>
    Private Function Hackney_GetInternalBillingLine(GoodsValue As Decimal,
                             VATValue As Decimal,
                             Narrative As String,
                             AccountNo As String,
                             ProductNo As String,
                             Quantity As Int16,
                             SchoolName As String,
                             dtoBillingPeriodLookup As dtoBillingPeriodLookup) As String

        Dim InternalBillerCSVLine As New Text.StringBuilder

        InternalBillerCSVLine.Append(AccountNo)
        InternalBillerCSVLine.Append(",")
        InternalBillerCSVLine.Append(ProductNo)
        InternalBillerCSVLine.Append(",")
        InternalBillerCSVLine.Append(Quantity)
        InternalBillerCSVLine.Append(",")
        ' Only the goods value goes into the Price column and it is rounded to two decimals. For
        ' example, 12.5 becomes "12.50".
        InternalBillerCSVLine.Append(Format(GoodsValue, "0.00"))
        InternalBillerCSVLine.Append(",")
        InternalBillerCSVLine.Append("Music Service - Ensemble")
        InternalBillerCSVLine.Append(",")
        ' The reference joins the account number and today's date as yyyyMMdd with a hyphen, so it
        ' changes with the day the export runs, not with the record.
        InternalBillerCSVLine.Append(String.Format("{0}-{1}", AccountNo, Format(DateTime.Now, "yyyyMMdd")))
        InternalBillerCSVLine.Append(",")
        ' Notes holds the narrative, then the period year, then the period description, each
        ' separated by a space.
        InternalBillerCSVLine.Append(String.Format("{0} {1} {2}", Narrative, dtoBillingPeriodLookup.PeriodYear, dtoBillingPeriodLookup.BillingPeriodDsc))
        InternalBillerCSVLine.Append(",")
        InternalBillerCSVLine.Append(SchoolName)

        Return InternalBillerCSVLine.ToString

    End Function

    ''' <summary>
    ''' Builds a single-sheet journal with headings in row 0, one detail row per non-zero record
    ''' from row 1, and a balancing footer. The file is named Journals followed by the year, month
    ''' and day separated by underscores.
    ''' </summary>
    Public Sub ExportJallevo(exportdate As DateTime, InternalBillingList As List(Of tblInternalBilling))

        Dim workbook = New Workbook()
        workbook.Worksheets.Add("sheet1")
        Dim worksheet As Worksheet = workbook.Worksheets(0)

        Dim startPosition As Integer = 1
        Dim Total As Decimal = 0

        jallevo_WriteJournalHeaderRow(worksheet.Rows(0))

        For Each InternalBillingitem In InternalBillingList
            ' Zero-value records are neither written nor added to Total, but the completion
            ' message counts the full list.
            If InternalBillingitem.GoodValue = 0 Then Continue For

            jallevo_WriteJournalDetailRow(worksheet.Rows(startPosition), InternalBillingitem.Header, InternalBillingitem.FinancialCode, InternalBillingitem.GoodValue)
            startPosition += 1

            Total = Total + InternalBillingitem.GoodValue

        Next

        ' The footer goes one row below the next free row, leaving a blank row. For example, three
        ' detail rows fill rows 1 to 3, startPosition becomes 4, and the footer lands on row 5.
        jallevo_WriteJournalFooterRow(worksheet.Rows(startPosition + 1), Total)

        ' Start off with the directory
        Dim strDirectory As String = curConfiguration.SharedLocation
        ' When the shared location does not exist, no workbook is saved and no message appears,
        ' but the export date is still updated below.
        If IO.Directory.Exists(strDirectory) Then
            ' Create the directory
            strDirectory = IO.Path.Combine(curConfiguration.SharedLocation, "Export")

            If Not IO.Directory.Exists(strDirectory) Then
                IO.Directory.CreateDirectory(strDirectory)
            End If

            workbook.Save(String.Format("{0}\Journals{1}_{2}_{3}.xls", strDirectory, Format(Now.Year, "0000"), Format(Now.Month, "00"), Format(Now.Day, "00")))

            ShowMessage(String.Format("Export Complete - {0} records exported", InternalBillingList.Count), "Export To Excel")
            setStatusText("Export Complete")

        End If

        'Update the export date
        Using mgrInteralBilling As New InternalBilling(ConnectionKey)
            mgrInteralBilling.UpdateInternalBillingExportDate(exportdate)
        End Using

        ComboLookup.LookupInternalBilling(cbxExportDate)


    End Sub

    ''' <summary>
    ''' Mid is 1-based. For a FinancialCode of "AB12345XY", Cells(0) gets the first seven characters
    ''' "AB12345", and Cells(2) gets "12" from characters 3 and 4. Amount is a Double, so the
    ''' Decimal GoodValue is converted when it is passed in.
    ''' </summary>
    Private Sub jallevo_WriteJournalDetailRow(ByVal row As WorksheetRow, Header As String, FinancialCode As String, Amount As Double)

        row.Cells(0).Value = Mid(FinancialCode, 1, 7)

        If Amount < 0 Then
            row.Cells(1).Value = "61360"

        Else
            row.Cells(1).Value = "61360"
        End If

        ' The number format is set before the value, so the amount is shown with two decimals.
        row.Cells(5).CellFormat.FormatString = "0.00"

        row.Cells(2).Value = Mid(FinancialCode, 3, 2)
        row.Cells(3).Value = "000000"
        row.Cells(4).Value = "0000"
        row.Cells(5).Value = Amount
        row.Cells(6).Value = Header

    End Sub

    ''' <summary>
    ''' The seven headings line up with cells 0 to 6 written by jallevo_WriteJournalDetailRow, so
    ''' the two must change together.
    ''' </summary>
    Private Sub jallevo_WriteJournalHeaderRow(row As WorksheetRow)

        row.Cells(0).Value = "Cost Centre"
        row.Cells(1).Value = "Subjective"
        row.Cells(2).Value = "Geographic Code"
        row.Cells(3).Value = "Project"
        row.Cells(4).Value = "Spare"
        row.Cells(5).Value = "Amount"
        row.Cells(6).Value = "Description"
    End Sub

    Private Sub jallevo_WriteJournalFooterRow(ByVal row As WorksheetRow, Total As Decimal)

        row.Cells(0).Value = "1108366"
        row.Cells(1).Value = "62360"

        row.Cells(5).CellFormat.FormatString = "0.00"
        ' The footer amount is the negated detail total, which makes the journal net to zero. For
        ' example, details summing to 100 give a footer of -100.
        row.Cells(5).Value = -Total
    End Sub

    ''' <summary>
    ''' Writes an Excel 2007 (.xlsx) journal on a sheet named Journal. Cyleno_WriteHeaderRows fills
    ''' the header block and Cyleno_WriteLineRows adds the detail rows beneath it.
    ''' </summary>
    Private Sub ExportFendazo(newExportDate As DateTime, InternalBillingList As List(Of tblInternalBilling))

        Dim workbook = New Workbook
        workbook.Worksheets.Add("Journal")
        workbook.SetCurrentFormat(WorkbookFormat.Excel2007)

        ' Get a reference to the sheet .
        Dim worksheet As Worksheet = workbook.Worksheets(0)

        ' Column 8 holds the Description, which Cyleno_WriteLineRows cuts to at most 40
        ' characters.
        worksheet.Columns(8).SetWidth(40.14, WorksheetColumnWidthUnit.Point)

        ' Get a list of the billing periods
        Dim BillingPeriodList As List(Of dtoBillingPeriodLookup)
        Dim billingPeriod As Integer
        Using mgrBillingType As New BillingType(ConnectionKey)
            BillingPeriodList = mgrBillingType.BillingPeriodLookup(Guid.Empty, 0)
        End Using

        ' The period number comes from the first record only, so one period is assumed for the
        ' whole batch. First throws if no lookup entry has that ID.
        billingPeriod = BillingPeriodList.Where(Function(O) O.ID = InternalBillingList(0).BillingPeriod).First.PeriodNo

        Cyleno_WriteHeaderRows(newExportDate, worksheet, billingPeriod)
        Cyleno_WriteLineRows(worksheet, InternalBillingList)

        Dim strDirectory As String = curConfiguration.SharedLocation

        If IO.Directory.Exists(strDirectory) Then

            strDirectory = IO.Path.Combine(curConfiguration.SharedLocation, "Export")

            If Not IO.Directory.Exists(strDirectory) Then
                IO.Directory.CreateDirectory(strDirectory)
            End If

            ' The file name embeds the year, then P plus the period number, then month and day.
            ' For example, period 4 gives "P4" between the year and the month-day pair.
            workbook.Save(String.Format("{0}\Music Service Journal {1} P{2} {3}{4}.xlsx",
                                        strDirectory,
                                        Format(Now.Year, "0000"),
                                        billingPeriod,
                                        Format(Now.Month, "00"),
                                        Format(Now.Day, "00")))

            ShowMessage(String.Format("Export Complete - {0} records exported", InternalBillingList.Count), "Export To Excel")
            setStatusText("Export Complete")

        End If

        'Update the export date
        Using mgrInternalBilling As New InternalBilling(ConnectionKey)
            mgrInternalBilling.UpdateInternalBillingExportDate(newExportDate)
        End Using

        ComboLookup.LookupInternalBilling(cbxExportDate)

    End Sub


    ''' <summary>
    ''' Rows 0 to 6 hold the header block and row 7 the column headings. Cyleno_WriteLineRows
    ''' starts at row 8, so the two must move together.
    ''' </summary>
    Private Sub Cyleno_WriteHeaderRows(newExportDate As DateTime, ws As Worksheet, PeriodNo As Integer)

        ws.Rows(0).Cells(0).Value = "Company"
        ws.Rows(0).Cells(1).Value = "1000"
        ws.Rows(1).Cells(0).Value = "Document Date"
        ws.Rows(1).Cells(1).Value = Format(Now, "dd/MM/yyyy")
        ws.Rows(2).Cells(0).Value = "Post Date"
        ' In re-export mode the post date is the chosen earlier export date as a dd/MM/yyyy
        ' string. In new mode it is the new export timestamp, stored as a date value rather than
        ' text.
        If optExport.Value <> "N" Then
            ws.Rows(2).Cells(1).Value = Format(cbxExportDate.Value, "dd/MM/yyyy")
        Else
            ws.Rows(2).Cells(1).Value = newExportDate
        End If
        ws.Rows(3).Cells(0).Value = "Period"
        ws.Rows(3).Cells(1).Value = PeriodNo
        ws.Rows(4).Cells(0).Value = "Document Type"
        ws.Rows(4).Cells(1).Value = "SA"
        ws.Rows(5).Cells(0).Value = "Currency"
        ws.Rows(5).Cells(1).Value = "GBP"
        ws.Rows(6).Cells(0).Value = "Header Text"
        ws.Rows(7).Cells(0).Value = "Header Text"
        ws.Rows(7).Cells(1).Value = "Profit Centre"
        ws.Rows(7).Cells(2).Value = "Cost Centre"
        ws.Rows(7).Cells(3).Value = "Account"
        ws.Rows(7).Cells(4).Value = "IO"
        ws.Rows(7).Cells(5).Value = "WBS"
        ws.Rows(7).Cells(6).Value = "Amount"
        ws.Rows(7).Cells(7).Value = "DR/CR"
        ws.Rows(7).Cells(8).Value = "Description"

    End Sub

    ''' <summary>
    ''' Writes one row per record from row 8, below the headings in row 7, and zero-value records
    ''' are not skipped. The sign of GoodValue decides the layout: a negative amount puts the ledger
    ''' code under Profit Centre and a fixed account in column 3, while zero or positive puts it
    ''' under Cost Centre and picks account and IO by school type.
    ''' </summary>
    Private Sub Cyleno_WriteLineRows(ws As Worksheet, InternalBillingList As List(Of tblInternalBilling))

        Dim row = 8

        For Each LineItem In InternalBillingList

            ws.Rows(row).Cells(0).Value = "1000"
            If LineItem.GoodValue < 0 Then
                ws.Rows(row).Cells(1).Value = LineItem.LedgerCodeShortDsc
            Else
                ws.Rows(row).Cells(1).Value = ""
            End If
            If LineItem.GoodValue >= 0 Then
                ws.Rows(row).Cells(2).Value = LineItem.LedgerCodeShortDsc
            Else
                ws.Rows(row).Cells(2).Value = ""
            End If

            If LineItem.GoodValue < 0 Then
                ws.Rows(row).Cells(3).Value = "553856"
            Else

                ' Matching on SchoolTypeDsc is exact and case-sensitive, so "First" does not match
                ' "FIRST". Any type not listed leaves the Account cell empty.
                Select Case LineItem.SchoolTypeDsc
                    Case "FIRST"
                        ws.Rows(row).Cells(3).Value = "724500"
                    Case "Infant"
                        ws.Rows(row).Cells(3).Value = "724500"
                    Case "Specials"
                        ws.Rows(row).Cells(3).Value = "725300"
                    Case "Junior"
                        ws.Rows(row).Cells(3).Value = "724500"
                    Case "Primary"
                        ws.Rows(row).Cells(3).Value = "724500"
                    Case "NUR"
                        ws.Rows(row).Cells(3).Value = "724500"
                    Case "INF"
                        ws.Rows(row).Cells(3).Value = "724500"
                    Case "MIDDLE"
                        ws.Rows(row).Cells(3).Value = "724500"
                    Case "Nursery"
                        ws.Rows(row).Cells(3).Value = "724500"
                    Case "JM"
                        ws.Rows(row).Cells(3).Value = "724500"
                    Case "Unknown"
                        ws.Rows(row).Cells(3).Value = "724500"
                    Case "Secondary"
                        ws.Rows(row).Cells(3).Value = "724700"
                    Case "College"
                        ws.Rows(row).Cells(3).Value = "724700"
                    Case "Primary Academy"
                        ws.Rows(row).Cells(3).Value = "724500"
                    Case "Secondary Academy"
                        ws.Rows(row).Cells(3).Value = "725700"
                    Case "Special Academy"
                        ws.Rows(row).Cells(3).Value = "725700"
                    Case "Free School"
                        ws.Rows(row).Cells(3).Value = "725700"
                    Case "Music School"
                        ws.Rows(row).Cells(3).Value = "724000"
                    Case "PRI"
                        ws.Rows(row).Cells(3).Value = "724700"
                    Case "PRUs"
                        ws.Rows(row).Cells(3).Value = "724700"
                    Case Else
                        ws.Rows(row).Cells(3).Value = ""
                End Select

            End If

            If LineItem.GoodValue >= 0 Then

                ' The IO value is a three-character prefix chosen by school type plus characters 6
                ' to 8 of FinancialCode. For "AB12345XY" with type "Junior", that gives "902" &
                ' "45X" = "90245X". If the code is shorter than six characters, Mid returns only
                ' the prefix.
                Select Case LineItem.SchoolTypeDsc
                    Case "FIRST"
                        ws.Rows(row).Cells(4).Value = "901" & Mid(LineItem.FinancialCode, 6, 3)
                    Case "Infant"
                        ws.Rows(row).Cells(4).Value = "901" & Mid(LineItem.FinancialCode, 6, 3)
                    Case "Specials"
                        ws.Rows(row).Cells(4).Value = "904" & Mid(LineItem.FinancialCode, 6, 3)
                    Case "Junior"
                        ws.Rows(row).Cells(4).Value = "902" & Mid(LineItem.FinancialCode, 6, 3)
                    Case "Primary"
                        ws.Rows(row).Cells(4).Value = "902" & Mid(LineItem.FinancialCode, 6, 3)
                    Case "NUR"
                        ws.Rows(row).Cells(4).Value = "901" & Mid(LineItem.FinancialCode, 6, 3)
                    Case "INF"
                        ws.Rows(row).Cells(4).Value = "901" & Mid(LineItem.FinancialCode, 6, 3)
                    Case "MIDDLE"
                        ws.Rows(row).Cells(4).Value = "902" & Mid(LineItem.FinancialCode, 6, 3)
                    Case "Nursery"
                        ws.Rows(row).Cells(4).Value = "901" & Mid(LineItem.FinancialCode, 6, 3)
                    Case "JM"
                        ws.Rows(row).Cells(4).Value = "902" & Mid(LineItem.FinancialCode, 6, 3)
                    Case "Unknown"
                        ws.Rows(row).Cells(4).Value = "???" & Mid(LineItem.FinancialCode, 6, 3)
                    Case "Secondary"
                        ws.Rows(row).Cells(4).Value = "903" & Mid(LineItem.FinancialCode, 6, 3)
                    Case "College"
                        ws.Rows(row).Cells(4).Value = "???" & Mid(LineItem.FinancialCode, 6, 3)
                    Case "Primary Academy"
                        ws.Rows(row).Cells(4).Value = "???" & Mid(LineItem.FinancialCode, 6, 3)
                    Case "Secondary Academy"
                        ws.Rows(row).Cells(4).Value = "???" & Mid(LineItem.FinancialCode, 6, 3)
                    Case "Special Academy"
                        ws.Rows(row).Cells(4).Value = "???" & Mid(LineItem.FinancialCode, 6, 3)
                    Case "Free School"
                        ws.Rows(row).Cells(4).Value = "???" & Mid(LineItem.FinancialCode, 6, 3)
                    Case "Music School"
                        ws.Rows(row).Cells(4).Value = "???" & Mid(LineItem.FinancialCode, 6, 3)
                    Case "PRI"
                        ws.Rows(row).Cells(4).Value = "905" & Mid(LineItem.FinancialCode, 6, 3)
                    Case "PRUs"
                        ws.Rows(row).Cells(4).Value = "905" & Mid(LineItem.FinancialCode, 6, 3)
                    Case Else
                        ws.Rows(row).Cells(4).Value = "???" & Mid(LineItem.FinancialCode, 6, 3)
                End Select

            Else
                ws.Rows(row).Cells(4).Value = ""
            End If

            ' WBS uses the same three characters of FinancialCode, so with "AB12345XY" it becomes
            ' "B.45X".
            ws.Rows(row).Cells(5).Value = "B." & Mid(LineItem.FinancialCode, 6, 3)

            ' Amounts are written unsigned, and the sign moves into the DR/CR column. For example,
            ' -25 is written as 25 with "CR". A zero amount also gets "CR", because only values
            ' above zero are "DR".
            ws.Rows(row).Cells(6).Value = Math.Abs(LineItem.GoodValue)
            ws.Rows(row).Cells(7).Value = IIf(LineItem.GoodValue > 0, "DR", "CR")
            ' Descriptions longer than 40 characters keep only their first 40. For example, a
            ' 55-character header loses its last 15 characters.
            If LineItem.Header.Length > 40 Then
                ws.Rows(row).Cells(8).Value = LineItem.Header.Substring(0, 40)
            Else
                ws.Rows(row).Cells(8).Value = LineItem.Header
            End If
            row = row + 1
        Next

    End Sub


End Class
