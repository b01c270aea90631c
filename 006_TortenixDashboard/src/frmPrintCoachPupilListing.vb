' Gathers a coach route and date range and defines one report fed by the rptx_CoachPupilListing
' stored procedure. The constructor loads the route list and sets both dates to today;
' DefineReports then reads those controls.
Imports Tortenix.CoreV4
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Public Class frmPrintCoachPupilListing

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "CoachPupilListing"
    End Sub

    Public Sub New()
        InitializeComponent()
        ComboLookup.LookupCoachRoute(cbxCoachRoute)
        dtFromDate.Value = DateAndTime.Now().Date
        dtToDate.Value = DateAndTime.Now().Date
    End Sub

    Private Sub frmPrintPupilRegister_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    Private Sub dtFromDate_ValueChanged(sender As Object, e As EventArgs) Handles dtFromDate.ValueChanged
        ' Changing the From date overwrites the To date, so the range becomes a single day until
        ' the To date is edited afterwards.
        Me.dtToDate.Value = Me.dtFromDate.Value
    End Sub

    Protected Overrides Sub DefineReports()
        ' With no route selected, for example when none exist, it returns before Reports is
        ' cleared, so no new definition is added.
        If cbxCoachRoute.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage(
                "Please create a coach route before running this report!", "Coach Pupil Listing")
            Exit Sub
        End If
        ' Clearing first keeps repeated runs from stacking earlier report definitions.
        Reports.Clear()
        Dim rptDef As Report
        rptDef = New Report(Reflection.Assembly.GetExecutingAssembly, "CoachPupilListing")
        rptDef.ReportSQLCommand.Parameters.AddWithValue("@FromDate", dtFromDate.Value)
        rptDef.ReportSQLCommand.Parameters.AddWithValue("@ToDate", dtToDate.Value)
        rptDef.ReportSQLCommand.Parameters.AddWithValue("@CoachRoute", cbxCoachRoute.Value)
        rptDef.RunTimeLocalFields.Add("__ReportTitle", "Coach Register")
        rptDef.RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)
        rptDef.ReportSQLCommand.CommandText = "rptx_CoachPupilListing"
        rptDef.ReportSQLCommand.CommandType = CommandType.StoredProcedure
        Reports.Add(rptDef)
    End Sub

End Class
