' Displays and manages a ledger of transactions for one debtor or other account inside a Windows
' Forms user control, with a filtered grid, balance figures and ribbon tools. Display stores the
' caller's account, classification, delegate and options, then RefreshLedger reloads the ledger
' rows and allocations from the data layer into lists the grid is bound to. The filter buttons and
' the IncludeAllTransactions toggle only change state whose setters redraw the grid. Display must
' run before the grid can show data, and the ribbon tab field must already be set, because the
' toggle's setter writes its tooltip.
Imports Tortenix.DataObject.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.CoreV4
Imports Infragistics.Win

Partial Public Class TortenixLedger
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Created on first read, so callers never see Nothing; RefreshLedger empties it after each
    ''' reload.
    ''' </summary>
    Private ReadOnly Property drLedgerDebitAllocationList As List(Of vw_DebtorsLedger)
        Get
            If m_drLedgerDebitAllocationList Is Nothing Then m_drLedgerDebitAllocationList = New List(Of vw_DebtorsLedger)
            Return m_drLedgerDebitAllocationList
        End Get
    End Property

    Private ReadOnly Property drLedgercreditAllocationList As List(Of vw_DebtorsLedger)
        Get
            If m_drLedgerCreditAllocationList Is Nothing Then m_drLedgerCreditAllocationList = New List(Of vw_DebtorsLedger)
            Return m_drLedgerCreditAllocationList
        End Get
    End Property

    ''' <summary>
    ''' Changes only when the value differs, so the label is not rewritten for a repeated value.
    ''' </summary>
    Private Property Allocated As Double
        Get
            Return m_Allocated
        End Get
        Set(value As Double)
            If m_Allocated <> value Then
                m_Allocated = value
                ' The label shows the negated amount in the local currency format, so an
                ' allocation of 125.5 appears as the negative of 125.50.
                lblAllocated.Text = Format(-value, "Currency")
            End If
        End Set
    End Property

    Private Property IncludeAllTransactions As Boolean
        Get
            Return m_IncludeAllTransactions
        End Get
        Set(value As Boolean)
            ' Only a real change reloads the grid, but the tooltip below is rewritten on every
            ' set, including Display's reset to False.
            If m_IncludeAllTransactions <> value Then
                m_IncludeAllTransactions = value
                RefreshLedgerGrid()
            End If
            If m_IncludeAllTransactions Then
                ' The tooltip names what the next click will do: once all transactions are shown,
                ' it offers to go back to outstanding ones.
                m_RibbonTab.Ribbon.ToolbarsManager.Tools("Ledger_AllTransactions").SharedProps.ToolTipText = "Show Outstanding Transactions"
            Else
                m_RibbonTab.Ribbon.ToolbarsManager.Tools("Ledger_AllTransactions").SharedProps.ToolTipText = "Show All"
            End If
        End Set
    End Property


    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()


        ' These list instances are kept for the control's life and refilled with Clear and
        ' AddRange, so the binding source set below stays attached to the same list.
        vw_LedgerList = New List(Of vw_DebtorsLedger)
        Me.m_tblDLInvoiceList = New List(Of tblDLInvoice)
        Me.m_tblDLCreditList = New List(Of tblDLCredit)
        m_tblLedgerAllocationList = New List(Of tblLedgerAllocation)
        m_tblJournalList = New List(Of tblJournal)
        m_InvoiceStatusChanges = New Dictionary(Of Guid, String)

        Me.NextJnlRef = 0

        Me.Dock = DockStyle.Fill
        BillingPeriods = New System.Collections.Specialized.StringDictionary

        m_bmpDisputed = My.Resources.NonWorkingTime16
        m_bmpDisputed = My.Resources.Stop16
        m_bmpSummons = My.Resources.PrintLables16
        m_bmpPaymentAgreed = My.Resources.Tick16

        Me.bsLedger.DataSource = Me.vw_LedgerList
        Me.dgLedger.DisplayLayout.Bands(0).SortedColumns.Clear()
        ' The grid sorts by date, then transaction type, then document number, each ascending
        ' because the descending flag is False.
        Me.dgLedger.DisplayLayout.Bands(0).SortedColumns.Add("TransDate", False)
        Me.dgLedger.DisplayLayout.Bands(0).SortedColumns.Add("TransType", False)
        Me.dgLedger.DisplayLayout.Bands(0).SortedColumns.Add("DocumentNo", False)

    End Sub

    Public Sub Display(FunctionKey As String, AccountType As Short, Debtor As Guid, DebtorClassification As Integer, dShowPopupMenu As [Delegate], DetailedAllocation As Boolean, DDPayer As Boolean)
        m_Functionkey = FunctionKey
        m_dShowPopupMenu = dShowPopupMenu
        m_Debtor = Debtor
        m_DebtorClassification = DebtorClassification
        m_DDEnabled = DDPayer
        m_LedgerDetail = DetailedAllocation

        ' Setting AllocationType also picks InvoiceType, so it must come before the reload that
        ' uses it.
        AllocationType = CByte(AccountType)

        Allocated = 0.0
        IncludeAllTransactions = False

        ' Labels the three month buttons with the current month and the two before it, so in March
        ' they read Mar, Feb and Jan in the culture's abbreviations.
        btnMonth0.Text = Format(Now, "MMM")
        btnMonth1.Text = Format(Now.AddMonths(-1), "MMM")
        btnMonth2.Text = Format(Now.AddMonths(-2), "MMM")

        RefreshLedger()

        ComboLookup.LookupBillingType(cbxBillingType)
        ComboLookup.LookupBillingType(cbxBillingTypeFilter, "", True)
        ComboLookup.LookupBillingPeriod(cbxBillingPeriod)
        cbxBillingTypeFilter.Value = Guid.Empty
        ' With exactly two entries in the filter's list, the ribbon's billing type group is
        ' hidden.
        If cbxBillingTypeFilter.DataSource.count = 2 Then
            m_RibbonTab.Groups("Ledger_BillingType").Visible = False
        End If

    End Sub

    Private Sub RefreshLedger()

        ' Resets the view to balances; the setter already redraws the grid once before the lists
        ' are cleared and reloaded below.
        CurrentDisplayType = DisplayType.DisplayBalance
        Me.m_tblDLCreditList.Clear()
        Me.m_tblDLInvoiceList.Clear()
        m_tblLedgerAllocationList.Clear()
        m_tblJournalList.Clear()
        vw_LedgerList.Clear()
        m_InvoiceStatusChanges.Clear()
        ' This local Ledger object shadows the control's binding source field of the same name
        ' only inside the Using block.
        Using bsLedger As New Ledger(Common.ConnectionKey)

            vw_LedgerList.AddRange(bsLedger.GetLedger(m_Debtor, AllocationType))
        End Using

        Using bsLedgerAllocation As New LedgerAllocation(Common.ConnectionKey)
            m_tblLedgerAllocationList.AddRange(bsLedgerAllocation.GetLedgerAllocationListByDebtor(m_Debtor))
        End Using

        ' The grid is redrawn only after both the ledger rows and the allocations are loaded, then
        ' balances and styling follow.
        RefreshLedgerGrid()

        DisplayBalances()

        StyleGrid()

        ' Drops any pending debit and credit selections from before the reload and marks the
        ' ledger as unmodified.
        drLedgercreditAllocationList.Clear()
        drLedgerDebitAllocationList.Clear()
        m_Modified = False

        If dgLedger.Rows.Count > 0 Then dgLedger.ActiveRow = dgLedger.Rows(0)
    End Sub

    Private Property CurrentDisplayType As DisplayType
        Get
            Return m_CurrentDisplayType
        End Get
        Set(value As DisplayType)
            m_CurrentDisplayType = value
            RefreshLedgerGrid()
        End Set
    End Property


    Public Property AllocationType As Byte
        Get
            Return CByte(_AllocationType)
        End Get
        Set(value As Byte)
            _AllocationType = CType(value, Ledger.AccountType)

            ' A Debtor account maps to invoice type 110; every other account type maps to 210.
            If _AllocationType = Ledger.AccountType.Debtor Then
                InvoiceType = 110
            Else
                InvoiceType = 210
            End If
        End Set
    End Property



#Region "Body"
    ''' <summary>
    ''' Each filter button only switches the display type, and the setter redraws the grid.
    ''' </summary>
    Private Sub btnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click
        CurrentDisplayType = DisplayType.DisplayPrevious
    End Sub

    Private Sub btnMonth0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMonth0.Click
        CurrentDisplayType = DisplayType.DisplayMonth0
    End Sub

    Private Sub btnMonth1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMonth1.Click
        CurrentDisplayType = DisplayType.DisplayMonth1
    End Sub

    Private Sub btnMonth2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMonth2.Click
        CurrentDisplayType = DisplayType.DisplayMonth2
    End Sub

    Private Sub btnUnallocated_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnalloc.Click
        CurrentDisplayType = DisplayType.DisplayUnallocated
    End Sub

    Private Sub btnDisputed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisputed.Click
        CurrentDisplayType = DisplayType.DisplayDisputed
    End Sub

    Private Sub btnBalance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBalance.Click
        CurrentDisplayType = DisplayType.DisplayBalance

    End Sub
#End Region

End Class
