''' <summary>
''' Defines a print form for a credit analysis report. Loading the form calls InitialiseFunction.
''' DefineReports rebuilds the Reports list with one report run from the rptx_CreditAnalysis stored
''' procedure, using the account type and date range chosen on the form.
''' </summary>
Public Class frmPrintCreditAnalysis
    Inherits frmPrintBase

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "CreditAnalysis"
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub


    Private Sub frmPrintCreditAnalysis_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    Protected Overrides Sub DefineReports()

        ' Clearing first means repeated calls replace the report instead of adding duplicates.
        Reports.Clear()

        Dim rptMain As Report = Nothing

        rptMain = New Report(Reflection.Assembly.GetExecutingAssembly, "CreditAnalysis")
        rptMain.ReportSQLCommand.CommandText = "rptx_CreditAnalysis"


        ' O and S send @Individual = 1, and P and A send 0. Any other value adds no @Individual
        ' parameter at all.
        Select Case optAccountType.Value
            Case "P" : rptMain.ReportSQLCommand.Parameters.AddWithValue("@Individual", 0)
            Case "O" : rptMain.ReportSQLCommand.Parameters.AddWithValue("@Individual", 1)
            Case "S" : rptMain.ReportSQLCommand.Parameters.AddWithValue("@Individual", 1)
            Case "A" : rptMain.ReportSQLCommand.Parameters.AddWithValue("@Individual", 0)
        End Select

        ' .Date drops the time of day, so only calendar dates reach the procedure.
        rptMain.ReportSQLCommand.Parameters.AddWithValue("@FromDate", dtpFromDate.Value.Date)
        rptMain.ReportSQLCommand.Parameters.AddWithValue("@ToDate", dtpToDate.Value.Date)
        rptMain.ReportSQLCommand.CommandType = CommandType.StoredProcedure

        rptMain.RunTimeLocalFields.Add("__ReportTitle", String.Format("Credit Analysis From {0} To {1}", Format(dtpFromDate.Value, "dd-MMM-yyyy"), Format(dtpToDate.Value, "dd-MMM-yyyy")))
        rptMain.RunTimeLocalFields.Add("__ReportBusinessName", CoreV4.Common.curConfiguration.BusinessName)

        Reports.Add(rptMain)


    End Sub

End Class
