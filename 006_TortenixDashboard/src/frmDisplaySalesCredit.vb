' Shows one sales credit read-only. The constructor fills four lookup combos. Display then loads
' the credit by its transaction id and fetches the debtor's contact. If the credit is missing, it
' reports an error and closes; otherwise it fills the header labels through populate, binds the
' credit lines to the grid and shows the form. The form only appears once Display finds a record.
Imports Tortenix.CoreV4

Public Class frmDisplaySalesCredit
    Inherits Tortenix.CoreV4.frmReadOnlyBase
    Private tblCreditReason As DataObject.Models.tblCreditReason
    
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "DisplaySalesCredit"
    End Sub
    Sub New()

        ' This call is required by designer.
        InitializeComponent()
        'load up the combos
        Tortenix.Dashboard.ComboLookup.LookupCreditReason(cbxCreditReason)
        ComboLookup.LookupLedgerCode(cbxLedgerCode)
        ComboLookup.LookupFunding(cbxFunding)
        ComboLookup.LookupDepartment(cbxDepartment)
    End Sub
    Public Sub Display(ByVal TransId As Guid)

        Dim tblContact As New DataObject.Models.tblContact

        Dim td As DataObject.Models.tblDLCredit
        Using dc As New DLCredit(Common.ConnectionKey)
            td = dc.GetDLCredit(TransId)
        End Using

        ' The contact is only fetched when the credit exists, because its Debtor field is the
        ' lookup key; otherwise tblContact stays the empty new object.
        If td IsNot Nothing Then
            Using dc As New Contact(Common.ConnectionKey)
                tblContact = dc.GetContact(td.Debtor)
            End Using
        End If

        If td Is Nothing Then
            ShowErrorMessage("The Sales Credit record with transno : " & TransId.ToString & " could not be found", "Sales Credit")
            Me.Close()
        Else
            populate(td, tblContact)
            ' The grid binds through bsDLCreditLine rather than straight to the line collection.
            bsDLCreditLine.DataSource = td.tblDLCreditLines
            dgSalesInvoice.DataSource = bsDLCreditLine

            Me.Show()
        End If

    End Sub

    Private Sub populate(ByVal tblDLCredit As DataObject.Models.tblDLCredit, ByVal tblContact As DataObject.Models.tblContact)

        With tblDLCredit
            lblDate.Text = FormatDate(.TransDate)
            ' Title and LastName are joined by one space, so "Mr" and "Smith" give "Mr Smith".
            lblDebtor.Text = tblContact.Title & " " & tblContact.LastName
            lblOrderNo.Text = .OrderNo
            lblTransValue.Text = CoreFunctions.FormatCurrency(.TransValue)
            lblDebtorAddress.Text = FormatAddress(tblContact.AddressLine1, tblContact.AddressLine2, tblContact.Town, tblContact.County, tblContact.PostCode)
            lblCreditNo.Text = .TransNo
            lblPrintCount.Text = .PrintRequired
            lblCreditTitle.Text = .CreditHeading
            lblCreditReason.Text = .tblCreditReason.CreditReasonDsc
            lblAutomaticCredit.Text = .AutomaticCredit
            ' An InvoiceTransNo of 0 means no linked invoice, so the invoice label is hidden; any
            ' other value shows it and writes the number.
            If .InvoiceTransNo = 0 Then
                lblInvoiceNoLabel.Visible = False
                lblInvoiceNoLabel.Visible = False
            Else
                lblInvoiceNoLabel.Visible = True
                lblInvoiceNoLabel.Visible = True
                lblInvoiceNo.Text = .InvoiceTransNo
            End If


        End With

    End Sub

End Class
