''' <summary>
''' Prints credit notes: new (unprinted) credits, or a reprint of a credit number range.
''' </summary>
Public Class frmPrintCredits
    Inherits frmPrintBase

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "PrintCredits"
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        txtFrom.Enabled = False
        txtTo.Enabled = False

    End Sub

    Private Sub frmPrintCredits_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    Private Sub chkReprintCredits_CheckedChanged(sender As Object, e As EventArgs) Handles chkReprintCredits.CheckedChanged
        txtFrom.Enabled = chkReprintCredits.Checked
        txtTo.Enabled = chkReprintCredits.Checked
    End Sub

    Protected Overrides Sub DefineReports()

        If chkReprintCredits.Checked AndAlso (Not IsNumeric(txtFrom.Text) OrElse Not IsNumeric(txtTo.Text)) Then
            ShowErrorMessage("Please enter the range of credit numbers to reprint", "Print Credit Notes")
            Return
        End If

        Reports.Clear()

        Dim rpt As New Report(System.Reflection.Assembly.GetExecutingAssembly, "Credits")
        With rpt.ReportSQLCommand
            .Parameters.AddWithValue("@NewCreditsOnly", Not chkReprintCredits.Checked)
            .Parameters.AddWithValue("@FromTransNo", If(chkReprintCredits.Checked, CInt(txtFrom.Text), 0))
            .Parameters.AddWithValue("@ToTransNo", If(chkReprintCredits.Checked, CInt(txtTo.Text), 0))
            .Parameters.AddWithValue("@IncludeZeroValue", chkPrintZeroValueCredits.Checked)
            .CommandText = "rptx_Credits"
            .CommandType = CommandType.StoredProcedure
            .CommandTimeout = 300
        End With

        rpt.RunTimeLocalFields.Add("__ReportTitle", "Credit Note")
        rpt.RunTimeLocalFields.Add("__ReportBusinessName", Tortenix.CoreV4.Common.curConfiguration.BusinessName)
        rpt.RunTimeLocalFields.Add("__ReportBusinessAddress", Tortenix.CoreV4.Common.curConfiguration.GetBusinessAddress)
        rpt.RunTimeLocalFields.Add("__ReportBusinessTelNo", Tortenix.CoreV4.Common.curConfiguration.TelNo)
        rpt.RunTimeLocalFields.Add("__EmailAddress", Tortenix.CoreV4.Common.curConfiguration.EmailAddress)
        rpt.RunTimeLocalFields.Add("__ReportPrintDate", Now.Date)

        Reports.Add(rpt)

    End Sub

End Class
