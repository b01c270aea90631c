' Declares the controls and record state of a subscription record card, a form built on
' frmRecordCardBase. The controls cover a details tab with name, rate, billing type, ledger code,
' department, remission and attendance settings, plus tabs for current members and leavers, each
' with a grid, a binding source and a toolbar manager. Private fields hold the subscription
' entity, a list of its member rows, and two Boolean flags named for the members and leavers tabs.
' Dispose releases the designer's component container before handing off to the base form.
Option Explicit On
Option Strict On

Imports Tortenix.DataObject
Imports Tortenix.DataProxy

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSubscription
    Inherits frmRecordCardBase

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring controls WithEvents lets Handles clauses in this partial class attach to their
    ''' events, and assigning a new instance to a field rewires those handlers automatically.
    ''' </summary>
    Friend WithEvents lblSubscriptionName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtSubscriptionName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents TabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents TabDetails As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblActivityRate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxDefaultActivityRate As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents TabCurrentMembers As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents dgMembers As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents DataView1 As System.Data.DataView
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents TabCurrentMembers_Fill_Panel As System.Windows.Forms.Panel
    ''' <summary>
    ''' Each toolbar manager is paired with its own set of four dock areas, declared below with the
    ''' matching tab name in their prefix.
    ''' </summary>
    Friend WithEvents tbCurrentMembers As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents tbLeavers As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents tabLeavers As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents _tabLeavers_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _tabLeavers_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _tabLeavers_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _tabLeavers_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TabCurrentMembers_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TabCurrentMembers_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TabCurrentMembers_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TabCurrentMembers_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxSubscriptionBillingType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents dgLeavers As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents bsCurrentMembers As BindingSource
    Friend WithEvents bsLeavers As BindingSource
    Friend WithEvents chkCentreAttendance As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkGroupMembership As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxLedgerCode As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblLedgerCode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxActivityRate As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxRemission As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxPayerRemission As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblDepartment As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxDepartment As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxLeaveReason As Infragistics.Win.UltraWinGrid.UltraCombo
    ''' <summary>
    ''' Held WithEvents like the controls, so this child form's events can also be handled through
    ''' Handles clauses in this class.
    ''' </summary>
    Friend WithEvents SubscriptionMemberfrm As frmSubscriptionMember

    ' This form code is split into two sections - Main, and Members Tab.
    ' Main holds the main Setup details on this subscription, and the logic to add required data into the database.
    ' Members Tab holds the list of members currently assigned.

#Region "Main"

    ''' <summary>
    ''' Within this class the bare name tblSubscription resolves to this field, so any reference to
    ''' the entity type must use the qualified name.
    ''' </summary>
    Private tblSubscription As Tortenix.DataObject.Models.tblSubscription
    Private ListofTblSubscriptionMembers As List(Of Tortenix.DataObject.Models.tblSubscriptionMember)
    Private m_dtCredit As DataTable
    ''' <summary>
    ''' Typed as Object, so under Option Strict On any member access on this field or the next needs
    ''' an explicit cast first.
    ''' </summary>
    Private m_tblDLCredit As Object
    Private m_tblDLInvoice As Object
    ''' <summary>
    ''' Like any Boolean field, both flags start False until code in this class sets them.
    ''' </summary>
    Private MembersLoaded As Boolean
    Private LeaversLoaded As Boolean

#End Region

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are disposed only when disposing is True; on a finalizer pass they
        ' may already be finalized and must not be touched.
        If disposing Then
            ' components stays Nothing when no container was created, and this check avoids a
            ' NullReferenceException in that case.
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        ' The base Dispose runs on both paths and last, so frmRecordCardBase and the Form chain
        ' release their resources after this class's.
        MyBase.Dispose(disposing)
    End Sub

#Region "Members Tab"


#End Region

End Class
