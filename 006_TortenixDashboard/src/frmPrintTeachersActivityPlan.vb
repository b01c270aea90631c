Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Reflection
Imports Infragistics.Win
Imports Tortenix.CoreV4.CoreFunctions

Public Class frmPrintTeachersActivityPlan
  Inherits frmPrintBase

#Region " Declarations "
  Private m_WeekStartChanged As Boolean = False
#End Region

#Region " Functions "
  '** Set Print Privilege Function Key **
  Protected Overrides Sub SetFunctionKey()
    m_FunctionKey = "TeacherActivityPlan"
  End Sub

  Public Sub New()

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    ' Display Teacher List
    ComboLookup.LookupTeacher(cbxTeacher)
    ' This assignment goes through dtpWeekStart_ValueChanged, so the form opens on this week's
    ' Monday.
    dtpWeekStart.Value = Now.Date

  End Sub

  Public Overrides Sub PrintFromRecordCard(ByVal FunctionKey As String, ByVal dGetReportParameters As System.Delegate)

    Dim ReportParams As New List(Of Object)
    If dGetReportParameters.DynamicInvoke(FunctionKey, ReportParams) Then
      Me.Show()
      '= First parameter returned is the TeacherID
      cbxTeacher.Value = ReportParams.Item(0)
      chkTeacher.Checked = True
      ' Locks the teacher passed in by the record card so the report cannot be switched to another
      ' teacher or to all teachers.
      cbxTeacher.ReadOnly = True
      chkTeacher.Enabled = False
    End If

  End Sub

  Protected Overrides Sub DefineReports()

    '** check if report header is to be filter by Teacher but no Teacher selected **
    If chkTeacher.Checked = True AndAlso cbxTeacher.Value Is Nothing Then
      ShowErrorMessage("Please select a teacher", "Print Teacher Activity Plan")
      Exit Sub
    End If

    ' Cleared so that printing again does not add a second copy of the report.
    Me.Reports.Clear()

    '** report on Activity PLan (Diary) **
    Dim rDiary As Report = _
            New Report(System.Reflection.Assembly.GetExecutingAssembly, "TeacherActivityPlan")

    '** Filter report by Teacher **
    If chkTeacher.Checked = True AndAlso Not cbxTeacher.Value Is Nothing AndAlso _
                                Not cbxTeacher.Value Is DBNull.Value Then
      rDiary.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", cbxTeacher.Value)
    Else
      ' 0 is sent whenever no single teacher is chosen.
      rDiary.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", 0)
    End If

    '** Parameters for printing All activities OR Student Activities **
    rDiary.ReportSQLCommand.Parameters.AddWithValue("@CustomerType", "")
    rDiary.ReportSQLCommand.Parameters.AddWithValue("@CustomerID", 0)

    '** Add Date from Date Time Picker to retrieve specific date **
    rDiary.ReportSQLCommand.Parameters.AddWithValue("@StartDate", dtpWeekStart.Value.date)

    ' Add Report Stored Procedure Name **
    rDiary.ReportSQLCommand.CommandText = "rpt_ActivityPlan"
    rDiary.ReportSQLCommand.CommandType = CommandType.StoredProcedure

    Me.Reports.Add(rDiary)


  End Sub

#End Region

#Region " Events "
  Private Sub chkTeacher_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTeacher.CheckedChanged

    If chkTeacher.Checked Then
      cbxTeacher.Visible = True
    ElseIf Not chkTeacher.Checked Then
      cbxTeacher.Visible = False
    End If

  End Sub

  Private Sub frmPrintTeachersActivityPlan_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    InitialiseFunction()

  End Sub

  Public Overloads Sub RecordCardDisplay(ByVal FunctionListID As Integer, ByVal dr As DataRow)
    cbxTeacher.Value = dr.Item("TeacherID")
    chkTeacher.Checked = True
    ShowDialog()
  End Sub

  Private Sub dtpWeekStart_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpWeekStart.ValueChanged
    If m_WeekStartChanged Then
      '= Avoid recursive loop
      m_WeekStartChanged = False
      Exit Sub
    End If

    '= Always want the start of the week. If Date selected is Sunday then show the previous Monday.
    Dim newValue As Date = CDate(dtpWeekStart.Value)
    ' Sunday is DayOfWeek 0, so the general formula would move it forward a day; it goes back six
    ' days to its Monday instead.
    Select Case newValue.DayOfWeek
      Case DayOfWeek.Sunday
        newValue = newValue.AddDays(-6)
      Case Else
        ' Moves any other day back to Monday, e.g. Wednesday (3) adds -3 + 1 = -2 days, and Monday
        ' (1) adds 0.
        newValue = newValue.AddDays(-newValue.DayOfWeek + 1)
    End Select
    ' Set before assigning so the ValueChanged raised by the next line returns early and resets
    ' the flag instead of adjusting again.
    m_WeekStartChanged = True
    dtpWeekStart.Value = newValue
    m_WeekStartChanged = False
  End Sub

#End Region

End Class
