''' <summary>
''' Defines one unallocated-lessons report that runs rptx_UnallocatedLessons with the from date, to
''' date and provision type from the date-range control, and sets the configured business name as a
''' local report field. The load handler calls InitialiseFunction.
''' </summary>
Public Class frmPrintUnallocatedLessons
    Inherits frmPrintBase

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "UnallocatedLesson"
    End Sub

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    Protected Overrides Sub DefineReports()
        Dim curReport As Report
        ' Returning before Reports.Clear leaves any previously defined reports in the list when
        ' the date range fails validation.
        If Not TortenixDateRange1.ValidateDateRange() Then Return

        Reports.Clear()
        Dim strDateRange As String = TortenixDateRange1.getDateRangeString

        curReport = New Report(System.Reflection.Assembly.GetExecutingAssembly, "UnallocatedLessons")

        curReport.ReportSQLCommand.Parameters.AddWithValue("@FromDate", TortenixDateRange1.FromDate)
        curReport.ReportSQLCommand.Parameters.AddWithValue("@ToDate", TortenixDateRange1.ToDate)
        curReport.ReportSQLCommand.Parameters.AddWithValue("@ProvisionType", TortenixDateRange1.ProvisionType)
        ' The title carries the same range text, so the printed report shows which period it
        ' covers.
        curReport.RunTimeLocalFields.Add("__ReportTitle", $"Unallocated Lessons {strDateRange}")
        curReport.RunTimeLocalFields.Add("__ReportBusinessName", CoreV4.Common.curConfiguration.BusinessName)

        curReport.ReportSQLCommand.CommandText = "rptx_UnallocatedLessons"
        curReport.ReportSQLCommand.CommandType = System.Data.CommandType.StoredProcedure

        Reports.Add(curReport)
    End Sub

    Private Sub frmPrintUnallocatedLessons_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub
End Class
