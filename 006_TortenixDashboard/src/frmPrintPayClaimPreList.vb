' Prints a teacher pay claim pre-list for a chosen pay claim date, as either a summary or a detail
' layout. The constructor loads the available dates into the picker and selects the first one. If
' there are none, it disables the picker. DefineReports then rebuilds Reports with one report that
' calls the pre-list stored procedure for that date.
Imports Tortenix.CoreV4

Public Class frmPrintPayClaimPreList

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ClaimPreList"
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.cbxPayClaimDate.ValueMember = "PayClaimDate"
        Me.cbxPayClaimDate.DisplayMember = "PayClaimDateDsc"

        Using dbPayClaim As New Teacher(Tortenix.CoreV4.Common.ConnectionKey)
            Me.cbxPayClaimDate.DataSource = dbPayClaim.GetTeacherPayClaimDates
        End Using

        Me.cbxPayClaimDate.DisplayLayout.Bands(0).ColHeadersVisible = False
        Me.cbxPayClaimDate.DisplayLayout.Bands(0).Columns("PayClaimDate").Hidden = True
        Me.cbxPayClaimDate.DataBind()
        ' A non-zero row count counts as True. The value is then taken from column index 1 of the
        ' first row.
        If Me.cbxPayClaimDate.DataSource.rows.count Then
            Me.cbxPayClaimDate.Value = Me.cbxPayClaimDate.DataSource.rows(0)(1)
        Else
            CoreFunctions.ShowMessage("No claims have been processed", "Print Pay Claim Report")
            Me.cbxPayClaimDate.Enabled = False
        End If
    End Sub

    Private Sub frmPrintPayClaimPreList_Load(sender As Object, e As EventArgs) Handles Me.Load

        InitialiseFunction()
    End Sub

    Protected Overrides Sub DefineReports()

        ' Reports is cleared first, so when no date is selected the method leaves Reports empty.
        Me.Reports.Clear()
        If Me.cbxPayClaimDate.Value Is Nothing Then Exit Sub
        Dim rptTeachers As Report
        ' The radio button picks only the layout. Both layouts use the same stored procedure and
        ' date parameter.
        If Me.rdoSummary.Checked Then
            rptTeachers = New Report(System.Reflection.Assembly.GetExecutingAssembly, "PayClaimPreListSummary")
        Else
            rptTeachers = New Report(System.Reflection.Assembly.GetExecutingAssembly, "PayClaimPreListDetail")
        End If

        rptTeachers.RunTimeLocalFields.Add("__ReportTitle", "Teacher Claim Pre List")
        rptTeachers.RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)
        rptTeachers.ReportSQLCommand.CommandText = "rptx_PayClaimPreList"
        rptTeachers.ReportSQLCommand.CommandType = CommandType.StoredProcedure
        ' The date is parsed from the displayed text with the time of day removed. CDate throws if
        ' the text is not a date.
        rptTeachers.ReportSQLCommand.Parameters.AddWithValue("@PayClaimDate", CDate(Me.cbxPayClaimDate.Text).Date)
        Me.Reports.Add(rptTeachers)
    End Sub
End Class
