' Builds the pupil remission listing for printing: construction shows the billing-type selector,
' loading calls InitialiseFunction, and DefineReports replaces any earlier report definitions with
' a single stored-procedure report. Its title and parameters are read from the selector and
' activity-type option when DefineReports runs, so later changes to the selection need another
' call.
Imports Tortenix.CoreV4

Public Class frmPrintPupilRemissionListing
    Inherits frmPrintBase

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "PrintPupilRemissionListing"
    End Sub

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        TortenixBillingType1.Display()

    End Sub

    Protected Overrides Sub DefineReports()

        ' Clearing first stops repeated calls from stacking duplicate reports.
        Reports.Clear()

        Dim oRpt As Report

        oRpt = New Report(System.Reflection.Assembly.GetExecutingAssembly, "PupilRemissionListing")

        With oRpt

            .RunTimeLocalFields.Add("__ReportTitle", String.Format("Pupil Remission Listing : {0} {1} {2}", TortenixBillingType1.BillingTypeDsc, TortenixBillingType1.PeriodYear, TortenixBillingType1.BillingPeriodDsc))

            .RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)

            .ReportSQLCommand.Parameters.AddWithValue("@BillingType", TortenixBillingType1.BillingType)
            .ReportSQLCommand.Parameters.AddWithValue("@BillingPeriod", TortenixBillingType1.BillingPeriod)
            .ReportSQLCommand.Parameters.AddWithValue("@BillingPeriodYear", TortenixBillingType1.PeriodYear)

            .ReportSQLCommand.Parameters.AddWithValue("@ActivityType", optActivityType.Value)

            .ReportSQLCommand.CommandText = "rptx_PupilRemissionListing"
            ' Without StoredProcedure the procedure name would be sent as plain SQL text.
            .ReportSQLCommand.CommandType = CommandType.StoredProcedure


        End With

        Reports.Add(oRpt)

    End Sub

    Private Sub frmPrintPupilRemissionListing_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.InitialiseFunction()

    End Sub
End Class
