' Declares the designer half of a hire or loan entry form built on frmInputBase. It holds the
' Infragistics toolbar, editor, combo, check, label and group box controls, the Windows Forms
' split containers and panels, and the record and state fields that the form's logic shares. Each
' control field is Friend WithEvents, so code in the same assembly can reach it, and handlers
' declared with Handles follow whatever instance is assigned to it. The Dispose override releases
' the designer's component container before passing control to the base form's disposal. The state
' fields begin at their type defaults (False, Nothing, or a Guid's default value) until other code
' sets them.
Imports Tortenix.DataObject
Imports Tortenix.Models
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmResourceHireLoan
    Inherits frmInputBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only when disposing is True, which is an explicit Dispose call.
        ' During finalization, other managed objects may already have been finalized, so they are
        ' not touched on that path.
        If disposing Then
            ' The components field stays Nothing when the designer never created a container, and
            ' this check prevents a NullReferenceException in that case.
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        ' The base call runs on both the disposing and the finalizing path so that frmInputBase
        ' can release what it holds. Without it, those resources would stay allocated.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because this and the following control fields are declared WithEvents, assigning a new
    ''' instance detaches Handles-clause handlers from the old control and attaches them to the new
    ''' one.
    ''' </summary>
    Friend WithEvents tbResourceHireLoan As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents splitPupilPayerSearch As System.Windows.Forms.SplitContainer
    Friend WithEvents TortenixResourceRequirement1 As Dashboard.TortenixResourceRequirement
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents splitResourceRequirement As System.Windows.Forms.SplitContainer
    Friend WithEvents dtpPrintedAgreement As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents txtHireLoanNotes As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents dtpSignedAgreement As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblNotes2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents pnlHirer As System.Windows.Forms.Panel
    Friend WithEvents cbxHirer As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblHirer As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents gbxHireDetails As System.Windows.Forms.Panel
    Friend WithEvents cbxActivityRate As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblActivityRate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxRemission As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblBillingType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkRemission As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxBillingType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkTeacher As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents dtpAgreementStarts As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblProvided As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkAgreementPrinted As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblHireType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkAgreementSigned As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents dtpAgreementEndDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents chkAgreementEndDate As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkDateReturned As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents dtpReturnDue As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpDateReturned As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpProvided As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents chkReturnDue As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblLastReturnDueLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblLastReturnDue As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents gbxPayerDetails As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txtPayerSearch As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents gbxPupilDetails As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txtPupilSearch As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents gbxResourceDetails As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents pnlResourceDetails As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents lblResourceType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblRefID As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblSerialNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtResourceType As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtResourceRefID As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtResourceSerialNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnSelectPayer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSelectPupil As Infragistics.Win.Misc.UltraButton
    Friend WithEvents gbxAssignmentDetails As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblDateProvided As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxRequirementResourceType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents pnlHireDetails As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents cbxTeacher As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkRequirementResourceType As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkVAT As Infragistics.Win.UltraWinEditors.UltraCheckEditor

#Region "Private Class Level Member Fields"
    ''' <summary>
    ''' A Guid is a structure and can never be Nothing. An unassigned value is simply its default,
    ''' so a Nothing check cannot show whether this field was ever set.
    ''' </summary>
    Private m_ContactID As Guid
    ''' <summary>
    ''' Starts as False, and being a plain field it raises no notification when it changes.
    ''' </summary>
    Private m_Initialised As Boolean
    Private StandAlone As Boolean
    Private KeepOnFalse As Boolean
#End Region
#Region "Public Properties"
    ''' <summary>
    ''' This is a public field rather than a property, so outside code can read it or replace the
    ''' whole record object directly. It is Nothing until something assigns it.
    ''' </summary>
    Public tblResourceHireLoan As Tortenix.DataObject.Models.tblResourceHireLoan
    ''' <summary>
    ''' Auto-implemented property with a hidden backing field. It starts as False.
    ''' </summary>
    Public Property HasChanges As Boolean
    Public IsNewHire As Boolean
    Private m_IsMultiResourceHire As Boolean
#End Region
#Region "Accessible Functions"
    Private m_RecordCardType As String
    Private m_ContainerToolbarsManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager


    ''' <summary>This list is used to track resources that have been made unavailable for selection when the resource hire form is loading.  If the form closes before saving, then these resources will be made available for selection</summary>
    ''' <remarks>Each item is added to the list when iterated through the resource allocation datasource</remarks>
    Private m_ResourcesMadeNonAvailableInMemoryList As List(Of Guid)
    ''' <summary>
    ''' Public and declared without New, so this list is Nothing until an instance is assigned. Any
    ''' code that adds to it must create the list first.
    ''' </summary>
    Public m_tblPupilTuitionListToBeUpdated As List(Of Tortenix.DataObject.Models.tblPupilTuition)
    Private m_PupilID As Guid
    ''' <summary>
    ''' Despite the m_ prefix, this is a public auto-implemented property, so it is part of the
    ''' form's public surface. It starts as False.
    ''' </summary>
    Public Property m_IsResourceHireLoanNew As Boolean
    Private m_chkVATVisible As Boolean

#End Region
End Class
