Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.CoreV4

Public Class frmPrintCoachRegister
    Inherits frmPrintBase

#Region " Variables and Enums "

    'Here we need to set the underlying FunctionKey this form represents. Call InitialiseFunction in the Form Load
    'DefineReports() will be called. Simply add all the reports that can be produced. Each Report has a SQLCommand that is used to query the database
    'and a ReportFilename that lives in a folder called Reports

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "CoachRegister"
    End Sub

    Private m_ReportName As ReportNameEnum

    Enum ReportNameEnum
        PupilRegister
        PupilListBySchool
        PupilListByCentre
        PupilListByTeacher
    End Enum

#End Region

    Public Sub New()
        InitializeComponent()

        ComboLookup.LookupCoachRoute(cbxCoachRoute)
        ' Defaults to today with the time part removed, so the range begins at midnight.
        dtFromDate.Value = Now.Date

    End Sub

#Region " Customised Methods and Functions "

    Private Sub frmPrintPupilRegister_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Per the notes above, this is what leads to DefineReports() being called.
        InitialiseFunction()
    End Sub

    Protected Overrides Sub DefineReports()
        Dim toDate As Date

        ' Without a selected route there is no value for @CoachRoute, so no report is defined.
        If cbxCoachRoute.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please create at least one coach route before running this register!", "Print Coach Register")
            Exit Sub
        End If

        'Clear any reports before defining them. This simply clears the listing in the component.
        Reports.Clear()

        ' The coach register has only one report format which runs via this code.
        Dim report = New Report(System.Reflection.Assembly.GetExecutingAssembly, "CoachRegister")

        'Here we add SQLCommand parameters
        report.ReportSQLCommand.Parameters.AddWithValue("@FromDate", dtFromDate.Value)

        ' The editor's Value is an Object, so it is converted to a Date before adding days.
        toDate = CDate(dtFromDate.Value)
        ' The range is inclusive, so the last day is From Date plus (days - 1); a start on Monday
        ' with 5 days ends on Friday, and upDays limits the offset to 0 to 6.
        toDate = toDate.AddDays(upDays.Value - 1)

        report.ReportSQLCommand.Parameters.AddWithValue("@ToDate", toDate)
        report.ReportSQLCommand.Parameters.AddWithValue("@CoachRoute", cbxCoachRoute.Value)


        ' enter the Report Files RunTimeLocals - Fields that are sent to the report when it is generated. Any number of Local variables can be created on the report, they just need to initialise with '__'
        report.RunTimeLocalFields.Add("__ReportTitle", "Coach Analysis")
        report.RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)
        report.RunTimeLocalFields.Add("__ReportNoOfDays", upDays.Value)
        report.RunTimeLocalFields.Add("__ReportFromDate", dtFromDate.Value)

        report.ReportSQLCommand.CommandText = "rptx_CoachRegister"
        report.ReportSQLCommand.CommandType = CommandType.StoredProcedure


        'Finally add the report back in the reports collection.
        Reports.Add(report)
    End Sub


#End Region

End Class
