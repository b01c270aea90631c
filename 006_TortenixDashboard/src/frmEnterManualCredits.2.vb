' Lets a user build a manual credit from a header and a grid of credit lines, then fill in the
' header before it is saved. Display sets up the lists, the finance flags and the event links,
' then starts an empty credit. Lines are added or edited in frmEnterManualCreditLine, and its
' CreditLineModifed event brings each line back into tblDLCredit. After any line, cell or account
' type change, Calculate works out VAT and totals again. The shared state is tblDLCredit,
' AllocationList and m_tblDLInvoice. Display must run first, because NewCredit creates the credit
' that every other method reads.
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Core
Imports Tortenix.CoreV4

Partial Public Class frmEnterManualCredits
    Inherits frmInputBase

#Region "Private Variables"

#End Region

#Region "Default Event handlers"

    ''' <summary>
    ''' Opens the form on a new credit, as the manual invoice form opens on a new invoice: loads its
    ''' lists, applies the finance parameters, merges the credit line tools into the ribbon and joins
    ''' the payer, invoice and account searches.
    ''' </summary>
    Public Sub Display()
        ComboLookup.LookupActivityGroup(cbxActivityGroup)
        ComboLookup.LookupDepartment(cbxDepartment)
        ComboLookup.LookupLedgerCode(cbxLedgerCode)
        ComboLookup.LookupInvoiceSet(cbxInvoiceSet)
        ComboLookup.LookupFunding(cbxFunding)
        ComboLookup.LookupVatCode(cbxVATRate)
        ComboLookup.LookupCreditReason(cbxCreditReason)
        ' The billing type control is created here and placed in its panel. UpdateData later reads
        ' its BillingPeriod into the credit header.
        TortenixBillingType = New TortenixBillingType
        pnlBillingType.Controls.Add(TortenixBillingType)
        TortenixBillingType.Display()

        ' The invoice set combo and its label are shown only when invoice sets are in use.
        ' ApplyVatToSchools is stored as a flag from a numeric setting, where any nonzero value
        ' means true. Calculate reads this flag.
        With ParameterFinance.tblParameterFinance(Common.ConnectionKey)
            cbxInvoiceSet.Visible = .UseInvoiceSets
            lblInvoiceSet.Visible = .UseInvoiceSets
            ApplyVatToSchools = (.ApplyVatToSchools <> 0)
            VATRate = .DefaultVatRate
        End With

        ' A fresh, empty allocation list. The line form fills it when detailed allocation is on,
        ' and Delete removes a line's entries from it.
        AllocationList = New List(Of tblLedgerAllocation)

        RibbonTab = AddRibbonTab("Home", "Home", True)
        ' Tools are merged with the "CreditLine_" prefix, so their keys match the cases in
        ' ToolBarClick and the names in Added.
        CoreV4.CoreFunctions.MergeRibbon("CreditLine_", RibbonTab, tbCreditLine, 0)

        AddHandler optAccountType.ValueChanged, AddressOf AccountTypeChanged
        AddHandler btnFindPayer.Click, AddressOf btnFindPayer_Click
        AddHandler btnInvoiceSearch.Click, AddressOf btnInvoiceSearch_Click
        AddHandler btnAccNoSearch.Click, AddressOf btnAccountNoSearch_Click

        NewCredit()

        ' Joined after the new credit is set up, so only the user's edits recalculate.
        AddHandler dgCreditLine.AfterCellUpdate, AddressOf dgCredit_AfterCellUpdate

        Show()
    End Sub

    Public Overrides Sub UpdateData()
        ' Calculate runs first so that txtTotal holds the current goods plus VAT before TransValue
        ' is copied from it below.
        Calculate()

        'if account type = s then
        'debtor = school id and debtor contact name = school name
        With tblDLCredit
            ' For a school account, the debtor is the selected school's ID. Each line takes that
            ' school's department, which is looked up again for every line. For any other account
            ' type, each line takes the department combo's value.
            If optAccountType.Value = "S" Then
                .Debtor = cbxSchool.SelectedRow.Cells("ID").Value
                Using schlServ As New School(Common.ConnectionKey)
                    For Each l In .tblDLCreditLines
                        l.Department = schlServ.GetSchool(cbxSchool.SelectedRow.Cells("ID").Value).Department
                    Next
                End Using
            Else
                For Each l In .tblDLCreditLines
                    l.Department = cbxDepartment.Value
                Next
            End If

            Using crServ As New DLCredit(Common.ConnectionKey)
                ' The credit number is fetched when UpdateData runs, not when the form opens, so
                ' each call asks the service for a new number.
                .TransNo = crServ.GetDLGetNextCreditNo(0)
            End Using

            .TransValue = txtTotal.Value
            .TransDate = dtpCreditdate.Value
            .CreditHeading = txtInvoiceHeading.Text
            .BillingPeriod = TortenixBillingType.BillingPeriod
            .InvoiceSetID = cbxInvoiceSet.Value
            .CreditReason = cbxCreditReason.Value
        End With


    End Sub

    ''' <summary>
    ''' Scales each allocation by the ratio of credit value to the linked invoice's value. For
    ''' example, a credit of 50 against an invoice of 200 gives a ratio of 0.25, so an allocation of
    ''' 80 becomes 20.00 after rounding to 2 places. It needs tblDLCredit.InvoiceTransID to point to
    ''' an invoice that exists.
    ''' </summary>
    Private Sub SetAllocations()

        'Multiply up allocations to account for invoice value / credit value
        'If Invoice / credit = 50% = then all allocation amounts are halved
        Dim CreditValue = tblDLCredit.TransValue
        Dim InvoiceValue As Decimal
        Dim tblDLInvoice As tblDLInvoice
        Using dlInvServ As New DLInvoice(Common.ConnectionKey)
            tblDLInvoice = dlInvServ.GetDLInvoice(tblDLCredit.InvoiceTransID)
            InvoiceValue = tblDLInvoice.TransValue

            Dim NewValue As Double = CreditValue / InvoiceValue

            For Each a In AllocationList
                a.Amount = Math.Round(CDbl(a.Amount) * NewValue, 2)
            Next
        End Using

    End Sub


    ''' <summary>
    ''' Shows the edit and delete tools only while the grid has at least one row, so they cannot act
    ''' on an empty grid. Add and Delete both call this.
    ''' </summary>
    Public Sub Added()
        'Check lines are present to allow deletion etc
        If Me.dgCreditLine.Rows.Count <> 0 Then
            SetToolVisibility("CreditLine_EditLine", True)
            SetToolVisibility("CreditLine_DeleteLine", True)
        Else
            SetToolVisibility("CreditLine_EditLine", False)
            SetToolVisibility("CreditLine_DeleteLine", False)
        End If
    End Sub

    ''' <summary>
    ''' Returns True for the three credit line tool keys it handles. It returns False for any other
    ''' key, leaving that key unhandled here.
    ''' </summary>
    Public Overrides Function ToolBarClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean

        Select Case e.Tool.Key
            Case "CreditLine_AddLine"
                'Add a New Credit line

                Me.dgCreditLine.UpdateData()

                ' The new line takes the credit's TransID and the default VAT code from the
                ' finance parameters. Its ledger code, department and funding come from the first
                ' entry of each lookup, so each lookup must return at least one entry or Item(0)
                ' fails.
                Dim tblDLCreditLn As New tblDLCreditLine
                tblDLCreditLn.TransId = tblDLCredit.TransID
                tblDLCreditLn.VATCode = ParameterFinance.tblParameterFinance(Common.ConnectionKey).VATCode

                Using LEdCodeServ As New LedgerCode(Common.ConnectionKey)
                    tblDLCreditLn.LedgerCodeID = LEdCodeServ.LedgerCodeLookup(False).Item(0).ID
                End Using
                Using depServ As New Department(Common.ConnectionKey)
                    tblDLCreditLn.Department = depServ.DepartmentLookup(False).Item(0).ID
                End Using
                Using fundServ As New Funding(Common.ConnectionKey)
                    tblDLCreditLn.Funding = fundServ.FundingLookup(False).Item(0).ID
                End Using

                Dim newCrLineForm As New frmEnterManualCreditLine
                AddHandler newCrLineForm.CreditLineModifed, AddressOf CreditLineModified
                ' With detailed allocation on, the line form also receives the linked invoice and
                ' the shared allocation list. m_tblDLInvoice is only set by LookupInvoiceNo.
                If ParameterFinance.tblParameterFinance(Common.ConnectionKey).UseDetailedAllocation Then
                    newCrLineForm.Display(tblDLCreditLn, m_tblDLInvoice, AllocationList)
                Else
                    newCrLineForm.Display(tblDLCreditLn)
                End If

                Added()
                Return True

            Case "CreditLine_EditLine"
                'Edit a Credit

                Me.dgCreditLine.UpdateData()

                ' Nothing happens when no row is active. The active row's ListObject is the bound
                ' tblDLCreditLine itself, so the line form edits it in place.
                If Not Me.dgCreditLine.ActiveRow Is Nothing Then
                    Dim editCrLineForm As New frmEnterManualCreditLine
                    AddHandler editCrLineForm.CreditLineModifed, AddressOf CreditLineModified
                    If ParameterFinance.tblParameterFinance(Common.ConnectionKey).UseDetailedAllocation Then
                        editCrLineForm.Display(Me.dgCreditLine.ActiveRow.ListObject, m_tblDLInvoice, AllocationList)
                    Else
                        editCrLineForm.Display(Me.dgCreditLine.ActiveRow.ListObject)
                    End If

                End If

                Return True

            Case "CreditLine_DeleteLine"
                'Delete a Credit

                Me.dgCreditLine.UpdateData()

                If Not Me.dgCreditLine.ActiveRow Is Nothing Then
                    Dim crLine As tblDLCreditLine = Me.dgCreditLine.ActiveRow.ListObject
                    If ParameterFinance.tblParameterFinance(Common.ConnectionKey).UseDetailedAllocation Then
                        Dim toBeRemoved As New List(Of tblLedgerAllocation)
                        ' The matching allocations are first gathered into a separate list,
                        ' because removing items from AllocationList while looping over it would
                        ' throw.
                        For Each i In AllocationList
                            If i.CreditTransLineID = crLine.TransLineID Then
                                toBeRemoved.Add(i)
                            End If
                        Next
                        For Each i In toBeRemoved
                            If AllocationList.Contains(i) Then
                                AllocationList.Remove(i)
                            End If
                        Next
                    End If
                    ' MarkAsDeleted leaves the line in the collection, flagged as Deleted. For
                    ' this reason Calculate and AssignLineNos both skip lines in that state.
                    crLine.MarkAsDeleted()

                    Calculate()
                    AssignLineNos(tblDLCredit)

                End If
                Added()

                Return True
            Case Else
                Return False
        End Select


    End Function
    ''' <summary>
    ''' Handles CreditLineModifed from the line form. It appends the returned line to the credit,
    ''' numbers the lines again, marks the form as changed and recalculates the totals.
    ''' </summary>
    Private Sub CreditLineModified(ByVal tblDLCreditLine As tblDLCreditLine, InvoiceAllocationMap As List(Of tblLedgerAllocation))

        tblDLCredit.tblDLCreditLines.Add(tblDLCreditLine)

        AssignLineNos(tblDLCredit)

        Modified = True
        Calculate()

    End Sub

    Private Sub btnFindPayer_Click(sender As Object, e As EventArgs)
        Me.searchFrm = New frmSearch
        AddHandler searchFrm.SearchCompleted, AddressOf Searchfrm_SearchComplete

        Dim AccountType As Byte
        ' The search is given 3 for the "P" account type and 4 for any other type.
        If optAccountType.Value = "P" Then
            AccountType = 3
        Else
            AccountType = 4
        End If

        Me.searchFrm.Display(Tortenix.Dashboard.frmSearch.SearchType.PupilPayer, AccountType, False)
    End Sub

    Private Sub btnInvoiceSearch_Click(sender As Object, e As EventArgs)
        Me.LookupInvoiceNo()
    End Sub

    Private Sub btnAccountNoSearch_Click(sender As Object, e As EventArgs)
        Me.LookupAccountNo()
    End Sub

    Private Sub dgCredit_AfterCellUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs)
        Select Case e.Cell.Column.Key
            ' Only changes to goods value or VAT code affect the totals, so edits to other columns
            ' do not recalculate.
            Case "GoodsValue", "VATCode"
                Calculate()
        End Select
    End Sub

    Private Sub AccountTypeChanged(sender As Object, e As EventArgs)

        ' Each account type shows one way to pick the debtor: "P" and "O" show the payer panel,
        ' "S" the school combo, "I" the invoice number and "A" the account number. The VAT columns
        ' are hidden for "I" and "A", where Calculate sets VAT to zero. The Else branch leaves the
        ' VAT columns as they were.
        Select Case optAccountType.Value
            Case "P", "O"
                'Enable Payer Combo
                Me.cbxSchool.Visible = False
                Me.pnlPayer.Visible = True
                Me.txtInvoiceNo.Visible = False
                Me.btnInvoiceSearch.Visible = False
                Me.txtAccountNo.Visible = False
                Me.btnAccNoSearch.Visible = False

                ' Payer payment is taxable
                Me.dgCreditLine.DisplayLayout.Bands(0).Columns("VATCode").Hidden = False
                Me.dgCreditLine.DisplayLayout.Bands(0).Columns("VatValue").Hidden = False
            Case "S"
                'Enable School Combo
                Me.cbxSchool.Visible = True
                Me.pnlPayer.Visible = False
                Me.txtInvoiceNo.Visible = False
                Me.btnInvoiceSearch.Visible = False
                Me.txtAccountNo.Visible = False
                Me.btnAccNoSearch.Visible = False
                ' The school list is loaded only the first time, and its first row is selected.
                ' This means UpdateData always finds a SelectedRow for "S".
                If Me.cbxSchool.DataSource Is Nothing Then
                    Tortenix.Dashboard.ComboLookup.LookupSchool(cbxSchool)
                    Me.cbxSchool.SelectedRow = Me.cbxSchool.Rows(0)
                End If

                ' School credits are taxable
                Me.dgCreditLine.DisplayLayout.Bands(0).Columns("VATCode").Hidden = False
                Me.dgCreditLine.DisplayLayout.Bands(0).Columns("VatValue").Hidden = False
            Case "I"
                ' Invoice payment
                Me.cbxSchool.Visible = False
                Me.pnlPayer.Visible = False
                Me.txtInvoiceNo.Visible = True
                Me.btnInvoiceSearch.Visible = True
                Me.txtAccountNo.Visible = False
                Me.btnAccNoSearch.Visible = False

                ' Invoice payment are not taxable
                Me.dgCreditLine.DisplayLayout.Bands(0).Columns("VATCode").Hidden = True
                Me.dgCreditLine.DisplayLayout.Bands(0).Columns("VatValue").Hidden = True
            Case "A"
                'Finance account
                Me.cbxSchool.Visible = False
                Me.pnlPayer.Visible = False
                Me.txtInvoiceNo.Visible = False
                Me.btnInvoiceSearch.Visible = False
                Me.txtAccountNo.Visible = True
                Me.btnAccNoSearch.Visible = True

                ' Invoice payment are not taxable
                Me.dgCreditLine.DisplayLayout.Bands(0).Columns("VATCode").Hidden = True
                Me.dgCreditLine.DisplayLayout.Bands(0).Columns("VatValue").Hidden = True
            Case Else
                Me.cbxSchool.Visible = False
                Me.pnlPayer.Visible = True
                Me.txtInvoiceNo.Visible = False
                Me.btnInvoiceSearch.Visible = False
                Me.txtAccountNo.Visible = False
                Me.btnAccNoSearch.Visible = False
        End Select

        ' The handler can fire before NewCredit has created the credit. The guard stops Calculate
        ' from running on Nothing. After that, recalculation is needed because whether VAT applies
        ' depends on the account type.
        If tblDLCredit Is Nothing Then Exit Sub

        Calculate()

    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Gives the lines that are not deleted the numbers 1, 2, 3 and so on, in collection order. For
    ''' lines A, B (deleted) and C, A gets 1 and C gets 2, so deleting a line leaves no gap.
    ''' </summary>
    Private Sub AssignLineNos(tblDLCredit As tblDLCredit)
        Dim LineNo As Integer = 1
        For Each crLn In tblDLCredit.tblDLCreditLines.Where(Function(o) o.ChangeTracker.State <> ObjectState.Deleted)
            crLn.TransLineNo = LineNo
            LineNo += 1
        Next
    End Sub

    ''' <summary>
    ''' Totals the goods and VAT of the lines that are not deleted, sets TransValue to their sum,
    ''' and rebinds the grid so that the recalculated VatRate and VatValue appear.
    ''' </summary>
    Private Sub Calculate()

        Dim NonDeletedLines = tblDLCredit.tblDLCreditLines.Where(Function(o) o.ChangeTracker.State <> ObjectState.Deleted)
        Dim Count = NonDeletedLines.Count
        Dim VATTotal, GoodtsTotal As Double
        Dim NetAmounts(Count) As Double
        Dim VatAmounts(Count) As Double

        Dim cnt As Integer = 0
        For Each crLine In tblDLCredit.tblDLCreditLines
            If crLine.ChangeTracker.State <> ObjectState.Deleted Then
                Using vatBR As New VATCode(Common.ConnectionKey)
                    ' The VAT rate is read again for each line's code on every run, so a changed
                    ' VATCode cell takes effect at once.
                    crLine.VatRate = vatBR.GetVATCode(crLine.VATCode).VATRate
                End Using

                ' VAT is charged only for "S" when ApplyVatToSchools is set, or for "P" and "O"
                ' when ApplyVatToPayers is set. In every other case it is zero. The formula rounds
                ' half up to pence: goods 12.34 at rate 20 gives 246.8 + 0.5 = 247.3, Int gives
                ' 247, and dividing by 100 gives 2.47.
                If (optAccountType.Value = "S") AndAlso ApplyVatToSchools Then
                    crLine.VatValue = CDec(Int(CType(crLine.GoodsValue, Single) * crLine.VatRate + 0.5) / 100)
                ElseIf (optAccountType.Value = "P") AndAlso ApplyVatToPayers Then
                    crLine.VatValue = CDec(Int(CType(crLine.GoodsValue, Single) * crLine.VatRate + 0.5) / 100)
                ElseIf (optAccountType.Value = "O") AndAlso ApplyVatToPayers Then
                    crLine.VatValue = CDec(Int(CType(crLine.GoodsValue, Single) * crLine.VatRate + 0.5) / 100)
                Else
                    crLine.VatValue = 0
                End If

                GoodtsTotal += crLine.GoodsValue
                VATTotal += crLine.VatValue
            End If
        Next
        Me.txtGoods.Value = GoodtsTotal
        Me.txtVat.Value = VATTotal
        tblDLCredit.TransValue = GoodtsTotal + VATTotal
        Me.txtTotal.Value = tblDLCredit.TransValue

        Me.dgCreditLine.DataBind()

    End Sub

    Private Sub NewCredit()

        ' StartTrackingAll makes the new credit and its lines record their state. The Deleted
        ' filters elsewhere and MarkAsDeleted rely on this.
        tblDLCredit = New tblDLCredit
        tblDLCredit.StartTrackingAll()
        Me.optAccountType.CheckedIndex = 0
        txtPayerName.Text = ""
        txtPayerAddress.Text = ""
        txtInvoiceNo.Text = ""
        Me.dtpCreditdate.Value = Now.Date
        ' Runs while there are no lines, so the three totals show zero before the grid is bound.
        Calculate()

        ' The grid is bound to the credit's own line collection, so lines added to tblDLCredit
        ' appear after the next DataBind.
        Me.bsDLCreditLine.DataSource = tblDLCredit.tblDLCreditLines
        Me.dgCreditLine.DataSource = Me.bsDLCreditLine.DataSource

        ' Cleared last, because the setup steps above would otherwise leave the form marked as
        ' changed.
        Modified = False

    End Sub

    ''' <summary>
    ''' Copies the chosen payer into the credit. The name is built from title, first and last name
    ''' for "P", and comes from ContactName for other types. The address joins each non-empty part
    ''' followed by a carriage return and line feed. The invoice number is cleared, and the form is
    ''' marked as changed even when no payer was returned.
    ''' </summary>
    Private Sub Searchfrm_SearchComplete(ByVal PupilLkItem As dtoPupilLookup, ByVal PupilPayerLKItem As dtoDebtorLookup)
        If PupilPayerLKItem Is Nothing = False Then
            tblDLCredit.Debtor = PupilPayerLKItem.ID

            If optAccountType.Value = "P" Then
                txtPayerName.Text = PupilPayerLKItem.ContactTitle & " " & PupilPayerLKItem.ContactFirstName & " " & PupilPayerLKItem.ContactLastName
            Else
                txtPayerName.Text = PupilPayerLKItem.ContactName
            End If

            Dim sbAddress As New System.Text.StringBuilder
            If PupilPayerLKItem.AddressLine1 <> "" Then
                sbAddress.Append(String.Concat(PupilPayerLKItem.AddressLine1, ChrW(13), ChrW(10)))
            End If
            If PupilPayerLKItem.AddressLine2 <> "" Then
                sbAddress.Append(String.Concat(PupilPayerLKItem.AddressLine2, ChrW(13), ChrW(10)))
            End If
            If PupilPayerLKItem.Town <> "" Then
                sbAddress.Append(String.Concat(PupilPayerLKItem.Town, ChrW(13), ChrW(10)))
            End If
            If PupilPayerLKItem.County <> "" Then
                sbAddress.Append(String.Concat(PupilPayerLKItem.County, ChrW(13), ChrW(10)))
            End If
            If PupilPayerLKItem.PostCode <> "" Then
                sbAddress.Append(String.Concat(PupilPayerLKItem.PostCode, ChrW(13), ChrW(10)))
            End If
            txtPayerAddress.Text = sbAddress.ToString
        End If
        txtInvoiceNo.Text = ""
        Modified = True
    End Sub

#End Region

    ''' <summary>
    ''' Reads the invoice whose number is typed: the credit is raised against it and its payer.
    ''' </summary>
    Private Sub LookupInvoiceNo()
        ' The text is checked with IsNumeric before CInt converts it. On a failed check only an
        ' error is shown and nothing on the credit changes.
        If Not IsNumeric(txtInvoiceNo.Text) Then
            CoreV4.CoreFunctions.ShowErrorMessage("Please enter an invoice number", "Read Invoice No")
            Exit Sub
        End If
        Dim tblDLInvoice As tblDLInvoice
        Using dlInvServ As New DLInvoice(Common.ConnectionKey)
            tblDLInvoice = dlInvServ.GetDLInvoiceByInvoiceNo(CInt(txtInvoiceNo.Text))
        End Using
        If tblDLInvoice Is Nothing Then
            CoreV4.CoreFunctions.ShowErrorMessage("This Invoice cannot be found", "Read Invoice No")
        Else
            ' The invoice is kept for the line form's detailed allocation. The credit is linked to
            ' it and takes its debtor.
            m_tblDLInvoice = tblDLInvoice
            tblDLCredit.InvoiceTransID = tblDLInvoice.TransID
            tblDLCredit.Debtor = tblDLInvoice.Debtor
            Modified = True
        End If
        ' Runs whether or not the invoice was found.
        Calculate()
    End Sub

    Private Sub LookupAccountNo()
        ' Any exception during the lookup, including a bad account number, shows the same "valid
        ' account number" message.
        Try
            'Read account number and return a VAn account
            Dim tblDebtor As tblDebtor
            Using dbServ As New Debtor(Common.ConnectionKey)
                tblDebtor = dbServ.GetDebtorByAccountNo(txtAccountNo.Text)
            End Using
            If tblDebtor Is Nothing Then
                CoreV4.CoreFunctions.ShowErrorMessage("This Account cannot be found", "Read Account No")
            Else
                tblDLCredit.Debtor = tblDebtor.Debtor
                ' The payer name and address come from the debtor's contact and are built the same
                ' way as in Searchfrm_SearchComplete.
                txtPayerName.Text = tblDebtor.tblContactByDebtor.Title & " " & tblDebtor.tblContactByDebtor.FirstName & " " & tblDebtor.tblContactByDebtor.LastName

                Dim sbAddress As New System.Text.StringBuilder
                If tblDebtor.tblContactByDebtor.AddressLine1 <> "" Then
                    sbAddress.Append(String.Concat(tblDebtor.tblContactByDebtor.AddressLine1, ChrW(13), ChrW(10)))
                End If
                If tblDebtor.tblContactByDebtor.AddressLine2 <> "" Then
                    sbAddress.Append(String.Concat(tblDebtor.tblContactByDebtor.AddressLine2, ChrW(13), ChrW(10)))
                End If
                If tblDebtor.tblContactByDebtor.Town <> "" Then
                    sbAddress.Append(String.Concat(tblDebtor.tblContactByDebtor.Town, ChrW(13), ChrW(10)))
                End If
                If tblDebtor.tblContactByDebtor.County <> "" Then
                    sbAddress.Append(String.Concat(tblDebtor.tblContactByDebtor.County, ChrW(13), ChrW(10)))
                End If
                If tblDebtor.tblContactByDebtor.PostCode <> "" Then
                    sbAddress.Append(String.Concat(tblDebtor.tblContactByDebtor.PostCode, ChrW(13), ChrW(10)))
                End If
                txtPayerAddress.Text = sbAddress.ToString

                ' The account type is set to payer so that the form treats the credit as a payer
                ' credit, the type whose layout shows the name and address just filled.
                optAccountType.Value = "P"
            End If
        Catch ex As Exception
            CoreV4.CoreFunctions.ShowErrorMessage("Please enter a valid account number", "Read Account No")
        End Try

    End Sub

End Class
