' Declares the state of a Windows Forms user control as one part of a partial class. The state
' covers Infragistics grid, combo and label controls with a binding source, lists and single
' records of data-model types, a from/to date pair, flags and two public events. This part holds
' no methods; it only declares members.
Imports System.ComponentModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class TortenixSchedulePupils
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared Friend WithEvents, so methods of this class can handle these controls' events
    ''' through Handles clauses, and any code in the same assembly can reach the controls.
    ''' </summary>
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents cbxCoachRouteStop As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxCoachRoute As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents dgTuition As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents lblScheduled As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblContactTime As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblPupilCnt As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents bsPupilTuition As System.Windows.Forms.BindingSource
    Friend WithEvents cbxActivityRatePerPupil As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxPayscale As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxSubsidy As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxRemission As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxAssessment As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxSubject As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxLeaveReason As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxGroup As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxPayerRemission As Infragistics.Win.UltraWinGrid.UltraCombo

#Region "Variables"

    ''' <summary>
    ''' Holds only Guid keys rather than whole records, so matching against these pupils compares
    ''' identifiers.
    ''' </summary>
    Private m_ActivityPlanPupilsInMemory As List(Of Guid)

#Region "Date Range"
    Private m_FromDate As Date
    Private m_ToDate As Date
#End Region

    ''' <summary>
    ''' A list and a single record of the same type are kept side by side; nothing in this part ties
    ''' the single record to an entry of the list.
    ''' </summary>
    Private m_tblActivityPlanList As List(Of tblActivityPlan)
    Private m_tblActivityPlan As tblActivityPlan
    Private m_tblPupilTuitionList As List(Of tblPupilTuition)
    Private m_tblDiaryVenueList As List(Of tblDiaryVenue)

    ' Control which holds the relevant toolbar manager for cut and paste etc
    Dim m_ContainerToolBarManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    ' Variable to hold previously assigned toolbar menu display function
    Dim m_dShowPopupMenu As [Delegate]
    ''' <summary>
    ''' Like the pupil list above, this keeps only Guid keys.
    ''' </summary>
    Private m_ActivityPlanProvisionsInMemory As List(Of Guid)


#End Region

    ''' <summary>
    ''' Pupil Assessment
    ''' </summary>
    ''' <remarks></remarks>
    Private m_tblParameterEducation As tblParameterEducation
    ''' <summary>
    ''' Avaiable assessments.
    ''' </summary>
    ''' <remarks></remarks>
    Private m_listAssessment As List(Of dtoAssessmentLookup)

    ''' <summary>
    ''' Flag to display radio buttons to align pupls to the school
    ''' </summary>
    ''' <remarks></remarks>
    Private hideSchoolRadio As Boolean

#Region "Events"
    ''' <summary>
    ''' Only code inside this class can raise these events, with RaiseEvent; outside code subscribes
    ''' with AddHandler or a WithEvents field.
    ''' </summary>
    Public Event ActivityPlanListModified As ActivityPlanListModifiedEventHandler
    Public Event RequestSave As RequestSaveEventHandler
#End Region

    Private m_SelectedProvision As tblProvision
    ''' <summary>
    ''' Both flags start as False until assigned, as Boolean fields do in Visual Basic.
    ''' </summary>
    Private m_ShowPupilBilling As Boolean
    Private m_IsSchoolBilled As Boolean

End Class
