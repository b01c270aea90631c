' Declares the contract shared by editable view models. It covers object state and modification
' tracking, and links to the parent, root, display panel and display container. It also covers a
' toolbar, a busy indicator with stages and progress, and the save, undo and exit checks. The file
' also declares standalone enums for image types, publishing, report layout, media, page borders,
' tabs, option kinds and schedule views.
Imports Tortenix.Xperios.Core

''' <summary>
''' Members carry no explicit values, so they number from 0 in order: BMP is 0 and TIF is 4.
''' </summary>
Public Enum ImageTypeEnum
    BMP
    GIF
    JPG
    PNG
    TIF
End Enum

Public Interface IUpdateableViewModel
    Inherits IBaseViewModel


    Event PropertyValueChanged(Sender As Object, e As PropertyValueChangedEventArgs)
    Property IsAnonymous As Boolean
    ''' <summary>
    ''' IsAdded, IsModifiedOrDeleted and the other Is... functions declared below are named for
    ''' combinations of this state.
    ''' </summary>
    Property ObjectState As DataEnums.ObjectStateEnum
    Property ItemModelBase As IBaseModel
    Property IsOverflowing As Boolean
    Property ParentViewModel As IUpdateableViewModel
    Property ToolBarItems As NotifyingList(Of ToolBarItem)
    Property UpdateInProgress As Boolean
    Property ItemTypeDsc As String
    Property FocusedControl As String
    Property BusyIndeterminate As Boolean
    ''' <summary>
    ''' UpdateStages and UpdateProgress are Doubles, while StartScreenUpdate takes its stage count
    ''' as an Integer.
    ''' </summary>
    Property UpdateStages As Double
    Property UpdateProgress As Double
    Property BusyContent As String

    Property CloseAction As Action
    Property SelectedTabIndex As Integer

    Property FocusedViewModel As IUpdateableViewModel
    Property Modified As Boolean
    Property ViewMode As TortenixCoreEnums.ViewModeEnum
    Property DialogHeader_Visible As Boolean
    Property DialogName As String
    Property IconPath As String
    Property IsDragMouseOver As Boolean
    ''' <summary>
    ''' ParentViewModel is settable, but RootViewModel, DisplayPanelViewModel and
    ''' DisplayContainerViewModel are read-only here and are handed in through SetRootViewModel,
    ''' SetDisplayPanelViewModel and SetDisplayContainerViewModel.
    ''' </summary>
    ReadOnly Property RootViewModel As IUpdateableViewModel
    ReadOnly Property DisplayPanelViewModel As IDisplayPanelViewModel
    ReadOnly Property ToolbarCoordinator As ToolbarRefreshCoordinator
    ReadOnly Property DisplayContainerViewModel As IContainerViewModel
    ReadOnly Property ToolBarItemsEnumerable As IEnumerable(Of ToolBarItem)

    Sub ModifiedChanged()
    Sub SetDisplayContainerViewModel(RootViewModel As IContainerViewModel)
    Sub SetRootViewModel(RootViewModel As IUpdateableViewModel)
    Sub SetDisplayPanelViewModel(DisplayPanelViewModel As IDisplayPanelViewModel)
    Sub RefreshToolBar()


    ''' <summary>
    ''' BusyContent defaults to the text Updating and UpdateStages to 0; the Invoke variants take
    ''' the same arguments as this pair.
    ''' </summary>
    Sub StartScreenUpdate(Optional BusyContent As String = "Updating", Optional UpdateStages As Integer = 0)
    Sub InvokeStartScreenUpdate(Optional BusyContent As String = "Updating", Optional UpdateStages As Integer = 0)
    Sub InvokeEndScreenUpdate()
    Sub EndScreenUpdate()

    Sub ChildViewModelChanged(ChildViewModel As IUpdateableViewModel)

    Sub ClearDetails()
    Sub ViewModeChanged()
    Sub AfterViewModeChanged()
    ''' <summary>
    ''' P matches the property's type, so OldValue keeps that type instead of going through Object;
    ''' SetModified is True unless a caller passes False.
    ''' </summary>
    Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
    Function IsModified() As Boolean
    Function IsUnchanged() As Boolean
    Function IsNotUnchanged() As Boolean
    Function IsAdded() As Boolean
    Function IsAddedOrModified() As Boolean
    Function IsAddedOrModifiedOrDeleted() As Boolean
    Function IsModifiedOrDeleted() As Boolean
    Function IsAddedOrDeleted() As Boolean
    Function IsUnchangedAddedOrModified() As Boolean
    Function IsDeleted() As Boolean

    Function ConfirmUndo() As Boolean
    Function DefineMenuToolBar() As List(Of ToolBarItem)
    ''' <summary>
    ''' Returns Boolean?, so besides True and False an implementation can answer Nothing for a
    ''' ToolBarItemKey.
    ''' </summary>
    Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
    Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
    Function SaveDataAsync() As Task(Of ServerReplyContext)
    Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)

    ''' <summary>
    ''' OKToExitAsync and UpdateRequiredAsync answer with a plain Boolean, while OKToSaveAsync
    ''' returns a ServerReplyContext.
    ''' </summary>
    Function OKToExitAsync() As Task(Of Boolean)
    Function OKToSaveAsync() As Task(Of ServerReplyContext)
    Function UpdateRequiredAsync() As Task(Of Boolean)

End Interface

''' <summary>
''' Values start at 1, so an enum variable left at its default of 0 matches no member.
''' </summary>
Public Enum PublishMethodEnum
    Print = 1
    Email = 2
End Enum

''' <summary>
''' NotPublished is 0, so it is the value of a PublishStatusEnum never assigned.
''' </summary>
Public Enum PublishStatusEnum
    NotPublished = 0
    Publishing = 1
    PublishedEmail = 2
    PublishedPortal = 3
    PublishedPrint = 4
End Enum

''' <summary>
''' None is 0 and is therefore the default of an unset variable.
''' </summary>
Public Enum PortalPublishNotificationMethodEnum
    None = 0
    Email = 1
    EmailandSMS = 2
End Enum

Public Enum PupilSchoolType
    School
    OtherEducation
End Enum

Public Enum LineShapeTypeEnum
    Free
    Vertical
    Horizontal
End Enum

Public Enum ShapeTypeEnum
    Line
    Rectangle
    Chart
End Enum

Public Enum SpecialFieldTypeEnum
    PageNo
    CurrentDate
End Enum

Public Enum SummaryTypeEnum
    [Sum]
    [Max]
    [Min]
    [Avg]
End Enum

Public Enum ReportStageEnum
    GenerateReport
    WriteReport
End Enum

Public Enum ReportLayoutTypeEnum
    Listing
    Letter
End Enum

Public Enum ReportModeEnum
    Designer
    Production
End Enum

''' <summary>
''' Implicit numbering puts None at 0, Image at 1 and Spreadsheet at 8.
''' </summary>
Public Enum MediaTypeNoEnum
    None
    Image
    Audio
    Video
    Text
    PDF
    YouTube
    Word
    Spreadsheet
End Enum

Public Enum PageBorderTypeEnum
    None
    Fine
    Thin
    Medium
    Thick
End Enum

Public Enum TabType
    DataGrid
    Chart
    Document
End Enum

Public Enum TortenixInsightOptionEnum
    None
    Email
    Write
    SMS
    Label
    Report
    MailMerge
    CreateDocument
End Enum

Public Enum ScheduleViewOptionEnum
    DayViewDay
    DayViewWeek
    DayViewWorkWeek
    MonthView
    ScheduleViewDay
    ScheduleViewWeek
    ScheduleViewWorkWeek
End Enum
