' Builds a pay claim summary for a processing date, optionally limited to one teacher. The
' constructor fills the teacher combo and the date combo, preselecting the first date or disabling
' that combo if none exist. `PrintFromRecordCard` obtains a teacher through a caller-supplied
' delegate and locks the teacher filter to that teacher. `DefineReports` validates the teacher and
' then the date, and replaces `Reports` with one `rptx_PayClaimSummary` report. That report
' carries the teacher and date parameters, business details as local fields, and header and footer
' logos. `SetFunctionKey` gives "ClaimSummary"; `Load` calls `InitialiseFunction`.
Imports ParameterPortal
Imports Tortenix.DataProxy
Imports Tortenix.CoreV4

Public Class frmPrintPayClaimSummary

    Protected Overrides Sub SetFunctionKey()
        Me.m_FunctionKey = "ClaimSummary"
    End Sub

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' The teacher combo's value is what `DefineReports` later sends as @TeacherID.
        ComboLookup.LookupTeacher(Me.cbxTeacher)

        cbxPayClaimDate.ValueMember = "PayClaimProcessed"
        cbxPayClaimDate.DisplayMember = "PayClaimDateDsc"
        Using dt As New Teacher(Tortenix.CoreV4.Common.ConnectionKey)
            cbxPayClaimDate.DataSource = dt.GetTeacherPayClaimProcessedDates
        End Using
        cbxPayClaimDate.DisplayLayout.Bands(0).ColHeadersVisible = False
        cbxPayClaimDate.DisplayLayout.Bands(0).Columns("PayClaimProcessed").Hidden = True
        cbxPayClaimDate.DataBind()

        ' Any non-zero row count counts as True; with no rows the date combo is disabled and its
        ' `Value` stays unset.
        If cbxPayClaimDate.DataSource.rows.count Then
            cbxPayClaimDate.Value = cbxPayClaimDate.DataSource.rows(0)(1)
        Else
            ShowMessage("No claims have been processed", "Print Pay Claim Report")
            cbxPayClaimDate.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The delegate gets the function key and an empty list to fill. Only when it returns True is
    ''' the form shown and the list's first item used as the teacher. If the delegate leaves the
    ''' list empty, `ReportParams(0)` throws.
    ''' </summary>
    Public Overrides Sub PrintFromRecordCard(FunctionKey As String, dGetReportParameters As [Delegate])
        Dim ReportParams As New List(Of Object)

        If CBool(dGetReportParameters.DynamicInvoke(FunctionKey, ReportParams)) Then
            ' user has clicked OK

            Me.Show()
            Me.cbxTeacher.Value = ReportParams(0)

            ' Checking the box also runs `chkTeacher_CheckedChanged`, which shows the teacher
            ' combo. Making the combo read-only and the box disabled keeps the report fixed to the
            ' passed teacher.
            Me.chkTeacher.Checked = True
            Me.cbxTeacher.ReadOnly = True
            Me.chkTeacher.Enabled = False

        End If
    End Sub


    Protected Overrides Sub DefineReports()
        Dim rpt As Tortenix.Dashboard.Report
        ' The teacher is checked before the date, and only when the filter is on.
        If Me.chkTeacher.Checked AndAlso Me.cbxTeacher.Value Is Nothing Then

            ShowErrorMessage("Please select a teacher", "Print Pay Claim Summary")

        ElseIf cbxPayClaimDate.Value Is Nothing Then
            ShowErrorMessage("Please select a date", "Print Pay Claim Summary")
        Else
            Me.Reports.Clear()

            rpt = New Report(Reflection.Assembly.GetExecutingAssembly(), "PayClaimSummary")

            ' @TeacherID is always supplied: the chosen teacher when filtered, otherwise
            ' `Guid.Empty`.
            If Me.chkTeacher.Checked Then
                rpt.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", Me.cbxTeacher.Value)
            Else
                rpt.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", Guid.Empty)
            End If

            rpt.ReportSQLCommand.CommandText = "[rptx_PayClaimSummary]"
            rpt.ReportSQLCommand.CommandType = Data.CommandType.StoredProcedure
            ' Parsed from the displayed text, with `.Date` removing any time of day before it
            ' reaches the procedure.
            rpt.ReportSQLCommand.Parameters.AddWithValue("@PayClaimProcessDate", CDate(cbxPayClaimDate.Text).Date)
            rpt.RunTimeLocalFields.Add("__ReportTitle", "Pay Claim Summary")
            rpt.RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)
            rpt.RunTimeLocalFields.Add("__ReportBusinessAddress", Common.curConfiguration.GetBusinessAddress)
            rpt.RunTimeLocalFields.Add("__ReportBusinessAddressSingleLine", Common.curConfiguration.GetBusinessAddressSingleLine(True))
            rpt.RunTimeLocalFields.Add("__ReportBusinessTelNo", Common.curConfiguration.TelNo)
            rpt.RunTimeLocalFields.Add("__ReportBusinessFaxNo", Common.curConfiguration.FaxNo)
            rpt.RunTimeLocalFields.Add("__EmailAddress", Common.curConfiguration.EmailAddress)
            ' Each logo key is added in both branches, as `Nothing` when the portal has no image,
            ' so the report always finds HeaderLogo and FooterLogo.
            If ParameterPortal.tblParameterPortal(CoreV4.Common.ConnectionKey).HeaderLogo Is Nothing Then
                rpt.RunTimeLocalImages.Add("HeaderLogo", Nothing)
            Else
                rpt.RunTimeLocalImages.Add("HeaderLogo", ParameterPortal.tblParameterPortal(CoreV4.Common.ConnectionKey).HeaderLogo)
            End If
            If ParameterPortal.tblParameterPortal(CoreV4.Common.ConnectionKey).FooterLogo Is Nothing Then
                rpt.RunTimeLocalImages.Add("FooterLogo", Nothing)
            Else
                rpt.RunTimeLocalImages.Add("FooterLogo", ParameterPortal.tblParameterPortal(CoreV4.Common.ConnectionKey).FooterLogo)
            End If

            Me.Reports.Add(rpt)
        End If
    End Sub

    Private Sub chkTeacher_CheckedChanged(sender As Object, e As EventArgs) Handles chkTeacher.CheckedChanged
        ' The teacher combo is visible exactly while the filter box is checked.
        If Me.chkTeacher.Checked Then
            Me.cbxTeacher.Visible = True
        ElseIf Not Me.chkTeacher.Checked Then
            Me.cbxTeacher.Visible = False

        End If
    End Sub

    Private Sub frmPrintPayClaimSummary_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.InitialiseFunction()
    End Sub
End Class
