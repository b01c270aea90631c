' Declares the controls and form-level state for a teacher record card that inherits
' frmRecordCardBase. As a partial class, these designer-managed fields combine with the rest of
' the class at compile time. Most fields are Infragistics tab pages, toolbar managers with their
' dock areas, grids, editors and two binding sources. All of the controls are declared WithEvents,
' so Handles clauses in the class can attach to their events. The remaining fields hold message
' constants, access levels and flags, which keep their type defaults until code in the class sets
' them.
Imports System.Drawing.Imaging

Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Public Class frmTeacher
    Inherits Tortenix.Dashboard.frmRecordCardBase

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each toolbar-bearing tab gets four dock areas, one per edge of its container, where an
    ''' UltraToolbarsManager lays out the toolbars docked to that edge.
    ''' </summary>
    Private WithEvents _tabActivities_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _tabActivities_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _tabActivities_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _tabActivities_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _tabPayScales_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _tabPayScales_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _tabPayScales_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _tabPayScales_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents QualificationsTab As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents QualificationsTab_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents dgQualification As Infragistics.Win.UltraWinGrid.UltraGrid
    Private WithEvents _QualificationsTab_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    ''' <summary>
    ''' Toolbars manager for the qualifications tab, with that tab's four dock areas declared around
    ''' it. Because it is WithEvents, its tool clicks can be handled with a Handles clause.
    ''' </summary>
    Friend WithEvents Qualifications As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Private WithEvents _QualificationsTab_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _QualificationsTab_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _QualificationsTab_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    ''' <summary>
    ''' Pairs by name with the _frmBase_Fill_Panel dock areas declared on either side of it.
    ''' </summary>
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Private WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    ''' <summary>
    ''' A BindingSource keeps a current position over its data, so every control bound to it shows
    ''' the same item and moves together.
    ''' </summary>
    Friend WithEvents bsTeacherQualification As System.Windows.Forms.BindingSource
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TortenixContactListMembership1 As Tortenix.Dashboard.TortenixContactListMembership
    Friend WithEvents TabTimesheets As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TabTimesheets_Fill_Panel As System.Windows.Forms.Panel
    Private WithEvents _TabTimesheets_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    ''' <summary>
    ''' Timesheets and Payments are separate toolbar managers, so each raises its own tool events
    ''' and needs its own handlers.
    ''' </summary>
    Friend WithEvents Timesheets As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents Payments As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Private WithEvents _TabTimesheets_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _TabTimesheets_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _TabTimesheets_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    ''' <summary>
    ''' Named as a user profile but typed TortenixContactPublishProfile, so its members come from
    ''' that type.
    ''' </summary>
    Friend WithEvents TortenixUserPublishProfile1 As Tortenix.Dashboard.TortenixContactPublishProfile
    Friend WithEvents bsFTE As System.Windows.Forms.BindingSource
    Friend WithEvents txtLandLine2 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblOtherTelNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tabTeacherPayments As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl8 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl9 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TortenixEvents1 As Tortenix.Dashboard.TortenixEvents
    ''' <summary>
    ''' The mask restricts which characters can be typed and where, so entered text follows the
    ''' mask's layout.
    ''' </summary>
    Friend WithEvents meSortCode As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents UltraTabPageControl10 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TortenixResourceHireLoan1 As Tortenix.Dashboard.TortenixResourceHireLoan
    Friend WithEvents TortenixSchedule1 As Tortenix.Dashboard.TortenixSchedule
    Friend WithEvents htmlBio As Tortenix.CoreV4.TortenixHTML

#Region " Constants "

    ''' <summary>
    ''' Message text stating the precondition that at least one teacher payscale exists. Keeping it
    ''' as a constant gives identical wording wherever it is shown.
    ''' </summary>
    Private Const NO_PAYSCALES_ERROR As String = "Please define one or more Teacher Payscales to use this function"
    ''' <summary>
    ''' Counterpart message for the precondition that at least one activity exists.
    ''' </summary>
    Private Const NO_ACTIVITIES_ERROR As String = "Please define one or more Activities to use this function"

#End Region

#Region " Declarations "

    ''' <summary>
    ''' Holds a separate reference from the designer control TortenixTeacherPayment1, although the
    ''' names differ only by the trailing 1; it stays Nothing until code assigns it.
    ''' </summary>
    Private TortenixTeacherPayment As TortenixTeacherPayment
    ' A record behind the scenes
    Private tblTeacher As tblTeacher
    ''' <summary>
    ''' Starts False, as VB Boolean fields do, until code in the class sets it.
    ''' </summary>
    Private TeacherDisplayed As Boolean
    ''' <summary>
    ''' Stays Nothing until assigned. An ArrayList holds Object, so items need a cast when read
    ''' back.
    ''' </summary>
    Private Activities As ArrayList
    ''' <summary>
    ''' These three access levels start at 0 until assigned, and nothing here defines their scale.
    ''' </summary>
    Private m_TeacherPayDetailUserAccess As Integer
    Private m_TeacherScheduleUserAccess As Integer
    Private m_TeacherActivityUserAccess As Integer

    ' Defect 1371
    Private m_OriginalDateFinished As DateTime
    ' Defect 1371
#End Region

    ''' <summary>
    ''' Stays Nothing until assigned. Because the field shares its type's name, the bare name inside
    ''' this class refers to the field.
    ''' </summary>
    Private TortenixContactActivity As TortenixContactActivity

    ''' <summary>
    ''' Listeners attach with AddHandler or through a WithEvents reference to the form. The
    ''' UpdateContactEventHandler delegate fixes the arguments a RaiseEvent passes to them.
    ''' </summary>
    Public Event UpdateContact As UpdateContactEventHandler
    ' Defect 1515
    Private ConvertFromContact As Boolean
    ' Defect 1515
#Region " Drawing Code "

#End Region

End Class
