' Declares one part of a designer-generated partial form class that derives from frmInputBase,
' giving it no methods but only fields. The first group holds the form's controls: toolbar dock
' areas and a toolbar manager, a grid fed through a binding source, numeric and text editors,
' combos, option sets, buttons, labels and a date editor. All of them are Friend WithEvents, so
' Handles clauses anywhere in the class can attach to their events. The second group is private
' state (flags, a rate, a list, model records, a search form and a ribbon tab) that other parts of
' the class must assign before use.
Imports Tortenix.Core
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.DataProxy

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEnterManualCredits
    Inherits frmInputBase

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents wires any Handles clauses to whatever instance the field holds, so assigning a
    ''' new control here detaches the old handlers and attaches them to the new one.
    ''' </summary>
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' The four dock areas and the manager on the next line are separate fields, so renaming or
    ''' removing one means updating every place that references it.
    ''' </summary>
    Friend WithEvents _Panel2_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents tbCreditLine As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _Panel2_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _Panel2_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _Panel2_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A BindingSource sits between a data source and bound controls, so data for the grid can be
    ''' replaced here without rebinding the grid itself.
    ''' </summary>
    Friend WithEvents bsDLCreditLine As System.Windows.Forms.BindingSource
    Friend WithEvents dgCreditLine As Infragistics.Win.UltraWinGrid.UltraGrid
    ''' <summary>
    ''' The three numeric editors hold separate figures, and nothing in these declarations keeps
    ''' them consistent with each other.
    ''' </summary>
    Friend WithEvents txtGoods As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtVat As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtTotal As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblInvoiceHeading As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtInvoiceHeading As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cbxActivityGroup As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraCombo1 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraCombo2 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents gbxAccountType As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents optAccountType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents btnInvoiceSearch As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtInvoiceNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents pnlPayer As System.Windows.Forms.Panel
    Friend WithEvents btnFindPayer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtPayerName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPayerAddress As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cbxSchool As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraOptionSet1 As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents UltraButton1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraTextEditor2 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents UltraButton2 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraTextEditor3 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraTextEditor4 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraCombo3 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblCreditDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpCreditdate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents pnlBillingType As System.Windows.Forms.Panel
    Friend WithEvents cbxLedgerCode As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents btnAccNoSearch As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtAccountNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    ''' <summary>
    ''' Despite its prefix, this field is declared as a label rather than a text editor.
    ''' </summary>
    Friend WithEvents txtCreditReason As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxCreditReason As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxFunding As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxDepartment As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblInvoiceSet As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxInvoiceSet As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxVATRate As Infragistics.Win.UltraWinGrid.UltraCombo

    ''' <summary>
    ''' Starts at 0, the Integer default, until something assigns it, so 0 cannot on its own mean
    ''' that a row was deleted.
    ''' </summary>
    Private lastRowDeletedIndex As Integer
    ''' <summary>
    ''' Starts as Nothing and stays Nothing until a record is assigned.
    ''' </summary>
    Private tblDLCredit As Tortenix.DataObject.Models.tblDLCredit

    ''' <summary>
    ''' Both flags start False, so VAT is not applied to either case until they are set.
    ''' </summary>
    Private ApplyVatToSchools As Boolean

    Private ApplyVatToPayers As Boolean
    ''' <summary>
    ''' Starts at 0.0, so any amount multiplied by this rate gives 0 until a real rate is stored.
    ''' </summary>
    Private VATRate As Double


    ''' <summary>
    ''' Holds no search form until one is created and assigned.
    ''' </summary>
    Private searchFrm As frmSearch

    ''' <summary>
    ''' Declared but not created here, so adding to it before a List is assigned throws
    ''' NullReferenceException.
    ''' </summary>
    Private AllocationList As List(Of tblLedgerAllocation)

    ''' <summary>
    ''' The field has the same name as its own type, so a bare reference needs care to tell the
    ''' field from the type.
    ''' </summary>
    Private TortenixBillingType As TortenixBillingType

    ''' <summary>
    ''' Starts as Nothing and needs assigning before any of its members are read.
    ''' </summary>
    Private m_tblDLInvoice As Tortenix.DataObject.Models.tblDLInvoice

    ''' <summary>
    ''' Holds no ribbon tab until one is assigned.
    ''' </summary>
    Private RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab


End Class
