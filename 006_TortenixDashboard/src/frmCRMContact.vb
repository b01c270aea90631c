' Declares the controls, state fields and events of a contact record card form that extends
' frmRecordCardBase, with its controls spread across the pages of an Infragistics tab control.
' Grids, combos, text editors, a date picker, an address control and a picture box with two
' buttons are declared next to the BindingSource fields. Every control is declared WithEvents, so
' methods in other parts of this partial class can handle their events through Handles clauses.
' Dispose releases the components container first and then hands cleanup to the base form.
Imports Tortenix.DataObject.Models

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCRMContact
    Inherits frmRecordCardBase

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each BindingSource field stays Nothing until something assigns it, and a WithEvents field
    ''' that is Nothing raises no events to its handlers.
    ''' </summary>
    Friend WithEvents bsContactCategories As System.Windows.Forms.BindingSource
    Friend WithEvents bsConvertTo As System.Windows.Forms.BindingSource
    Friend WithEvents bsChildContacts As System.Windows.Forms.BindingSource
    Friend WithEvents bsParentContacts As System.Windows.Forms.BindingSource
    ''' <summary>
    ''' The UltraTabPageControl fields below are this control's pages. Controls placed on
    ''' UltraTabSharedControlsPage1 appear on every tab rather than on one page.
    ''' </summary>
    Friend WithEvents tcContact As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents dgContactCategories As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents lblDOB As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxJobRole As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnAddRole As Infragistics.Win.Misc.UltraButton
    Friend WithEvents TortenixName1 As Tortenix.CoreV4.TortenixName
    Friend WithEvents dgParentContacts As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents lblAddress As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dgChildContacts As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents TortenixAddress1 As TortenixAddress
    Friend WithEvents cbxConvert As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblEmail As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblFax As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblMobile1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtPosition As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblLandline1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtKnownAs As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtEmail As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblKnownAs As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtFax As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblPosition As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtMobile1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtWebsiteURL As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtLandline1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblWebsiteURL As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents TortenixDatePicker1 As TortenixDatePicker
    Friend WithEvents btnPhoto As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblMobile2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnDeletePhoto As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblLandline2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents pbxPhoto As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents txtMobile2 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtLandline2 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents dgOpportunity As Infragistics.Win.UltraWinGrid.UltraGrid
    ''' <summary>
    ''' These four dock areas are the top, bottom, left and right edges where an
    ''' UltraToolbarsManager's toolbars can be docked.
    ''' </summary>
    Friend WithEvents _tabLeavers_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _tabLeavers_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _tabLeavers_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _tabLeavers_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents cbxDepartment As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxUser As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents bsOpportunity As System.Windows.Forms.BindingSource
    Friend WithEvents chkJobRole As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxBusinessType As Infragistics.Win.UltraWinGrid.UltraCombo
    ''' <summary>
    ''' An UltraToolbarsManager places its toolbars into dock areas such as the four declared above.
    ''' </summary>
    Friend WithEvents tbOpportunity As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TortenixContactActivity1 As TortenixContactActivity

#Region " Variables "

    ''' <summary>
    ''' Holds the tblContact instance this card works on. It is Nothing until assigned, so any code
    ''' that reads it must allow for that case.
    ''' </summary>
    Private m_tblContact As tblContact

    ''' <summary>
    ''' Both lists start as Nothing. Code must create each List before calling Add, or the call
    ''' throws a NullReferenceException.
    ''' </summary>
    Private m_listContactCategories As List(Of String)

    Private m_listConvertTo As List(Of String)

    ''' <summary>
    ''' Both flags start as False, the default for a Boolean field, and change only when other code
    ''' sets them.
    ''' </summary>
    Private NumberEntered As Boolean
    Private CorrespondenceLoaded As Boolean

#End Region

#Region "Events"

    ''' <summary>
    ''' Handlers attached by other code must match the signatures of these delegate types.
    ''' </summary>
    Public Event ContactChanged As ContactChangedEventHandler
    ''' <summary>
    ''' RaiseEvent on an event with no attached handlers does nothing, so raising any of these needs
    ''' no listener check.
    ''' </summary>
    Public Event ContactCreated As ContactCreatedEventHandler

    ''' <summary>
    ''' A handler for either save event must match the signature of its delegate type.
    ''' </summary>
    Public Event SchoolContactSave As SchoolContactSaveEventHandler
    Public Event DebtorContactSave As DebtorContactSaveEventHandler

#End Region

#Region " Forms "

    ''' <summary>
    ''' WithEvents lets methods of this class handle this form's events through Handles clauses.
    ''' Assigning a new instance moves those handlers to it and detaches them from the previous
    ''' instance.
    ''' </summary>
    Friend WithEvents m_frmAccount As frmCRMAccount

#End Region

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form's cleanup always runs, even if disposing the
        ' component container throws.
        Try
            ' Components are released only when disposing is True, meaning Dispose was called
            ' explicitly. When it is False, other managed objects must not be touched. The Nothing
            ' check covers a form where no container was ever assigned.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
