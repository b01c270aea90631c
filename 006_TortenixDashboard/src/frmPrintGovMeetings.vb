''' <summary>
''' Sets up a print form with one report, run from the rptx_GovMeetings stored procedure, that
''' receives a title, business name and business address as runtime local fields. On load the form
''' calls InitialiseFunction, which is inherited from the base print form.
''' </summary>
Public Class frmPrintGovMeetings
    Inherits Tortenix.Dashboard.frmPrintBase

    Public Sub New()
        InitializeComponent()

    End Sub

    Protected Delegate Sub dReportWarning(ByVal Warning As String)

    Protected Overrides Sub SetFunctionKey()
        MyBase.m_FunctionKey = "PrintGovMeetings"
    End Sub

    Protected Overrides Sub DefineReports()
        ' Clearing first means that calling this again rebuilds the list rather than adding a
        ' duplicate report.
        Reports.Clear()

        Dim curReportObject As Report

        curReportObject = New Report(Reflection.Assembly.GetExecutingAssembly, "GovMeetings")
        curReportObject.RunTimeLocalFields.Add("__ReportTitle", "Governor Meetings")
        curReportObject.ReportSQLCommand.CommandText = "rptx_GovMeetings"
        curReportObject.RunTimeLocalFields.Add("__ReportBusinessName", Tortenix.CoreV4.Common.curConfiguration.BusinessName)
        curReportObject.RunTimeLocalFields.Add("__ReportBusinessAddress", Tortenix.CoreV4.Common.curConfiguration.GetBusinessAddress())
        ' Without this setting, CommandText would be run as SQL text instead of as a procedure
        ' name.
        curReportObject.ReportSQLCommand.CommandType = CommandType.StoredProcedure
        Reports.Add(curReportObject)

    End Sub

    ''' <summary>
    ''' Left empty, so report elements are passed through without changes.
    ''' </summary>
    Protected Overrides Sub ProcessReportObject(ByVal ReportElement As Tortenix.Insight.ReportElement, ByVal e As Tortenix.Insight.ProcessReportObject_EventArgs)

    End Sub

    Private Sub frmPrintGovMeetings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub
End Class
