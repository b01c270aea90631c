Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Infragistics.Win.UltraWinGrid

Partial Public Class frmNewReceiptLine
    Inherits Tortenix.CoreV4.frmBase

    ''' <summary>
    ''' The debtor classification a receipt line is posted to, as stored on the debtor (1 school,
    ''' 3 individual payer, 4 organisation).
    ''' </summary>
    Private Enum AccountTypes As Byte
        School = 1
        Debtor = 3
        ExternalOrganisation = 4
    End Enum

    ''' <summary>
    ''' The line's receipt type, on the values of Payslip.ReceiptType (Cash 0 to PostalOrder 6):
    ''' Online payments take 4 and postal orders 6.
    ''' </summary>
    Private Enum ReceiptTypes As Byte
        Cash = 0
        Cheque = 1
        Other = 2
        CreditDebitCard = 3
        SwitchPayslipLine = 4
        StandingOrderDirectDebit = 5
        Payslip = 6
    End Enum

    ''' <summary>The debtor ledger's account type in Ledger.GetLedger.</summary>
    Private Const DebtorLedger As Short = 0
    ''' <summary>Sales invoices in the debtor ledger.</summary>
    Private Const SalesInvoice As Short = 110

    Private m_SchoolsLoaded As Boolean

#Region "Display of an existing line"

    ''' <summary>
    ''' Shows a line already on the payslip: its payer, amount, method and balance treatment; an
    ''' invoice it pays is read again so its outstanding amount and allocation show.
    ''' </summary>
    Private Sub Populate(ByVal tblPayslipLine As tblPayslipLine)

        With tblPayslipLine
            Select Case .Classification
                Case AccountTypes.School
                    optAccountType.Value = "S"
                    LoadSchools()
                    cbxSchool.Value = .AccountNo
                Case AccountTypes.ExternalOrganisation
                    optAccountType.Value = "O"
                    m_pupilPayer = .AccountNo
                    txtPayerName.Text = .DebtorName
                Case Else
                    optAccountType.Value = "P"
                    m_pupilPayer = .AccountNo
                    txtPayerName.Text = .DebtorName
            End Select

            cbxBillingType.Value = .BillingType
            cbxInvoiceSet.Value = .InvoiceSetID
            txtAmount.Value = .TransValue
            txtChequeNo.Text = .ChequeNo
            txtNarrative.Text = .Narrative

            Select Case CType(.ReceiptType, ReceiptTypes)
                Case ReceiptTypes.Cheque : optionSetAmount.Value = "CH"
                Case ReceiptTypes.Cash : optionSetAmount.Value = "C"
                Case ReceiptTypes.SwitchPayslipLine : optionSetAmount.Value = "OL"
                Case ReceiptTypes.CreditDebitCard : optionSetAmount.Value = "CD"
                Case ReceiptTypes.StandingOrderDirectDebit : optionSetAmount.Value = "S"
                Case ReceiptTypes.Payslip : optionSetAmount.Value = "P"
                Case Else : optionSetAmount.Value = "O"
            End Select

            If .WriteOffBalance Then
                optionSetBalance.Value = "C"
                cbxCreditReason.Value = .CreditReason
            Else
                optionSetBalance.Value = "L"
            End If

            If .InvoiceNo > 0 Then
                txtInvoiceNo.Text = .InvoiceNo.ToString
                GetInvoice()
            Else
                refreshledger()
            End If
        End With

        modified = False

    End Sub

    Private Sub LoadSchools()
        If m_SchoolsLoaded Then Exit Sub
        ComboLookup.LookupSchool(cbxSchool, False)
        m_SchoolsLoaded = True
    End Sub

#End Region

#Region "Payer and ledger"

    ''' <summary>
    ''' Finds the payer by the account number typed; the debtor's classification chooses the account
    ''' type, and its outstanding invoices are listed.
    ''' </summary>
    Private Sub LookupAccountNo()
        If txtAccountNo.Text.Trim = "" Then Exit Sub

        Dim tblDebtor As tblDebtor
        Using proxy As New Debtor(Common.ConnectionKey)
            tblDebtor = proxy.GetDebtorByAccountNo(txtAccountNo.Text.Trim)
        End Using
        If tblDebtor Is Nothing Then
            CoreFunctions.ShowErrorMessage("No payer has this account number", "Account No")
            Exit Sub
        End If
        If tblDebtor.Archive Then
            CoreFunctions.ShowErrorMessage("This debtor is archived. Please unarchive this debtor before allocating a receipt to their account.", "Contact Archived")
            Exit Sub
        End If

        Dim tblContact As tblContact
        Using contactProxy As New Contact(Common.ConnectionKey)
            tblContact = contactProxy.GetContact(tblDebtor.Debtor)
        End Using

        Select Case tblDebtor.Classification
            Case AccountTypes.School
                optAccountType.Value = "S"
                LoadSchools()
                cbxSchool.Value = tblDebtor.Debtor
            Case Else
                optAccountType.Value = If(tblDebtor.Classification = AccountTypes.ExternalOrganisation, "O", "P")
                m_pupilPayer = tblDebtor.Debtor
                If tblContact IsNot Nothing Then
                    If tblContact.Individual Then
                        txtPayerName.Text = tblContact.Title & " " & tblContact.FirstName & " " & tblContact.LastName
                    Else
                        txtPayerName.Text = tblContact.ContactName
                    End If
                    txtPayerAddress.Text = FormatAddress(tblContact.AddressLine1, tblContact.AddressLine2, tblContact.Town, tblContact.County, tblContact.PostCode)
                End If
        End Select

        refreshledger()
        modified = True
    End Sub

    Private Shared Function FormatAddress(ByVal AddressLine1 As String, ByVal AddressLine2 As String, ByVal Town As String, ByVal County As String, ByVal PostCode As String) As String
        Dim address As String = AddressLine1 & ControlChars.NewLine
        If AddressLine2 <> "" Then address &= AddressLine2 & ControlChars.NewLine
        Return address & Town & ControlChars.NewLine & County & ControlChars.NewLine & PostCode
    End Function

    ''' <summary>
    ''' Lists the chosen payer's sales invoices that are still outstanding, for the billing type
    ''' chosen when there is one.
    ''' </summary>
    Private Sub refreshledger()

        Dim accountNo As Guid = Guid.Empty
        If optAccountType.Value = "S" Then
            If TypeOf cbxSchool.Value Is Guid Then accountNo = CType(cbxSchool.Value, Guid)
        Else
            accountNo = m_pupilPayer
        End If

        m_vwLedgerList.Clear()
        If accountNo <> Guid.Empty Then
            Using proxy As New Ledger(Common.ConnectionKey)
                m_vwLedgerList.AddRange(proxy.GetLedger(accountNo, DebtorLedger).Where(
                    Function(O) O.TransType = SalesInvoice AndAlso O.OutStanding <> 0 AndAlso
                                (Not TypeOf cbxBillingType.Value Is Guid OrElse O.BillingType = CType(cbxBillingType.Value, Guid))))
            End Using
        End If

        bsLedger.DataSource = Nothing
        bsLedger.DataSource = m_vwLedgerList
        dgOutstandingInvoices.DataSource = bsLedger
        dgOutstandingInvoices.DataBind()

    End Sub

    Private Sub SearchComplete(PupilLKItem As dtoPupilLookup, PupilPayerLKItem As dtoDebtorLookup)
        If PupilPayerLKItem Is Nothing Then Exit Sub
        m_pupilPayer = PupilPayerLKItem.ID
        If PupilPayerLKItem.Individual Then
            txtPayerName.Text = PupilPayerLKItem.ContactTitle & " " & PupilPayerLKItem.ContactFirstName & " " & PupilPayerLKItem.ContactLastName
        Else
            txtPayerName.Text = PupilPayerLKItem.ContactName
        End If
        txtPayerAddress.Text = FormatAddress(PupilPayerLKItem.AddressLine1, PupilPayerLKItem.AddressLine2, PupilPayerLKItem.Town, PupilPayerLKItem.County, PupilPayerLKItem.PostCode)
        ClearInvoice()
        refreshledger()
        modified = True
    End Sub

    Private Sub ClearInvoice()
        txtInvoiceNo.Text = ""
        m_InvoiceId = Guid.Empty
        m_tblInvoice = Nothing
        txtBalance.Value = 0.0
        gbxBalance.Visible = False
        cbxInvoiceSet.Enabled = True
        m_tblPayslipAllocationList.Clear()
        m_tempAllocationItem.Clear()
        bstblPayslipSubLines.Clear()
        dgAllocationLines.DataBind()
        lblAllocatedAmount.Visible = False
        tbMain.Ribbon.ToolbarsManager.Tools("AddSubLine").SharedProps.Enabled = False
        tbMain.Ribbon.ToolbarsManager.Tools("RemoveSubLine").SharedProps.Enabled = False
    End Sub

#End Region

#Region "Control events"

    Private Sub btnClearInvoice_Click(sender As Object, e As EventArgs) Handles btnClearInvoice.Click
        ClearInvoice()
        modified = True
        txtInvoiceNo.Focus()
    End Sub

    ''' <summary>
    ''' Individuals are searched among individual payers, organisations among organisation payers.
    ''' </summary>
    Private Sub btnFindPayer_Click(sender As Object, e As EventArgs) Handles btnFindPayer.Click
        searchFrm = New frmSearch
        AddHandler searchFrm.SearchCompleted, AddressOf SearchComplete
        Dim payerType As Byte = If(optAccountType.Value = "O", CByte(frmSearch.SearchType.Organisation), CByte(frmSearch.SearchType.Debtor))
        searchFrm.Display(frmSearch.SearchType.PupilPayer, payerType, False)
    End Sub

    Private Sub cbxBillingType_ValueChanged(sender As Object, e As EventArgs) Handles cbxBillingType.ValueChanged
        ' With an invoice chosen, the billing type is the invoice's own.
        If txtInvoiceNo.Text = "" Then refreshledger()
        modified = True
    End Sub

    Private Sub cbxSchool_ValueChanged(sender As Object, e As EventArgs) Handles cbxSchool.ValueChanged
        If optAccountType.Value <> "S" Then Exit Sub
        If txtInvoiceNo.Text = "" Then refreshledger()
        modified = True
    End Sub

    ''' <summary>
    ''' Schools are picked from the list, payers by search, and any debtor by account number; a
    ''' change of type clears the payer chosen.
    ''' </summary>
    Private Sub optAccountType_ValueChanged(sender As Object, e As EventArgs) Handles optAccountType.ValueChanged
        Select Case CStr(optAccountType.Value)
            Case "S"
                LoadSchools()
                cbxSchool.Visible = True
                pnlPayer.Visible = False
            Case "A"
                cbxSchool.Visible = False
                pnlPayer.Visible = True
                txtAccountNo.Visible = True
                btnAccountNoSearch.Visible = True
                btnFindPayer.Visible = False
            Case Else
                cbxSchool.Visible = False
                pnlPayer.Visible = True
                txtAccountNo.Visible = False
                btnAccountNoSearch.Visible = False
                btnFindPayer.Visible = True
        End Select
        modified = True
    End Sub

    ''' <summary>
    ''' Only a cheque takes a cheque number.
    ''' </summary>
    Private Sub optionSetAmount_ValueChanged(sender As Object, e As EventArgs) Handles optionSetAmount.ValueChanged
        txtChequeNo.Enabled = (CStr(optionSetAmount.Value) = "CH")
        If Not txtChequeNo.Enabled Then txtChequeNo.Text = ""
        modified = True
    End Sub

    ''' <summary>
    ''' Clearing the balance writes it off and needs a credit reason.
    ''' </summary>
    Private Sub optionSetBalance_ValueChanged(sender As Object, e As EventArgs) Handles optionSetBalance.ValueChanged
        Dim clear As Boolean = (CStr(optionSetBalance.Value) = "C")
        cbxCreditReason.Enabled = clear
        lblCreditReason.Enabled = clear
        modified = True
    End Sub

    ''' <summary>
    ''' A right click on an outstanding invoice takes it as the invoice this line pays.
    ''' </summary>
    Private Sub dgOutstandingInvoices_MouseClick(sender As Object, e As MouseEventArgs) Handles dgOutstandingInvoices.MouseClick
        Dim element As Infragistics.Win.UIElement = dgOutstandingInvoices.DisplayLayout.UIElement.ElementFromPoint(e.Location)
        If element Is Nothing Then Exit Sub
        Dim aRow As UltraGridRow = CType(element.GetContext(GetType(UltraGridRow)), UltraGridRow)
        If aRow Is Nothing OrElse Not TypeOf aRow.ListObject Is vw_DebtorsLedger Then Exit Sub
        aRow.Activate()
        If e.Button <> MouseButtons.Right Then Exit Sub
        txtInvoiceNo.Text = CType(aRow.ListObject, vw_DebtorsLedger).DocumentNo.ToString
        GetInvoice()
    End Sub

    ''' <summary>
    ''' A changed amount recalculates the balance and the allocation of the invoice.
    ''' </summary>
    Private Sub txtAmount_Leave(sender As Object, e As EventArgs) Handles txtAmount.Leave
        If txtInvoiceNo.Text <> "" AndAlso m_InvoiceId <> Guid.Empty Then ProcessInvoice()
        If m_useDetailAllocation Then setAllocatedAmount()
    End Sub

    ''' <summary>
    ''' An invoice number typed is read when the box is left; text that is not a number stays.
    ''' </summary>
    Private Sub txtInvoiceNo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtInvoiceNo.Validating
        If txtInvoiceNo.Text = "" Then Exit Sub
        If Not IsNumeric(txtInvoiceNo.Text) Then
            CoreFunctions.ShowErrorMessage("Please enter a valid invoice number", "Read Invoice")
            e.Cancel = True
            Exit Sub
        End If
        ' The same invoice is not read twice.
        If m_tblInvoice IsNot Nothing AndAlso m_InvoiceId <> Guid.Empty AndAlso CStr(m_tblInvoice.TransNo) = txtInvoiceNo.Text Then Exit Sub
        GetInvoice()
    End Sub

    Private Sub tbMain_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbMain.ToolClick
        Select Case e.Tool.Key
            Case "CreateAndClose"
                Me.ProcessTabKey(True)
                If UpdateOk() Then
                    modified = False
                    Me.Close()
                End If
            Case "CreateAndNew"
                Me.ProcessTabKey(True)
                If UpdateOk() Then
                    ' The next line starts blank on the same payslip.
                    CurDisplayMode = DisplayMode.NewLine
                    ClearInvoice()
                    txtAmount.Value = 0.0
                    txtChequeNo.Text = ""
                    txtNarrative.Text = ""
                    NewLine()
                    modified = False
                End If
            Case "Close"
                Me.Close()
            Case "AddSubLine"
                Dim subLine As New tblPayslipSubLine
                subLine.AssignedValue = 0
                m_tblPayslipAllocationList.Add(subLine)
                bstblPayslipSubLines.DataSource = Nothing
                bstblPayslipSubLines.DataSource = m_tblPayslipAllocationList
                dgAllocationLines.DataBind()
            Case "RemoveSubLine"
                If dgAllocationLines.ActiveRow IsNot Nothing AndAlso TypeOf dgAllocationLines.ActiveRow.ListObject Is tblPayslipSubLine Then
                    m_tblPayslipAllocationList.Remove(CType(dgAllocationLines.ActiveRow.ListObject, tblPayslipSubLine))
                    bstblPayslipSubLines.DataSource = Nothing
                    bstblPayslipSubLines.DataSource = m_tblPayslipAllocationList
                    dgAllocationLines.DataBind()
                    setAllocatedAmount()
                End If
        End Select
    End Sub

#End Region

End Class
