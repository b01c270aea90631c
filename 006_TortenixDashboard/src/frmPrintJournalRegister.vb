' Prints a journal register filtered by date range, by invoice set or by journal number range.
' Each radio button's CheckedChanged handler shows only the inputs that its filter uses.
' DefineReports then reads every input, whether visible or not, and builds one report that runs
' the rptx_JournalRegister stored procedure. The chosen filter reaches the procedure as a numeric
' @ByDate code.
Imports Tortenix.Core
Public Class frmPrintJournalRegister
    Inherits Tortenix.Dashboard.frmPrintBase
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "JournalRegister"
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Fills the invoice set combo once, when the form is built, so it already has entries when
        ' the invoice set option is chosen.
        ComboLookup.LookupInvoiceSet(Me.cbxInvSet)
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub rdoByDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoByDate.CheckedChanged
        If rdoByDate.Checked = True Then
            lblFromDate.Visible = True
            dtpFromDate.Visible = True
            lblToDate.Visible = True
            dtpTo.Visible = True
        Else
            lblFromDate.Visible = False
            dtpFromDate.Visible = False
            lblToDate.Visible = False
            dtpTo.Visible = False
        End If
    End Sub
    Private Sub rdoInvSet_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoInvSet.CheckedChanged
        If rdoInvSet.Checked = True Then
            Me.cbxInvSet.Visible = True
        Else
            Me.cbxInvSet.Visible = False
        End If
    End Sub
    Private Sub rdoByRef_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoByJournalNo.CheckedChanged
        If rdoByJournalNo.Checked = True Then
            Me.lblFromJournalNo.Visible = True
            Me.txtFromJournalNo.Visible = True
            Me.lblToJournalNo.Visible = True
            Me.txtToJournalNo.Visible = True
        Else
            Me.lblFromJournalNo.Visible = False
            Me.txtFromJournalNo.Visible = False
            Me.lblToJournalNo.Visible = False
            Me.txtToJournalNo.Visible = False
        End If
    End Sub

    Protected Overrides Sub DefineReports()
        ' Clearing first means each call leaves exactly one report in the list.
        Reports.Clear()
        Dim rptFormat As Report = Nothing

        ' Invoice set mode uses a different report layout but the same stored procedure, which is
        ' set below.
        If Me.rdoInvSet.Checked = False Then
            rptFormat = New Tortenix.Dashboard.Report(System.Reflection.Assembly.GetExecutingAssembly, "JournalRegister")
        Else
            rptFormat = New Tortenix.Dashboard.Report(System.Reflection.Assembly.GetExecutingAssembly, "JournalRegisterByInvoiceSets")
        End If
        ' The mode codes are 2 for invoice set, 1 for date and 3 for journal number; if no option
        ' is checked, @ByDate is not added at all.
        If Me.rdoInvSet.Checked = True Then
            rptFormat.ReportSQLCommand.Parameters.AddWithValue("@ByDate", 2)
        ElseIf Me.rdoByDate.Checked = True Then
            rptFormat.ReportSQLCommand.Parameters.AddWithValue("@ByDate", 1)
        ElseIf Me.rdoByJournalNo.Checked = True Then
            rptFormat.ReportSQLCommand.Parameters.AddWithValue("@ByDate", 3)
        End If


        rptFormat.ReportSQLCommand.CommandText = "rptx_JournalRegister"
        rptFormat.ReportSQLCommand.CommandType = CommandType.StoredProcedure
        rptFormat.ReportSQLCommand.Parameters.AddWithValue("@FromDate", dtpFromDate.Value)
        rptFormat.ReportSQLCommand.Parameters.AddWithValue("@ToDate", dtpTo.Value)
        ' Outside invoice set mode, an empty Guid is sent in place of a chosen set.
        If Me.rdoInvSet.Checked = False Then
            rptFormat.ReportSQLCommand.Parameters.AddWithValue("@InvoiceSetID", System.Guid.Empty)
        Else
            rptFormat.ReportSQLCommand.Parameters.AddWithValue("@InvoiceSetID", Me.cbxInvSet.Value)
        End If
        ' Journal numbers go to the procedure as the text typed, which may be empty.
        rptFormat.ReportSQLCommand.Parameters.AddWithValue("@FromTransNo", Me.txtFromJournalNo.Text)
        rptFormat.ReportSQLCommand.Parameters.AddWithValue("@ToTransNo", Me.txtToJournalNo.Text)

        rptFormat.RunTimeLocalFields.Add("__ReportTitle", "Journal Register")
        ' The subtitle always shows the date pickers' range, even in journal number or invoice set
        ' mode.
        rptFormat.RunTimeLocalFields.Add("__ReportSubTitle", String.Format("From {0} To {1}", Format(Me.dtpFromDate.Value, "dd-MMM-yyyy"), Format(Me.dtpTo.Value, "dd-MMM-yyyy")))
        rptFormat.RunTimeLocalFields.Add("__ReportBusinessName", CoreV4.Common.curConfiguration.BusinessName)
        Reports.Add(rptFormat)
    End Sub

    Private Sub frmPrintJournalListing_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs the base form's setup once the form has loaded.
        Me.InitialiseFunction()
    End Sub
End Class
