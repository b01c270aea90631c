Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject
Imports Tortenix.CoreV4.CoreFunctions
Imports Tortenix.CoreV4

Public Class frmCalculateDirectDebits
    Inherits frmPrintBase

    ''' <summary> Constructor for the CalculateDirectDebits task.</summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_FunctionKey = "Calculate direct debits"

        '////////// Load up display objects
        Dim TheParameterFinance As tblParameterFinance = Tortenix.Dashboard.ParameterFinance.tblParameterFinance(Common.ConnectionKey)
        Me.TortenixBillingType1.Display()

        '//////// Sets a default value for Billing Type (this should be set as a parameter default setting).
        Me.TortenixBillingType1.BillingType = TheParameterFinance.DDBillingType.Value

        '////// Disable billing type editing
        Me.TortenixBillingType1.cbxBillingType.Enabled = False

        '////// Refresh the months
        RefreshMonths()

    End Sub

    ''' <summary>
    ''' Definition of the reports for this task.
    ''' </summary>
    ''' <remarks>
    ''' This function serves two very important purposes in the operation of a task:
    ''' 1. It defines the reports that the task can print.
    ''' 2. It is responsible for ACTUALLY performing the task.
    ''' </remarks>
    Protected Overrides Sub DefineReports()

        '////// Calculate
        Dim cmdCalculateLevyNotice As Report
        Try
            cmdCalculateLevyNotice = New Report(System.Reflection.Assembly.GetExecutingAssembly(), "CalculateDirectDebits")
            ' The title uses the month shown when this runs.
            cmdCalculateLevyNotice.RunTimeLocalFields.Add("__ReportTitle", String.Format("Calculate Direct Debits for {0}", cbxMonth.Text))
            cmdCalculateLevyNotice.ReportSQLCommand.CommandText = "rptx_CalculateDirectDebits"
            cmdCalculateLevyNotice.ReportSQLCommand.CommandType = CommandType.StoredProcedure
            Reports.Add(cmdCalculateLevyNotice)
        Catch ex As Exception

        End Try

        '/////// Tortenix Lookups
        '/////// Pick up the tortenix lookups (direct debit stuff) that we need/want to process
        Dim parameterFinance As tblParameterFinance = Tortenix.Dashboard.ParameterFinance.tblParameterFinance(Common.ConnectionKey)

        '/////// Based on monthly schedule period

        If parameterFinance.DDBillingType.HasValue AndAlso parameterFinance.DDDepartment.HasValue AndAlso parameterFinance.DDLedgerCodeID.HasValue Then

            Using objLedger As New Ledger(Common.ConnectionKey)
                Dim BillingType As Nullable(Of Guid)
                ' For these two customer numbers, Nothing is passed instead of the selected
                ' billing type to both the debtor lookup and the calculation.
                Select Case Tortenix.Connector.ConnectorSharedData.curConnection.TortenixCustomerNo
                    Case 1822, 1824
                        BillingType = Nothing
                    Case Else
                        BillingType = TortenixBillingType1.BillingType
                End Select
                Dim debtors As List(Of System.Guid) = objLedger.GetDirectDebitDebtorIDListForCalculate(BillingType)

                '/////// Now Process
                Dim counter As Integer = 0
                Dim total As Integer = debtors.Count
                ' Each debtor goes in a one-item list so progress can be reported after every
                ' debtor, e.g. "Calculating Direct Debits (3/40)".
                For Each debtorID In debtors
                    counter = counter + 1
                    Dim tempDebtorList As New List(Of System.Guid)
                    tempDebtorList.Add(debtorID)
                    ' Payments remaining is limited to 1 to 99 by the editor settings.
                    objLedger.CalculateDirectDebitsForDebtorList(tempDebtorList, BillingType, Me.TortenixBillingType1.AdhocFromDate, CInt(txtPaymentsRemaining.Value), UpdateContext)
                    SetProgress(counter, total, $"Calculating Direct Debits ({counter}/{total})")
                Next
            End Using
        Else
            ' The report is already added above, but no debits are calculated unless all three
            ' parameters are set.
            ShowErrorMessage("You have not set all of the direct debit finance parameters.", "Direct Debits")
        End If

    End Sub


    Private Sub RefreshMonths()
        ' With no billing periods loaded, the month list is left as it was.
        If TortenixBillingType1.cbxBillingPeriod.Rows.Count = 0 Then
            Return
        End If


        '/////// Get billing period dates.
        Dim BillingPeriod As Tortenix.DataObject.dtoBillingPeriodLookup = CType(TortenixBillingType1.cbxBillingPeriod.SelectedRow.ListObject, Tortenix.DataObject.dtoBillingPeriodLookup)
        Dim StartDate As Date = BillingPeriod.FromDate
        Dim EndDate As Date = BillingPeriod.ToDate

        '///////// Get months
        Dim months As New List(Of String)
        ' Walks the period one day at a time and keeps each month and year once. A period from mid
        ' January to early March gives three entries.
        While StartDate <= EndDate
            If Not months.Contains($"{MonthName(StartDate.Month)} {StartDate.Year}") Then
                months.Add($"{MonthName(StartDate.Month)} {StartDate.Year}")
            End If
            StartDate = StartDate.AddDays(1)
        End While

        '////// Refresh the month Ultra Combo
        cbxMonth.DataSource = months
        ' The first month of the period is selected by default.
        cbxMonth.Value = months(0)

        cbxMonth.DisplayLayout.Bands(0).ColHeadersVisible = False
        cbxMonth.DropDownWidth = cbxMonth.Width
        cbxMonth.DisplayLayout.Bands(0).Columns(0).Width = cbxMonth.Width

    End Sub

    ''' <summary>
    ''' A new billing period means a new date range, so the month list is rebuilt.
    ''' </summary>
    Private Sub TortenixBillingType1_BillingPeriodChanged(BillingPeriod As Guid) Handles TortenixBillingType1.BillingPeriodChanged
        RefreshMonths()
    End Sub
End Class
