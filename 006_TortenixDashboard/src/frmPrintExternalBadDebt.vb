' Defines a single External Bad Debt report fed by the rptx_ExternalBadDebt stored procedure with
' no parameters, and adds the business name and address as runtime fields.
Imports Tortenix.Core
Imports Tortenix.CoreV4

Public Class frmPrintExternalBadDebt
    Inherits frmPrintBase

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "PrintExternalBadDebt"
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()


        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Protected Overrides Sub DefineReports()
        ' Clearing first leaves exactly one report in the list after each definition pass.
        Reports.Clear()

        Dim Rep As New Report(Reflection.Assembly.GetExecutingAssembly, "ExternalBadDebt")
        Rep.ReportSQLCommand.CommandText = "rptx_ExternalBadDebt"
        Rep.RunTimeLocalFields.Add("__ReportTitle", "External Bad Debt")
        Rep.RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)
        Rep.RunTimeLocalFields.Add("__ReportBusinessAddress", Common.curConfiguration.GetBusinessAddress())
        ' Without StoredProcedure, the command text would be sent as a plain SQL batch rather than
        ' as a procedure name.
        Rep.ReportSQLCommand.CommandType = Data.CommandType.StoredProcedure
        Reports.Add(Rep)


    End Sub

    Private Sub frmPrintExternalBadDebt_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub

    Protected Delegate Sub dReportWarning(ByVal Warning As String)


End Class
