' Collects a date range, an optional single teacher and grouping options, then builds one
' teacher-absence report for the inherited report machinery to run. The constructor fills the
' teacher lookup and hides the faculty option when the education parameters have faculty turned
' off. Checkbox handlers keep the teacher picker visible only while a grouping option asks for it,
' and the record-card entry points preselect a teacher. DefineReports picks the summary or
' detailed stored procedure and passes the range and teacher ID, and ProcessReportObject later
' drops bands for groupings left unchecked.
Imports Infragistics.Win.UltraWinToolbars
Imports System.Data.SqlClient
Imports Infragistics.Win
Imports Tortenix.CoreV4

Public Class frmPrintTeacherAbsence

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "PrintTeacherAbsence"
    End Sub
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ComboLookup.LookupTeacher(Me.cbxTeacher)

        ' Add any initialization after the InitializeComponent() call.
        If ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseFaculty Then
        Else : chkIncludeFaculty.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' The delegate receives the function key and an empty list to fill, and a True result means
    ''' the first list item is the teacher ID. The teacher controls are then disabled so the report
    ''' stays on that teacher. col.Item(0) assumes the delegate added at least one value.
    ''' </summary>
    Public Overrides Sub PrintFromRecordCard(FunctionKey As String, dGetReportParameters As [Delegate])
        Dim col As New System.Collections.Generic.List(Of Object)

        If dGetReportParameters.DynamicInvoke(FunctionKey, col) Then

            Me.Show()
            Me.cbxTeacher.Value = col.Item(0)
            Me.chkTeacher.Checked = True
            cbxTeacher.ReadOnly = True
            Me.chkTeacher.Enabled = False
            Me.chkIncludeTeachers.Enabled = False

        End If
    End Sub

    Private Sub chkTeacher_CheckedChanged(sender As Object, e As EventArgs) Handles chkTeacher.CheckedChanged
        cbxTeacher.Visible = chkTeacher.Checked

    End Sub

    ''' <summary>
    ''' Turning this option on or off always clears the single-teacher choice, so a teacher picked
    ''' earlier is not carried over unnoticed.
    ''' </summary>
    Private Sub chkIncludeTeachers_CheckCHanged(sender As Object, e As EventArgs) Handles chkIncludeTeachers.CheckedChanged
        If chkIncludeTeachers.Checked Then
            chkTeacher.Checked = False
            chkTeacher.Visible = True
        Else
            chkTeacher.Checked = False
            cbxTeacher.Visible = False
            chkTeacher.Visible = False
        End If
    End Sub
    Private Sub chkTeacherDetail_CheckCHanged(sender As Object, e As EventArgs) Handles chkTeacherDetail.CheckedChanged
        ' A teacher locked from a record card stays selected for the detailed report too.
        If Not Me.chkTeacher.Enabled Then Exit Sub
        If chkTeacherDetail.Checked Then
            chkTeacher.Checked = False
            chkTeacher.Visible = True
        Else
            chkTeacher.Checked = False
            cbxTeacher.Visible = False
            chkTeacher.Visible = False
        End If
    End Sub
    Protected Overrides Sub DefineReports()
        ' A teacher filter with no teacher chosen shows a message and leaves Reports unchanged.
        If Me.chkTeacher.Checked = True AndAlso cbxTeacher.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select a teacher", "Print Teacher Schedules")
        Else

            ' An invalid range exits before Reports.Clear, so any earlier report definition stays
            ' in place.
            If Not TortenixDateRange1.ValidateDateRange Then Exit Sub

            ' After this point Reports holds exactly one report.
            Reports.Clear()
            Dim R As Report
            Dim sTitle As String = TortenixDateRange1.getDateRangeString

            If chkTeacherDetail.Checked = True Then
                R = New Report(System.Reflection.Assembly.GetExecutingAssembly, "TeacherAbsenceDetailed")
            Else
                R = New Report(System.Reflection.Assembly.GetExecutingAssembly, "TeacherAbsence")
            End If


            R.ReportSQLCommand.Parameters.AddWithValue("@FromDate", TortenixDateRange1.FromDate)
            R.ReportSQLCommand.Parameters.AddWithValue("@ToDate", TortenixDateRange1.ToDate)
            R.ReportSQLCommand.Parameters.AddWithValue("@ProvisionType", TortenixDateRange1.ProvisionType)

            If Me.chkTeacher.Checked Then
                R.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", cbxTeacher.Value)
                R.RunTimeLocalFields.Add("__ReportTitle", String.Format("Teacher Absence {0} - {1}", cbxTeacher.Text, sTitle))
            Else
                ' With no teacher filter, @TeacherID is still supplied as Guid.Empty and the title
                ' leaves out a teacher name.
                R.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", Guid.Empty)
                R.RunTimeLocalFields.Add("__ReportTitle", String.Format("Teacher Absence {0}", sTitle))
            End If
            R.RunTimeLocalFields.Add("__BusinessName", Common.curConfiguration.BusinessName)
            ' The procedure name has to match the layout chosen above, so both checks read the
            ' same checkbox.
            If chkTeacherDetail.Checked = True Then
                R.ReportSQLCommand.CommandText = "rptx_TeacherAbsenceDetailed"
            Else
                R.ReportSQLCommand.CommandText = "rptx_TeacherAbsence"
            End If
            R.ReportSQLCommand.CommandType = CommandType.StoredProcedure

            Reports.Add(R)
        End If
    End Sub

    Private Sub frmPrintTimeSheets_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    ''' <summary>
    ''' Unlike PrintFromRecordCard, this opens the form modally and leaves the teacher controls
    ''' editable.
    ''' </summary>
    Public Sub RecordCardDisplay(ByVal FunctionListID As Integer, ByVal dr As DataRow)
        cbxTeacher.Value = dr("TeacherID")
        chkTeacher.Checked = True
        Me.ShowDialog()
    End Sub
    Protected Overrides Sub ProcessReportObject(ByVal ReportElement As Insight.ReportElement, ByVal e As Insight.ProcessReportObject_EventArgs)
        Select Case e.ProcessReportObjectStage

            Case Insight.ProcessReportObject_EventArgs.ProcessReportObjectStageEnum.End
            Case Insight.ProcessReportObject_EventArgs.ProcessReportObjectStageEnum.RePosition

                ' Only the RePosition stage acts. Bands 5 to 7 are removed when teachers are not
                ' included, and band 9 is removed when faculty is not included. The Start and End
                ' stages do nothing.
                If chkIncludeTeachers.Checked = False Then
                    e.Report.Report_RemoveBand("GroupArea_5")
                    e.Report.Report_RemoveBand("GroupArea_6")
                    e.Report.Report_RemoveBand("GroupArea_7")
                End If
                If chkIncludeFaculty.Checked = False Then
                    e.Report.Report_RemoveBand("GroupArea_9")
                End If

            Case Insight.ProcessReportObject_EventArgs.ProcessReportObjectStageEnum.Start
        End Select


    End Sub

End Class
