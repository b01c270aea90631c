' Declares the controls and private state of a user control for pupil tuition data: lookup combos,
' three grids, two split containers, a tab page, a toolbar manager with four dock areas, and three
' binding sources. Every control field is Friend WithEvents, so handlers in other parts of this
' partial class can attach to their events with Handles clauses. The Dispose override releases the
' components container before the base control is disposed. The private fields hold a pupil, its
' tuition and diary venue lists, two delegate callbacks and a show-all flag, all starting as
' Nothing or False until assigned.
Imports System.ComponentModel
Imports Infragistics.Win.AppStyling.Runtime
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinListView
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.Core
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Enumerations
Imports Tortenix.DataObject.Models

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class TortenixPupilTuition
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the components container
        ' throws.
        Try
            ' components stays Nothing when no container was created, and it is only disposed on
            ' an explicit Dispose call, not when disposing is False.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cbxAssessment As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxLeaveReason As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxSubject As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxTeacher As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxActivityRateChargePerPupil As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxActivityPlan As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents dgLessonPlanDetail As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents tabLessonHistory As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents cbxTeachingGroup As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxLessonType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxAttendance As Infragistics.Win.UltraWinGrid.UltraCombo
    ''' <summary>
    ''' tbManager places its toolbars into the four dock areas below, one for each edge of the
    ''' control.
    ''' </summary>
    Friend WithEvents tbManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _TortenixPupilTuition_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixPupilTuition_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixPupilTuition_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixPupilTuition_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents dgTuition As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents cbxActivityRateChargeByTime As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxSubsidy As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxRemission As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxCoachRoute As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxCoachRouteStop As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxBillingType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents bsPupilTuition As System.Windows.Forms.BindingSource
    Friend WithEvents bsPupilProvision As System.Windows.Forms.BindingSource
    Friend WithEvents cbxActivityRate As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents dgPupilBillingPeriod As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents cbxBillingPeriod As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents bsPupilBillingPeriod As System.Windows.Forms.BindingSource
    Friend WithEvents cbxFunding As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxCourse As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxCourseModule As Infragistics.Win.UltraWinGrid.UltraCombo

    ''' <summary>
    ''' The field shares its name with its type, so in expressions inside this class the bare name
    ''' refers to the field, which is Nothing until assigned.
    ''' </summary>
    Private UpdateContext As UpdateContext

#Region " Form Declaration"

    ''' <summary>
    ''' Class-level Dim fields are Private, and these object and list references start as Nothing.
    ''' </summary>
    Dim m_tblPupil As tblPupil
    Dim m_tblPupilTuitionList As List(Of tblPupilTuition)
    Dim m_tblDiaryVenueList As List(Of tblDiaryVenue)
    ''' <summary>
    ''' The brackets escape the Delegate keyword, so these fields are typed as System.Delegate and
    ''' can hold any delegate, which must be cast or called through DynamicInvoke to run.
    ''' </summary>
    Dim m_dModifiedCallback As [Delegate]
    Dim m_dShowPopupMenu As [Delegate]
    Dim m_ShowAll As Boolean
    ''' <summary>
    ''' A toolbars manager reference kept apart from tbManager, Nothing until assigned.
    ''' </summary>
    Dim ContainerToolBarManager As UltraToolbarsManager

#End Region

End Class
