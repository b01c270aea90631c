' Supplies the read-only view properties of a group evidence item: fields taken from the related
' group member lookup row, each with a label and a visibility rule, plus the media classification
' that drives icons, tooltips and how an attachment is opened. Every lookup field reads through
' GroupMemberID_GroupMemberLK with a null-conditional, so a missing row yields Nothing rather than
' an exception. MediaTypeNo is derived from MediaType and LinkURL and feeds EvidenceIconPath,
' OpenAttachment_ToolTip and GetExtension. The OpenAttachment command either starts the link
' through the shell or fetches a secure storage URI in the background, publishing it through the
' URI change notification.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.XperiosViewModel


Partial Public Class GroupEvidenceViewModel
    Inherits ListModifyItemBaseViewModel

#Region "View Properties"

#Region "GroupMemberID Properties - View Only"

#Region "GroupMemberID_ProgressedFrom Properties"
''' <summary>
''' The attribute ties the property to a table and column for the editor. Outside design mode the
''' value comes from the lookup row, and the null-conditional turns a missing row into Nothing,
''' which the visibility rule below treats as no value.
''' </summary>
<VSEditor("tblGroupMember", "ProgressedFrom")>
Public ReadOnly Property GroupMemberID_ProgressedFrom As Guid?
Get
If Bootstrapper.IsDesignMode Then
	Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
Else
	Return GroupMemberID_GroupMemberLK?.ProgressedFrom
End If
End Get
End Property

''' <summary>
''' UserGetLabelDsc returns True when an override supplies the text through sDsc; only when it
''' returns False is the language string looked up by key, with the English text used as the
''' fallback. Every label property in this class follows this order.
''' </summary>
Public ReadOnly Property GroupMemberID_ProgressedFrom_Label As String
Get
Dim sDsc As String = ""
If UserGetLabelDsc("GroupMemberID_ProgressedFrom", sDsc) = False Then
	sDsc = XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
End If
Return sDsc
End Get
End Property


Public ReadOnly Property GroupMemberID_ProgressedFrom_Visible As Boolean
Get
' UserCodeCheckVisibility gets the first say, so a Hide or Show from it wins over the value-based
' rule below.
Dim state = UserCodeCheckVisibility("GroupMemberID_ProgressedFrom")

Select Case state
	Case TortenixCoreEnums.CheckVisibilityEnum.Hide
		Return false
	Case TortenixCoreEnums.CheckVisibilityEnum.Show
		Return true
	Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
		' When no rule is given, a view-only screen hides an empty field, while every other mode
		' keeps it shown. For example, in View mode a row with no ProgressedFrom hides the field;
		' in any other mode it stays visible.
		If ViewMode = ViewModeEnum.View Then
			Return GroupMemberID_ProgressedFrom.HasValue
		Else
			Return True
		End If
End Select
' Reached only for an enum value not listed above, which is then hidden.
Return False
End Get
End Property

#End Region

#Region "GroupMemberID_ProgressedTo Properties"
''' <summary>
''' Same lookup, label and visibility pattern as ProgressedFrom, applied to the ProgressedTo column.
''' </summary>
<VSEditor("tblGroupMember", "ProgressedTo")>
Public ReadOnly Property GroupMemberID_ProgressedTo As Guid?
Get
If Bootstrapper.IsDesignMode Then
	Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
Else
	Return GroupMemberID_GroupMemberLK?.ProgressedTo
End If
End Get
End Property

Public ReadOnly Property GroupMemberID_ProgressedTo_Label As String
Get
Dim sDsc As String = ""
If UserGetLabelDsc("GroupMemberID_ProgressedTo", sDsc) = False Then
	sDsc = XperiosLanguage.GetLanguageString("ProgressedTo", "Progressed To")
End If
Return sDsc
End Get
End Property


Public ReadOnly Property GroupMemberID_ProgressedTo_Visible As Boolean
Get
Dim state = UserCodeCheckVisibility("GroupMemberID_ProgressedTo")

Select Case state
	Case TortenixCoreEnums.CheckVisibilityEnum.Hide
		Return false
	Case TortenixCoreEnums.CheckVisibilityEnum.Show
		Return true
	Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
		If ViewMode = ViewModeEnum.View Then
			Return GroupMemberID_ProgressedTo.HasValue
		Else
			Return True
		End If
End Select
Return False
End Get
End Property

#End Region

#Region "GroupMemberID_ProgressedNotification Properties"
<VSEditor("tblGroupMember", "ProgressedNotification")>
Public ReadOnly Property GroupMemberID_ProgressedNotification As Date?
Get
If Bootstrapper.IsDesignMode Then
	Return CDate("01-Jan-2000")
Else
	Return GroupMemberID_GroupMemberLK?.ProgressedNotification
End If
End Get
End Property

''' <summary>
''' A user override is tried first; failing that, the text stays empty when there is no date.
''' </summary>
Public ReadOnly Property GroupMemberID_ProgressedNotification_Formatted As String
Get
Dim sFmt As String = ""
If UserGetFormattedValue("GroupMemberID_ProgressedNotification", sFmt) = False Then
	If GroupMemberID_ProgressedNotification.HasValue Then
		' Uses the UI culture, so the abbreviated month name follows the user's language:
		' two-digit day, short month name, two-digit year.
		sFmt = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_ProgressedNotification)
	End If
End If

Return sFmt
End Get
End Property

Public ReadOnly Property GroupMemberID_ProgressedNotification_Label As String
Get
Dim sDsc As String = ""
If UserGetLabelDsc("GroupMemberID_ProgressedNotification", sDsc) = False Then
	sDsc = XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
End If
Return sDsc
End Get
End Property


Public ReadOnly Property GroupMemberID_ProgressedNotification_Visible As Boolean
Get
Dim state = UserCodeCheckVisibility("GroupMemberID_ProgressedNotification")

Select Case state
	Case TortenixCoreEnums.CheckVisibilityEnum.Hide
		Return false
	Case TortenixCoreEnums.CheckVisibilityEnum.Show
		Return true
	Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
		If ViewMode = ViewModeEnum.View Then
			Return GroupMemberID_ProgressedNotification.HasValue
		Else
			Return True
		End If
End Select
Return False
End Get
End Property

#End Region

#Region "GroupMemberID_TransferedFrom Properties"
''' <summary>
''' Same pattern again for the TransferedFrom column.
''' </summary>
<VSEditor("tblGroupMember", "TransferedFrom")>
Public ReadOnly Property GroupMemberID_TransferedFrom As Guid?
Get
If Bootstrapper.IsDesignMode Then
	Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
Else
	Return GroupMemberID_GroupMemberLK?.TransferedFrom
End If
End Get
End Property

Public ReadOnly Property GroupMemberID_TransferedFrom_Label As String
Get
Dim sDsc As String = ""
If UserGetLabelDsc("GroupMemberID_TransferedFrom", sDsc) = False Then
	sDsc = XperiosLanguage.GetLanguageString("TransferedFrom", "Transfered From")
End If
Return sDsc
End Get
End Property


Public ReadOnly Property GroupMemberID_TransferedFrom_Visible As Boolean
Get
Dim state = UserCodeCheckVisibility("GroupMemberID_TransferedFrom")

Select Case state
	Case TortenixCoreEnums.CheckVisibilityEnum.Hide
		Return false
	Case TortenixCoreEnums.CheckVisibilityEnum.Show
		Return true
	Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
		If ViewMode = ViewModeEnum.View Then
			Return GroupMemberID_TransferedFrom.HasValue
		Else
			Return True
		End If
End Select
Return False
End Get
End Property

#End Region

#Region "GroupMemberID_TransferedTo Properties"
''' <summary>
''' Same pattern again for the TransferedTo column.
''' </summary>
<VSEditor("tblGroupMember", "TransferedTo")>
Public ReadOnly Property GroupMemberID_TransferedTo As Guid?
Get
If Bootstrapper.IsDesignMode Then
	Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
Else
	Return GroupMemberID_GroupMemberLK?.TransferedTo
End If
End Get
End Property

Public ReadOnly Property GroupMemberID_TransferedTo_Label As String
Get
Dim sDsc As String = ""
If UserGetLabelDsc("GroupMemberID_TransferedTo", sDsc) = False Then
	sDsc = XperiosLanguage.GetLanguageString("TransferedTo", "Transfered To")
End If
Return sDsc
End Get
End Property


Public ReadOnly Property GroupMemberID_TransferedTo_Visible As Boolean
Get
Dim state = UserCodeCheckVisibility("GroupMemberID_TransferedTo")

Select Case state
	Case TortenixCoreEnums.CheckVisibilityEnum.Hide
		Return false
	Case TortenixCoreEnums.CheckVisibilityEnum.Show
		Return true
	Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
		If ViewMode = ViewModeEnum.View Then
			Return GroupMemberID_TransferedTo.HasValue
		Else
			Return True
		End If
End Select
Return False
End Get
End Property

#End Region

#Region "GroupMemberID_LedgerCode Properties"
''' <summary>
''' Same pattern again for the ledger code value read from the lookup row.
''' </summary>
<VSEditor("tblGroup", "LedgerCode")>
Public ReadOnly Property GroupMemberID_LedgerCode As Guid?
Get
If Bootstrapper.IsDesignMode Then
	Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
Else
	Return GroupMemberID_GroupMemberLK?.LedgerCode
End If
End Get
End Property

Public ReadOnly Property GroupMemberID_LedgerCode_Label As String
Get
Dim sDsc As String = ""
If UserGetLabelDsc("GroupMemberID_LedgerCode", sDsc) = False Then
	sDsc = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
End If
Return sDsc
End Get
End Property


Public ReadOnly Property GroupMemberID_LedgerCode_Visible As Boolean
Get
Dim state = UserCodeCheckVisibility("GroupMemberID_LedgerCode")

Select Case state
	Case TortenixCoreEnums.CheckVisibilityEnum.Hide
		Return false
	Case TortenixCoreEnums.CheckVisibilityEnum.Show
		Return true
	Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
		If ViewMode = ViewModeEnum.View Then
			Return GroupMemberID_LedgerCode.HasValue
		Else
			Return True
		End If
End Select
Return False
End Get
End Property

#End Region

#Region "GroupMemberID_LedgerCodeDsc Properties"
<VSEditor("tblLedgerCode", "LedgerCodeDsc", MaxLength:=50)>
Public ReadOnly Property GroupMemberID_LedgerCodeDsc As String
Get
If Bootstrapper.IsDesignMode Then
	Return "(LedgerCodeDsc Value)"
Else
	Return GroupMemberID_GroupMemberLK?.LedgerCodeDsc
End If
End Get
End Property

Public ReadOnly Property GroupMemberID_LedgerCodeDsc_Label As String
Get
Dim sDsc As String = ""
If UserGetLabelDsc("GroupMemberID_LedgerCodeDsc", sDsc) = False Then
	sDsc = XperiosLanguage.GetLanguageString("LedgerCodeDsc", "Ledger Code")
End If
Return sDsc
End Get
End Property


Public ReadOnly Property GroupMemberID_LedgerCodeDsc_Visible As Boolean
Get
Dim state = UserCodeCheckVisibility("GroupMemberID_LedgerCodeDsc")

Select Case state
	Case TortenixCoreEnums.CheckVisibilityEnum.Hide
		Return false
	Case TortenixCoreEnums.CheckVisibilityEnum.Show
		Return true
	Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
		If ViewMode = ViewModeEnum.View Then
			' String fields use an emptiness test instead of HasValue. In Visual Basic a Nothing
			' string compares equal to "", so a missing lookup row hides this field in View mode
			' as well.
			Return GroupMemberID_LedgerCodeDsc <> ""
		Else
			Return True
		End If
End Select

Return false
End Get
End Property

#End Region

#Region "GroupMemberID_LedgerCodeRef Properties"
<VSEditor("tblLedgerCode", "LedgerCodeRef", MaxLength:=50)>
Public ReadOnly Property GroupMemberID_LedgerCodeRef As String
Get
If Bootstrapper.IsDesignMode Then
	Return "(LedgerCodeRef Value)"
Else
	Return GroupMemberID_GroupMemberLK?.LedgerCodeRef
End If
End Get
End Property

Public ReadOnly Property GroupMemberID_LedgerCodeRef_Label As String
Get
Dim sDsc As String = ""
If UserGetLabelDsc("GroupMemberID_LedgerCodeRef", sDsc) = False Then
	sDsc = XperiosLanguage.GetLanguageString("LedgerCodeRef", "Ledger Code Ref")
End If
Return sDsc
End Get
End Property


Public ReadOnly Property GroupMemberID_LedgerCodeRef_Visible As Boolean
Get
Dim state = UserCodeCheckVisibility("GroupMemberID_LedgerCodeRef")

Select Case state
	Case TortenixCoreEnums.CheckVisibilityEnum.Hide
		Return false
	Case TortenixCoreEnums.CheckVisibilityEnum.Show
		Return true
	Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
		If ViewMode = ViewModeEnum.View Then
			' As with the description, both Nothing and an empty reference hide the field in View
			' mode.
			Return GroupMemberID_LedgerCodeRef <> ""
		Else
			Return True
		End If
End Select

Return false
End Get
End Property

#End Region

#Region "GroupMemberID_Area Properties"
''' <summary>
''' Same pattern as the other lookup fields, for the Area value.
''' </summary>
<VSEditor("tblCentre", "Area")>
Public ReadOnly Property GroupMemberID_Area As Guid?
Get
If Bootstrapper.IsDesignMode Then
	Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
Else
	Return GroupMemberID_GroupMemberLK?.Area
End If
End Get
End Property

Public ReadOnly Property GroupMemberID_Area_Label As String
Get
Dim sDsc As String = ""
If UserGetLabelDsc("GroupMemberID_Area", sDsc) = False Then
	sDsc = XperiosLanguage.GetLanguageString("Area", "Area")
End If
Return sDsc
End Get
End Property


Public ReadOnly Property GroupMemberID_Area_Visible As Boolean
Get
Dim state = UserCodeCheckVisibility("GroupMemberID_Area")

Select Case state
	Case TortenixCoreEnums.CheckVisibilityEnum.Hide
		Return false
	Case TortenixCoreEnums.CheckVisibilityEnum.Show
		Return true
	Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
		If ViewMode = ViewModeEnum.View Then
			Return GroupMemberID_Area.HasValue
		Else
			Return True
		End If
End Select
Return False
End Get
End Property

#End Region

#End Region

Public ReadOnly Property EventEvidenceDsc As String
Get

' Exposes the group evidence description under the event-evidence name, so views bound to either
' name show the same text.
Return GroupEvidenceDsc

End Get
End Property

Public ReadOnly Property AttachmentNotSupported As String
Get

' Text shown when the evidence cannot be displayed inline. It points the user to opening the file
' locally.
Return XperiosLanguage.GetLanguageString("EvidenceNotSupported", "This Evidence type is not viewable in Xperios. Click the folder icon to open the evidence on your computer.")

End Get
End Property

Public ReadOnly Property OpenAttachment_ToolTip As String
Get

' Image, PDF and YouTube evidence use the "open in browser" wording; every other media type, None
' included, gets the "open file" wording.
Select Case MediaTypeNo
	Case MediaTypeNoEnum.Image, MediaTypeNoEnum.PDF, MediaTypeNoEnum.YouTube
		Return XperiosLanguage.GetLanguageString("OpenEvidence_Label", "Open Evidence in Browser")
	Case Else
		Return XperiosLanguage.GetLanguageString("OpenEvidence_ToolTip", "Open Evidence File")
End Select

End Get
End Property

Public ReadOnly Property EvidenceIconPath As String
Get

' Returns a resource name for the icon, not a file path. Anything not matched, including None,
' falls back to "Attach".
Select Case MediaTypeNo
	Case MediaTypeNoEnum.Image
		Return "ImageIcon"
	Case MediaTypeNoEnum.Audio
		Return "AudioIcon"
	Case MediaTypeNoEnum.Video
		Return "VideoIcon"
	Case MediaTypeNoEnum.Text
		Return "TextIcon"
	Case MediaTypeNoEnum.PDF
		Return "PDFIcon"
	Case MediaTypeNoEnum.YouTube
		Return "YouTubeIcon"
	Case MediaTypeNoEnum.Word
		Return "Word"
	Case MediaTypeNoEnum.Spreadsheet
		Return "DataImport"
	Case Else
		Return "Attach"
End Select

End Get
End Property

#End Region


#Region "Public Properties"


Public ReadOnly Property MediaTypeNo As MediaTypeNoEnum
Get
' Branch order decides the type: MIME prefixes are tested before the Word and
' Spreadsheet substrings, and a link is tested last, so an evidence item with both
' a link and a recognised media type takes the media type. The prefix tests ignore
' case but the Contains tests do not. A MediaType of Nothing is read as "", so only
' the link test can match.
Dim MediaType As String = If(Me.MediaType, "")
' The length check keeps Substring from throwing on a shorter string. For example, "image/png" and
' "Image/PNG" both give "image" after lowering and map to Image.
If MediaType.Length >= 5 AndAlso MediaType.Substring(0, 5).ToLower() = "image" Then
	Return MediaTypeNoEnum.Image
ElseIf MediaType.Length >= 5 AndAlso MediaType.Substring(0, 5).ToLower() = "audio" Then
	Return MediaTypeNoEnum.Audio
ElseIf MediaType.Length >= 5 AndAlso MediaType.Substring(0, 5).ToLower() = "video" Then
	Return MediaTypeNoEnum.Video
ElseIf MediaType.Length >= 4 AndAlso MediaType.Substring(0, 4).ToLower() = "text" Then
	Return MediaTypeNoEnum.Text
ElseIf MediaType.ToLower() = "application/pdf" Then
	Return MediaTypeNoEnum.PDF
ElseIf MediaType.Contains(".doc") OrElse MediaType.Contains("officedocument.word") Then
	Return MediaTypeNoEnum.Word
ElseIf MediaType.Contains(".xls") OrElse MediaType.Contains("officedocument.spre") Then
	Return MediaTypeNoEnum.Spreadsheet
ElseIf LinkURL <> "" AndAlso LinkURL.ToLower.IndexOf("youtube") <> 0 Then
	Return MediaTypeNoEnum.YouTube
Else
	Return MediaTypeNoEnum.None
End If
End Get
End Property


#End Region


#Region "Public Methods"

''' <summary>
''' Builds an embeddable player address from a shared video link. Links of any other form are
''' returned unchanged.
''' </summary>
Public Function GetYoutubeURI() As String
Try
' The "youtube" test runs before "youtu.be", so a link containing both is handled as the long
' form.
If LinkURL.Contains("youtube") Then
	' Takes everything after the first "="; for a query of "v=abc&t=10" this leaves "abc&t=10",
	' and the split below reduces it to the id "abc".
	Dim youtube = LinkURL.Substring(LinkURL.IndexOf("=") + 1)
	If youtube.Contains("&") Then
		youtube = youtube.Split("&")(0)
	End If

	Return "https://www.youtube.com/embed/" & youtube & "?&autoplay=1&rel=0"

ElseIf LinkURL.Contains("youtu.be") Then
	' The short form carries the id as the last path segment, so "abc?t=5" after the final "/"
	' becomes "abc" once the query is split off.
	Dim youtube = LinkURL.Substring(LinkURL.LastIndexOf("/") + 1)
	If youtube.Contains("?") Then
		youtube = youtube.Split("?")(0)
	End If
	Return "https://www.youtube.com/embed/" & youtube & "?&autoplay=1&rel=0"
End If
Catch ex As Exception
' Any failure, including a Nothing LinkURL throwing on Contains, returns the link as it stands.
Return LinkURL
End Try

Return LinkURL
End Function

''' <summary>
''' Derives a file extension from MediaType for the media type chosen by MediaTypeNo.
''' </summary>
Private Function GetExtension() As String

Select Case MediaTypeNo
Case MediaTypeNoEnum.Image, MediaTypeNoEnum.Audio, MediaTypeNoEnum.Video, MediaTypeNoEnum.PDF '20-Aug-2023 Added PDF
	Dim i = MediaType.IndexOf("/")
	' Takes the subtype after the "/", so "image/png" gives "png" and the method returns ".png".
	' If there is no "/", IndexOf gives -1 and the whole string is kept.
	Dim ext = MediaType.Substring(i + 1)
	If ext(0) <> "." Then
		Return "." & ext
	Else
		Return ""
	End If

Case MediaTypeNoEnum.Word
	If MediaType.Contains("officedocument.word") Then
		Return ".docx"
	Else
		' A Word item matched through ".doc" returns MediaType itself, so a MediaType of ".doc"
		' yields ".doc".
		Return MediaType
	End If

Case MediaTypeNoEnum.Spreadsheet
	If MediaType.Contains("officedocument.spre") Then
		Return ".xlsx"
	Else
		' As with Word, a spreadsheet matched through ".xls" returns MediaType unchanged.
		Return MediaType
	End If
Case Else
	Return ""
End Select

End Function


'21-Mar-2023
Public Overloads Overrides Async Function ProcessCommandAsync(ByVal Param As Object) As Task(Of CommandReplyContext)

' Param is converted implicitly to a string, so the command arrives as its name.
Dim sCmd As String = Param

' Only OpenAttachment is handled here. Any other command goes to the base class unchanged.
If sCmd = "OpenAttachment" Then

If LinkURL <> "" Then
	'20-Aug-2023 "We can to launch all attachments in browser directly see [[FS-181]]"
	Dim linkUri As Uri = Nothing
	' The link is started only when it parses as an absolute http or https URI. Any other scheme,
	' or a relative link, is skipped without error and still reports success.
	If System.Uri.TryCreate(LinkURL, UriKind.Absolute, linkUri) AndAlso
		(linkUri.Scheme = System.Uri.UriSchemeHttp OrElse linkUri.Scheme = System.Uri.UriSchemeHttps) Then
		Dim cmd As System.Diagnostics.ProcessStartInfo = New System.Diagnostics.ProcessStartInfo(LinkURL)
		' UseShellExecute hands the address to the operating system, which opens it in the default
		' browser.
		cmd.UseShellExecute = True
		System.Diagnostics.Process.Start(cmd)
	End If
Else
	' The secure URI is fetched on a background task that is not awaited, so the reply below
	' returns before it completes. The result reaches the view only through the URI change
	' notification.
	Task.Run(Function() GetSecureURIAsync())
End If

' Success is reported as soon as the link is started or the fetch is launched, not when the
' attachment has opened.
Return New CommandReplyContext(True)

End If

Return Await MyBase.ProcessCommandAsync(Param)
End Function

#End Region

#Region "Private Methods"

''' <summary>
''' Requests a secure URI for this evidence item's storage container and publishes it through the
''' URI property.
''' </summary>
Private Async Function GetSecureURIAsync() As Task

' The container is named after the GroupEvidence value, and the request is scoped by the current
' customer number and the fixed application name.
Dim container As String = GroupEvidence.ToString
Dim customerNo As String = CurrentCustomerModel.CustomerNo.ToString
Dim applicationName As String = "ApplicationEvidence"

Dim api As AzureBlobManagerProxy = New AzureBlobManagerProxy
Dim reply = Await api.GetContainerSecureURIAsync(DataEnums.AzureStoreAccountEnum.Evidence, customerNo, applicationName, container, 60)

' On failure m_URI is left unchanged and no notification is raised, so the view keeps whatever URI
' it had before.
If reply.Success Then
m_URI = reply.URI.ToString
' Raising the change lets bindings on URI pick up the new value after the background fetch
' completes.
RaisePropertyChanged("URI")
End If

End Function

#End Region

End Class
