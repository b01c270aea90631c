''' <summary>
''' Prints the pupils on a course, or on one module of it.
''' </summary>
Public Class frmPrintPupilCourseList
    Inherits frmPrintBase

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "PrintCourseList"
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ComboLookup.LookupCourse(cbxCourse)

    End Sub

    Public Sub Display()
        Show()
    End Sub

    Private Sub frmPrintPupilCourseList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    Private Sub cbxCourse_ValueChanged(sender As Object, e As EventArgs) Handles cbxCourse.ValueChanged
        If TypeOf cbxCourse.Value Is Guid Then
            ComboLookup.LookupCourseModule(cbxCourseModule, CType(cbxCourse.Value, Guid))
        End If
    End Sub

    Private Sub chkCourseModule_CheckedChanged(sender As Object, e As EventArgs) Handles chkCourseModule.CheckedChanged
        cbxCourseModule.Visible = chkCourseModule.Checked
    End Sub

    Protected Overrides Sub DefineReports()

        If Not TypeOf cbxCourse.Value Is Guid Then
            ShowErrorMessage("Please select a course", "Print Pupil Course List")
            Return
        ElseIf chkCourseModule.Checked AndAlso Not TypeOf cbxCourseModule.Value Is Guid Then
            ShowErrorMessage("Please select a module", "Print Pupil Course List")
            Return
        End If

        Reports.Clear()

        Dim rpt As New Report(System.Reflection.Assembly.GetExecutingAssembly, "PupilCourseList")
        With rpt.ReportSQLCommand
            .Parameters.AddWithValue("@CourseID", cbxCourse.Value)
            If chkCourseModule.Checked Then
                .Parameters.AddWithValue("@CourseModuleID", cbxCourseModule.Value)
            Else
                .Parameters.AddWithValue("@CourseModuleID", Guid.Empty)
            End If
            .Parameters.AddWithValue("@CurrentOnly", chkCurrentOnly.Checked)
            .CommandText = "rptx_PupilCourseList"
            .CommandType = CommandType.StoredProcedure
        End With

        rpt.RunTimeLocalFields.Add("__ReportTitle", String.Format("Pupil Course List : {0}", cbxCourse.Text))
        rpt.RunTimeLocalFields.Add("__ReportBusinessName", Tortenix.CoreV4.Common.curConfiguration.BusinessName)

        Reports.Add(rpt)

    End Sub

End Class
