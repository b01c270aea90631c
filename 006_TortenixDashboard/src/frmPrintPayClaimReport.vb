' Builds a pay claim report for one chosen processing date. The constructor fills the date combo
' from the dates returned by `Teacher.GetTeacherPayClaimProcessedDates`. It then preselects the
' first row, or disables the combo when there are none. `DefineReports` replaces the form's
' `Reports` list with one report that runs `rptx_PayClaimReport` for that date. `SetFunctionKey`
' supplies "ClaimReport", and the `Load` handler calls `InitialiseFunction`.
Imports Tortenix.CoreV4

Public Class frmPrintPayClaimReport
    Protected Overrides Sub SetFunctionKey()
        Me.m_FunctionKey = "ClaimReport"
    End Sub

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        cbxPayClaimDate.ValueMember = "PayClaimProcessed"
        cbxPayClaimDate.DisplayMember = "PayClaimDateDsc"
        ' The `Teacher` object is disposed once the dates are fetched; only the returned table is
        ' kept as the data source.
        Using dt As New Teacher(Tortenix.CoreV4.Common.ConnectionKey)
            cbxPayClaimDate.DataSource = dt.GetTeacherPayClaimProcessedDates
        End Using
        cbxPayClaimDate.DisplayLayout.Bands(0).ColHeadersVisible = False
        cbxPayClaimDate.DisplayLayout.Bands(0).Columns("PayClaimProcessed").Hidden = True
        cbxPayClaimDate.DataBind()

        ' The row count acts as a Boolean, so any non-zero count is True. An empty table warns the
        ' user and disables the combo, leaving `Value` unset so `DefineReports` asks for a date.
        If cbxPayClaimDate.DataSource.rows.count Then
            ' Preselects the first row using its second column (index 1).
            cbxPayClaimDate.Value = cbxPayClaimDate.DataSource.rows(0)(1)
        Else
            ShowMessage("No claims have been processed", "Print Pay Claim Report")
            cbxPayClaimDate.Enabled = False
        End If
    End Sub

    Protected Overrides Sub DefineReports()
        Dim rpt As Tortenix.Dashboard.Report
        If cbxPayClaimDate.Value Is Nothing Then
            ShowErrorMessage("Please select a date", "Print Pay Claim Report")
        Else
            ' Clearing first means each call yields exactly one report rather than adding to
            ' earlier ones.
            Me.Reports.Clear()

            rpt = New Report(Reflection.Assembly.GetExecutingAssembly(), "PayClaimReport")

            rpt.RunTimeLocalFields.Add("__ReportTitle", String.Format("Pay Claim Report"))
            rpt.RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)

            With rpt.ReportSQLCommand
                .CommandText = "rptx_PayClaimReport"
                .CommandType = Data.CommandType.StoredProcedure

                ' The date comes from the combo's displayed text parsed by `CDate`, and `.Date`
                ' drops any time part, e.g. text parsing to 3 March 10:15 is sent as 3 March
                ' 00:00.
                .Parameters.AddWithValue("@PayClaimProcessDate", CDate(cbxPayClaimDate.Text).Date)
            End With
            Me.Reports.Add(rpt)

        End If
    End Sub

    Private Sub frmPrintPayClaimReport_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.InitialiseFunction()
    End Sub
End Class
