Imports Tortenix.CoreV4
''' <summary>
''' Prints the timetable of one pupil (opened from the pupil record card) or of every pupil,
''' optionally at one school, between two dates.
''' </summary>
Public Class frmPrintPupilTimeTable

    Private m_PupilID As Guid = Guid.Empty

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "PrintPupilTimetable"
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ComboLookup.LookupSchool(cbxSchool)
        dtpFromDate.Value = Now.Date
        dtpToDate.Value = Now.Date.AddDays(7)
    End Sub

    ''' <summary>
    ''' The record card's delegate puts the pupil's ID at index 0 and, when it has one, the pupil's
    ''' name at index 1. The school filter is hidden, as the timetable is then the one pupil's.
    ''' </summary>
    Public Overrides Sub PrintFromRecordCard(ByVal FunctionKey As String, ByVal dGetReportParameters As System.Delegate)
        Dim Parameters As New List(Of Object)
        If CBool(dGetReportParameters.DynamicInvoke(FunctionKey, Parameters)) Then
            Me.Show()
            m_PupilID = CType(Parameters(0), Guid)
            If Parameters.Count > 1 Then
                txtPupil.Text = CStr(Parameters(1))
            Else
                txtPupil.Text = "Selected pupil"
            End If
            chkSchool.Checked = False
            chkSchool.Visible = False
            cbxSchool.Visible = False
        End If
    End Sub

    Protected Overrides Sub DefineReports()
        If chkSchool.Checked AndAlso cbxSchool.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select a school", "Pupil Timetable")
            Exit Sub
        End If

        Reports.Clear()

        Dim lReport As New Report(System.Reflection.Assembly.GetExecutingAssembly, "PupilTimeTable")
        lReport.ReportSQLCommand.Parameters.AddWithValue("@PupilID", m_PupilID)
        lReport.ReportSQLCommand.Parameters.AddWithValue("@SchoolID", If(chkSchool.Checked, cbxSchool.Value, Guid.Empty))
        lReport.ReportSQLCommand.Parameters.AddWithValue("@FromDate", CDate(dtpFromDate.Value).Date)
        lReport.ReportSQLCommand.Parameters.AddWithValue("@ToDate", CDate(dtpToDate.Value).Date)
        lReport.ReportSQLCommand.CommandText = "rptx_PupilTimeTable"
        lReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure

        lReport.RunTimeLocalFields.Add("__ReportTitle", String.Format("Pupil Timetable From {0} To {1}", Format(dtpFromDate.Value, "dd-MMM-yyyy"), Format(dtpToDate.Value, "dd-MMM-yyyy")))
        lReport.RunTimeLocalFields.Add("__ReportBusinessName", Tortenix.CoreV4.Common.curConfiguration.BusinessName)

        Reports.Add(lReport)
    End Sub

    Private Sub chkSchool_CheckedChanged(sender As Object, e As EventArgs) Handles chkSchool.CheckedChanged
        cbxSchool.Visible = chkSchool.Checked
    End Sub

    Private Sub frmPrintPupilTimeTable_Load(sender As Object, e As EventArgs) Handles Me.Load
        InitialiseFunction()
    End Sub

End Class
