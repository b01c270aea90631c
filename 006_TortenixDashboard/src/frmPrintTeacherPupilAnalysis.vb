' Builds and parameterises the teacher pupil reports chosen on this print form, each backed by a
' stored procedure and report layout. The constructor fills the teacher list, and the report type
' option then controls which panels are visible. DefineReports reads the option, teacher, activity
' type and as-at date and queues exactly one Report, or none if validation fails. A record card
' can open the form through PrintFromRecordCard or RecordCardDisplay, which preset the teacher.
Imports Tortenix.CoreV4

Public Class frmPrintTeacherPupilAnalysis

  Protected Overrides Sub SetFunctionKey()
    m_FunctionKey = "TeacherPupilAnalysis"
  End Sub

  Public Sub New()

    InitializeComponent()

    ComboLookup.LookupTeacher(cbxTeacher)

    ' The same rule is reapplied in optReportType_ValueChanged, except that the "A" report always
    ' hides the activity group box.
    gbxActivityType.Visible = ParameterEducation.tblParameterEducation(ConnectionKey).UseActivityGroups

  End Sub

  Public Overrides Sub PrintFromRecordCard(ByVal FunctionKey As String, ByVal dGetReportParameters As System.Delegate)
    Dim aryParameters As List(Of Object) = New List(Of Object)
    ' The delegate is called late-bound with the function key and an empty list, which it fills;
    ' the first entry is taken as the teacher ID.
    If dGetReportParameters.DynamicInvoke(FunctionKey, aryParameters) Then
      'Change settings to reflect record card settings
      Me.Show()

      ' This selects the pupil analysis report, the only branch in DefineReports that reads the
      ' teacher filter.
      optReportType.Value = "R"
      cbxTeacher.Value = aryParameters(0)
      chkTeacher.Checked = True
      ' The teacher is locked so the record card's teacher cannot be changed or unticked.
      cbxTeacher.ReadOnly = True
      chkTeacher.Enabled = False

    End If

  End Sub


  Private Sub chkTeacher_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTeacher.CheckedChanged
    'Show or hide the relevant controls for selecting a teacher
    If chkTeacher.Checked = True Then
      ' The teacher combo is shown only while the filter is ticked; DefineReports also only reads
      ' its value when ticked.
      cbxTeacher.Visible = True
    Else
      cbxTeacher.Visible = False
    End If
  End Sub

  Protected Overrides Sub DefineReports()
    Reports.Clear()

    Dim r As Report

    If optReportType.Value = "R" Then
      ' Because Reports was cleared above, exiting here leaves nothing queued to print.
      If chkTeacher.Checked AndAlso cbxTeacher.Value Is Nothing Then
        ShowErrorMessage("Please select a teacher", Text)
        Exit Sub
      End If
      r = New Report(System.Reflection.Assembly.GetExecutingAssembly, "TeacherPupilAnalysis")

      If chkTeacher.Checked Then
        r.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", cbxTeacher.Value)
      Else
        ' Guid.Empty is passed when the filter is off, so the procedure always receives
        ' @TeacherID.
        r.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", Guid.Empty)
      End If
      r.ReportSQLCommand.Parameters.AddWithValue("@ActivityGroupType", optActivityType.Value)
      r.ReportSQLCommand.Parameters.AddWithValue("@AsAtDate", dtAsAtDate.Value)
      r.ReportSQLCommand.Parameters.AddWithValue("@PupilDurationIsPerPupil", ParameterEducation.tblParameterEducation(ConnectionKey).PupilTuitionGroupDurationIsPerPupil)
      r.ReportSQLCommand.CommandText = "rptx_TeacherPupilAnalysis"
      r.ReportSQLCommand.CommandType = CommandType.StoredProcedure
      r.RunTimeLocalFields.Add("__ReportTitle", String.Format("Teacher Pupil Analysis as at {0}", Format(dtAsAtDate.Value, "Medium Date")))

    ElseIf optReportType.Value = "A" Then
      r = New Report(System.Reflection.Assembly.GetExecutingAssembly, "TeacherActivityWithPupilCount")

      r.ReportSQLCommand.Parameters.AddWithValue("@AsAtDate", dtAsAtDate.Value)
      r.ReportSQLCommand.Parameters.AddWithValue("@PupilDurationIsPerPupil", ParameterEducation.tblParameterEducation(ConnectionKey).PupilTuitionGroupDurationIsPerPupil)
      r.ReportSQLCommand.CommandText = "rptx_TeacherActivityWithPupilCount"
      r.ReportSQLCommand.CommandType = CommandType.StoredProcedure
      r.RunTimeLocalFields.Add("__ReportTitle", String.Format("Teacher Activities with Pupil Count as at {0}", Format(dtAsAtDate.Value, "Medium Date")))

    ElseIf optReportType.Value = "T" Then
      r = New Report(System.Reflection.Assembly.GetExecutingAssembly, "TeacherPupilCountByTeachers")

      r.ReportSQLCommand.Parameters.AddWithValue("@ActivityGroupType", optActivityType.Value)
      r.ReportSQLCommand.Parameters.AddWithValue("@AsAtDate", dtAsAtDate.Value)
      ' This shares its procedure with the default branch; only the layout and title differ.
      r.ReportSQLCommand.CommandText = "rptx_TeacherPupilCount"
      r.ReportSQLCommand.CommandType = CommandType.StoredProcedure
      r.RunTimeLocalFields.Add("__ReportTitle", String.Format("Teacher Pupil Count by Teachers as at {0}", Format(dtAsAtDate.Value, "Medium Date")))
    Else
      ' Any option value other than "R", "A" or "T" falls through to this report.
      r = New Report(System.Reflection.Assembly.GetExecutingAssembly, "TeacherPupilCount")

      r.ReportSQLCommand.Parameters.AddWithValue("@ActivityGroupType", optActivityType.Value)
      r.ReportSQLCommand.Parameters.AddWithValue("@AsAtDate", dtAsAtDate.Value)
      r.ReportSQLCommand.CommandText = "rptx_TeacherPupilCount"
      r.ReportSQLCommand.CommandType = CommandType.StoredProcedure
      r.RunTimeLocalFields.Add("__ReportTitle", String.Format("Teacher Pupil Count as at {0}", Format(dtAsAtDate.Value, "Medium Date")))
    End If

    ' Every branch above assigns r or exits, so r is set here.
    r.RunTimeLocalFields.Add("__ReportBusinessName", curConfiguration.BusinessName)

    Reports.Add(r)
  End Sub

  Private Sub frmPrintTeacherPupilAnalysis_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    Me.InitialiseFunction()
  End Sub

  ''' <summary>
  ''' Unlike PrintFromRecordCard, the teacher is preset but left editable, and the form opens
  ''' modally.
  ''' </summary>
  Public Sub RecordCardDisplay(ByVal FunctionListID As Integer, ByVal dr As DataRow)

    ' Set the fixed values for the recordcard defaults.
    cbxTeacher.Value = dr("TeacherID")
    chkTeacher.Checked = True

    ShowDialog()
  End Sub

  Private Sub optReportType_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optReportType.ValueChanged

    If optReportType.Value = "R" Then
      ' The ratio panel is shown only for the "R" report.
      pnlRatio.Visible = True
    Else
      pnlRatio.Visible = False
    End If

    If optReportType.Value = "A" Then
      ' The "A" report takes no @ActivityGroupType parameter, so the activity type box is hidden.
      gbxActivityType.Visible = False
    Else
      gbxActivityType.Visible = ParameterEducation.tblParameterEducation(ConnectionKey).UseActivityGroups
    End If

  End Sub

End Class
