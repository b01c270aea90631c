' Sets up a form for entering a new receipt line on a payslip or editing an existing one. The
' constructor fills the lookup combos and hides controls that the finance parameters switch off.
' It also records whether detailed allocation is in use. Display must be called after
' construction: it takes the payslip, an optional existing line, the allocation items, the
' sublines and the subline-to-allocation map, then picks edit or new mode and shows the form.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models
Imports Tortenix

Partial Public Class frmNewReceiptLine
    Inherits Tortenix.CoreV4.frmBase

#Region "Variables"

    Private m_tblPayslipAllocationList As New List(Of tblPayslipSubLine)
    Private m_tempAllocationItem As New List(Of tblLedgerAllocation)
    Private m_vwLedgerList As New List(Of vw_DebtorsLedger)
    Private m_DictSublineAlloc As New Dictionary(Of Guid, Guid)
    ''' <summary>
    ''' Display assigns the caller's dictionary here, so this field and the caller share one object,
    ''' while m_DictSublineAlloc starts out empty.
    ''' </summary>
    Private m_oldDictSublineAlloc As New Dictionary(Of Guid, Guid)
    ''' <summary>
    ''' Stays False until the constructor reads the finance parameter, and Display relies on that
    ''' value.
    ''' </summary>
    Private m_useDetailAllocation As Boolean = False
    Private m_writeOffReasonDict As New Dictionary(Of Guid, Guid)

#End Region

#Region "Properties (from CoreV4/FrmBase)"

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "NewReceiptLine"
    End Sub

#End Region

#Region "Methods"

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ComboLookup.LookupCreditReason(cbxCreditReason)
        ComboLookup.LookupBillingType(cbxBillingType)
        ComboLookup.LookupLedgerCode(cbxLedgerCode)
        ComboLookup.LookupInvoiceSet(cbxInvoiceSet)

        'cbxBillingType dropdown has only 1 row, hide from user.
        If cbxBillingType.DataSource.count = 1 Then
            cbxBillingType.Visible = False
            lblBillingType.Visible = False
        End If


        If Not ParameterFinance.tblParameterFinance(Common.ConnectionKey).UseCreditReasons Then
            lblCreditReason.Visible = False
            cbxCreditReason.Visible = False
        End If

        If Not ParameterFinance.tblParameterFinance(Common.ConnectionKey).UseInvoiceSets Then
            lblInvoiceSet.Visible = False
            cbxInvoiceSet.Visible = False
        End If

        tbMain.Ribbon.ApplicationMenuButtonImage = StyleManager.LogoMenu()
        Me.Icon = StyleManager.Icon()
        m_useDetailAllocation = ParameterFinance.tblParameterFinance(Common.ConnectionKey).UseDetailedAllocation
    End Sub

    Public Overloads Sub Display(ByVal tblPayslip As tblPayslip,
                                 ByVal tblPayslipLine As tblPayslipLine,
                                 ByVal defaultApplyDate As DateTime,
                                 ByVal listAllocationItem As List(Of tblLedgerAllocation),
                                 ByVal PayslipSublineList As List(Of tblPayslipSubLine),
                                 ByVal dictSublineAlloc As Dictionary(Of Guid, Guid))

        m_tblPayslip = tblPayslip
        Me.m_listAllocationItem = listAllocationItem
        m_SubLineList = PayslipSublineList
        m_oldDictSublineAlloc = dictSublineAlloc

        ' Without detailed allocation the Allocation tab is hidden, so Outstanding is selected to
        ' leave a visible tab active, and the subline ribbon group and tools are hidden as well.
        If m_useDetailAllocation = False Then
            tcDetail.Tabs("Allocation").Visible = False
            tcDetail.Tabs("Outstanding").Selected = True
            tbMain.Ribbon.Tabs(0).Groups("SubLines").Visible = False
            tbMain.Ribbon.ToolbarsManager.Tools("AddSubline").SharedProps.Visible = False
            tbMain.Ribbon.ToolbarsManager.Tools("RemoveSubLine").SharedProps.Visible = False
        End If

        lblAllocatedAmount.Visible = False

        ' A Nothing line means the form works in new-line mode; otherwise the given line is kept
        ' and loaded for editing.
        If Not IsNothing(tblPayslipLine) Then
            m_tblPayslipLine = tblPayslipLine
            CurDisplayMode = DisplayMode.EditLine
            Me.Populate(m_tblPayslipLine)
        Else
            CurDisplayMode = DisplayMode.NewLine
            Me.NewLine()
        End If

        ' Runs after Populate or NewLine, so both subline tools start disabled in either mode.
        tbMain.Ribbon.ToolbarsManager.Tools("AddSubLine").SharedProps.Enabled = False
        tbMain.Ribbon.ToolbarsManager.Tools("RemoveSubLine").SharedProps.Enabled = False
        optionSetAmount.Value = "CH"
        Me.Show()
    End Sub

#End Region

#Region "Event Handlers"

    Private Sub btnAccountNo_Search(sender As Object, e As EventArgs) Handles btnAccountNoSearch.Click
        LookupAccountNo()
    End Sub

    Private Sub btnInvoiceSearch_Click(sender As Object, e As EventArgs) Handles btnInvoiceSearch.Click
        GetInvoice()
    End Sub

#End Region

End Class
