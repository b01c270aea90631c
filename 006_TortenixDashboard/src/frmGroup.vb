' Declares part of a form derived from frmRecordCardBase. It holds Infragistics toolbar dock
' areas, combo boxes, check boxes, a tab page and a TortenixResourceHireLoan control. It also
' keeps private Boolean flags and group model objects as per-instance state.
Imports Tortenix.DataObject.Models

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGroup
    Inherits Tortenix.Dashboard.frmRecordCardBase

    ''' <summary>
    ''' Because these are declared WithEvents, handlers in this class can bind to them through
    ''' Handles clauses; each field is Nothing until assigned.
    ''' </summary>
    Friend WithEvents _Panel1_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _Panel1_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _Panel2_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _Panel2_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _Panel2_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _Panel2_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents cbxCurrentMemberBillingType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxLeaversBillingType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents chkAvailableOnline As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkDefaultActivityRate As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxDefaultActivityRate As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents TortenixResourceHireLoan1 As TortenixResourceHireLoan

    ''' <summary>
    ''' Visual Basic starts every Boolean field as False, so each flag below reads False on a new
    ''' instance until code sets it.
    ''' </summary>
    Private ScheduleDisplayed As Boolean
    Private HireDetailsDisplayed As Boolean
    Private WaitingListLoaded As Boolean
    Private ContactActivitiesDisplayed As Boolean
    Private draggingObject As Boolean
    Private m_ManualDebtorAccountNo As Boolean
    ''' <summary>
    ''' Holds a single group model object; Nothing until assigned.
    ''' </summary>
    Private tblGroup As Global.Tortenix.DataObject.Models.tblGroup
    Private FormShown As Boolean
    Private MembersLoaded As Boolean
    Private SchedulesLoaded As Boolean
    ''' <summary>
    ''' Starts as Nothing rather than an empty list, so reading it before assignment throws.
    ''' </summary>
    Private tblGroupWaitingListList As List(Of Global.Tortenix.DataObject.Models.tblGroupWaitingList)
    Private TortenixSchedule As Global.Tortenix.Dashboard.TortenixSchedule
    Private RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab
    Private NumberEntered As Boolean
End Class
