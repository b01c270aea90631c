Imports Tortenix.Xperios.Core

''' <summary>
''' No explicit values, so BMP is 0 and the default.
''' </summary>
Public Enum ImageTypeEnum
    BMP
    GIF
    JPG
    PNG
    TIF
End Enum

''' <summary>
''' Shared contract for editable view models: object state, busy display, toolbar, view mode and
''' save or exit checks.
''' </summary>
Partial Public Interface IUpdateableViewModel
    Inherits IBaseViewModel


    Property ObjectState As DataEnums.ObjectStateEnum
    Property IsOverflowing As Boolean
    Property ParentViewModel As IUpdateableViewModel


    Property Modified As Boolean
    ''' <summary>
    ''' Read-only. Set through SetRootViewModel, as with the display panel and container setters
    ''' below.
    ''' </summary>
    ReadOnly Property RootViewModel As IUpdateableViewModel
    ReadOnly Property DisplayPanelViewModel As IDisplayPanelViewModel
    ReadOnly Property ToolbarCoordinator As ToolbarRefreshCoordinator
    ReadOnly Property DisplayContainerViewModel As IContainerViewModel

    Sub SetDisplayContainerViewModel(RootViewModel As IContainerViewModel)
    Sub SetRootViewModel(RootViewModel As IUpdateableViewModel)
    Sub SetDisplayPanelViewModel(DisplayPanelViewModel As IDisplayPanelViewModel)
    Sub RefreshToolBar()


    Sub InvokeStartScreenUpdate(Optional BusyContent As String = "Updating", Optional UpdateStages As Integer = 0)
    Sub InvokeEndScreenUpdate()

End Interface

''' <summary>
''' Starts at 1, so an unset value of 0 matches no member.
''' </summary>
Public Enum PublishMethodEnum
    Print = 1
    Email = 2
End Enum

''' <summary>
''' Explicit values 0 to 4. NotPublished is the default.
''' </summary>
Public Enum PublishStatusEnum
    NotPublished = 0
    Publishing = 1
    PublishedEmail = 2
    PublishedPortal = 3
    PublishedPrint = 4
End Enum

''' <summary>
''' None is 0 and therefore the default.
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
    ' A report element that draws no shape (text, fields).
    NotSet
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
''' None is 0 and the default. The other members take implicit values 1 to 8.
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

''' <summary>
''' None is 0 and the default.
''' </summary>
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

