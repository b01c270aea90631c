' Builds the Service Advice report for one billing type over one academic year, optionally limited
' to one school. The constructor fills the school and billing type combos and picks a default
' year. Picking a billing type reloads the year list. DefineReports checks the inputs, then
' replaces the Reports list with one report bound to a stored procedure. The procedure's date
' parameters and the report title use the same period, taken from the chosen year and the
' configured start month. PrintFromRecordCard and RecordCardDisplay preset and tick the school
' first.
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4
Imports Infragistics.Win

Public Class frmPrintServiceAdvice
    Inherits frmPrintBase

    Protected Overrides Sub SetFunctionKey()
        Me.m_FunctionKey = "ServiceAdvice"
    End Sub

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ComboLookup.LookupSchool(cbxSchool)

        ComboLookup.LookupBillingType(cbxBillingType)

        'Set academic year to current
        If Now.Month < Tortenix.Dashboard.ParameterEducation.tblParameterEducation(Common.ConnectionKey).StartAcademicYearMonth Then
            cbxAcademicYear.Value = Now.Year - 1
        Else
            cbxAcademicYear.Value = Now.Year
        End If

        ' With exactly one billing type there is nothing to choose, so the selector and its label
        ' are hidden.
        If cbxBillingType.DataSource.count = 1 Then
            cbxBillingType.Visible = False
            lblBillingType.Visible = False
        End If

    End Sub

    Public Overrides Sub PrintFromRecordCard(ByVal FunctionKey As String, ByVal dGetReportParameters As System.Delegate)
        Dim lParam As New List(Of Object)
        ' The delegate gets the function key and the empty list, and its return value is used as a
        ' Boolean. It fills the list, and item 0 is used as the school. On False the form is not
        ' shown.
        If dGetReportParameters.DynamicInvoke(FunctionKey, lParam) Then
            Me.Show()

            cbxSchool.Value = lParam(0)
            chkSchool.Checked = True

            ' Locking the school and its checkbox keeps the report on the record's school.
            cbxSchool.ReadOnly = True
            chkSchool.Enabled = False
        End If
    End Sub

    Public Sub RecordCardDisplay(ByVal FunctionListID As Integer, ByVal dr As DataRow)
        cbxSchool.Value = dr("SchoolID")
        chkSchool.Checked = True
        Me.ShowDialog()
    End Sub

    Private Sub chkSchool_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSchool.CheckedChanged
        ' When unchecked, the report covers all schools through the Guid.Empty parameter in
        ' DefineReports.
        If chkSchool.Checked Then
            cbxSchool.Visible = True

        ElseIf chkSchool.Checked = False Then
            cbxSchool.Visible = False

        End If
    End Sub

    Private Sub frmPrintServiceAdvice_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    Private Sub cbxBillingType_ValueChanged(sender As Object, e As EventArgs) Handles cbxBillingType.ValueChanged
        ' Typed text that matches no list item is ignored, so the year list only changes for a
        ' real billing type.
        If cbxBillingType.IsItemInList = True Then
            Dim bt As tblBillingType
            Using oBT As New BillingType(Common.ConnectionKey)
                bt = oBT.GetBillingType(cbxBillingType.Value)
            End Using

            ' Term or Annual types take their years from that billing type's periods. Other types
            ' get the general year list.
            If bt.PeriodType = "T" Or bt.PeriodType = "A" Then 'Term or Annual
                ComboLookup.LookupBillingPeriodYear(cbxAcademicYear, cbxBillingType.Value)
            Else
                ComboLookup.LookupYears(cbxAcademicYear)
            End If
        End If
    End Sub

    Protected Overrides Sub DefineReports()
        ' Each failed check returns before Reports is cleared, so the previous report definitions
        ' stay in place.
        If cbxBillingType.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select a Provision Type", "Print Service Advice")
            Return
        End If

        If cbxAcademicYear.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select an academic year", "Print Service Advice")
            Return
        End If

        If chkSchool.Checked AndAlso cbxSchool.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select a school", "Print Service Advice")
            Return
        End If

        'First, clear out any Report instances
        Me.Reports.Clear()

        Dim r As New Tortenix.Dashboard.Report(System.Reflection.Assembly.GetExecutingAssembly, "SchoolAdvice")

        r.ReportSQLCommand.Parameters.AddWithValue("@BillingType", cbxBillingType.Value)
        ' The period runs from the first day of the start month in the chosen year to the day
        ' before the same date a year later. For example, year 2023 and start month 9 give
        ' 01-Sep-2023 to 31-Aug-2024.
        r.ReportSQLCommand.Parameters.AddWithValue("@FromDate", New Date(cbxAcademicYear.Value, Tortenix.Dashboard.ParameterEducation.tblParameterEducation(Common.ConnectionKey).StartAcademicYearMonth, 1))
        r.ReportSQLCommand.Parameters.AddWithValue("@ToDate", New Date(cbxAcademicYear.Value, Tortenix.Dashboard.ParameterEducation.tblParameterEducation(Common.ConnectionKey).StartAcademicYearMonth, 1).AddYears(1).AddDays(-1))

        If chkSchool.Checked Then
            r.ReportSQLCommand.Parameters.AddWithValue("@SchoolID", cbxSchool.Value)
        Else
            ' Guid.Empty is passed when no school filter is wanted.
            r.ReportSQLCommand.Parameters.AddWithValue("@SchoolID", Guid.Empty)
        End If

        'fields for the template
        r.RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)
        r.RunTimeLocalFields.Add("__ReportBusinessAddress", Common.curConfiguration.GetBusinessAddress)
        r.RunTimeLocalFields.Add("__ReportBusinessFaxNo", Common.curConfiguration.FaxNo)
        r.RunTimeLocalFields.Add("__ReportBusinessEmailAddress", Common.curConfiguration.EmailAddress)
        r.RunTimeLocalFields.Add("__ReportBusinessTelNo", Common.curConfiguration.TelNo)
        ' The title repeats the parameter dates in dd-MMM-yy form, for example "01-Sep-23 to
        ' 31-Aug-24".
        r.RunTimeLocalFields.Add("__ReportTitle", "Service Advice for Period " & Format(New Date(cbxAcademicYear.Value, Tortenix.Dashboard.ParameterEducation.tblParameterEducation(Common.ConnectionKey).StartAcademicYearMonth, 1), "dd-MMM-yy") _
            & " to " & Format(New Date(cbxAcademicYear.Value, Tortenix.Dashboard.ParameterEducation.tblParameterEducation(Common.ConnectionKey).StartAcademicYearMonth, 1).AddYears(1).AddDays(-1), "dd-MMM-yy"))
        r.ReportSQLCommand.CommandText = "rptx_SchoolContractByProvision"
        r.ReportSQLCommand.CommandType = CommandType.StoredProcedure
        ' Allows up to 300 seconds for the stored procedure.
        r.ReportSQLCommand.CommandTimeout = 300

        Reports.Add(r)

    End Sub

End Class
