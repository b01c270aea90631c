' Sets up and prints an events analysis report, optionally limited to one teacher. When the form
' loads it calls InitialiseFunction, and DefineReports then builds a single report from a stored
' procedure using a teacher and a date range. When the form is opened from a record card, the
' teacher is set from the supplied values and the filter controls are locked.
Imports Tortenix.CoreV4
Imports System.Data.SqlClient

Partial Public Class frmPrintEventsAnalysis
    Inherits frmPrintBase
    Protected Overrides Sub SetFunctionKey()
        Me.m_FunctionKey = "PrintEventsAnalysis"
    End Sub
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Call ComboLookup.LookupTeacher(cbxTeacher)
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Public Overrides Sub PrintFromRecordCard(ByVal FunctionKey As String, ByVal dGetReportParameters As System.Delegate)
        Dim ReportParameters = New List(Of Object)
        ' The delegate fills ReportParameters, and its return value decides whether the form is
        ' shown. The first item is used as the teacher value.
        If dGetReportParameters.DynamicInvoke(FunctionKey, ReportParameters) Then
            Me.Show()

            Me.cbxTeacher.Value = ReportParameters.Item(0)
            chkTeacher.Checked = True
            cbxTeacher.ReadOnly = True
            chkTeacher.Enabled = False
        End If
    End Sub

    Private Sub chkTeacher_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTeacher.CheckedChanged
        If chkTeacher.Checked Then
            cbxTeacher.Visible = True
        Else
            cbxTeacher.Visible = False
        End If
    End Sub

    Protected Overrides Sub DefineReports()
        If chkTeacher.Checked Then
            ' Exiting before Reports.Clear leaves previously defined reports untouched when no
            ' teacher is selected.
            If cbxTeacher.Value Is Nothing Then
                Call CoreFunctions.ShowErrorMessage("Please select a teacher", "Print Event Analysis")
                Exit Sub
            End If
        End If
        Reports.Clear()

        Dim r As Report = New Report(Reflection.Assembly.GetExecutingAssembly, "EventsAnalysis")
        If chkTeacher.Checked Then
            r.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", cbxTeacher.Value)
        Else
            ' When the filter is off, Guid.Empty is sent, so the procedure always receives
            ' @TeacherID.
            r.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", Guid.Empty)
        End If
        ' .Date drops the time, so a value of 15:30 is sent as 00:00 of the same day.
        r.ReportSQLCommand.Parameters.AddWithValue("@FromDate", dtpFromDate.Value.Date)
        r.ReportSQLCommand.Parameters.AddWithValue("@ToDate", dtpTo.Value.Date)
        r.ReportSQLCommand.CommandText = "rptx_EventAnalysis"
        r.ReportSQLCommand.CommandType = CommandType.StoredProcedure


        '-- Add the Business Name to the report.
        r.RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)
        Me.Reports.Add(r)
    End Sub

    Private Sub frmPrintTimeSheets_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        InitialiseFunction()
    End Sub
    ''' <summary>
    ''' Unlike PrintFromRecordCard, this leaves the teacher controls editable and opens the form
    ''' modally.
    ''' </summary>
    Public Sub RecordCardDisplay(ByVal FunctionListID As Integer, ByVal dr As DataRow)
        Me.cbxTeacher.Value = dr.Item("TeacherID")
        chkTeacher.Checked = True
        Me.ShowDialog()
    End Sub
End Class
