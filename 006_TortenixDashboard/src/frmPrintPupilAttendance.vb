''' <summary>
''' Prints pupil attendance for a date range, for one teacher or for all.
''' </summary>
Public Class frmPrintPupilAttendance
    Inherits frmPrintBase

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "PrintPupilAttendance"
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ComboLookup.LookupTeacher(cbxTeacher)

    End Sub

    Private Sub frmPrintPupilAttendance_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    Private Sub chkTeacher_CheckedChanged(sender As Object, e As EventArgs) Handles chkTeacher.CheckedChanged
        cbxTeacher.Visible = chkTeacher.Checked
    End Sub

    Protected Overrides Sub DefineReports()

        If chkTeacher.Checked AndAlso cbxTeacher.Value Is Nothing Then
            ShowErrorMessage("Please select a teacher", "Print Pupil Attendance")
            Return
        ElseIf Not TortenixDateRange1.ValidateDateRange Then
            Return
        End If

        Reports.Clear()

        Dim rpt As New Report(System.Reflection.Assembly.GetExecutingAssembly, "PupilAttendance")
        With rpt.ReportSQLCommand
            .Parameters.AddWithValue("@FromDate", TortenixDateRange1.FromDate)
            .Parameters.AddWithValue("@ToDate", TortenixDateRange1.ToDate)
            If chkTeacher.Checked Then
                .Parameters.AddWithValue("@TeacherID", cbxTeacher.Value)
            Else
                .Parameters.AddWithValue("@TeacherID", Guid.Empty)
            End If
            .CommandText = "rptx_PupilAttendance"
            .CommandType = CommandType.StoredProcedure
        End With

        rpt.RunTimeLocalFields.Add("__ReportTitle", String.Format("Pupil Attendance {0}", TortenixDateRange1.getDateRangeString()))
        rpt.RunTimeLocalFields.Add("__ReportBusinessName", Tortenix.CoreV4.Common.curConfiguration.BusinessName)

        Reports.Add(rpt)

    End Sub

End Class
