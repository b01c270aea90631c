' A print-options form that turns the user's choices into one stored-procedure report for the
' invoice register. Three radio buttons pick how invoices are selected: by date range, by invoice
' number range or by invoice set. Their CheckedChanged handlers show only the inputs for the
' chosen mode. DefineReports rebuilds the Reports list from the current control values, choosing
' the summary or detailed layout and adding the title and parameters.
Imports Tortenix.CoreV4


Public Class frmPrintInvoiceRegister
    Inherits frmPrintBase

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "InvoiceRegister"
    End Sub

    ''' <summary>
    ''' The invoice set combo is filled here, before the form loads, so it already has items when
    ''' the invoice set option is chosen.
    ''' </summary>
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ComboLookup.LookupInvoiceSet(Me.cbxInvoiceSet)
    End Sub

    Private Sub frmPrintInvoiceListing_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    ''' <summary>
    ''' Each of the three radio handlers toggles only its own label and input controls, showing them
    ''' when its button becomes checked and hiding them when it is unchecked.
    ''' </summary>
    Private Sub rdoByDate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoByDate.CheckedChanged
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

    Private Sub rdoByRef_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoByInvoiceNo.CheckedChanged
        If rdoByInvoiceNo.Checked = True Then
            lblFromInvoiceNo.Visible = True
            txtFromInvoiceNo.Visible = True
            lblToInvoiceNo.Visible = True
            txtToInvoiceNo.Visible = True
        Else
            lblFromInvoiceNo.Visible = False
            txtFromInvoiceNo.Visible = False
            lblToInvoiceNo.Visible = False
            txtToInvoiceNo.Visible = False

        End If
    End Sub

    Private Sub rdoInvoiceSet_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoInvoiceSet.CheckedChanged
        If rdoInvoiceSet.Checked = True Then
            lblInvoiceSet.Visible = True
            cbxInvoiceSet.Visible = True
        Else
            lblInvoiceSet.Visible = False
            cbxInvoiceSet.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' Reports is cleared first, so after each call it holds exactly the one report built here.
    ''' </summary>
    Protected Overrides Sub DefineReports()
        Dim Report As Report
        Reports.Clear()
        Report = Nothing
        ' This value is replaced in every branch below. The opening bracket written by each format
        ' string is closed by the direct debit suffix. For example, invoice numbers 100 to 200
        ' with direct debit unchecked give "(Invoice Range 100 to 200 Excluding DD Paid items)".
        Dim tTitle As String = "()"
        If rdoByDate.Checked = True Then
            tTitle = String.Format("(Period {0} to {1}", FormatDateTime(dtpFromDate.Value.Date, DateFormat.GeneralDate), FormatDateTime(dtpTo.Value.Date, DateFormat.GeneralDate))
        ElseIf rdoByInvoiceNo.Checked = True Then
            tTitle = String.Format("(Invoice Range {0} to {1}", txtFromInvoiceNo.Text, txtToInvoiceNo.Text)
        Else
            tTitle = String.Format("(Invoice Set {0}", cbxInvoiceSet.Text)
        End If
        If chkDirectDebit.Checked = True Then
            tTitle &= " Including DD Paid items)"
        Else
            tTitle &= " Excluding DD Paid items)"
        End If

        ' Summary mode switches both the report layout name and the stored procedure. The
        ' outstanding option is sent as the string "1" or "0" and also adds "Outstanding" to the
        ' start of the title.
        If chkSummaryOnly.Checked = True Then

            Report = New Report(System.Reflection.Assembly.GetExecutingAssembly, "DLInvoiceRegisterSummary")
            Report.ReportSQLCommand.CommandText = "rptx_DLInvoiceRegisterSummary"
            If chkOutstandingOnly.Checked = True Then
                Report.ReportSQLCommand.Parameters.AddWithValue("@OustandingOnly", "1")
                Report.RunTimeLocalFields.Add("__ReportTitle", "Outstanding Invoice Register Summary " & tTitle)
            Else
                Report.ReportSQLCommand.Parameters.AddWithValue("@OustandingOnly", "0")
                Report.RunTimeLocalFields.Add("__ReportTitle", "Invoice Register Summary " & tTitle)
            End If
        Else
            Report = New Report(System.Reflection.Assembly.GetExecutingAssembly, "DLInvoiceRegister")
            Report.ReportSQLCommand.CommandText = "rptx_DLInvoiceRegister"
            If chkOutstandingOnly.Checked = True Then
                Report.ReportSQLCommand.Parameters.AddWithValue("@OustandingOnly", "1")
                Report.RunTimeLocalFields.Add("__ReportTitle", "Outstanding Invoice Register " & tTitle)
            Else
                Report.ReportSQLCommand.Parameters.AddWithValue("@OustandingOnly", "0")
                Report.RunTimeLocalFields.Add("__ReportTitle", "Invoice Register " & tTitle)
            End If
        End If

        ' Disputed-only passes status "D"; otherwise an empty status is passed.
        If chkDisputedOnly.Checked Then
            Report.ReportSQLCommand.Parameters.AddWithValue("@Status", "D")
        Else
            Report.ReportSQLCommand.Parameters.AddWithValue("@Status", "")
        End If

        ' The account type letters map to fixed numbers: P gives 3, S gives 1 and A gives 0. Any
        ' other value adds no @Classification parameter at all.
        Select Case optAccountType.Value
            'Classification is a bitwise field.... so it needs to be stored as a number
            'for usage at the stored procedure.
            Case "P"
                Report.ReportSQLCommand.Parameters.AddWithValue("@Classification", 3)
            Case "S"
                Report.ReportSQLCommand.Parameters.AddWithValue("@Classification", 1)
            Case "A"
                Report.ReportSQLCommand.Parameters.AddWithValue("@Classification", 0)
        End Select
        ' @CompareBy tells the procedure which range to apply: 1 for dates, 0 for invoice numbers
        ' and 2 for an invoice set.
        If rdoByDate.Checked Then
            Report.ReportSQLCommand.Parameters.AddWithValue("@CompareBy", 1)

        ElseIf rdoByInvoiceNo.Checked Then
            Report.ReportSQLCommand.Parameters.AddWithValue("@CompareBy", 0)
        Else
            Report.ReportSQLCommand.Parameters.AddWithValue("@CompareBy", 2)
        End If
        If Me.chkDirectDebit.Checked Then

            Report.ReportSQLCommand.Parameters.AddWithValue("@IncludeDDPaid", 1)
        Else
            Report.ReportSQLCommand.Parameters.AddWithValue("@IncludeDDPaid", 0)
        End If
        ' All of the range parameters are sent whatever the mode, including values from hidden
        ' controls. The dates are cut to midnight by .Date.
        Report.ReportSQLCommand.Parameters.AddWithValue("@FromDate", dtpFromDate.Value.Date)
        Report.ReportSQLCommand.Parameters.AddWithValue("@ToDate", dtpTo.Value.Date)
        Report.ReportSQLCommand.Parameters.AddWithValue("@FromTransNo", txtFromInvoiceNo.Text)
        Report.ReportSQLCommand.Parameters.AddWithValue("@ToTransNo", txtToInvoiceNo.Text)
        Report.ReportSQLCommand.Parameters.AddWithValue("@InvoiceSetId", cbxInvoiceSet.Value)

        ' The configured business name is passed to the report as a runtime field, alongside the
        ' title.
        Report.RunTimeLocalFields.Add("__ReportBusinessName", CoreV4.Common.curConfiguration.BusinessName)
        ' CommandText holds a procedure name, so the command type must be StoredProcedure for the
        ' parameters to bind by name.
        Report.ReportSQLCommand.CommandType = CommandType.StoredProcedure

        Reports.Add(Report)

    End Sub


End Class
