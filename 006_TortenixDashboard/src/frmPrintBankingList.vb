Public Class frmPrintBankingList

#Region "Init"

    Protected Overrides Sub SetFunctionKey()
        Me.m_FunctionKey = "BankingList"
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

#End Region

#Region "Reports"

    Protected Overrides Sub DefineReports()

        Reports.Clear()

        ' Returning after the clear leaves Reports empty, so nothing prints. Text of only spaces
        ' fails this check.
        If Me.txtPaySlipNo.Text.Trim() = "" Then
            Tortenix.CoreV4.CoreFunctions.ShowErrorMessage("Please Enter a Payslip Number", "Print Bank List")
            Return
        End If

        Dim rptPack As New Report(System.Reflection.Assembly.GetExecutingAssembly, "BankingList")

        ' The text goes in trimmed of surrounding spaces.
        rptPack.ReportSQLCommand.Parameters.AddWithValue("@PaySlipNo", Me.txtPaySlipNo.Text.Trim())

        rptPack.ReportSQLCommand.CommandText = "rptx_BankingList"
        rptPack.ReportSQLCommand.CommandType = CommandType.StoredProcedure

        rptPack.RunTimeLocalFields.Add("__ReportTitle", "Banking List")
        rptPack.RunTimeLocalFields.Add("__ReportBusinessName", Tortenix.CoreV4.Common.curConfiguration.BusinessName)

        Reports.Add(rptPack)

    End Sub

#End Region

End Class
