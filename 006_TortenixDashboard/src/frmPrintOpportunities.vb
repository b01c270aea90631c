' Builds a single opportunities report from the status, group-by and date choices on a print form.
' The constructor defaults the date range to the current calendar month. DefineReports clears
' Reports and adds one report whose layout and title follow the status, or, for open
' opportunities, the group-by choice. Every report runs the rptx_Opportunities stored procedure
' with the two dates and the status. Changing the status shows or hides the date and group-by
' controls to match.
Option Explicit On
Option Strict Off

Public Class frmPrintOpportunities
    Inherits frmPrintBase

    Protected Delegate Sub dReportWarning(Warning As String)

    Public Sub New()
        InitializeComponent()

        ' Subtracting one less than today's day number gives the 1st of this month, keeping the
        ' time of day: 17 March minus 16 days gives 1 March.
        Dim fd As Date = DateAdd(DateInterval.Day, -Now.Day + 1, Now)
        ' Moving ahead one month and then back by that date's day number lands on the last day of
        ' this month: 17 March becomes 17 April, and minus 17 days gives 31 March. On 31 January,
        ' DateAdd clamps to 28 February, and minus 28 days gives 31 January.
        Dim td As Date = DateAdd(DateInterval.Month, 1, Now)
        td = DateAdd(DateInterval.Day, -td.Day, td)
        Me.dtpFromDate.Value = fd
        Me.dtpToDate.Value = td
    End Sub

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "PrintOpportunities"
    End Sub

    Protected Overrides Sub DefineReports()
        Me.Reports.Clear()

        Dim r As Report = Nothing
        ' Held as Object, so with Option Strict Off the Case comparisons below are late bound.
        Dim iStatus As Object = Me.optStatus.Value
        ' One of these branches must assign r, because r is dereferenced right after the Select.
        Select Case iStatus
            Case Is = 0
                If Me.optGroupBy.Value = "E" Then
                    r = New Report(Reflection.Assembly.GetExecutingAssembly, "OpenOpportunitiesByExpectedDate")
                    r.RunTimeLocalFields.Add("__ReportTitle", "Open Opportunities By Expected Date")
                ElseIf Me.optGroupBy.Value = "P" Then
                    r = New Report(Reflection.Assembly.GetExecutingAssembly, "OpenOpportunitiesByPipeline")
                    r.RunTimeLocalFields.Add("__ReportTitle", "Open Opportunities By Status")
                End If
            Case Is = 1
                r = New Report(Reflection.Assembly.GetExecutingAssembly, "WonOpportunities")
                r.RunTimeLocalFields.Add("__ReportTitle", "Won Opportunities & Not Invoiced")
            Case Is = 2
                r = New Report(Reflection.Assembly.GetExecutingAssembly, "LostOpportunities")
                r.RunTimeLocalFields.Add("__ReportTitle", "Lost Opportunities")
            Case Is = 3
                r = New Report(Reflection.Assembly.GetExecutingAssembly, "SuspendedOpportunities")
                r.RunTimeLocalFields.Add("__ReportTitle", "Suspended Opportunities")
            Case Is = 4
                ' Statuses 1, 4 and 100 share the WonOpportunities layout and differ here only in
                ' title. The status value itself reaches the procedure as @Status.
                r = New Report(Reflection.Assembly.GetExecutingAssembly, "WonOpportunities")
                r.RunTimeLocalFields.Add("__ReportTitle", "Won Opportunities & Invoiced")
            Case Is = 100
                r = New Report(Reflection.Assembly.GetExecutingAssembly, "WonOpportunities")
                r.RunTimeLocalFields.Add("__ReportTitle", "Won Opportunities")
        End Select

        r.ReportSQLCommand.CommandText = "rptx_Opportunities"
        ' Date drops the time part, so the range covers whole days.
        r.ReportSQLCommand.Parameters.AddWithValue("@FromDate", Me.dtpFromDate.Value.Date)
        r.ReportSQLCommand.Parameters.AddWithValue("@ToDate", Me.dtpToDate.Value.Date)
        ' Both dates are sent even for statuses whose date pickers are hidden.
        r.ReportSQLCommand.Parameters.AddWithValue("@Status", Me.optStatus.Value)

        r.RunTimeLocalFields.Add("__ReportBusinessName", Tortenix.CoreV4.Common.curConfiguration.BusinessName)
        r.RunTimeLocalFields.Add("__ReportBusinessAddress", Tortenix.CoreV4.Common.curConfiguration.GetBusinessAddress)
        r.ReportSQLCommand.CommandType = System.Data.CommandType.StoredProcedure
        Me.Reports.Add(r)
    End Sub

    ''' <summary>
    ''' Left empty, so report elements pass through without per-element changes.
    ''' </summary>
    Protected Overrides Sub ProcessReportObject(ReportElement As Tortenix.Insight.ReportElement, e As Tortenix.Insight.ProcessReportObject_EventArgs)

    End Sub

    Private Sub frmPrintOpportunities_Load(sender As Object, e As EventArgs) Handles Me.Load
        InitialiseFunction()
    End Sub

    Private Sub optStatus_ValueChanged(sender As Object, e As EventArgs) Handles optStatus.ValueChanged
        ' Only status 0 shows group-by, matching DefineReports, which reads optGroupBy only for
        ' that status.
        Select Case Me.optStatus.Value
            Case Is = 0
                Me.lblFromDate.Visible = False
                Me.dtpFromDate.Visible = False
                Me.lblToDate.Visible = False
                Me.dtpToDate.Visible = False
                Me.lblGroupBy.Visible = True
                Me.optGroupBy.Visible = True
            Case 100, 4
                Me.lblFromDate.Visible = True
                Me.dtpFromDate.Visible = True
                Me.lblToDate.Visible = True
                Me.dtpToDate.Visible = True
                Me.lblGroupBy.Visible = False
                Me.optGroupBy.Visible = False
            Case Is = 2
                Me.lblFromDate.Visible = True
                Me.dtpFromDate.Visible = True
                Me.lblToDate.Visible = True
                Me.dtpToDate.Visible = True
                Me.lblGroupBy.Visible = False
                Me.optGroupBy.Visible = False
            Case 3, 1
                Me.lblFromDate.Visible = False
                Me.dtpFromDate.Visible = False
                Me.lblToDate.Visible = False
                Me.dtpToDate.Visible = False
                Me.lblGroupBy.Visible = False
                Me.optGroupBy.Visible = False
        End Select
    End Sub
End Class
