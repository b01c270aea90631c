Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

''' <summary>
''' The balances of a ledger, as CalculateBalances totals them from its rows.
''' </summary>
Public Class LedgerBalances
    Public TotalBalance As Decimal
    Public DisputedBalance As Decimal
    Public UnallocBalance As Decimal
    Public Month0Balance As Decimal
    Public Month1Balance As Decimal
    Public Month2Balance As Decimal
    Public PreviousBalance As Decimal
    Public Allocated As Decimal
    Public LastInvoiceDate As Date
    Public LastReceiptDate As Date
    Public isLastInvoiceDateNull As Boolean
    Public isLastReceiptDateNull As Boolean
End Class

Partial Public Class TortenixLedger

    Public Delegate Sub LedgerChangedEventHandler()

    ''' <summary>
    ''' Merges the ledger's tools into the parent form's ribbon. RibbonToolClick and the
    ''' IncludeAllTransactions setter read the merged tools, so this runs before Display.
    ''' </summary>
    Public Sub BuildRibbon(ByVal RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab)
        m_RibbonTab = RibbonTab
        CoreFunctions.MergeRibbon("Ledger_", RibbonTab, tbManager, 0)
    End Sub

    ''' <summary>
    ''' Shows the grid the rows of the current view: outstanding rows only unless all
    ''' transactions are asked for, then those of the balance button chosen.
    ''' </summary>
    Private Sub RefreshLedgerGrid()
        If vw_LedgerList Is Nothing Then Return

        Dim rows As IEnumerable(Of vw_DebtorsLedger) = vw_LedgerList
        If Not IncludeAllTransactions Then
            rows = rows.Where(Function(O) O.TransValue.GetValueOrDefault + O.PaidValue.GetValueOrDefault <> 0 OrElse O.Status = "D")
        End If

        Select Case m_CurrentDisplayType
            Case DisplayType.DisplayPrevious
                rows = rows.Where(Function(O) O.TransType = InvoiceType AndAlso O.Age.GetValueOrDefault > 2 AndAlso O.Status <> "D")
            Case DisplayType.DisplayMonth0
                rows = rows.Where(Function(O) O.TransType = InvoiceType AndAlso O.Age.GetValueOrDefault = 0 AndAlso O.Status <> "D")
            Case DisplayType.DisplayMonth1
                rows = rows.Where(Function(O) O.TransType = InvoiceType AndAlso O.Age.GetValueOrDefault = 1 AndAlso O.Status <> "D")
            Case DisplayType.DisplayMonth2
                rows = rows.Where(Function(O) O.TransType = InvoiceType AndAlso O.Age.GetValueOrDefault = 2 AndAlso O.Status <> "D")
            Case DisplayType.DisplayUnallocated
                rows = rows.Where(Function(O) O.TransType <> InvoiceType AndAlso O.TransValue.GetValueOrDefault <> -O.PaidValue.GetValueOrDefault AndAlso O.Status <> "D")
            Case DisplayType.DisplayDisputed
                rows = rows.Where(Function(O) O.Status = "D")
        End Select

        ' The billing type filter's empty entry shows every billing type.
        If cbxBillingTypeFilter.Value IsNot Nothing AndAlso TypeOf cbxBillingTypeFilter.Value Is Guid AndAlso CType(cbxBillingTypeFilter.Value, Guid) <> Guid.Empty Then
            Dim billingType = CType(cbxBillingTypeFilter.Value, Guid)
            rows = rows.Where(Function(O) O.BillingType.HasValue AndAlso O.BillingType.Value = billingType)
        End If

        ' The grid stays bound to vw_LedgerList itself; rows outside the view are hidden.
        Dim shown As New HashSet(Of vw_DebtorsLedger)(rows)
        bsLedger.ResetBindings(False)
        For Each row As UltraGridRow In dgLedger.Rows
            row.Hidden = Not shown.Contains(TryCast(row.ListObject, vw_DebtorsLedger))
        Next
    End Sub

    ''' <summary>
    ''' Shows each row's status icon (disputed, summons, payment agreed) and greys rows with nothing
    ''' outstanding.
    ''' </summary>
    Private Sub StyleGrid()
        For Each row As UltraGridRow In dgLedger.Rows
            Dim drLedger = TryCast(row.ListObject, vw_DebtorsLedger)
            If drLedger Is Nothing Then Continue For
            Select Case drLedger.Status
                Case "D"
                    row.Cells("Disputed").Value = m_bmpDisputed
                Case "S"
                    row.Cells("Disputed").Value = m_bmpSummons
                Case "P"
                    row.Cells("Disputed").Value = m_bmpPaymentAgreed
                Case Else
                    row.Cells("Disputed").Value = Nothing
            End Select
            If drLedger.TransValue.GetValueOrDefault + drLedger.PaidValue.GetValueOrDefault = 0 Then
                row.Appearance.ForeColor = Color.Gray
            Else
                row.Appearance.ResetForeColor()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the ledger's balances on the balance buttons and labels.
    ''' </summary>
    Private Sub DisplayBalances()
        Dim balances = CalculateBalances()

        lblBalance.Text = Format(balances.TotalBalance, "Currency")
        lblDisputed.Text = Format(balances.DisputedBalance, "Currency")
        lblUnalloc.Text = Format(balances.UnallocBalance, "Currency")
        lblMonth0.Text = Format(balances.Month0Balance, "Currency")
        lblMonth1.Text = Format(balances.Month1Balance, "Currency")
        lblMonth2.Text = Format(balances.Month2Balance, "Currency")
        lblPrevious.Text = Format(balances.PreviousBalance, "Currency")
        lblLastInvoiceDate.Text = If(balances.isLastInvoiceDateNull, "", Format(balances.LastInvoiceDate, "dd/MM/yyyy"))
        lblLastReceiptDate.Text = If(balances.isLastReceiptDateNull, "", Format(balances.LastReceiptDate, "dd/MM/yyyy"))

        ' Allocated is the sum of the rows' paid values; the ledger saves only when it nets to zero.
        Allocated = CDbl(balances.Allocated)
    End Sub

    ''' <summary>
    ''' Enables the ledger tools that apply to the active row and the ledger's state.
    ''' </summary>
    Private Sub setMenu()
        If m_RibbonTab Is Nothing Then Return
        Dim tools = m_RibbonTab.Ribbon.ToolbarsManager.Tools
        Dim drLedger As vw_DebtorsLedger = If(dgLedger.ActiveRow Is Nothing, Nothing, TryCast(dgLedger.ActiveRow.ListObject, vw_DebtorsLedger))
        Dim hasRow = drLedger IsNot Nothing
        Dim outstanding = hasRow AndAlso drLedger.TransValue.GetValueOrDefault + drLedger.PaidValue.GetValueOrDefault <> 0

        SetToolEnabled(tools, "Ledger_AllocateItem", outstanding)
        SetToolEnabled(tools, "Ledger_AllocateBalance", outstanding)
        SetToolEnabled(tools, "Ledger_WriteOff", outstanding)
        SetToolEnabled(tools, "Ledger_ClearAllocation", hasRow AndAlso drLedger.PaidValue.GetValueOrDefault <> 0)
        SetToolEnabled(tools, "Ledger_Disputed", hasRow AndAlso drLedger.TransType = InvoiceType)
        SetToolEnabled(tools, "Ledger_ViewTransaction", hasRow)
        SetToolEnabled(tools, "Ledger_PrintInvoice", hasRow AndAlso drLedger.TransType = InvoiceType)
        SetToolEnabled(tools, "Ledger_BestAllocation", vw_LedgerList.Count > 0)
        SetToolEnabled(tools, "Ledger_AllocateToDate", vw_LedgerList.Count > 0)
        SetToolEnabled(tools, "Ledger_ResetAccount", vw_LedgerList.Count > 0)
    End Sub

    Private Shared Sub SetToolEnabled(tools As Infragistics.Win.UltraWinToolbars.ToolsCollection, key As String, enabled As Boolean)
        If tools.Exists(key) Then tools(key).SharedProps.Enabled = enabled
    End Sub

    ''' <summary>The transaction of the active row, or Guid.Empty when no row is active.</summary>
    Public Function GetCurrentTransID() As Guid
        If dgLedger.ActiveRow Is Nothing Then Return Guid.Empty
        Return CType(dgLedger.ActiveRow.ListObject, vw_DebtorsLedger).TransId
    End Function

    Private Function GetCurrentDocumentNo() As Integer
        If dgLedger.ActiveRow Is Nothing Then Return 0
        Return CType(dgLedger.ActiveRow.ListObject, vw_DebtorsLedger).DocumentNo
    End Function

    Private Function GetCurrentBillingType() As Guid
        If dgLedger.ActiveRow Is Nothing Then Return Guid.Empty
        Return CType(dgLedger.ActiveRow.ListObject, vw_DebtorsLedger).BillingType.GetValueOrDefault
    End Function

    ''' <summary>Opens the document a ledger row was posted from.</summary>
    Private Sub DisplayRegister(ByVal TransType As Integer, ByVal TransId As Guid)
        Select Case TransType
            Case Ledger.PostType.SalesCredits
                Dim frm As New frmDisplaySalesCredit
                frm.Display(TransId)
            Case Ledger.PostType.Journals
                Dim frm As New frmDisplayJournal
                frm.Display(TransId)
            Case Ledger.PostType.SalesInvoices
                Dim frmPrintInvoice As New frmPrintInvoices
                frmPrintInvoice.PrintFromLedger(GetCurrentDocumentNo(), GetCurrentBillingType(), m_DebtorClassification, m_DDEnabled)
        End Select
    End Sub

    ''' <summary>
    ''' Drops the allocations made against a row: ones made since the ledger was read are removed,
    ''' stored ones are marked deleted so that UpdateOK deletes them.
    ''' </summary>
    Private Sub RemoveInvoiceAllocations(ByVal drLedger As vw_DebtorsLedger)
        For Each tblLedgerAllocation In m_tblLedgerAllocationList.ToList()
            If (tblLedgerAllocation.DebitTransID = drLedger.TransId AndAlso tblLedgerAllocation.DebitTransType = drLedger.TransType) OrElse
               (tblLedgerAllocation.CreditTransID = drLedger.TransId AndAlso tblLedgerAllocation.CreditTransType = drLedger.TransType) Then
                If tblLedgerAllocation.ChangeTracker.State = ObjectState.Added Then
                    m_tblLedgerAllocationList.Remove(tblLedgerAllocation)
                Else
                    tblLedgerAllocation.MarkAsDeleted()
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes off what is outstanding on the active row with a journal of the opposite value, on
    ''' the row's billing period, allocated against it. The journal is saved with the ledger.
    ''' </summary>
    Private Sub WriteOff()
        If dgLedger.ActiveRow Is Nothing Then Return
        Dim drLedger As vw_DebtorsLedger = CType(dgLedger.ActiveRow.ListObject, vw_DebtorsLedger)
        Dim outstanding = drLedger.TransValue.GetValueOrDefault + GetLedgerPaidValue(drLedger)
        If outstanding = 0 Then Return

        Dim ledgerCodes As List(Of dtoLedgerCodeLookup)
        Using daLedgerCode As New LedgerCode(Common.ConnectionKey)
            ledgerCodes = daLedgerCode.LedgerCodeLookup(False)
        End Using
        Dim departments As List(Of dtoDepartmentLookup)
        Using daDepartment As New Department(Common.ConnectionKey)
            departments = daDepartment.DepartmentLookup(False)
        End Using
        If ledgerCodes.Count = 0 OrElse departments.Count = 0 Then
            CoreFunctions.ShowErrorMessage("A ledger code and a department are needed to write off a balance.", "Ledger")
            Return
        End If

        Dim tblJournal As New tblJournal
        tblJournal.TransId = Guid.NewGuid()
        Dim tblJournalLine As New tblJournalLine
        With tblJournalLine
            .TransID = tblJournal.TransId
            .TransLineID = Guid.NewGuid()
            .TransLineNo = 1
            .TransDate = Today
            .AccountType = AllocationType
            .AccountNo = m_Debtor
            .TransValue = -outstanding
            .Narrative = "Write Off"
            .BillingPeriod = drLedger.BillingPeriod.GetValueOrDefault
            .LedgerCodeId = ledgerCodes(0).ID.Value
            .Department = departments(0).ID.Value
        End With
        tblJournal.tblJournalLines.Add(tblJournalLine)
        m_tblJournalList.Add(tblJournal)

        ' Until it is saved the journal has no number of its own, so it is shown under a negative one.
        NextJnlRef -= 1
        Dim drJournal As New vw_DebtorsLedger With {
            .TransId = tblJournal.TransId,
            .TransLineID = tblJournalLine.TransLineID,
            .TransLineNo = 1,
            .TransType = Ledger.PostType.Journals,
            .DocumentNo = NextJnlRef,
            .TransDate = Today,
            .TransValue = -outstanding,
            .PaidValue = 0,
            .Status = "N",
            .Narrative = "Write Off",
            .BillingType = drLedger.BillingType,
            .BillingPeriod = drLedger.BillingPeriod,
            .Debtor = m_Debtor,
            .Age = 0,
            .IncludeInAllocation = True}
        vw_LedgerList.Add(drJournal)

        If outstanding > 0 Then
            AllocateLedgerItems(drLedger, drJournal, outstanding)
        Else
            AllocateLedgerItems(drJournal, drLedger, -outstanding)
        End If
        drLedger.PaidValue = GetLedgerPaidValue(drLedger)
        drJournal.PaidValue = GetLedgerPaidValue(drJournal)

        RefreshLedgerGrid()
        StyleGrid()
        setMenu()
    End Sub

    ''' <summary>Marks the ledger changed after an edit made in a form it opened.</summary>
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        m_Modified = True
        RefreshLedgerGrid()
        DisplayBalances()
        setMenu()
        RaiseEvent LedgerChanged()
    End Sub

End Class
