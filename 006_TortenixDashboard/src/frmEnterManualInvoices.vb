' Builds and saves one manual debtor invoice. The constructor fills the lookup combos, applies
' finance and education parameters, and creates an empty tblDLInvoice whose line collection is
' bound to dgInvoice. Ribbon tools add lines or mark them deleted, and Calculate recomputes VAT
' and totals after each such change and after goods or VAT code edits. The account type option
' picks where the debtor comes from: the search form, the school combo or an account number
' lookup. UpdateData copies header fields onto the invoice, and UpdateOK validates it, renumbers
' the lines and writes it through DLInvoice.
Imports Tortenix.Core.Definitions.EnumAndTypes
Imports Tortenix.Core.Education
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject.TableView
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.Models
Imports Tortenix.CoreV4

Public Class frmEnterManualInvoices
    Inherits frmInputBase

#Region "Private data members"
    Private Enum SearchType
        Pupil
        PupilPayer
        PupilAndPupilPayer
    End Enum

    ''' <summary>
    ''' Matches the signature of Searchfrm_SearchComplete, which receives a pupil lookup and a payer
    ''' lookup from the search form.
    ''' </summary>
    Private Delegate Sub dSearchComplete(ByVal PupilLKObject As Tortenix.DataObject.dtoPupilLookup, ByVal PupilPayerLKObject As Tortenix.DataObject.dtoDebtorLookup)

    ''' <summary>
    ''' The invoice being edited. NewInvoice replaces it, and its tblDLInvoiceLines collection is
    ''' the grid's data source.
    ''' </summary>
    Private tblDLInvoice As Tortenix.DataObject.Models.tblDLInvoice
    Private tblDLInvoiceLine As Tortenix.DataObject.Models.tblDLInvoiceLine
    ''' <summary>
    ''' True when the finance parameter value is nonzero.
    ''' </summary>
    Private ApplyVatToSchools As Boolean
    Private VATRate As Double
    Private InvoiceHeading As String
    Private searchFrm As frmSearch
    ''' <summary>
    ''' Days added to the invoice date to get the payment due date. For example, 30 puts the due
    ''' date 30 days after the invoice date.
    ''' </summary>
    Private PaymentPeriod As Byte = 0
    ''' <summary>
    ''' Hosted in pnlBillingType; UpdateData copies its BillingPeriod onto the invoice.
    ''' </summary>
    Private TortenixBillingType As TortenixBillingType
    ''' <summary>
    ''' Receives the merged invoice line tools; dgInvoice_AfterRowActivate uses it to reach the
    ''' delete tool.
    ''' </summary>
    Private RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab

#End Region
    ''' <summary>
    ''' Gives the base form the function key string for this screen.
    ''' </summary>
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "EnterManualInvoice"
    End Sub
#Region "Constructor"

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ComboLookup.LookupActivityGroup(cbxActivityGroup)
        ComboLookup.LookupDepartment(cbxDepartment)
        ComboLookup.LookupLedgerCode(cbxLedgerCode)
        ComboLookup.LookupInvoiceSet(cbxInvoiceSet)
        ComboLookup.LookupFunding(cbxFunding)
        ComboLookup.LookupVatCode(cbxVATRate)
        TortenixBillingType = New TortenixBillingType
        pnlBillingType.Controls.Add(TortenixBillingType)
        TortenixBillingType.Display()
        ' Creates the empty invoice and binds the grid before any parameter is applied, so
        ' Calculate has an invoice to total.
        NewInvoice()

        'Apply finance parameter values:
        '    Set to display invoice set combobox.
        '    Set to apply VAT to schools
        '    Set to allow negative postings
        'Apply education parameter value:
        '     Set to use funding.
        'Set default Invoice Date and Payment Due Date
        'Add Ribbon Tab 
        'Merge Toolstrip with Ribbon
        With ParameterFinance.tblParameterFinance(Tortenix.CoreV4.Common.ConnectionKey)
            ' The combo is only hidden when invoice sets are off; UpdateData then falls back to
            ' the first invoice set row.
            If .UseInvoiceSets Then
                cbxInvoiceSet.Visible = True
                lblInvoiceSet.Visible = True
            Else
                cbxInvoiceSet.Visible = False
                lblInvoiceSet.Visible = False
            End If

            ' The mask with a minus sign lets a line carry a negative goods value, but UpdateOK
            ' still rejects an invoice whose total is below zero.
            If .AllowNegativePostings Then
                dgInvoice.DisplayLayout.Bands(0).Columns("GoodsValue").MaskInput = "{currency:-9.2}"
                dgInvoice.DisplayLayout.Bands(0).Columns("GoodsValue").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Currency
            End If
            ApplyVatToSchools = (.ApplyVatToSchools <> 0)
            VATRate = .DefaultVatRate
            PaymentPeriod = .PaymentPeriod
        End With

        With ParameterEducation.tblParameterEducation(Tortenix.CoreV4.Common.ConnectionKey)
            ' Valid still requires a non-empty Funding on every line, so with this column hidden
            ' the value has to come from cbxFunding when the line is added.
            If Not .UseFunding Then
                dgInvoice.DisplayLayout.Bands(0).Columns("Funding").Hidden = True
            End If
        End With

        ' Setting the invoice date fires dtpInvoicedate_ValueChanged, which is why PaymentPeriod
        ' has to be read above first.
        dtpInvoicedate.Value = Now.Date
        dtpPaymentDue.Value = Now.Date.AddDays(PaymentPeriod)

        RibbonTab = AddRibbonTab("Home", "Home", True)

        ' Merges the tbInvoiceLine tools into the Home tab under the InvoiceLine_ prefix, which is
        ' the prefix of the keys ToolBarClick and dgInvoice_AfterRowActivate look for.
        CoreFunctions.MergeRibbon("InvoiceLine_", RibbonTab, tbInvoiceLine, 0)
        ' Attached only after NewInvoice has bound the grid, so the initial binding does not reach
        ' Calculate through this handler.
        AddHandler dgInvoice.AfterCellUpdate, AddressOf dgInvoice_AfterCellUpdate
    End Sub

#End Region

#Region "Public API"
    ''' <summary>
    ''' Checks run in order and stop at the first failure: school chosen, invoice set chosen, total
    ''' not negative, then Valid. Only after that are lines renumbered and the invoice saved. Any
    ''' exception during the check or save is shown, and the method returns False with Modified left
    ''' unchanged.
    ''' </summary>
    Public Overrides Function UpdateOK() As Boolean
        Dim Total As Decimal

        ' ensure updates to grid are published
        dgInvoice.UpdateData()

        If optAccountType.Value = "S" AndAlso cbxSchool.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select a School", "Manual Invoice")
            UpdateOK = False
            Exit Function
        End If

        ' This check applies even when invoice sets are not in use and the combo is hidden.
        If cbxInvoiceSet.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select an Invoice Set", "Manual Invoice")
            UpdateOK = False
            Exit Function
        End If

        ' Sums LineValue over lines not marked deleted. For example, lines of 10 and -15 give -5,
        ' and the save is refused.
        For Each tblDLInvoiceLine As tblDLInvoiceLine In tblDLInvoice.tblDLInvoiceLines
            If Not tblDLInvoiceLine.ChangeTracker.State = Tortenix.DataObject.Models.ObjectState.Deleted Then
                Total += tblDLInvoiceLine.LineValue
            End If
        Next

        If Total < 0 Then
            CoreFunctions.ShowErrorMessage("Invoices may not have a negative total", "Maunal Invoice")
            UpdateOK = False
            Exit Function
        End If

        Try
            If Valid() Then
                Dim i As Integer = 1
                ' Renumbers from 1 and skips deleted lines, unlike AssignLineNos. Three lines with
                ' the middle one deleted get 1 and 2.
                For Each tblDLInvoiceLine As tblDLInvoiceLine In tblDLInvoice.tblDLInvoiceLines
                    If Not tblDLInvoiceLine.ChangeTracker.State = Tortenix.DataObject.Models.ObjectState.Deleted Then
                        tblDLInvoiceLine.TransLineNo = i
                        i += 1
                    End If
                Next
                Using da As New DLInvoice(Tortenix.CoreV4.Common.ConnectionKey)
                    da.UpdateDLInvoice(UpdateContext, tblDLInvoice)
                End Using
                Modified = False
                UpdateOK = True
            Else
                UpdateOK = False
            End If
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage(ex.Message, "Update Error")
            UpdateOK = False
        End Try
    End Function

    ''' <summary>
    ''' Clear the form and columns ready for a new invoice.
    ''' </summary>
    Public Overrides Function ClearForm() As Boolean
        Try
            tblDLInvoice.tblDLInvoiceLines.Clear()
            NewInvoice()
            ClearForm = True
        Catch ex As Exception
            ClearForm = False
        End Try
    End Function

    ''' <summary>
    ''' Looks up the debtor by the typed account number and sets it as the invoice debtor. The name
    ''' is title, first and last name joined by spaces, and the address keeps only non-empty parts,
    ''' each followed by a new line. Any exception, including one raised while reading the contact,
    ''' is reported as an invalid account number.
    ''' </summary>
    Private Sub LookupAccountNo()
        Dim tblDebtor As tblDebtor
        Dim sb As Text.StringBuilder

        Try
            Using da As New Debtor(Tortenix.CoreV4.Common.ConnectionKey)
                tblDebtor = da.GetDebtorByAccountNo(txtAccountNo.Text)
            End Using

            If tblDebtor Is Nothing Then
                CoreFunctions.ShowErrorMessage("This Account cannot be found", "Read Account No")
                Exit Sub
            End If

            tblDLInvoice.Debtor = tblDebtor.Debtor
            txtPayerName.Text = tblDebtor.tblContactByDebtor.Title & " " & tblDebtor.tblContactByDebtor.FirstName & " " & tblDebtor.tblContactByDebtor.LastName

            sb = New Text.StringBuilder
            If Not tblDebtor.tblContactByDebtor.AddressLine1 = "" Then sb.Append(tblDebtor.tblContactByDebtor.AddressLine1 & vbNewLine)
            If Not tblDebtor.tblContactByDebtor.AddressLine2 = "" Then sb.Append(tblDebtor.tblContactByDebtor.AddressLine2 & vbNewLine)
            If Not tblDebtor.tblContactByDebtor.Town = "" Then sb.Append(tblDebtor.tblContactByDebtor.Town & vbNewLine)
            If Not tblDebtor.tblContactByDebtor.County = "" Then sb.Append(tblDebtor.tblContactByDebtor.County & vbNewLine)
            If Not tblDebtor.tblContactByDebtor.PostCode = "" Then sb.Append(tblDebtor.tblContactByDebtor.PostCode & vbNewLine)
            txtPayerAddress.Text = sb.ToString

        Catch ex As Exception
            CoreFunctions.ShowErrorMessage("Please enter a valid account number", "Read Account No")
        End Try
    End Sub

    ''' <summary>
    ''' Handles the two merged invoice line tools and returns False for every other key.
    ''' </summary>
    Public Overrides Function ToolBarClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
        Dim NewLine As Tortenix.DataObject.Models.tblDLInvoiceLine

        Select Case e.Tool.Key
            Case "InvoiceLine_AddLine"
                ' A line cannot be added until the finance parameters hold a VAT code, because
                ' each new line takes that code.
                If ParameterFinance.tblParameterFinance(Tortenix.CoreV4.Common.ConnectionKey).VATCode IsNot Nothing Then
                    ' Defaults come from the header combos. An unselected combo gives Guid.Empty,
                    ' which Valid later rejects for the ledger code, funding and department.
                    NewLine = New tblDLInvoiceLine With {
                        .TransID = tblDLInvoice.TransID,
                        .Funding = If(cbxFunding.Value, Guid.Empty),
                        .LedgerCodeID = If(cbxLedgerCode.Value, Guid.Empty),
                        .Department = If(cbxDepartment.Value, Guid.Empty),
                        .VATCode = ParameterFinance.tblParameterFinance(Tortenix.CoreV4.Common.ConnectionKey).VATCode
                    }
                    tblDLInvoice.tblDLInvoiceLines.Add(NewLine)
                    AssignLineNos(tblDLInvoice)
                    Modified = True
                    Calculate()
                    dgInvoice.DataBind()
                    ToolBarClick = True
                Else
                    CoreFunctions.ShowMessage("Please set up the VAT Code in the Finance Parameters before creating a manual invoice.", "Enter Manual Invoice")
                    ToolBarClick = False
                End If

            Case "InvoiceLine_DeleteLine"
                Try
                    If dgInvoice.ActiveRow IsNot Nothing Then
                        ' The line stays in the collection with a Deleted state, and Calculate,
                        ' Valid and UpdateOK skip such lines.
                        CType(dgInvoice.ActiveRow.ListObject, tblDLInvoiceLine).MarkAsDeleted()
                        Calculate()
                        AssignLineNos(tblDLInvoice)
                        ' Count includes lines marked deleted, so a row is activated whenever any
                        ' line remains in the collection.
                        If dgInvoice.ActiveRow Is Nothing AndAlso Not tblDLInvoice.tblDLInvoiceLines.Count = 0 Then dgInvoice.Rows(0).Activate()
                        ToolBarClick = True
                    Else
                        ToolBarClick = False
                    End If
                Catch ex As Exception
                    CoreFunctions.ShowErrorMessage("This line cannot be deleted - " & ex.Message, "Delete Line")
                    ToolBarClick = False
                End Try

            Case Else
                ToolBarClick = False
        End Select

    End Function

    ''' <summary>
    ''' Assigns grid values to properties.
    ''' </summary>
    Public Overrides Sub UpdateData()

        ' ensure updates to grid are published
        dgInvoice.UpdateData()

        Calculate()

        With tblDLInvoice
            ' For a school invoice, the debtor is the ID cell of the selected school row.
            If optAccountType.Value = "S" Then .Debtor = cbxSchool.SelectedRow.Cells("ID").Value

            ' set invoice set Id to a default invoice set if the Use Invoice Set parameter is not set
            If ParameterFinance.tblParameterFinance(Tortenix.CoreV4.Common.ConnectionKey).UseInvoiceSets Then
                .InvoiceSetId = cbxInvoiceSet.Value
            Else
                ' With invoice sets off, the first row of the invoice set combo is used and must
                ' exist.
                If cbxInvoiceSet.Rows.Count = 0 Then Throw New Exception("No 'Default Invoice Set' record is available")
                .InvoiceSetId = cbxInvoiceSet.Rows(0).ListObject.ID
            End If

            .DueDate = dtpPaymentDue.Value.date
            .TransValue = txtTotal.Value
            .TransDate = dtpInvoicedate.Value.Date
            .InvoiceHeading = txtInvoiceHeading.Text
            .FootNotes = txtPeriodText.Text
            .BillingPeriod = TortenixBillingType.BillingPeriod
            .OrderNo = txtOrderNo.Text

            Using da As New DLInvoice(Tortenix.CoreV4.Common.ConnectionKey)
                ' A new invoice number is requested on every call of this method.
                .TransNo = da.GetDLGetNextInvoiceNo(0)
            End Using

        End With
    End Sub

#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Opens a new search form on each click. Payers ("P") are searched as debtors and all other
    ''' account types as organisations, and the result comes back through Searchfrm_SearchComplete.
    ''' </summary>
    Private Sub btnFindPayer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindPayer.Click
        ' create Search form instance
        searchFrm = New frmSearch

        ' add a method to retrieve what is selected once the Search Complete button is clicked
        AddHandler searchFrm.SearchCompleted, AddressOf Searchfrm_SearchComplete

        ' where and how is this form instance proposed to be used?
        Dim selType As Byte
        If optAccountType.Value = "P" Then
            selType = frmSearch.SearchType.Debtor
        Else
            selType = frmSearch.SearchType.Organisation
        End If

        ' display form instance
        searchFrm.Display(frmSearch.SearchType.PupilPayer, selType, False)

    End Sub

    ''' <summary>
    ''' Assign a number to each invoice line.
    ''' </summary>
    ''' <param name="tblDLInvoice"></param>
    ''' <remarks></remarks>
    Private Sub AssignLineNos(ByVal tblDLInvoice As tblDLInvoice)
        Dim LineNo As Integer = 0

        For Each tblDLInvoiceLine As tblDLInvoiceLine In tblDLInvoice.tblDLInvoiceLines
            tblDLInvoiceLine.TransLineNo = LineNo
            LineNo += 1
        Next

    End Sub

    ''' <summary>
    ''' Recalculate totals after goods value or vat code changed in grid.
    ''' </summary>
    Private Sub dgInvoice_AfterCellUpdate(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs)
        Select Case e.Cell.Column.Key
            Case "GoodsValue", "VATCode"
                Calculate()
        End Select
    End Sub

    ''' <summary>
    ''' Keeps the due date at invoice date plus PaymentPeriod and overwrites any due date typed
    ''' earlier.
    ''' </summary>
    Private Sub dtpInvoicedate_ValueChanged(sender As Object, e As EventArgs) Handles dtpInvoicedate.ValueChanged
        dtpPaymentDue.Value = CDate(dtpInvoicedate.Value).Date.AddDays(PaymentPeriod)
    End Sub

    ''' <summary>
    ''' Shows the debtor input that suits the account type: payer panel for "P" and "O", school
    ''' combo for "S", account number box for "A", and none for "I".
    ''' </summary>
    Private Sub AccountTypeChanged(sender As Object, e As System.EventArgs) Handles optAccountType.ValueChanged
        Select Case optAccountType.Value
            Case "P", "O"
                cbxSchool.Visible = False
                pnlPayer.Visible = True
                txtAccountNo.Visible = False
                btnAccountNoSearch.Visible = False

            Case "S"
                cbxSchool.Visible = True
                pnlPayer.Visible = False
                ' The schools are loaded only the first time "S" is chosen, and the first school
                ' is preselected.
                If cbxSchool.DataSource Is Nothing Then
                    ComboLookup.LookupSchool(cbxSchool)
                    cbxSchool.SelectedRow = cbxSchool.Rows(0)
                End If

                txtAccountNo.Visible = False
                btnAccountNoSearch.Visible = False

            Case "I"
                cbxSchool.Visible = False
                pnlPayer.Visible = False
                txtAccountNo.Visible = False
                btnAccountNoSearch.Visible = False

            Case "A"
                cbxSchool.Visible = False
                pnlPayer.Visible = False
                txtAccountNo.Visible = True
                btnAccountNoSearch.Visible = True
        End Select

        ' The option can change before NewInvoice has created the invoice, so Calculate is only
        ' called once the invoice exists.
        If tblDLInvoice IsNot Nothing Then Calculate()

    End Sub

    ''' <summary>
    ''' Only the payer lookup is used. The debtor, name and address change only when a payer is
    ''' returned, but the form is marked modified in either case.
    ''' </summary>
    Private Sub Searchfrm_SearchComplete(ByVal PupilLKItem As Tortenix.DataObject.dtoPupilLookup, ByVal PupilPayerLKItem As Tortenix.DataObject.dtoDebtorLookup)

        If PupilPayerLKItem IsNot Nothing Then
            tblDLInvoice.Debtor = PupilPayerLKItem.ID
            txtPayerName.Text = PupilPayerLKItem.ContactTitle & " " & PupilPayerLKItem.ContactFirstName & " " & PupilPayerLKItem.ContactLastName

            Dim sb As New Text.StringBuilder
            If Not PupilPayerLKItem.AddressLine1 = "" Then sb.Append(PupilPayerLKItem.AddressLine1 & vbNewLine)
            If Not PupilPayerLKItem.AddressLine2 = "" Then sb.Append(PupilPayerLKItem.AddressLine2 & vbNewLine)
            If Not PupilPayerLKItem.Town = "" Then sb.Append(PupilPayerLKItem.Town & vbNewLine)
            If Not PupilPayerLKItem.County = "" Then sb.Append(PupilPayerLKItem.County & vbNewLine)
            If Not PupilPayerLKItem.PostCode = "" Then sb.Append(PupilPayerLKItem.PostCode & vbNewLine)
            txtPayerAddress.Text = sb.ToString

        End If
        Modified = True
    End Sub

    ''' <summary>
    ''' Recomputes each live line's VAT rate and VAT value and writes the goods, VAT and grand
    ''' totals to the text boxes and to TransValue. With no live lines all totals are 0. Each live
    ''' line reads its VAT code from the data layer on every call.
    ''' </summary>
    Private Sub Calculate()
        ' set up an accumulator
        Dim goodsTotal As Double
        Dim vatTotal As Double

        ' loop through each line
        For Each tblDLInvoiceLine As tblDLInvoiceLine In tblDLInvoice.tblDLInvoiceLines
            If Not tblDLInvoiceLine.ChangeTracker.State = Tortenix.DataObject.Models.ObjectState.Deleted Then
                Using da As New VATCode(Tortenix.CoreV4.Common.ConnectionKey)
                    tblDLInvoiceLine.VATRate = da.GetVATCode(tblDLInvoiceLine.VATCode).VATRate
                End Using

                ' The formula treats VATRate as a percentage and rounds to two decimals, half up.
                ' Goods 12.34 at 20 gives 246.8 + 0.5, Int 247, so VAT is 2.47. Int rounds down,
                ' so -12.34 gives Int(-246.3) = -247, or -2.47.
                tblDLInvoiceLine.VATValue = Int(CType(tblDLInvoiceLine.GoodsValue, Single) * tblDLInvoiceLine.VATRate + 0.5) / 100

                ' add the total value to the accumulator
                goodsTotal += CType(tblDLInvoiceLine.GoodsValue, Double)
                vatTotal += CType(tblDLInvoiceLine.VATValue, Double)
            End If
        Next

        txtGoods.Value = goodsTotal
        txtVat.Value = vatTotal
        txtTotal.Value = goodsTotal + vatTotal
        tblDLInvoice.TransValue = goodsTotal + vatTotal
    End Sub

    ''' <summary>
    ''' Starts a blank invoice dated today, clears the payer fields, zeroes the totals and rebinds
    ''' the grid to the new line collection. Header combos and dates keep their current values.
    ''' </summary>
    Private Sub NewInvoice()
        tblDLInvoice = New tblDLInvoice
        tblDLInvoice.TransDate = Now.Date
        txtInvoiceHeading.Text = InvoiceHeading
        txtPayerName.Text = ""
        txtPayerAddress.Text = ""
        Calculate()
        bsDLInvoiceLine.DataSource = tblDLInvoice.tblDLInvoiceLines
        dgInvoice.DataSource = bsDLInvoiceLine.DataSource
        Modified = False
    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure: a debtor is set, at least one line is not
    ''' deleted, and each live line has a narrative, ledger code, funding and department. A missing
    ''' debtor only shows a message for the "P", "O" and "S" account types, but the result is False
    ''' for every account type.
    ''' </summary>
    Private Function Valid() As Boolean
        'check certain data is valid before any data is updated on the database
        If tblDLInvoice.Debtor = Nothing Then
            If optAccountType.Value = "P" OrElse optAccountType.Value = "O" Then
                CoreFunctions.ShowErrorMessage("Please select a Payer", "Manual Invoices")
            ElseIf optAccountType.Value = "S" Then
                CoreFunctions.ShowErrorMessage("Please select a School", "Manual Invoices")
            End If
            Valid = False
            Exit Function
        End If

        If Not tblDLInvoice.tblDLInvoiceLines.Any(Function(l) l.ChangeTracker.State <> Tortenix.DataObject.Models.ObjectState.Deleted) Then
            CoreFunctions.ShowErrorMessage("Please enter invoice details", "Manual Invoices")
            Valid = False
            Exit Function
        End If

        ' Check Data in each row
        For Each tblDLInvoiceLine As tblDLInvoiceLine In tblDLInvoice.tblDLInvoiceLines
            If Not tblDLInvoiceLine.ChangeTracker.State = Tortenix.DataObject.Models.ObjectState.Deleted Then
                If tblDLInvoiceLine.Narrative = "" Then
                    CoreFunctions.ShowErrorMessage("Please enter a Narrative for each line", "Update")
                    Valid = False
                    Exit Function
                End If
                If tblDLInvoiceLine.LedgerCodeID = Nothing Then
                    CoreFunctions.ShowErrorMessage("Please enter a Ledger Code for each line", "Update")
                    Valid = False
                    Exit Function
                End If
                If tblDLInvoiceLine.Funding = Nothing Then
                    CoreFunctions.ShowErrorMessage("Please enter a Charge Category for each line", "Update")
                    Valid = False
                    Exit Function
                End If
                If tblDLInvoiceLine.Department = Nothing Then
                    CoreFunctions.ShowErrorMessage("Please enter a Department for each line", "Update")
                    Valid = False
                    Exit Function
                End If
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' The delete tool is enabled only while the grid has an active row.
    ''' </summary>
    Private Sub dgInvoice_AfterRowActivate(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If dgInvoice.ActiveRow Is Nothing Then
            RibbonTab.Ribbon.ToolbarsManager.Tools("InvoiceLine_DeleteLine").SharedProps.Enabled = False
        Else
            RibbonTab.Ribbon.ToolbarsManager.Tools("InvoiceLine_DeleteLine").SharedProps.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' When departments are not in use, the first department is preselected, so new lines get a
    ''' department and pass Valid.
    ''' </summary>
    Private Sub frmEnterManualInvoices_Load(sender As Object, e As EventArgs) Handles Me.Load
        Using da As New ParameterEducation(Tortenix.CoreV4.Common.ConnectionKey)

            If Not da.tblParameterEducation(Tortenix.CoreV4.Common.ConnectionKey).UseDepartment Then
                cbxDepartment.SelectedRow = cbxDepartment.Rows(0)
            End If

        End Using

    End Sub

    ''' <summary>
    ''' Looks up the account number typed into txtAccountNo.
    ''' </summary>
    Private Sub btnAccountNoSearch_Click(sender As Object, e As EventArgs) Handles btnAccountNoSearch.Click
        LookupAccountNo()
    End Sub

#End Region

End Class
