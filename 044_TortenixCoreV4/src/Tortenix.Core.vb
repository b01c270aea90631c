' Shared enumerations for contact activities, attachments, insight output options, product IDs,
' inline image handling and ready states, plus progress delegates and two small interfaces. Many
' enum names are aliases sharing another member's value, so comparisons treat them as equal and
' Enum.ToString may return any name with that value.
Imports System.Decimal
Imports System.Collections.Generic
Imports System.Xml.Serialization
Imports System.IO
Imports System.Security
Imports System.Windows.Markup
Imports System.Windows

#Region " Enumerations "
Public Enum ODBC_DRIVERS
	SQL_SERVER
End Enum

Public Enum ContactActivityTypeEnum
	''' <summary>
	''' Values start at 1 with no 0 member, so an unassigned field holds 0, which has no name here.
	''' </summary>
	UserNote = 1

	PhoneCall = 2
	PhoneCallReceived = 3

	Email = 4
	EmailReceived = 5

	SMS = 6
	SMSReceived = 7

	Letter = 8
	LetterReceived = 9


	EnableLiveTeacherAccessEmail = 10
	EnableLiveParentAccessEmail = 11


	' The names the dashboard's callers use, as aliases.
	[LiveTeachingAccessEnabled] = EnableLiveTeacherAccessEmail
	[LiveAccessEmployee] = EnableLiveTeacherAccessEmail
	[LiveOfficeAccessEnabled] = EnableLiveParentAccessEmail
	[LiveAccess] = EnableLiveParentAccessEmail
End Enum

Public Enum ContactActivityAttachmentTypeEnum
	''' <summary>
	''' 1 is unused, so a value of 1 cast to this type matches no member.
	''' </summary>
	Text = 0
	Audio = 2
	Image = 3
	File = 4
	' The names the dashboard's callers use, as aliases.
	[Other] = File
	[Document] = File
	[Picture] = Image
	[Preferences] = Text
End Enum


Public Enum TortenixInsightOptionEnum
	None = 0
	Email = 1
	Write = 2
	SMS = 3
	Label = 4
	Report = 5
	MailMerge = 6
	CreateDocument = 7
	' What Insight (046) does once its data is read: the names it uses for the kinds above, and its own.
	Other = 8
	InsightGraph = 9
	InsightPivot = 10
	InsightAnalysisExplorer = 11
	InsightListEditor = 12
	InsightGanttChart = 13
	InsightNone = None
	NotSpecified = None
	Emails = Email
	Letters = Write
	ReLoadWorkspace = Write
	PrintWith = Write
	Labels = Label
	LabelSetup = Label
	PrintDirect = Label
	Reports = Report
	InsightReport = Report
	Visualise = Other
	' The names the dashboard's callers use, as aliases.
	[EmailMerge] = Email
	[EmailOption] = Email
	[GenerateLabels] = Label
	[GenerateReport] = Report
	[JustRecords] = Report
	[LabelMerge] = Label
	[LabelOption] = Label
	[Letter] = Write
	[LetterMerge] = MailMerge
	[LetterOption] = Write
	[NormalMode] = None
	[OUTLOOK] = Email
	[OutputEMailLabels] = Label
	[OutputMailMerge] = MailMerge
	[OutputPostalLabels] = Label
	[OutputReport] = Report
	[OutputSMS] = SMS
	[PDFViewer] = Report
	[ProduceLabel] = Label
	[ReportInsight] = Report
	[ReportOpion] = Report
	[RichTextPanel] = Write
	[SMSOption] = SMS
	[SmsMerge] = SMS
	[ViewDefinitionOnly] = Report
	[WORD] = Write
	[WORDMailShot] = MailMerge
End Enum

Public Enum TortenixProductID
	''' <summary>
	''' Values start at 1 and skip 6 and 7, so 0, 6 and 7 match no member.
	''' </summary>
	TortenixEnsembleLite = 1
	TortenixEnsembleEnterprise = 2
	TortenixInsight = 3
	TortenixQuorum = 4
	TortenixAquiant = 5
	TortenixLiveTeacher = 8
	TortenixLiveParent = 9
	' The names the dashboard's callers use, as aliases.
	[Aquiant] = TortenixAquiant
	[BE] = TortenixEnsembleEnterprise
	[CARE] = TortenixAquiant
	[Core] = TortenixEnsembleEnterprise
	[CurrentManagement] = TortenixEnsembleEnterprise
	[Dance] = TortenixEnsembleEnterprise
	[Education] = TortenixEnsembleEnterprise
	[Enterprise] = TortenixEnsembleEnterprise
	[Finance] = TortenixEnsembleEnterprise
	[GOVERNORSERVICE] = TortenixQuorum
	[HousingRegister] = TortenixAquiant
	[Lite] = TortenixEnsembleLite
	[MyOpportunity] = TortenixEnsembleEnterprise
	[OE] = TortenixEnsembleEnterprise
	[Quorum] = TortenixQuorum
	[Rapt] = TortenixAquiant
	[SSP] = TortenixAquiant
	[Schools] = TortenixEnsembleEnterprise
	[TortenixEmployee] = TortenixEnsembleEnterprise
	[TortenixSchool] = TortenixEnsembleEnterprise
	[Zendevio] = TortenixEnsembleEnterprise
End Enum


Public Enum ProcessInlineImages
	''' <summary>
	''' Ignore, Default and Never all equal None (0), and FullFilePath equals
	''' ConvertInLineImagesToSystem (2).
	''' </summary>
	None = 0
	ConvertSystemImagesToInline = 1
	ConvertInLineImagesToSystem = 2
	Ignore = None
	FullFilePath = ConvertInLineImagesToSystem
	' The names the dashboard's callers use, as aliases.
	[Default] = None
	[Never] = None
	[True] = ConvertSystemImagesToInline
End Enum

Public Enum ReadyState
	Uninitialized = 0
	Loading = 1
	Loaded = 2
	Interactive = 3
	Complete = 4
End Enum
#End Region

#Region " Delegate Definitions "

''' <summary>
''' The percentage is a Double while the maximum is an Integer, so callers must pass the type each
''' delegate declares.
''' </summary>
Public Delegate Sub dSetProgressPrecentage(ByVal ProgressPercentage As Double)
Public Delegate Sub dSetProgressText(ByVal progressText As String)
Public Delegate Sub dsetProgressMaximum(ByVal progressMaximum As Integer)
Public Delegate Sub dReportProcessResult(ByVal result As TortenixProcessResult)


#End Region


Public Interface IWidget

	Sub Refresh()

	Function Description() As String

	''' <summary>
	''' WidgetContainer is typed as Object, so the widget must cast it to whatever host type it
	''' expects.
	''' </summary>
	Sub Initialise(ByVal WidgetContainer As Object)

End Interface


Public Interface ICommunicationInfo
	''' <summary>
	''' Same signature as IPluginDefinitionInterface.GetCommunicationInfo, so one method can satisfy
	''' both.
	''' </summary>
	Function GetCommunicationInfo(ByVal tblName As String) As List(Of CommunicationInfo)
End Interface
