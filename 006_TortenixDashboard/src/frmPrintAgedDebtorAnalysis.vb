''' <summary>
''' Builds the aged debt report from the choices on this form. The constructor fills the billing
''' type picker and hides it when it holds a single entry. DefineReports clears Reports and then
''' adds one report run through the rptx_AgedDebtor stored procedure, so repeated calls never pile
''' up reports.
''' </summary>
Public Class frmPrintAgedDebtorAnalysis

#Region "Initialisation"

    Protected Overrides Sub SetFunctionKey()
        Me.m_FunctionKey = "AgedDebtAnalysis"
    End Sub


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        ComboLookup.LookupBillingType(Me.cbxBillingType, "", True)
        ' The picker starts at Guid.Empty, and that value goes as @BillingType unless the user
        ' picks another.
        Me.cbxBillingType.Value = Guid.Empty

        ' With only one entry there is nothing to choose, so the label and picker are hidden and
        ' the value set above is kept.
        If Me.cbxBillingType.DataSource.count = 1 Then
            Me.lblBillingType.Visible = False
            Me.cbxBillingType.Visible = False
        End If

    End Sub

    Private Sub frmPrintAgedDebtorAnalysis_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

#End Region

#Region "Public Functions"

    Protected Overrides Sub DefineReports()

        Reports.Clear()

        '''' DEBTORS ANALYSIS
        '
        Dim RptPack As New Report(System.Reflection.Assembly.GetExecutingAssembly, "AgedDebtList")

        ' Any other value matches no case, which leaves @Classification off the command.
        Select Case Me.optAccountType.Value
            Case "P"
                rptPack.ReportSQLCommand.Parameters.AddWithValue("@Classification", 3)
            Case "O"
                rptPack.ReportSQLCommand.Parameters.AddWithValue("@Classification", 4)
            Case "S"
                rptPack.ReportSQLCommand.Parameters.AddWithValue("@Classification", 1)
            Case "A"
                rptPack.ReportSQLCommand.Parameters.AddWithValue("@Classification", 0) '' Default used as ALL

        End Select

        rptPack.ReportSQLCommand.Parameters.AddWithValue("@IncludeDDDebtors", Me.chkIncludeDDCustomers.Checked)
        rptPack.ReportSQLCommand.Parameters.AddWithValue("@BillingType", Me.cbxBillingType.Value)

        rptPack.ReportSQLCommand.CommandText = "rptx_AgedDebtor"
        rptPack.ReportSQLCommand.CommandType = CommandType.StoredProcedure


        rptPack.RunTimeLocalFields.Add("__ReportTitle", "Aged Debt Analysis")
        rptPack.RunTimeLocalFields.Add("__ReportBusinessName", Tortenix.CoreV4.Common.curConfiguration.BusinessName)

        ' AddMonths wraps across years, so a February run gives January, December and November.
        rptPack.RunTimeLocalFields.Add("__ReportMonth1", MonthName(Now.Date.AddMonths(-1).Month))
        rptPack.RunTimeLocalFields.Add("__ReportMonth2", MonthName(Now.Date.AddMonths(-2).Month))
        rptPack.RunTimeLocalFields.Add("__ReportMonth3", MonthName(Now.Date.AddMonths(-3).Month))

        Reports.Add(rptPack)

    End Sub

#End Region

End Class
