
''' <summary>
''' Prints a credit register report from the user's filter choices. Three radio buttons pick the
''' filter mode: a date range, a reference range or an invoice set. Each button's CheckedChanged
''' handler shows or hides only its own inputs. DefineReports turns the current selections into a
''' single Report, choosing a summary or detail layout and the matching stored procedure, and builds
''' its title and parameters. The Load handler calls InitialiseFunction, and SetFunctionKey stores
''' this form's key in the inherited m_FunctionKey field.
''' </summary>
Public Class frmPrintCreditRegister


    Protected Overrides Sub SetFunctionKey()

        m_FunctionKey = "CreditRegister"

    End Sub


    Sub New()


        InitializeComponent()

        ' Fills the invoice set combo while the form is constructed, so the invoice set mode has
        ' choices before the form is first shown.
        Call ComboLookup.LookupInvoiceSet(cbxInvoiceSet)

    End Sub


    ''' <summary>
    ''' The Else branch hides this mode's inputs again when the button loses its check, so the
    ''' inputs of the other modes stay out of view.
    ''' </summary>
    Private Sub rdoByDate_CheckedChanged(sender As Object, e As EventArgs) Handles rdoByDate.CheckedChanged

        If rdoByDate.Checked Then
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


    Private Sub rdoByRef_CheckedChanged(sender As Object, e As EventArgs) Handles rdoByRef.CheckedChanged

        If rdoByRef.Checked Then
            lblFromRef.Visible = True
            txtFromRef.Visible = True
            lblToRef.Visible = True
            txtToRef.Visible = True
        Else
            lblFromRef.Visible = False
            txtFromRef.Visible = False
            lblToRef.Visible = False
            txtToRef.Visible = False
        End If

    End Sub


    Private Sub rdoInvoiceSet_CheckedChanged(sender As Object, e As EventArgs) Handles rdoInvoiceSet.CheckedChanged

        If rdoInvoiceSet.Checked Then
            lblInvoiceSet.Visible = True
            cbxInvoiceSet.Visible = True
        Else
            lblInvoiceSet.Visible = False
            cbxInvoiceSet.Visible = False
        End If

    End Sub


    Protected Overrides Sub DefineReports()

        ' Clearing first stops reports from earlier calls from piling up when DefineReports runs
        ' more than once.
        Reports.Clear()

        Dim TitlePeriod As String
        ' Every branch of the If below replaces this value, because the final Else covers invoice
        ' set mode.
        TitlePeriod = "()"
        Dim rReport As Report

        If rdoByDate.Checked Then
            ' FormatDateTime with GeneralDate shows a midnight value as the date alone, so the
            ' title shows no time.
            TitlePeriod = $"(Period {FormatDateTime(dtpFromDate.Value.Date, DateFormat.GeneralDate)} to {FormatDateTime(dtpTo.Value.Date, DateFormat.GeneralDate)})"
        Else
            If rdoByRef.Checked Then
                TitlePeriod = $"(Invoice Range {txtFromRef.Text} to {txtToRef.Text})"
            Else
                TitlePeriod = $"(Invoice Set {cbxInvoiceSet.Text})"
            End If
        End If


        If chkSummaryOnly.Checked Then
            rReport = New Report(System.Reflection.Assembly.GetExecutingAssembly(), "DLCreditRegisterSummary")
            rReport.ReportSQLCommand.CommandText = "rptx_DLCreditRegisterSummary"

            rReport.RunTimeLocalFields.Add("__ReportTitle", "Credit Register Summary " & TitlePeriod)
        Else
            rReport = New Report(System.Reflection.Assembly.GetExecutingAssembly(), "DLCreditRegister")
            rReport.ReportSQLCommand.CommandText = "rptx_DLCreditRegister"

            rReport.RunTimeLocalFields.Add("__ReportTitle", "Credit Register " & TitlePeriod)
        End If

        ' Maps P to 3, S to 1 and A to 0, for example S sends 1; any other value adds no
        ' @Classification parameter.
        Select Case optAccountType.Value
            Case "P"
                rReport.ReportSQLCommand.Parameters.AddWithValue("@Classification", 3)
            Case "S"
                rReport.ReportSQLCommand.Parameters.AddWithValue("@Classification", 1)
            Case "A"
                rReport.ReportSQLCommand.Parameters.AddWithValue("@Classification", 0)
        End Select

        ' Date mode sends 1, reference mode sends 0 and invoice set mode sends 2.
        If rdoByDate.Checked Then
            rReport.ReportSQLCommand.Parameters.AddWithValue("@CompareBy", 1)
        ElseIf rdoByRef.Checked Then
            rReport.ReportSQLCommand.Parameters.AddWithValue("@CompareBy", 0)
        Else
            rReport.ReportSQLCommand.Parameters.AddWithValue("@CompareBy", 2)
        End If

        ' The date, reference and invoice set values are sent in every mode, even from hidden
        ' controls; @CompareBy is the only parameter that records which mode is active.
        rReport.ReportSQLCommand.Parameters.AddWithValue("@FromDate", dtpFromDate.Value.Date)
        rReport.ReportSQLCommand.Parameters.AddWithValue("@ToDate", dtpTo.Value.Date)
        rReport.ReportSQLCommand.Parameters.AddWithValue("@FromTransNo", txtFromRef.Text)
        rReport.ReportSQLCommand.Parameters.AddWithValue("@ToTransNo", txtToRef.Text)

        rReport.ReportSQLCommand.Parameters.AddWithValue("@InvoiceSetId", cbxInvoiceSet.Value)

        rReport.RunTimeLocalFields.Add("__ReportBusinessName", CoreV4.curConfiguration.BusinessName)
        ' Setting StoredProcedure makes CommandText be read as a procedure name rather than as SQL
        ' text.
        rReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure

        Reports.Add(rReport)

    End Sub

    ''' <summary>
    ''' Runs InitialiseFunction when the form loads, after the constructor has already filled the
    ''' invoice set combo.
    ''' </summary>
    Private Sub frmPrintCreditListing_Load(sender As Object, e As EventArgs) Handles Me.Load

        Call InitialiseFunction()

    End Sub


End Class
