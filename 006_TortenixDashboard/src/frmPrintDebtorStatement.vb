''' <summary>
''' Prints payer statements, for every payer or for the one passed from a record card or ledger.
''' </summary>
Public Class frmPrintDebtorStatement
    Inherits frmPrintBase

    Private m_Debtor As Guid = Guid.Empty

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "DebtorStatement"
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        dtpStatementDate.Value = Now.Date

    End Sub

    Private Sub frmPrintDebtorStatement_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    ''' <summary>
    ''' The delegate fills the list with the debtor Guid at index 0; the form opens only when it
    ''' returns True.
    ''' </summary>
    Public Overrides Sub PrintFromRecordCard(FunctionKey As String, dGetReportParameters As [Delegate])
        Dim oParameters As New List(Of Object)
        If dGetReportParameters.DynamicInvoke(FunctionKey, oParameters) Then
            SetDebtor(CType(oParameters(0), Guid))
            Me.Show()
        End If
    End Sub

    Public Sub PrintFromLedger(ByVal Debtor As Guid)
        SetDebtor(Debtor)
    End Sub

    Private Sub SetDebtor(ByVal Debtor As Guid)
        m_Debtor = Debtor
        Using oDebtor As New Debtor(Tortenix.CoreV4.Common.ConnectionKey)
            lblDebtorName.Text = oDebtor.GetDebtorName(Debtor)
        End Using
        lblDebtorName.Visible = True
        chkOutstandingOnly.Visible = False
    End Sub

    Protected Overrides Sub DefineReports()

        Reports.Clear()

        Dim rpt As New Report(System.Reflection.Assembly.GetExecutingAssembly, "DebtorStatement")
        With rpt.ReportSQLCommand
            .Parameters.AddWithValue("@Debtor", m_Debtor)
            .Parameters.AddWithValue("@StatementDate", CDate(dtpStatementDate.Value).Date)
            .Parameters.AddWithValue("@OutstandingOnly", m_Debtor = Guid.Empty AndAlso chkOutstandingOnly.Checked)
            .CommandText = "rptx_DebtorStatement"
            .CommandType = CommandType.StoredProcedure
            .CommandTimeout = 300
        End With

        rpt.RunTimeLocalFields.Add("__ReportTitle", "Statement")
        rpt.RunTimeLocalFields.Add("__ReportBusinessName", Tortenix.CoreV4.Common.curConfiguration.BusinessName)
        rpt.RunTimeLocalFields.Add("__ReportBusinessAddress", Tortenix.CoreV4.Common.curConfiguration.GetBusinessAddress)
        rpt.RunTimeLocalFields.Add("__ReportBusinessTelNo", Tortenix.CoreV4.Common.curConfiguration.TelNo)
        rpt.RunTimeLocalFields.Add("__EmailAddress", Tortenix.CoreV4.Common.curConfiguration.EmailAddress)
        rpt.RunTimeLocalFields.Add("__ReportPrintDate", CDate(dtpStatementDate.Value).Date)

        Reports.Add(rpt)

    End Sub

End Class
