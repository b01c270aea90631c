' Declares the designer-held part of a Windows Forms user control: an UltraGrid with a
' BindingSource, grouped buttons and labels, three UltraCombo boxes, an UltraToolbarsManager with
' its four dock areas, and an image list. Disposal releases the designer's component container and
' then hands off to the base UserControl. The Declarations region sets out the state the control's
' methods share: typed record lists, a Guid-keyed string map, transaction counters, display flags
' and three bitmaps.
Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.Core
Imports Tortenix.CoreV4.Collections
Imports Tortenix.CoreV4.Classifications
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Manager.ClientManager

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Shared
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class TortenixLedger
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' AndAlso short-circuits, so components is touched only when disposing is True and a
        ' container exists; on the finalizer path, where disposing is False, managed components
        ' are left alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs whether disposing is True or False, so the base UserControl always gets to release
        ' its own resources, after the container owned here.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach handlers with Handles clauses; assigning a new control to any
    ''' of these fields moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents dgLedger As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btnPrevious As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnMonth0 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnMonth1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblPrevious As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnBalance As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDisputed As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnUnalloc As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnMonth2 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblMonth2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblMonth1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblMonth0 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblBalance As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblDisputed As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblUnalloc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblLastReceiptDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblLastInvoiceDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tbManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents TortenixLedger_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _TortenixLedger_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixLedger_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixLedger_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixLedger_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents bsLedger As System.Windows.Forms.BindingSource
    Friend WithEvents UltraGroupBox3 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblAllocated As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents cbxBillingType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxBillingTypeFilter As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxBillingPeriod As Infragistics.Win.UltraWinGrid.UltraCombo

#Region "Declarations"
    Public vw_LedgerList As List(Of vw_DebtorsLedger)

    Private m_tblDLInvoiceList As List(Of tblDLInvoice)
    Private m_tblDLCreditList As List(Of tblDLCredit)
    Private m_tblLedgerAllocationList As List(Of tblLedgerAllocation)
    Private m_tblJournalList As List(Of tblJournal)

    ''' <summary>
    ''' Holds at most one string per Guid; setting a value through the indexer for an existing Guid
    ''' replaces the earlier one, while Add throws on a duplicate key.
    ''' </summary>
    Private m_InvoiceStatusChanges As Dictionary(Of Guid, String)

    Private m_drLedgerDebitAllocationList As List(Of vw_DebtorsLedger)
    Private m_drLedgerCreditAllocationList As List(Of vw_DebtorsLedger)

    Private _AllocationType As Ledger.AccountType
    ''' <summary>
    ''' As a Byte this holds only 0 through 255; assigning 256 raises an OverflowException under
    ''' Visual Basic's default checked arithmetic.
    ''' </summary>
    Private TransType As Byte
    Private TransNo As Integer
    Private TransLineNo As Integer
    Private Status As String
    Private NextJnlRef As Integer

    ''' <summary>
    ''' Handlers must match LedgerChangedEventHandler, and RaiseEvent must supply that delegate's
    ''' parameters; with no subscribers RaiseEvent does nothing.
    ''' </summary>
    Public Event LedgerChanged As LedgerChangedEventHandler
    Private m_CurrentDisplayType As DisplayType
    Private m_IncludeAllTransactions As Boolean
    Private m_Allocated As Double
    Private m_Debtor As Guid
    Private m_bmpDisputed As Bitmap
    Private m_bmpSummons As Bitmap
    Private m_bmpPaymentAgreed As Bitmap

    ''' <summary>
    ''' StringDictionary stores keys lowercased, so lookups ignore case: "Monthly" and "MONTHLY"
    ''' name the same entry.
    ''' </summary>
    Private BillingPeriods As System.Collections.Specialized.StringDictionary
    Private InvoiceType As Byte

    Private m_RibbonTab As RibbonTab
    ''' <summary>
    ''' Typed only as Delegate, so a call must go through DynamicInvoke, with arguments checked
    ''' against the target's signature at run time rather than at compile time.
    ''' </summary>
    Private m_dShowPopupMenu As [Delegate]

    Private PrintInvoiceToolBase As Infragistics.Win.UltraWinToolbars.ToolBase

    Private m_Modified As Boolean
    Private m_DebtorClassification As Integer
    Private m_DDEnabled As Boolean

    Private m_Functionkey As String
    Private m_LedgerDetail As Boolean
#End Region

End Class
