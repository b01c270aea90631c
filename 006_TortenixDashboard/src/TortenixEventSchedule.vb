' Designer-generated half of a user control that lays out an event-schedule screen: a toolbar
' manager with four dock areas around a fill panel, split containers holding grids for schedules,
' delegates and group bookings, plus lookup combos and count labels. Dispose releases the
' designer's component container and then the base control. The private fields hold an event
' identifier, booking option flags, two stored delegates, a schedule list with a separate count,
' an update context and a ribbon tab.
Imports Infragistics.Win.UltraWinListView

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class TortenixEventSchedule
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base control is still disposed if releasing the component
        ' container throws.
        Try
            ' Components are released only on an explicit Dispose (disposing is True) and only
            ' when a container exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tbEventSchedules As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents TortenixExams_Fill_Panel As System.Windows.Forms.Panel
    ''' <summary>
    ''' There is one dock area for each edge of the control, and the toolbar manager places its
    ''' toolbars in these.
    ''' </summary>
    Friend WithEvents _TortenixExams_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixExams_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixExams_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixExams_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents dgEventSchedules As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents TblEventScheduleBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents cbxCentre As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxTeacher As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents dgEventDelegates As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents tblEventDelegateBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents lblDelegateCnt As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblMax As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblMin As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxCancelReason As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents dgGroupBookings As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents tblEventGroupBookingBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents cbxPayScale As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxTaskResult As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblAttended As Infragistics.Win.Misc.UltraLabel

#Region " Private Fields "

    ''' <summary>
    ''' Holds Guid.Empty until a value is assigned.
    ''' </summary>
    Private m_EventID As Guid
    Private m_EnableGroupBookings As Boolean
    Private m_EnableAdultAndChildBooking As Boolean
    Private m_AllocatePlacesToAccess As Boolean
    ''' <summary>
    ''' Typed as the base Delegate class, so a delegate of any signature fits, with no compile-time
    ''' check of its parameters.
    ''' </summary>
    Private m_dCallBack As [Delegate]

    Private m_dShowPopupMenu As [Delegate]

    '--Schedule
    Private m_listEventSchedules As List(Of DataObject.Models.tblEventSchedule)
    Private SchedulesCount As Integer

    Private UpdateContext As DataObject.UpdateContext

    Private ContainerToolbar As Infragistics.Win.UltraWinToolbars.RibbonTab


#End Region

End Class
