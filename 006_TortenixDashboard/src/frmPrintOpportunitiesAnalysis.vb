''' <summary>
''' Builds a single report definition for won-opportunity analysis by year, in detailed or summary
''' form, from the user's choices on the form. The constructor fills the department combo, and Load
''' runs the base form's InitialiseFunction. The department checkbox shows or hides that combo.
''' DefineReports empties the Reports collection and adds one report whose stored procedure receives
''' a department, a date range and business details.
''' </summary>
Public Class frmPrintOpportunitiesAnalysis
    Inherits frmPrintBase

#Region " Windows Form Designer generated code "

    Protected Overrides Sub SetFunctionKey()
        Me.m_FunctionKey = "PrintOpportunitiesAnalysis"
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Fills the department combo while the form is built, so a choice is ready when the
        ' checkbox reveals it.
        Call Tortenix.Dashboard.ComboLookup.LookupDepartment(Me.cbxDepartment)

    End Sub
#End Region

    Private Sub frmPrintOpportunities_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Fundamental to function loading processes
        Me.InitialiseFunction()

    End Sub

    Private Sub chkDepartment_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDepartment.CheckedChanged
        If Me.chkDepartment.Checked Then
            Me.cbxDepartment.Visible = True
        Else
            Me.cbxDepartment.Visible = False
        End If
    End Sub

    Protected Overrides Sub DefineReports()

        Me.Reports.Clear()

        Dim TempReport As Report = Nothing

        ' "D" selects the detailed report and "S" the summary; both get the same parameters below.
        Select Case optReportType.Value
            Case "D"
                TempReport = New Report(Reflection.Assembly.GetExecutingAssembly, "WonOpportunitiesByYear")
                TempReport.RunTimeLocalFields.Add("__ReportTitle", "Won Opportunities by Year")

                TempReport.ReportSQLCommand.CommandText = "rptx_OpportunitiesWonAnalysisByYear"

            Case "S"
                TempReport = New Report(Reflection.Assembly.GetExecutingAssembly, "WonOpportunitiesByYearSummary")
                TempReport.RunTimeLocalFields.Add("__ReportTitle", "Won Opportunities by Year Summary")

                TempReport.ReportSQLCommand.CommandText = "rptx_OpportunitiesWonAnalysisByYearSummary"
        End Select

        If chkDepartment.Checked = True Then
            TempReport.ReportSQLCommand.Parameters.AddWithValue("@Department", cbxDepartment.Value)
        Else
            ' With no department filter chosen, Guid.Empty is passed in place of a department id.
            TempReport.ReportSQLCommand.Parameters.AddWithValue("@Department", Guid.Empty)
        End If

        ' .Date drops the time of day, so 14:30 on a day becomes midnight of that day.
        TempReport.ReportSQLCommand.Parameters.AddWithValue("@FromDate", dtpFromDate.Value.Date)
        TempReport.ReportSQLCommand.Parameters.AddWithValue("@ToDate", dtpToDate.Value.Date)

        TempReport.RunTimeLocalFields.Add("__ReportBusinessName", Tortenix.CoreV4.Common.curConfiguration.BusinessName)
        TempReport.RunTimeLocalFields.Add("__ReportBusinessAddress", Tortenix.CoreV4.Common.curConfiguration.GetBusinessAddress())
        ' Makes CommandText be run as a stored procedure name.
        TempReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure

        ' Reports was cleared at the start, so after each call it holds just this one report.
        Me.Reports.Add(TempReport)

    End Sub

    Protected Delegate Sub dReportWarning(ByVal Warning As String)


End Class
