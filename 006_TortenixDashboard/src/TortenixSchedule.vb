Imports Infragistics.Win
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinSchedule
Imports Infragistics.Win.UltraWinTabControl
Imports Tortenix.Framework
Imports System.Windows.Forms


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class TortenixSchedule

    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TortenixDiary1 As Tortenix.Dashboard.TortenixScheduleDiary
    Friend WithEvents cbxVenueRoom As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxVenueRoomAll As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxSubsidy As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxAssessment As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents lblTotalDuration As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxPaymentType As Infragistics.Win.UltraWinGrid.UltraCombo

    ''' <summary>
    ''' If nothing has subscribed, raising this event does nothing.
    ''' </summary>
    Public Event ProgressPercentage As ProgressPercentageEventHandler

    Private UpdateContext As Tortenix.DataObject.UpdateContext
    Public isInitialised As Boolean


#Region "Enums"

    Private ContainerToolBarManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager

#End Region

#Region "Private Variables"

    Private m_WaitingListState As WaitingListStateEnum
    Private m_ShowPupilBIlling As Boolean
    Private m_ownerName As String
    ''' <summary>
    ''' Date is a value type, so these hold Date's default value until assigned, never Nothing.
    ''' </summary>
    Private m_FromDate As Date
    Private m_Todate As Date
    Private m_ownerType As String
    Private m_ownerId As Guid
    ''' <summary>
    ''' A Hashtable stores keys and values as Object, so every read needs a cast that can fail at
    ''' run time. Indexing a missing key returns Nothing rather than throwing.
    ''' </summary>
    Private m_htTeachers As Hashtable
    Private m_htTaskResultRow As Hashtable
    Private m_htVenueRooms As Hashtable ' keyed on the venue roomid returns on object that can be used to populate the cbxVenueRoom, keyed on VenueType_ID
    ''' <summary>
    ''' Stored as a Byte, so only indices 0 to 255 fit. Assigning a larger Integer raises
    ''' OverflowException while integer overflow checks are on.
    ''' </summary>
    Private m_SelectedAcademicYearIndex As Byte

    ''' <summary>
    ''' These are untyped Delegates. Calls must go through DynamicInvoke, so a wrong argument count
    ''' or type fails at run time rather than at compile time. Each stays Nothing until assigned.
    ''' </summary>
    Private m_dModifiedCallBack As [Delegate]
    Private m_dRequestSaveCallBack As [Delegate]
    Private m_dDisplayActionInProgress As [Delegate]
    Private m_dShowPopupMenu As [Delegate]

    Private m_modified As Boolean
    Private m_CurrentProvisionType As Guid
    Dim hideSchoolRadio As Boolean
    Private m_CurrentProvisionTypeDsc As String
    Private m_funding As Guid
    Private m_getScheduleRequired As Boolean
    Private m_ScheduleRequiresSummaryUpdate As Boolean

    ''' <summary>
    ''' None of these lists is created here, so each is Nothing until assigned. Reading one before
    ''' that throws NullReferenceException.
    ''' </summary>
    Dim m_ActivityPlanProvisionsLoading As List(Of System.Guid) 'activity plans that have been clicked to be loaded but might not have loaded yet
    Dim m_ActivityPlanProvisionsInMemory As List(Of System.Guid) 'activity plans provisions that have been loaded
    Dim m_tblProvisionTypeList As List(Of tblProvisionType)

    Dim m_dgActivityPlanHandlersEnabled As Boolean
    Dim m_dgScheduleHandlersEnabled As Boolean
    Dim m_dgProvisionHandlersEnabled As Boolean

    Dim m_TeacherList As List(Of Guid)

    Dim m_TeacherDiaryLoaded As List(Of Guid)

    Dim draggingObject As Boolean

    Dim ActivityPlansRead As Integer

    'when loading data these collections store reference to database objects
    'these reference objects are bound to the grids. Once the actual data has been loaded
    'we match the actual data to the grids to populate the grids correctly.
    'when we save the grids object the database object must contain the current version on objects
    'but we need to save only data that is reallty changed. So we only copy modified data from the 
    'grid objects onto the database objects. As a result only really changed data is saved to the database
    'EACH DML FUNCTION MUST PERFORM THIS MAPPING
    Dim m_tblActivityPlanList As List(Of tblActivityPlan)
    Dim m_tblPupilTuitionList As List(Of tblPupilTuition)
    Dim m_tblPupilWaitingListList As List(Of tblPupilWaitingList)
    Dim m_tblDiaryVenueList As List(Of tblDiaryVenue)
    Dim m_tblCalendarExcludeDateList As List(Of tblCalendarExcludeDate)
    Dim m_tblParameterEducation As tblParameterEducation
    ''' <summary>
    ''' Nullable so that "no value" is kept apart from any real Guid. Check HasValue before reading
    ''' Value, which throws InvalidOperationException when empty.
    ''' </summary>
    Dim m_TeacherChangeOrgId As System.Nullable(Of Guid)
    Dim m_LockSchedule As Boolean

    Private m_ProvisionStatusContextMenue As ContextMenu


#End Region


End Class
