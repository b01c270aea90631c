' Builds a school service level agreement report that runs as a stored procedure, using the print
' workflow inherited from frmPrintBase, which supplies ConnectionKey, Reports and the
' DefineReports hook. The constructor fills the school and billing type combos and defaults the
' academic year. Two radio buttons switch between a billing type and academic year window and a
' free date range, and ChangeLayout shows only the controls for the chosen mode. DefineReports
' validates the choices, picks one of two report layouts, derives the date window and school
' filter as procedure parameters, and adds header fields from the current configuration. The two
' record card entry points preset the school before the form is shown.
Imports Tortenix.CoreV4
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.DataObject.Models

Public Class frmPrintSchoolSLA
    Inherits frmPrintBase

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "SchoolSLA"
    End Sub

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ComboLookup.LookupSchool(cbxSchool)
        ComboLookup.LookupBillingType(cbxBillingType)

        ' The academic year begins in StartAcademicYearMonth, so before that month the current
        ' academic year started in the previous calendar year. For example, with a start month of
        ' 9 and a current month of 3, the value is the year minus one.
        If Now.Month < ParameterEducation.tblParameterEducation(ConnectionKey).StartAcademicYearMonth Then
            cbxAcademicYear.Value = Now.Year - 1
        Else
            cbxAcademicYear.Value = Now.Year
        End If

        ' With only one billing type there is nothing to choose, so the combo and its label are
        ' hidden.
        If cbxBillingType.DataSource.count = 1 Then
            cbxBillingType.Visible = False
            lblBillingType.Visible = False
        End If

        dtpReplyDate.Value = Now.Date.AddMonths(1)
        ChangeLayout()


    End Sub

    ''' <summary>
    ''' The delegate fills the empty list and returns whether printing should go ahead. On True, the
    ''' first item is used as the school, and the school filter is locked so the report stays on
    ''' that school.
    ''' </summary>
    Public Overrides Sub PrintFromRecordCard(ByVal FunctionKey As String, ByVal dGetReportParameters As System.Delegate)
        Dim Parameters As New List(Of Object)
        If CBool(dGetReportParameters.DynamicInvoke(FunctionKey, Parameters)) Then
            Me.Show()
            Me.cbxSchool.Value = Parameters(0)
            Me.chkSchool.Checked = True
            Me.cbxSchool.ReadOnly = True
            Me.chkSchool.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Presets the school from the row's SchoolID column and forces the school filter on before the
    ''' form opens modally.
    ''' </summary>
    Public Sub RecordCardDisplay(ByVal FunctionListID As Integer, ByVal dr As DataRow)
        cbxSchool.Value = dr.Item("SchoolID")
        chkSchool.Checked = True
        ShowDialog()
    End Sub

    ''' <summary>
    ''' The school combo is only shown while the filter is ticked, and DefineReports reads its value
    ''' only in that case.
    ''' </summary>
    Private Sub chkSchool_CheckedChanged(sender As Object, e As EventArgs) Handles chkSchool.CheckedChanged
        If chkSchool.Checked Then
            cbxSchool.Visible = True
        ElseIf chkSchool.Checked = False Then
            cbxSchool.Visible = False
        End If
    End Sub

    Private Sub frmPrintServiceAdvice_Load(sender As Object, e As EventArgs) Handles Me.Load
        InitialiseFunction()
    End Sub

    ''' <summary>
    ''' Only a billing type that is in the list reloads the year combo. Period types T and A load
    ''' years from that type's billing periods, and any other type loads plain years. Because the
    ''' list has just been replaced, the year is then reset to the current academic year.
    ''' </summary>
    Private Sub cbxBillingType_ValueChanged(sender As Object, e As EventArgs) Handles cbxBillingType.ValueChanged
        Dim BT As tblBillingType
        If cbxBillingType.IsItemInList Then

            Using bt2 = New BillingType(ConnectionKey)
                BT = bt2.GetBillingType(cbxBillingType.Value)
            End Using
            If BT.PeriodType = "T" Or BT.PeriodType = "A" Then
                ComboLookup.LookupBillingPeriodYear(cbxAcademicYear, cbxBillingType.Value)
            Else
                ComboLookup.LookupYears(cbxAcademicYear)
            End If

            Using pe = New ParameterEducation(ConnectionKey)
                If DatePart(DateInterval.Month, Now) >= ParameterEducation.tblParameterEducation(ConnectionKey).StartAcademicYearMonth Then
                    cbxAcademicYear.Value = DatePart(DateInterval.Year, Now)
                Else
                    cbxAcademicYear.Value = DatePart(DateInterval.Year, Now) - 1
                End If
            End Using

        End If
    End Sub

    Protected Overrides Sub DefineReports()

        ' Every check returns before Reports.Clear, so a failed validation leaves the previous
        ' report list as it was.
        If cbxBillingType.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select a Provision Type", "Print School SLA")
            Exit Sub
        End If
        If cbxAcademicYear.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select an academic year", "Print School SLA")
            Exit Sub
        End If
        If chkSchool.Checked Then
            If cbxSchool.Value Is Nothing Then
                CoreFunctions.ShowErrorMessage("Please select a school", "Print School SLA")
                Exit Sub
            End If
        End If

        Reports.Clear()

        '***** MAIN REPORT ********************************
        Dim repReport As Report
        If optReportType.Value = "Y" Then
            repReport = New Report(System.Reflection.Assembly.GetExecutingAssembly(), "SchoolSLA")
            repReport.ReportSQLCommand.CommandText = "rptx_SchoolContract"
        Else
            repReport = New Report(System.Reflection.Assembly.GetExecutingAssembly(), "SchoolSLAByProvision")
            repReport.ReportSQLCommand.CommandText = "rptx_SchoolContractByProvision"
        End If
        repReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure
        ' These defaults are always overwritten by one of the two branches below. An empty Guid is
        ' sent as the billing type in date range mode.
        Dim dtBillingType As Guid = Guid.Empty
        Dim dtFrom As DateTime = DateTime.MinValue
        Dim dtTo As DateTime = DateTime.MinValue
        If rdoBillingYear.Checked Then
            dtBillingType = cbxBillingType.Value
            ' The window runs for one year from the first day of the start month. For example,
            ' with start month 9 and year Y, it runs from the first day of month 9 of Y to the
            ' last day of month 8 of Y+1.
            dtFrom = New Date(cbxAcademicYear.Value, ParameterEducation.tblParameterEducation(ConnectionKey).StartAcademicYearMonth, 1)
            Dim dTemp As Date = New Date(cbxAcademicYear.Value, ParameterEducation.tblParameterEducation(ConnectionKey).StartAcademicYearMonth, 1)
            dtTo = dTemp.AddYears(1).AddDays(-1)
        Else
            dtBillingType = Guid.Empty
            dtFrom = dtpFromDate.Value
            dtTo = dtpToDate.Value
        End If
        repReport.ReportSQLCommand.Parameters.AddWithValue("@BillingType", dtBillingType)
        repReport.ReportSQLCommand.Parameters.AddWithValue("@FromDate", dtFrom)
        repReport.ReportSQLCommand.Parameters.AddWithValue("@ToDate", dtTo)
        If chkSchool.Checked Then
            repReport.ReportSQLCommand.Parameters.AddWithValue("@SchoolID", cbxSchool.Value)
        Else
            repReport.ReportSQLCommand.Parameters.AddWithValue("@SchoolID", "00000000-0000-0000-0000-000000000000")
        End If


        ' Runtime fields feed the report header. Dates are formatted as dd-MMM-yy, and the
        ' business details come from the current configuration.
        repReport.RunTimeLocalFields.Add("__ReportAcademicYear", cbxAcademicYear.Value)
        repReport.RunTimeLocalFields.Add("__ReportAgreementDate", Format(dtpAgreementDate.Value, "dd-MMM-yy"))
        repReport.RunTimeLocalFields.Add("__ReportReplyDate", Format(dtpReplyDate.Value, "dd-MMM-yy"))
        repReport.RunTimeLocalFields.Add("__ReportBusinessName", CoreV4.Common.curConfiguration.BusinessName)
        repReport.RunTimeLocalFields.Add("__ReportBusinessAddress", CoreV4.Common.curConfiguration.GetBusinessAddress)
        repReport.RunTimeLocalFields.Add("__ReportBusinessFaxNo", CoreV4.Common.curConfiguration.FaxNo)
        repReport.RunTimeLocalFields.Add("__ReportBusinessEmailAddress", CoreV4.Common.curConfiguration.EmailAddress)
        repReport.RunTimeLocalFields.Add("__ReportBusinessTelNo", CoreV4.Common.curConfiguration.TelNo)
        ' The title uses the derived window, so it matches the dates passed to the procedure in
        ' either mode.
        repReport.RunTimeLocalFields.Add("__ReportTitle", "Service Level Agreement for Period " & Format(dtFrom, "dd-MMM-yy") & " to " & Format(dtTo, "dd-MMM-yy"))
        Reports.Add(repReport)

    End Sub

    ''' <summary>
    ''' The two radios mirror each other. Setting the other one fires its handler, which assigns
    ''' this radio the value it already has, so no further change event fires and the loop ends.
    ''' </summary>
    Private Sub rdoBillingYear_CheckedChanged(sender As Object, e As EventArgs) Handles rdoBillingYear.CheckedChanged
        rdoDateRange.Checked = Not rdoBillingYear.Checked
        ChangeLayout()
    End Sub

    Private Sub rdoDateRange_CheckedChanged(sender As Object, e As EventArgs) Handles rdoDateRange.CheckedChanged
        rdoBillingYear.Checked = Not rdoDateRange.Checked
        ChangeLayout()
    End Sub

    ''' <summary>
    ''' Shows either the billing type and academic year controls or the from and to date pickers,
    ''' based only on rdoBillingYear.
    ''' </summary>
    Private Sub ChangeLayout()
        If rdoBillingYear.Checked Then
            lblBillingType.Visible = True
            cbxBillingType.Visible = True
            lblAcademicYear.Visible = True
            cbxAcademicYear.Visible = True
            lblFromDate.Visible = False
            dtpFromDate.Visible = False
            lblToDate.Visible = False
            dtpToDate.Visible = False
        Else
            lblBillingType.Visible = False
            cbxBillingType.Visible = False
            lblAcademicYear.Visible = False
            cbxAcademicYear.Visible = False
            lblFromDate.Visible = True
            dtpFromDate.Visible = True
            lblToDate.Visible = True
            dtpToDate.Visible = True
        End If
    End Sub
End Class
