''' <summary>
''' Builds the income analysis report from the options on this form and checks first that the
''' billing items it relies on are calculated. DefineReports calls checkBillingPeriodCalculated.
''' Only when that passes does it create one stored-procedure Report with its parameters and
''' run-time fields and add it to Reports. At the layout stage, ProcessReportObject switches each
''' named group band on or off to match the radio buttons and check boxes. The event handlers keep
''' the controls consistent with each other: the date type switches between billing-period pickers
''' and a date range, and customer grouping and the include-customer option exclude each other.
''' </summary>
Public Class frmPrintIncomeAnalysis
    Inherits frmPrintBase

    Protected Delegate Sub dReportWarning(ByVal Warning As String)

    ''' <summary>
    ''' Only stores the function key in m_FunctionKey; the form's Load handler then calls
    ''' InitialiseFunction.
    ''' </summary>
    Protected Overloads Overrides Sub SetFunctionKey()
        m_FunctionKey = "PrintIncomeAnalysis"
    End Sub


    ''' <summary>
    ''' Runs before Load, so the billing type control is displayed and the optional groupings are
    ''' hidden before InitialiseFunction runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        TortenixBillingType1.Display(True, True)
        ' Wired with AddHandler because the check box lives inside TortenixBillingType1 rather
        ' than on this form, so a Handles clause here cannot reach it.
        AddHandler TortenixBillingType1.chkBillingPeriod.CheckedChanged, AddressOf chkBillingPeriod_CheckedChanged
        ' Each option is hidden when the matching education parameter is off. A hidden control
        ' keeps its designer state, so ProcessReportObject still reads its Checked value.
        If Not ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseFunding Then chkIncludeFunding.Visible = False
        If Not ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseArea Then rdoArea.Visible = False
        If Not ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseDepartment Then rdoDepartment.Visible = False
    End Sub

    ''' <summary>
    ''' Returns True at once when optInclude is "S", because the checks cover only payer-billed
    ''' items. For "P" or "B" it runs five category checks in a fixed order (PS, PC, PG, PH, PU) and
    ''' stops at the first failure. For example, if PC fails, only the Centre Tuition message is
    ''' shown and PG, PH and PU are never queried. The checks use BillingPeriod, ActivityPlan and
    ''' the control's BillingPeriodType, with Guid.Empty as the fourth argument.
    ''' </summary>
    Private Function checkBillingPeriodCalculated(ByVal BillingType As Guid, ByVal BillingPeriodYear As Short, ByVal BillingPeriod As Guid, ByVal ToDate As DateTime, ByVal ActivityPlan As Guid) As Boolean
        ' Using disposes the data link on every path, including the early Return False inside the
        ' block.
        Using BillingDataLink As New DLInvoice(CoreV4.Common.ConnectionKey)

            ' Example: optInclude "B" runs the checks, while "S" skips the whole block and reaches
            ' Return True.
            If optInclude.Value = "P" OrElse optInclude.Value = "B" Then
                If Not BillingDataLink.CheckAllItemsAreCalculated("PS", BillingPeriod, TortenixBillingType1.BillingPeriodType, Guid.Empty, ActivityPlan) Then
                    CoreV4.CoreFunctions.ShowMessage("Some School Tuition records contain errors or have not been calculated.  Please recalculate and resolve these errors before running the income analysis report", "Income Analysis")
                    Return False
                End If

                If Not BillingDataLink.CheckAllItemsAreCalculated("PC", BillingPeriod, TortenixBillingType1.BillingPeriodType, Guid.Empty, ActivityPlan) Then
                    CoreV4.CoreFunctions.ShowMessage("Some Centre Tuition records contain errors or have not been calculated.  Please recalculate and resolve these errors before running the income analysis report", "Income Analysis")
                    Return False
                End If

                If Not BillingDataLink.CheckAllItemsAreCalculated("PG", BillingPeriod, TortenixBillingType1.BillingPeriodType, Guid.Empty, ActivityPlan) Then
                    CoreV4.CoreFunctions.ShowMessage("Some Group Membership records contain errors or have not been calculated.  Please recalculate and resolve these errors before running the income analysis report", "Income Analysis")
                    Return False
                End If

                If Not BillingDataLink.CheckAllItemsAreCalculated("PH", BillingPeriod, TortenixBillingType1.BillingPeriodType, Guid.Empty, ActivityPlan) Then
                    CoreV4.CoreFunctions.ShowMessage("Some Instrument Hire records contain errors or have not been calculated.  Please recalculate and resolve these errors before running the income analysis report", "Income Analysis")
                    Return False
                End If

                If Not BillingDataLink.CheckAllItemsAreCalculated("PU", BillingPeriod, TortenixBillingType1.BillingPeriodType, Guid.Empty, ActivityPlan) Then
                    CoreV4.CoreFunctions.ShowMessage("Some Subscriptions contain errors or have not been calculated.  Please recalculate and resolve these errors before raising Invoices", "Income Analysis")
                    Return False
                End If
            End If


        End Using

        Return True
    End Function

    ''' <summary>
    ''' Reports is cleared first, so a failed validation leaves it empty and a repeated run never
    ''' holds an earlier report. A report is added only when every check passes.
    ''' </summary>
    Protected Overrides Sub DefineReports()
        Reports.Clear()
        Dim isValid As Boolean = True
        'Have we selected multiple periods
        'check debt setup has been completed for all of the sections selected.
        If TortenixBillingType1.BillingPeriod = Guid.Empty Then
            ' The same check runs whether or not a single period is chosen; an empty BillingPeriod
            ' is passed through to it unchanged.
            If Not checkBillingPeriodCalculated(TortenixBillingType1.BillingType, TortenixBillingType1.PeriodYear, TortenixBillingType1.BillingPeriod, TortenixBillingType1.AdhocToDate, TortenixBillingType1.ActivityPlan) Then isValid = False
        Else
            If Not checkBillingPeriodCalculated(TortenixBillingType1.BillingType, TortenixBillingType1.PeriodYear, TortenixBillingType1.BillingPeriod, TortenixBillingType1.AdhocToDate, TortenixBillingType1.ActivityPlan) Then isValid = False
        End If

        If isValid Then
            Dim BillingPeriodReport As Report
            ' The layout named "IncomeAnalysis" is loaded from the executing assembly, and its
            ' data comes from the rptx_IncomeAnalysis procedure. CommandType is set to
            ' StoredProcedure further down, after the parameters.
            BillingPeriodReport = New Report(System.Reflection.Assembly.GetExecutingAssembly(), "IncomeAnalysis")
            BillingPeriodReport.ReportSQLCommand.CommandText = "rptx_IncomeAnalysis"

            ' With no period chosen, the title reads "Income Analysis Report : <type description>
            ' <year>". With a period, its description is appended after the year.
            If TortenixBillingType1.BillingPeriod = Guid.Empty Then
                BillingPeriodReport.RunTimeLocalFields.Add("__ReportTitle", String.Format("Income Analysis Report : {0} {1}", TortenixBillingType1.BillingTypeDsc, TortenixBillingType1.PeriodYear))
            Else
                BillingPeriodReport.RunTimeLocalFields.Add("__ReportTitle", String.Format("Income Analysis Report : {0} {1} {2}", TortenixBillingType1.BillingTypeDsc, TortenixBillingType1.PeriodYear, TortenixBillingType1.BillingPeriodDsc))
            End If

            ' Every parameter is always sent, whichever date type is chosen. BillingPeriod may be
            ' Guid.Empty, and the from/to dates are sent even while their pickers are hidden.
            ' @FilterBy passes optDateType's "B" or "D" so the procedure can choose between them.
            BillingPeriodReport.ReportSQLCommand.Parameters.AddWithValue("@BillingType", TortenixBillingType1.BillingType)
            BillingPeriodReport.ReportSQLCommand.Parameters.AddWithValue("@PeriodYear", TortenixBillingType1.PeriodYear)
            BillingPeriodReport.ReportSQLCommand.Parameters.AddWithValue("@BillingPeriod", TortenixBillingType1.BillingPeriod)
            BillingPeriodReport.ReportSQLCommand.Parameters.AddWithValue("@FromDate", dtpFromDate.Value)
            BillingPeriodReport.ReportSQLCommand.Parameters.AddWithValue("@ToDate", dtpToDate.Value)
            BillingPeriodReport.ReportSQLCommand.Parameters.AddWithValue("@FilterBy", optDateType.Value)
            ' optInclude maps as follows: "B" gives both True, "S" gives school-billed only, and
            ' "P" gives customer-billed only, which is sent as @includePayerBilledItems. Any other
            ' value leaves both False.
            Dim includeCustomerBilled As Boolean = False
            Dim includeSchoolBilled As Boolean = False
            Select Case optInclude.Value
                Case "B"
                    includeCustomerBilled = True
                    includeSchoolBilled = True
                Case "S"
                    includeCustomerBilled = False
                    includeSchoolBilled = True
                Case "P"
                    includeCustomerBilled = True
                    includeSchoolBilled = False
            End Select
            BillingPeriodReport.ReportSQLCommand.Parameters.AddWithValue("@includePayerBilledItems", includeCustomerBilled)
            BillingPeriodReport.ReportSQLCommand.Parameters.AddWithValue("@includeSchoolBilledItems", includeSchoolBilled)

            ' These run-time fields are layout values, not procedure parameters. __IncCustomerName
            ' carries the check box state as a Boolean.
            BillingPeriodReport.RunTimeLocalFields.Add("__ReportBusinessName", CoreV4.Common.curConfiguration.BusinessName)
            BillingPeriodReport.RunTimeLocalFields.Add("__IncCustomerName", chkIncludeCustomer.Checked)
            BillingPeriodReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure
            Reports.Add(BillingPeriodReport)
        End If


    End Sub

    ''' <summary>
    ''' Acts only at the Layout stage. Each band is looked up by name and skipped when not found.
    ''' Every switch sets GroupBy, OrderBy, header visibility and footer visibility together, so a
    ''' band is either fully grouped and shown or fully off.
    ''' </summary>
    Protected Overrides Sub ProcessReportObject(ByVal ReportElement As Tortenix.Insight.ReportElement, ByVal e As Tortenix.Insight.ProcessReportObject_EventArgs)
        If e.ProcessReportObjectStage = Insight.ProcessReportObject_EventArgs.ProcessReportObjectStageEnum.Layout Then
            Dim BillingPeriodBand As Tortenix.Insight.Band = e.Report.Report_FindBand("Group_BillingPeriod")
            Dim CustomerBand As Insight.Band = e.Report.Report_FindBand("Group_CustomerSortName")
            Dim LedgerCodeBand As Insight.Band = e.Report.Report_FindBand("Group_LedgerCodeDsc")
            Dim AccountTypeBand As Insight.Band = e.Report.Report_FindBand("Group_AccountType")
            Dim ChargeCategory As Insight.Band = e.Report.Report_FindBand("Group_FundingDsc")
            Dim AreaCategory As Insight.Band = e.Report.Report_FindBand("Group_AreaDsc")
            Dim DepartmentCategory As Insight.Band = e.Report.Report_FindBand("Group_DepartmentDsc")
            ' The billing period band is on only when no single period is chosen and
            ' chkByBillingPeriod is ticked. With a period chosen it is always off.
            If BillingPeriodBand IsNot Nothing Then
                If TortenixBillingType1.BillingPeriod = Guid.Empty Then
                    If Not chkByBillingPeriod.Checked Then
                        BillingPeriodBand.GroupBy.SetValue(False)
                        BillingPeriodBand.OrderBy.SetValue(False)
                        BillingPeriodBand.Header.Visible.SetValue(False)
                        BillingPeriodBand.Footer.Visible.SetValue(False)
                    Else
                        ' set the sort object up
                        BillingPeriodBand.GroupBy.SetValue(True)
                        BillingPeriodBand.OrderBy.SetValue(True)
                        BillingPeriodBand.Header.Visible.SetValue(True)
                        BillingPeriodBand.Footer.Visible.SetValue(True)
                    End If
                Else
                    BillingPeriodBand.GroupBy.SetValue(False)
                    BillingPeriodBand.OrderBy.SetValue(False)
                    BillingPeriodBand.Header.Visible.SetValue(False)
                    BillingPeriodBand.Footer.Visible.SetValue(False)
                End If
            End If
            ' The funding band follows chkIncludeFunding, which the constructor hides when
            ' UseFunding is off.
            If ChargeCategory IsNot Nothing Then
                If chkIncludeFunding.Checked Then
                    ChargeCategory.GroupBy.SetValue(True)
                    ChargeCategory.OrderBy.SetValue(True)
                    ChargeCategory.Header.Visible.SetValue(True)
                    ChargeCategory.Footer.Visible.SetValue(True)
                Else
                    ChargeCategory.GroupBy.SetValue(False)
                    ChargeCategory.OrderBy.SetValue(False)
                    ChargeCategory.Header.Visible.SetValue(False)
                    ChargeCategory.Footer.Visible.SetValue(False)
                End If
            End If

            ' The branches below run after this one and can turn the account type band back on.
            ' Example: with rdoArea checked, this branch switches the band off and the area branch
            ' then switches it on again. The band therefore appears whenever account type,
            ' customer, area or department grouping is chosen.
            If AccountTypeBand IsNot Nothing Then
                If rdoAccountType.Checked Then
                    ' set the sort object up
                    AccountTypeBand.GroupBy.SetValue(True)
                    AccountTypeBand.OrderBy.SetValue(True)
                    AccountTypeBand.Header.Visible.SetValue(True)
                    AccountTypeBand.Footer.Visible.SetValue(True)
                Else
                    AccountTypeBand.GroupBy.SetValue(False)
                    AccountTypeBand.OrderBy.SetValue(False)
                    AccountTypeBand.Header.Visible.SetValue(False)
                    AccountTypeBand.Footer.Visible.SetValue(False)
                End If
            End If

            ' Customer grouping also switches on the account type band.
            If CustomerBand IsNot Nothing Then
                If rdoCustomer.Checked Then
                    ' set the sort object up
                    CustomerBand.GroupBy.SetValue(True)
                    CustomerBand.OrderBy.SetValue(True)
                    CustomerBand.Header.Visible.SetValue(True)
                    CustomerBand.Footer.Visible.SetValue(True)
                    AccountTypeBand.GroupBy.SetValue(True)
                    AccountTypeBand.OrderBy.SetValue(True)
                    AccountTypeBand.Header.Visible.SetValue(True)
                    AccountTypeBand.Footer.Visible.SetValue(True)

                Else
                    CustomerBand.GroupBy.SetValue(False)
                    CustomerBand.OrderBy.SetValue(False)
                    CustomerBand.Header.Visible.SetValue(False)
                    CustomerBand.Footer.Visible.SetValue(False)
                End If
            End If

            ' Ledger code grouping is the only option that leaves the account type band as the
            ' earlier branches set it.
            If LedgerCodeBand IsNot Nothing Then
                If rdoLedgerCode.Checked Then
                    ' set the sort object up
                    LedgerCodeBand.GroupBy.SetValue(True)
                    LedgerCodeBand.OrderBy.SetValue(True)
                    LedgerCodeBand.Header.Visible.SetValue(True)
                    LedgerCodeBand.Footer.Visible.SetValue(True)

                Else
                    LedgerCodeBand.GroupBy.SetValue(False)
                    LedgerCodeBand.OrderBy.SetValue(False)
                    LedgerCodeBand.Header.Visible.SetValue(False)
                    LedgerCodeBand.Footer.Visible.SetValue(False)
                End If
            End If
            ' Area grouping also switches on the account type band.
            If AreaCategory IsNot Nothing Then
                If rdoArea.Checked Then
                    ' set the sort object up
                    AreaCategory.GroupBy.SetValue(True)
                    AreaCategory.OrderBy.SetValue(True)
                    AreaCategory.Header.Visible.SetValue(True)
                    AreaCategory.Footer.Visible.SetValue(True)
                    AccountTypeBand.GroupBy.SetValue(True)
                    AccountTypeBand.OrderBy.SetValue(True)
                    AccountTypeBand.Header.Visible.SetValue(True)
                    AccountTypeBand.Footer.Visible.SetValue(True)

                Else
                    AreaCategory.GroupBy.SetValue(False)
                    AreaCategory.OrderBy.SetValue(False)
                    AreaCategory.Header.Visible.SetValue(False)
                    AreaCategory.Footer.Visible.SetValue(False)
                End If
            End If
            ' Department grouping also switches on the account type band.
            If DepartmentCategory IsNot Nothing Then
                If rdoDepartment.Checked Then
                    ' set the sort object up
                    DepartmentCategory.GroupBy.SetValue(True)
                    DepartmentCategory.OrderBy.SetValue(True)
                    DepartmentCategory.Header.Visible.SetValue(True)
                    DepartmentCategory.Footer.Visible.SetValue(True)
                    AccountTypeBand.GroupBy.SetValue(True)
                    AccountTypeBand.OrderBy.SetValue(True)
                    AccountTypeBand.Header.Visible.SetValue(True)
                    AccountTypeBand.Footer.Visible.SetValue(True)

                Else
                    DepartmentCategory.GroupBy.SetValue(False)
                    DepartmentCategory.OrderBy.SetValue(False)
                    DepartmentCategory.Header.Visible.SetValue(False)
                    DepartmentCategory.Footer.Visible.SetValue(False)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' InitialiseFunction runs once the form loads, after the constructor has already adjusted the
    ''' controls.
    ''' </summary>
    Private Sub frmPrintIncomeAnalysis_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    ''' <summary>
    ''' Grouping by billing period is offered only while the billing-period box is unchecked. When
    ''' it is hidden it is also cleared, so ProcessReportObject cannot group on a tick left over
    ''' from before.
    ''' </summary>
    Private Sub chkBillingPeriod_CheckedChanged(sender As Object, e As EventArgs)
        If Not TortenixBillingType1.chkBillingPeriod.Checked Then
            chkByBillingPeriod.Visible = True
        Else
            chkByBillingPeriod.Visible = False
            chkByBillingPeriod.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Acts only when UseFunding is on. Ticking include-customer moves a customer selection to
    ''' account type and disables rdoCustomer; unticking it enables rdoCustomer again.
    ''' </summary>
    Private Sub chkIncludeCustomer_CheckedChanged(sender As Object, e As EventArgs) Handles chkIncludeCustomer.CheckedChanged
        If ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseFunding Then
            If chkIncludeCustomer.Checked Then
                If rdoCustomer.Checked Then
                    rdoAccountType.Checked = True
                End If
                rdoCustomer.Enabled = False
            Else
                rdoCustomer.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clearing chkIncludeCustomer here raises its CheckedChanged handler, which, when UseFunding
    ''' is on, enables rdoCustomer again.
    ''' </summary>
    Private Sub rdoCustomer_CheckedChanged(sender As Object, e As EventArgs) Handles rdoCustomer.CheckedChanged
        'remove include customer if viewing by customer as it would create a repetitive report.
        If rdoCustomer.Checked Then
            chkIncludeCustomer.Checked = False
            chkIncludeCustomer.Visible = False
        Else
            chkIncludeCustomer.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Any value other than "B" or "D" changes nothing.
    ''' </summary>
    Private Sub optDateType_ValueChanged(sender As Object, e As EventArgs) Handles optDateType.ValueChanged
        Select Case optDateType.Value
            Case "B"
                lblFromDate.Visible = False
                lblToDate.Visible = False
                dtpFromDate.Visible = False
                dtpToDate.Visible = False
                TortenixBillingType1.cbxPeriodYear.Visible = True
                TortenixBillingType1.lblBillingPeriod.Visible = True
                TortenixBillingType1.lblPeriodYear.Visible = True
                TortenixBillingType1.chkBillingPeriod.Visible = True
                ' Mirrors chkBillingPeriod_CheckedChanged: the period list and the by-period
                ' grouping option never show at the same time.
                If TortenixBillingType1.chkBillingPeriod.Checked Then
                    TortenixBillingType1.cbxBillingPeriod.Visible = True
                    chkByBillingPeriod.Visible = False
                    chkByBillingPeriod.Checked = False
                Else
                    TortenixBillingType1.cbxBillingPeriod.Visible = False
                    chkByBillingPeriod.Visible = True
                End If
            ' Date mode hides the billing-period controls, but DefineReports still sends their
            ' values and still runs the calculation checks against them.
            Case "D"
                lblFromDate.Visible = True
                lblToDate.Visible = True
                dtpFromDate.Visible = True
                dtpToDate.Visible = True
                TortenixBillingType1.cbxBillingPeriod.Visible = False
                TortenixBillingType1.cbxPeriodYear.Visible = False
                TortenixBillingType1.lblBillingPeriod.Visible = False
                TortenixBillingType1.lblPeriodYear.Visible = False
                TortenixBillingType1.chkBillingPeriod.Visible = False
                chkByBillingPeriod.Visible = False
                chkByBillingPeriod.Checked = False
        End Select
    End Sub
End Class
