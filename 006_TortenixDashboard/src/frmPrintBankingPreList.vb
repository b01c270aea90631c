''' <summary>
''' Print form for the banking pre-list report: DefineReports reads the form's checkboxes, date
''' picker and user box into a single Report that runs the rptx_BankingPreList stored procedure, and
''' the user radio buttons decide what the user box holds. Loading the form calls InitialiseFunction
''' from the base form.
''' </summary>
Public Class frmPrintBankingPreList
    Inherits frmPrintBase
    Protected Overrides Sub SetFunctionKey()
        Me.m_FunctionKey = "BankingPreList"
    End Sub
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

    Protected Overrides Sub DefineReports()
        ' Clearing first stops repeated calls from piling up duplicate reports.
        Reports.Clear()
        Dim objReport As Report
        Dim blnCash As Boolean = chkCash.Checked
        Dim blnCheques As Boolean = chkCheque.Checked
        Dim blnOther As Boolean = chkOther.Checked
        objReport = New Report(System.Reflection.Assembly.GetExecutingAssembly(), "BankingPreList")

        ' Taking .Date drops the time of day, so the procedure always gets midnight of the chosen
        ' day.
        objReport.ReportSQLCommand.Parameters.AddWithValue("@ToDate", dtpToDate.Value.Date)
        objReport.ReportSQLCommand.Parameters.AddWithValue("@IncludeCash", blnCash)
        objReport.ReportSQLCommand.Parameters.AddWithValue("@IncludeCheques", blnCheques)
        objReport.ReportSQLCommand.Parameters.AddWithValue("@IncludeOther", blnOther)
        ' The mask is empty for all users, the current login ID for the current user, and
        ' otherwise whatever was typed.
        objReport.ReportSQLCommand.Parameters.AddWithValue("@UserLoginMask", Me.txtuser.Text)
        objReport.ReportSQLCommand.CommandText = "rptx_BankingPreList"
        objReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure
        objReport.RunTimeLocalFields.Add("__ReportTitle", String.Format("Banking Pre - List - {0}", Format(dtpToDate.Value.date, "dd-MMM-yyyy")))
        objReport.RunTimeLocalFields.Add("__ReportBusinessName", CoreV4.Common.curConfiguration.BusinessName)
        Reports.Add(objReport)
    End Sub

    Private Sub frmPrintBankingPreList_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        InitialiseFunction()
    End Sub

    Private Sub rdoUsers_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdoSpecifiedUser.CheckedChanged, rdoCurrentUser.CheckedChanged, rdoAllUsers.CheckedChanged
        ' The hidden box still holds the value that DefineReports sends as the login mask.
        If rdoAllUsers.Checked = True Then
            Me.txtuser.Text = ""
            Me.txtuser.Visible = False
        ElseIf rdoCurrentUser.Checked = True Then
            Me.txtuser.Text = CoreV4.Common.CurrenttblUser.ActualLoginID
            Me.txtuser.Visible = False
        Else
            Me.txtuser.Text = ""
            Me.txtuser.Visible = True

        End If
    End Sub

End Class
