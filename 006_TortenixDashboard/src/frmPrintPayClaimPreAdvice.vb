' Builds the request for a pay claim pre-advice report from a chosen pay claim date and an
' optional single teacher. The constructor fills the teacher and date combos. It selects the first
' returned date by default, or disables the date combo when no claims exist. DefineReports checks
' the teacher choice, clears Reports, and adds one report that runs the rptx_PayClaimPreAdvice
' stored procedure, with business details and logos as runtime fields. PrintFromRecordCard can
' preset and lock the teacher filter from values that a delegate passed in by the caller fills.
#Region "imports"

Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Data
Imports System.Windows.Forms
Imports Tortenix.CoreV4
#End Region
Public Class frmPrintPayClaimPreAdvice

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ClaimPreAdvice"
    End Sub

    Public Sub New()
        InitializeComponent()
        ComboLookup.LookupTeacher(Me.cbxTeacher)

        With cbxPayClaimDate
            .ValueMember = "PayClaimDate"
            .DisplayMember = "PayClaimDateDsc"
            ' The Teacher object is disposed right after the dates are fetched, so only the
            ' returned data source stays bound to the combo.
            Using RTT As New Teacher(Common.ConnectionKey)
                .DataSource = RTT.GetTeacherPayClaimDates()
            End Using
            ' Only the description column is shown; PayClaimDate remains the ValueMember but is
            ' hidden.
            .DisplayLayout.Bands(0).ColHeadersVisible = False
            .DisplayLayout.Bands(0).Columns("PayClaimDate").Hidden = True
            .DataBind()

            ' A non-zero row count counts as True; with zero rows the user is told and the date
            ' combo is disabled.
            If cbxPayClaimDate.DataSource.rows.count Then
                cbxPayClaimDate.Value = cbxPayClaimDate.DataSource.rows(0)(1)
            Else
                CoreFunctions.ShowMessage("No claims have been processed", "Print Pay Claim Report")
                cbxPayClaimDate.Enabled = False
            End If
        End With
    End Sub

    Public Overrides Sub PrintFromRecordCard(ByVal FunctionKey As String, ByVal dGetReportParameters As System.Delegate)
        Dim lstParams As New List(Of Object)
        ' The delegate receives the function key and the empty list, fills lstParams, and returns
        ' whether to go on. Only then is the first list item used as the teacher and the teacher
        ' filter forced on and locked.
        If CBool(dGetReportParameters.DynamicInvoke(FunctionKey, lstParams)) Then
            Me.Show()
            Me.cbxTeacher.Value = lstParams(0)
            Me.chkTeacher.Checked = True
            Me.cbxTeacher.ReadOnly = True
            Me.chkTeacher.Enabled = False
        End If
    End Sub

    Protected Overrides Sub DefineReports()
        ' Exits before Reports.Clear, so an earlier report list stays untouched when this check
        ' fails.
        If chkTeacher.Checked AndAlso Me.cbxTeacher.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select a teacher", "Print Pay Claim Pre Advice") : Exit Sub
        End If

        Reports.Clear()

        Dim Report As Report = New Report(Reflection.Assembly.GetExecutingAssembly, "PayClaimPreAdvice")
        If chkTeacher.Checked Then
            Report.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", Me.cbxTeacher.Value)
        Else
            ' When unchecked, Guid.Empty is sent as @TeacherID in place of a selected teacher.
            Report.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", Guid.Empty)
        End If
        ' The date is parsed from the combo's display text, and .Date drops any time part, leaving
        ' midnight of that day.
        Report.ReportSQLCommand.Parameters.AddWithValue("@PayClaimDate", CDate(Me.cbxPayClaimDate.Text).Date)

        Report.ReportSQLCommand.CommandText = "rptx_PayClaimPreAdvice"
        Report.ReportSQLCommand.CommandType = CommandType.StoredProcedure
        Report.RunTimeLocalFields.Add("__ReportTitle", String.Format("Pay Claim Report"))
        Report.RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)
        Report.RunTimeLocalFields.Add("__ReportBusinessAddress", Common.curConfiguration.GetBusinessAddress())
        Report.RunTimeLocalFields.Add("__ReportBusinessAddressSingleLine", Common.curConfiguration.GetBusinessAddressSingleLine(True))
        Report.RunTimeLocalFields.Add("__ReportBusinessTelNo", Common.curConfiguration.TelNo)
        Report.RunTimeLocalFields.Add("__ReportBusinessFaxNo", Common.curConfiguration.FaxNo)
        Report.RunTimeLocalFields.Add("__EmailAddress", Common.curConfiguration.EmailAddress)
        ' A missing logo is still added with Nothing, so the image key always exists in
        ' RunTimeLocalImages.
        If ParameterPortal.tblParameterPortal(Common.ConnectionKey).HeaderLogo IsNot Nothing Then
            Report.RunTimeLocalImages.Add("HeaderLogo", ParameterPortal.tblParameterPortal(Common.ConnectionKey).HeaderLogo)
        Else
            Report.RunTimeLocalImages.Add("HeaderLogo", Nothing)
        End If
        If ParameterPortal.tblParameterPortal(Common.ConnectionKey).HeaderLogo IsNot Nothing Then
            Report.RunTimeLocalImages.Add("FooterLogo", ParameterPortal.tblParameterPortal(Common.ConnectionKey).HeaderLogo)
        Else
            Report.RunTimeLocalImages.Add("FooterLogo", Nothing)
        End If
        Reports.Add(Report)

    End Sub

    Private Sub chkTeacher_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTeacher.CheckedChanged
        ' The teacher combo is visible only while the filter is checked.
        If chkTeacher.Checked Then
            Me.cbxTeacher.Visible = True
        ElseIf Not chkTeacher.Checked Then
            Me.cbxTeacher.Visible = False
        End If

    End Sub

    Private Sub frmPrintTeacherAgreements_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Runs InitialiseFunction once the form loads, after the constructor has already filled
        ' the combos.
        InitialiseFunction()
    End Sub
End Class
