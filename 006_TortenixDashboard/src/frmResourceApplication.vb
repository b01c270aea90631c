' Partial designer half of the resource application entry form, which derives from frmInputBase.
' It declares the editor, combo, label and group box controls for the pupil, the payer, the
' resource hire costs and deductions, the payment and the totals. It also holds the form's private
' state: term and academic year bounds, mode flags, the record being edited, the hire amounts and
' a search form reference. Dispose releases the designer component container before handing off to
' the base form, and the ApplicationModified event gives outside code a way to attach listeners.
Option Explicit On
Option Strict On

Imports Tortenix.Core.Crypto
Imports Tortenix.Core.Functions
Imports Tortenix.Core.Manager.Common
Imports Tortenix.Core.Tables
Imports Tortenix.Core.Product
Imports Tortenix.Core.ToolBar

Imports Tortenix.Dashboard.Search
Imports Tortenix.Dashboard.Support

Imports Tortenix.DataObject.Constants
Imports Tortenix.DataObject.Functions
Imports Tortenix.DataObject.Models

Imports Tortenix.DataProxy.Formulation.Activity
Imports Tortenix.DataProxy.Formulation.Enums
Imports Tortenix.DataProxy.Formulation.Functions
Imports Tortenix.DataProxy.Formulation.Models

Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinDataSource
Imports Infragistics.Win.UltraWinDock
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinGrid
Imports infragistics.win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinSchedule
Imports Infragistics.Win.UltraWinSpellChecker
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinTabs
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinToolTip
Imports infragistics.documents.excel

Imports Tortenix.Models

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmResourceApplication
    Inherits frmInputBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the component container throws,
        ' so the base form's own cleanup is never skipped.
        Try
            ' When disposing is False the call comes from finalization, and managed objects must
            ' not be touched then. components stays Nothing when the form holds no non-visual
            ' components, so it needs this check.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods bind to these controls through Handles clauses. This first
    ''' group holds the pupil and payer text fields and the two buttons beside them.
    ''' </summary>
    Friend WithEvents txtPupilName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPupilAddress As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnFindPayer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtPayerName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnFindPupil As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtPayerAddress As Infragistics.Win.UltraWinEditors.UltraTextEditor
    ''' <summary>
    ''' Group box whose controls cover the hire side: resource and rate combos, subsidy and
    ''' remission combos with their check boxes, and text fields for cost, sibling, subsidy,
    ''' remission and total hire cost.
    ''' </summary>
    Friend WithEvents gbxResource As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cbxHireRate As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxHireRemission As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblTotalHireCost As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkHireRemission As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents txtTotalHireCost As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPayerHireRemissionDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtHireSubsidy As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblHireRate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtHireRemission As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtHireSibling As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPayerHireRemission As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtHireCost As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblPayerHireRemission As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxResource As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxHireSubsidy As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkHireSubsidy As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents BorderLabel13 As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' Summary group holding the total cost and total paid fields and the receipt required check
    ''' box.
    ''' </summary>
    Friend WithEvents gbxSummary As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txtTotalCost As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTotalDue As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkReceiptRequired As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblTotalPaid As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtTotalPaid As Infragistics.Win.UltraWinEditors.UltraTextEditor
    ''' <summary>
    ''' Payment group with the payment type option set, cheque number and payment notes.
    ''' </summary>
    Friend WithEvents gbxPayment As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txtChequeNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents optPaymentType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents BorderLabel14 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtPaymentNotes As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cbxCustomer As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblCustomer As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblStartDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtStartDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblInvoiceSet As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxInvoiceSet As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxFunding As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents txtHireNotes As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents optHireType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents lblHireType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxBillingtype As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblBillingType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblPayerRemission As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxDepartment As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblDepartment As Infragistics.Win.Misc.UltraLabel

#Region " Declarations "

    ''' <summary>
    ''' Start and end dates of the current term, kept as form state alongside the academic year
    ''' fields.
    ''' </summary>
    Private CurrentTermStarts As Date
    Private CurrentTermEnds As Date
    Private StandAloneMode As Boolean
    ''' <summary>
    ''' Flag kept at form level so a decision about recalculating totals can be shared across event
    ''' handlers.
    ''' </summary>
    Private DoRecalculation As Boolean
    ''' <summary>
    ''' Int16 limits the stored year to at most 32767, and Byte limits the term number to the range
    ''' 0 to 255.
    ''' </summary>
    Private AcademicYear As Int16
    Private AcademicTerm As Byte

    ''' <summary>
    ''' Record instance for the resource application the form is working on.
    ''' </summary>
    Private m_tblResourceApplication As tblResourceApplication

    ''' <summary>
    ''' Date range for the academic year, separate from the current term range above.
    ''' </summary>
    Private m_AcademicYearFromDate As Date
    Private m_AcademicYearToDate As Date
    ''' <summary>
    ''' Hire cost, subsidy and remission held as Double numbers, apart from the text shown in the
    ''' matching editors.
    ''' </summary>
    Private m_HireCost As Double
    Private m_SubsidyAmt As Double
    Private m_RemissionAmt As Double

    ''' <summary>
    ''' The field has the same name as its type, so inside this class a bare frmSearch resolves to
    ''' the field and not to the type.
    ''' </summary>
    Private frmSearch As frmSearch
#End Region


    ''' <summary>
    ''' Declared with the ApplicationModifiedEventHandler delegate type, so any handler attached
    ''' with AddHandler or Handles must match that delegate's signature.
    ''' </summary>
    Public Event ApplicationModified As ApplicationModifiedEventHandler

End Class
