' Declares the controls and working state of a Windows Forms dialog for editing a diary activity,
' together with its disposal logic and two events. The controls are tab pages, grids, combos,
' date/time editors and binding sources, which the other parts of this partial class wire up
' through WithEvents. The dialog state kept here includes a modified flag, the schedule and venue
' records, and the lists of activity plans, venues and pupil tuition. Dispose releases the
' designer's component container before the base form tears down its window and child controls.
Option Compare Binary
Option Explicit On
Option Strict On
Imports System.Diagnostics
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports Infragistics.Win
Imports Tortenix.Core
Imports Tortenix.Connector
Imports Tortenix.DataObject.Models
Imports Zendevio.Models
Imports Infragistics.Documents.Excel
Imports Tortenix.Dashboard.Diary

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDiaryActivity
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form is disposed even if releasing the component
        ' container throws.
        Try
            ' When disposing is False, the call comes from the finalizer, and other managed
            ' objects must not be touched then. components stays Nothing when the designer added
            ' nothing that needs the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form call releases the window handle and disposes the child controls, so it
            ' has to run last.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private frmAppointmentDialog_Fill_Panel As System.Windows.Forms.Panel
    Private _AppointmentDialog2007_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private _AppointmentDialog2007_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private _AppointmentDialog2007_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private _AppointmentDialog2007_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private pnlAppointment As System.Windows.Forms.Panel
    Private lblSeparator2 As Infragistics.Win.Misc.UltraLabel
    Private lblDate As Infragistics.Win.Misc.UltraLabel
    Private ultraSpellChecker1 As Infragistics.Win.UltraWinSpellChecker.UltraSpellChecker
    Private cmdClose As System.Windows.Forms.Button
    ''' <summary>
    ''' WithEvents lets methods in other parts of this partial class handle these controls' events
    ''' through Handles clauses.
    ''' </summary>
    Friend WithEvents tabControl As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents ilSmall As System.Windows.Forms.ImageList
    Friend WithEvents ilLarge As System.Windows.Forms.ImageList
    Friend WithEvents tabTeachers As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tcMain As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage2 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabAppointment As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPupils As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents cbxTaskResultEdit As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxTeacher As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents dgDiaryUser As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents dtpStartDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpStartTime As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpEndTime As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblSubject As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxLessonTaskResult As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblLessonTaskresult As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tbManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents DgPupilAttendance As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents cbxAttendance As Infragistics.Win.UltraWinGrid.UltraCombo
    ''' <summary>
    ''' These binding sources sit between the data lists and the grids, so changing a DataSource
    ''' here rebinds the grid without touching the grid's own layout.
    ''' </summary>
    Friend WithEvents bsTeachers As System.Windows.Forms.BindingSource
    Friend WithEvents bsPupils As System.Windows.Forms.BindingSource
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents lblOriginalActivityDay As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dgDiaryUserOriginal As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents bsDiaryUserOriginal As System.Windows.Forms.BindingSource
    Friend WithEvents lblOriginalActivityDuration As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblOriginalActivityTime As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cbxCentreRoom As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkCentreRoom As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblSessionInfo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents txtNotes As Infragistics.Win.UltraWinEditors.UltraTextEditor

    ''' <summary>
    ''' This is the prompt text used when asking whether pending edits should be applied.
    ''' </summary>
    Private Const MSG_APPLY_CHANGES As String = "Do you want to apply the changes?"

    Private m_tblParameterEducation As tblParameterEducation
    Private m_TemptblDiaryVenue As tblDiaryVenue
    Private m_tblDiaryVenue As tblDiaryVenue
#Region " Public Interfaces "
    ''' <summary>
    ''' A Dim at class level declares a Private field, so the fields in this region are not public,
    ''' whatever the region name says.
    ''' </summary>
    Dim m_modified As Boolean
    Dim m_SingleTeacherLesson As Boolean

    Dim m_UserTypeID As Guid

    Dim m_tblActivityPlanList As List(Of tblActivityPlan)

    Private m_tblSchedule As tblSchedule


    Private m_tblDiaryVenueList As List(Of Tortenix.DataObject.Models.tblDiaryVenue)
    Private m_tblPupilTuitionList As List(Of Tortenix.DataObject.Models.tblPupilTuition)

    ''' <summary>
    ''' The Hashtable is non-generic, so with Option Strict On every value read from it needs an
    ''' explicit cast to its real type.
    ''' </summary>
    Private m_htTeachers As Hashtable

    Dim m_tblTeacherContractLineDetail As tblTeacherContractLineDetail
#End Region
    Dim m_currentStartDate As DateTime

#Region "Scheduling Types"

    ''' <summary>
    ''' ReadOnly only fixes the array reference after construction; the elements can still be
    ''' reassigned. The reference itself can only be set in the declaration or a constructor.
    ''' </summary>
    Private ReadOnly VenueTypes As String()
    Private ReadOnly VenueTypesAbbrv As String()
#End Region


#Region " Member Variables "
    Private referenceTimeForStart As Integer

#End Region  'Member Variables

#Region " Events "

    ''' <summary>
    ''' RaiseEvent does nothing when no handler is attached, so raising this event needs no null
    ''' check.
    ''' </summary>
    Public Event ExtraSessionCreated As ExtraSessionCreatedEventHandler

    Public Event DiaryVenueModified As DiaryVenueModifiedEventHandler

    ''' <summary>
    ''' displayMode is a private field even though it sits in the Events region.
    ''' </summary>
    Private displayMode As DisplayModeEnum

#End Region 'Events



End Class
