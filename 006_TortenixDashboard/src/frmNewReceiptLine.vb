' Declares the controls and private state of a receipt-line form that inherits frmBase, plus the
' disposal that releases its component container. A toolbar manager with four dock areas and a
' fill panel frames the content, and two tab pages hold the detail editors and the allocation
' grid. Payer, invoice, ledger and amount fields are Infragistics editors, combos and grids, with
' two BindingSource objects for data binding. Private fields keep the current payslip, payslip
' line, invoice, sub-lines and allocations, the display and run modes, and a dirty flag.
Imports Tortenix.DataObject.Models
Imports Tortenix.Models
Imports Tortenix.CoreV4
Imports Infragistics.Win.UltraWinGrid

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmNewReceiptLine
    Inherits Tortenix.CoreV4.frmBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base class still disposes even if releasing the component
        ' container throws.
        Try
            ' The container is released only on an explicit Dispose call, not during finalization,
            ' and only if it was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Base cleanup runs last, after this form's own components are gone.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods elsewhere in this partial class handle these controls' events with
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents tbMain As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents frmBase_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _frmBase_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents txtInvoiceNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents dgOutstandingInvoices As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents btnInvoiceSearch As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cbxSchool As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxCreditReason As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblCreditReason As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblBalance As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BorderLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtChequeNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtNarrative As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents pnlPayer As System.Windows.Forms.Panel
    Friend WithEvents txtPayerName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPayerAddress As Infragistics.Win.UltraWinEditors.UltraTextEditor
    ''' <summary>
    ''' Binding source that can feed ledger data to bound controls without tying them to a fixed
    ''' list object.
    ''' </summary>
    Friend WithEvents bsLedger As System.Windows.Forms.BindingSource
    Friend WithEvents txtBalance As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents txtAmount As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents cbxBillingType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblBillingType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents gbxAmount As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btnFindPayer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnClearInvoice As Infragistics.Win.Misc.UltraButton
    Friend WithEvents gbxAccountType As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents optAccountType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents tcDetail As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    ''' <summary>
    ''' Grid on the second tab, alongside the allocated-amount label.
    ''' </summary>
    Friend WithEvents dgAllocationLines As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents lblAllocatedAmount As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents gbxBalance As Infragistics.Win.Misc.UltraGroupBox
    ''' <summary>
    ''' Binding source for payslip sub-lines, separate from the ledger binding source.
    ''' </summary>
    Friend WithEvents bstblPayslipSubLines As System.Windows.Forms.BindingSource
    Friend WithEvents cbxInvoiceSet As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblInvoiceSet As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxLedgerCode As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents btnAccountNoSearch As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtAccountNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents optionSetBalance As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optionSetAmount As Infragistics.Win.UltraWinEditors.UltraOptionSet

    ''' <summary>
    ''' Declared with the ReceiptLineModifiedEventHandler delegate, so subscribers attach with
    ''' AddHandler or a Handles clause on a WithEvents reference.
    ''' </summary>
    Public Event ReceiptLineModified As ReceiptLineModifiedEventHandler


    ''' <summary>
    ''' Both mode fields hold their enum's zero value until assigned.
    ''' </summary>
    Private CurDisplayMode As DisplayMode
    Private CurRunMode As RunMode

    ''' <summary>
    ''' Record references stay Nothing until assigned, so code reading them must handle that case.
    ''' </summary>
    Private m_tblPayslipLine As tblPayslipLine
    Private m_tblPayslip As tblPayslip

    ''' <summary>
    ''' Nothing until a list is created and assigned.
    ''' </summary>
    Private m_listAllocationItem As List(Of tblLedgerAllocation)

    Private m_tblInvoice As tblDLInvoice

    Private m_InvoiceId As Guid
    Private m_pupilPayer As Guid

    ''' <summary>
    ''' Like the allocation list, this stays Nothing until a list is assigned.
    ''' </summary>
    Private m_SubLineList As List(Of tblPayslipSubLine)
    ''' <summary>
    ''' Holds one search form reference between uses, or Nothing if none has been assigned.
    ''' </summary>
    Private searchFrm As frmSearch
    ''' <summary>
    ''' Starts False, since Boolean fields default to False.
    ''' </summary>
    Private modified As Boolean

End Class
