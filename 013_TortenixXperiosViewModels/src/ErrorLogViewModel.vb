' Binds one error-log record to a record-card screen and keeps it in step with the data proxy and
' with the lookup list that shows the record. Each field property reads from the full ItemModel
' when one is loaded and otherwise from the lighter lookup row. Each field is paired with label,
' tooltip and visibility properties that ask user-defined overrides first and then fall back to
' language strings. GetItemAsync fills ItemModel through ErrorLogProxy and SaveDataAsync writes it
' back. UpdateLKDataAsync then sends a sync copy and mirrors the add, edit or delete into the
' console's lookup collection, before AcceptAllChanges clears the model's change state.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class ErrorLogViewModel
	Inherits RecordCardBaseViewModel(Of ErrorLogModel)

#Region "ErrorLog Properties"

	''' <summary>
	''' The attribute ties the property to the AdditionalInformation column of tblErrorLog with a
	''' maximum length of 1000; every stored field below follows the same getter, setter and
	''' companion-property pattern.
	''' </summary>
	<VSEditor("tblErrorLog", "AdditionalInformation", MaxLength:=1000)>
	Public Property AdditionalInformation As String
		Get
			' In design mode a fixed placeholder is returned, so the property never touches
			' ItemModel or the lookup row there.
			If Bootstrapper.IsDesignMode Then
				Return "(AdditionalInformation Value)"
			Else
				' The full model wins over the lookup row, whose value is read by column name;
				' with neither loaded the getter returns Nothing, which the Viewing-mode
				' visibility check treats as empty.
				If (ItemModel IsNot Nothing) Then
					Return ItemModel.AdditionalInformation
				ElseIf (LKErrorLogViewModel IsNot Nothing) Then
					Return LKErrorLogViewModel.GetValue(Of String)("AdditionalInformation")
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(value As String)
			' A Nothing value is ignored, so a binding can clear this field to an empty string but
			' never to Nothing.
			If value Is Nothing Then Return
			' Without a loaded ItemModel the assignment is dropped silently, even when a lookup
			' row supplies the displayed value.
			If ItemModel IsNot Nothing Then
				' The value held before the call is captured and handed to PropertyModified, which
				' runs even when ChangePropertyValue returns False; notifications are raised only
				' when it returns True.
				Dim OriginalValue = ItemModel.AdditionalInformation
				If ChangePropertyValue(ItemModel.AdditionalInformation, value, "AdditionalInformation") Then
					RaisePropertyChanged("AdditionalInformation")
				End If
				PropertyModified(Of String)("AdditionalInformation", OriginalValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property AdditionalInformation_Label() As String
		Get
			Dim RetVal = ""
			' UserGetLabelDsc fills RetVal and returns True when user code supplies a label;
			' otherwise the language string keyed by the field name is used, with the English text
			' as its default.
			If UserGetLabelDsc("AdditionalInformation", RetVal) = False Then
				RetVal = XperiosLanguage.GetLanguageString("AdditionalInformation", "Additional Information")
			End If
			Return RetVal
		End Get
	End Property

	Public ReadOnly Property AdditionalInformation_Visible As Boolean
		Get
			' User code decides first: Hide and Show are final, Notspecified applies the default
			' rule below, and any other enum value hides the field.
			Select Case UserCodeCheckVisibility("AdditionalInformation")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Outside Viewing mode the field always shows; in Viewing mode an empty value
					' hides it, and because VB's = treats Nothing as equal to "" a missing value
					' hides it too.
					If ViewMode = RecordCardModeEnum.Viewing Then
						If AdditionalInformation = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property AdditionalInformation_ToolTip() As String
		Get
			' An empty user tooltip, which under VB string comparison includes Nothing, falls back
			' to the language string keyed with the _ToolTip suffix.
			Dim RetVal = UserDefinedToolTip("AdditionalInformation")
			If RetVal = "" Then
				RetVal = XperiosLanguage.GetLanguageString("AdditionalInformation_ToolTip", "Enter Additional Information")
			End If
			Return RetVal
		End Get
	End Property

	Public ReadOnly Property DateTimeStamp_Formatted() As String
		Get
			Dim RetVal = ""
			' Without a user-formatted value the stamp is formatted in the current UI culture as
			' dd-MMM-yy: a two-digit day, that culture's abbreviated month name and a two-digit
			' year, separated by hyphens.
			If UserGetFormattedValue("DateTimeStamp", RetVal) = False Then
				RetVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateTimeStamp)
			End If
			Return RetVal
		End Get
	End Property

	<VSEditor("tblErrorLog", "DateTimeStamp")>
	Public Property DateTimeStamp As Date
		Get
			If Bootstrapper.IsDesignMode Then
				Return CDate("01-Jan-2000")
			Else
				If (ItemModel IsNot Nothing) Then
					Return ItemModel.DateTimeStamp
				ElseIf (LKErrorLogViewModel IsNot Nothing) Then
					Return LKErrorLogViewModel.GetValue(Of Date)("DateTimeStamp")
				Else
					' Returning Nothing from a Date property yields Date's default value, which
					' DateTimeStamp_Visible compares against.
					Return Nothing
				End If
			End If
		End Get
		Set(value As Date)
			If ItemModel IsNot Nothing Then
				Dim OriginalValue = ItemModel.DateTimeStamp
				' DateTimeStamp_Formatted is derived from this value, so both names are raised
				' together when it changes.
				If ChangePropertyValue(ItemModel.DateTimeStamp, value, "DateTimeStamp") Then
					RaisePropertyChanged("DateTimeStamp")
					RaisePropertyChanged("DateTimeStamp_Formatted")
				End If
				PropertyModified(Of Date)("DateTimeStamp", OriginalValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property DateTimeStamp_Label() As String
		Get
			Dim RetVal = ""
			If UserGetLabelDsc("DateTimeStamp", RetVal) = False Then
				RetVal = XperiosLanguage.GetLanguageString("DateTimeStamp", "Date Time Stamp")
			End If
			Return RetVal
		End Get
	End Property

	Public ReadOnly Property DateTimeStamp_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DateTimeStamp")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = RecordCardModeEnum.Viewing Then
						' Comparing a Date with Nothing tests for the default Date, so only an
						' unset stamp is hidden in Viewing mode.
						If DateTimeStamp = Nothing Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property DateTimeStamp_ToolTip() As String
		Get
			Dim RetVal = UserDefinedToolTip("DateTimeStamp")
			If RetVal = "" Then
				RetVal = XperiosLanguage.GetLanguageString("DateTimeStamp_ToolTip", "Enter Date Time Stamp")
			End If
			Return RetVal
		End Get
	End Property

	<VSEditor("tblErrorLog", "ErrorLog")>
	Public Property ErrorLog As Guid
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If (ItemModel IsNot Nothing) Then
					Return ItemModel.ErrorLog
				ElseIf (LKErrorLogViewModel IsNot Nothing) Then
					' The lookup row exposes the record key under the column name ID rather than
					' ErrorLog.
					Return LKErrorLogViewModel.GetValue(Of Guid)("ID")
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(value As Guid)
			If ItemModel IsNot Nothing Then
				Dim OriginalValue = ItemModel.ErrorLog
				' SetRecordID also reaches this setter, so assigning an ID to a loaded model
				' counts as a modification.
				If ChangePropertyValue(ItemModel.ErrorLog, value, "ErrorLog") Then
					RaisePropertyChanged("ErrorLog")
				End If
				PropertyModified(Of Guid)("ErrorLog", OriginalValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property ErrorLog_Label() As String
		Get
			Dim RetVal = ""
			If UserGetLabelDsc("ErrorLog", RetVal) = False Then
				RetVal = XperiosLanguage.GetLanguageString("ErrorLog", "Error Log")
			End If
			Return RetVal
		End Get
	End Property

	Public ReadOnly Property ErrorLog_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ErrorLog")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = RecordCardModeEnum.Viewing Then Return True
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property ErrorLog_ToolTip() As String
		Get
			Dim RetVal = UserDefinedToolTip("ErrorLog")
			If RetVal = "" Then
				RetVal = XperiosLanguage.GetLanguageString("ErrorLog_ToolTip", "Enter Error Log")
			End If
			Return RetVal
		End Get
	End Property

	<VSEditor("tblErrorLog", "ErrorLogDsc", MaxLength:=50)>
	Public Property ErrorLogDsc As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(ErrorLogDsc Value)"
			Else
				If (ItemModel IsNot Nothing) Then
					Return ItemModel.ErrorLogDsc
				ElseIf (LKErrorLogViewModel IsNot Nothing) Then
					Return LKErrorLogViewModel.GetValue(Of String)("ErrorLogDsc")
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(value As String)
			If value Is Nothing Then Return
			If ItemModel IsNot Nothing Then
				Dim OriginalValue = ItemModel.ErrorLogDsc
				If ChangePropertyValue(ItemModel.ErrorLogDsc, value, "ErrorLogDsc") Then
					RaisePropertyChanged("ErrorLogDsc")
				End If
				PropertyModified(Of String)("ErrorLogDsc", OriginalValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property ErrorLogDsc_Label() As String
		Get
			Dim RetVal = ""
			If UserGetLabelDsc("ErrorLogDsc", RetVal) = False Then
				' The label shares its English default with the ErrorLog key field and differs
				' from it only by language key.
				RetVal = XperiosLanguage.GetLanguageString("ErrorLogDsc", "Error Log")
			End If
			Return RetVal
		End Get
	End Property

	Public ReadOnly Property ErrorLogDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ErrorLogDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = RecordCardModeEnum.Viewing Then
						If ErrorLogDsc = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property ErrorLogDsc_ToolTip() As String
		Get
			Dim RetVal = UserDefinedToolTip("ErrorLogDsc")
			If RetVal = "" Then
				RetVal = XperiosLanguage.GetLanguageString("ErrorLogDsc_ToolTip", "Enter Error Log")
			End If
			Return RetVal
		End Get
	End Property

	<VSEditor("tblErrorLog", "Message", MaxLength:=1000)>
	Public Property Message As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(Message Value)"
			Else
				If (ItemModel IsNot Nothing) Then
					Return ItemModel.Message
				ElseIf (LKErrorLogViewModel IsNot Nothing) Then
					Return LKErrorLogViewModel.GetValue(Of String)("Message")
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(value As String)
			If value Is Nothing Then Return
			If ItemModel IsNot Nothing Then
				Dim OriginalValue = ItemModel.Message
				If ChangePropertyValue(ItemModel.Message, value, "Message") Then
					RaisePropertyChanged("Message")
				End If
				PropertyModified(Of String)("Message", OriginalValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property Message_Label() As String
		Get
			Dim RetVal = ""
			If UserGetLabelDsc("Message", RetVal) = False Then
				RetVal = XperiosLanguage.GetLanguageString("Message", "Message")
			End If
			Return RetVal
		End Get
	End Property

	Public ReadOnly Property Message_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Message")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = RecordCardModeEnum.Viewing Then
						If Message = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property Message_ToolTip() As String
		Get
			Dim RetVal = UserDefinedToolTip("Message")
			If RetVal = "" Then
				RetVal = XperiosLanguage.GetLanguageString("Message_ToolTip", "Enter Message")
			End If
			Return RetVal
		End Get
	End Property

	<VSEditor("tblErrorLog", "MethodName", MaxLength:=255)>
	Public Property MethodName As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(MethodName Value)"
			Else
				If (ItemModel IsNot Nothing) Then
					Return ItemModel.MethodName
				ElseIf (LKErrorLogViewModel IsNot Nothing) Then
					Return LKErrorLogViewModel.GetValue(Of String)("MethodName")
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(value As String)
			If value Is Nothing Then Return
			If ItemModel IsNot Nothing Then
				Dim OriginalValue = ItemModel.MethodName
				If ChangePropertyValue(ItemModel.MethodName, value, "MethodName") Then
					RaisePropertyChanged("MethodName")
				End If
				PropertyModified(Of String)("MethodName", OriginalValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property MethodName_Label() As String
		Get
			Dim RetVal = ""
			If UserGetLabelDsc("MethodName", RetVal) = False Then
				RetVal = XperiosLanguage.GetLanguageString("MethodName", "Method Name")
			End If
			Return RetVal
		End Get
	End Property

	Public ReadOnly Property MethodName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("MethodName")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = RecordCardModeEnum.Viewing Then
						If MethodName = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property MethodName_ToolTip() As String
		Get
			Dim RetVal = UserDefinedToolTip("MethodName")
			If RetVal = "" Then
				RetVal = XperiosLanguage.GetLanguageString("MethodName_ToolTip", "Enter Method Name")
			End If
			Return RetVal
		End Get
	End Property

	<VSEditor("tblErrorLog", "ZendevioID")>
	Public Property ZendevioID As Guid?
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If (ItemModel IsNot Nothing) Then
					' The nullable value is passed through unchanged, so a record without a
					' Zendevio ID returns Nothing.
					If (ItemModel.ZendevioID IsNot Nothing) Then
						Return ItemModel.ZendevioID
					Else
						Return Nothing
					End If
				ElseIf (LKErrorLogViewModel IsNot Nothing) Then
					' GetValue is asked for a Guid?, so an empty lookup column can come back as
					' Nothing.
					Return LKErrorLogViewModel.GetValue(Of Guid?)("ZendevioID")
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(value As Guid?)
			If ItemModel IsNot Nothing Then
				Dim OriginalValue = ItemModel.ZendevioID
				If ChangePropertyValue(ItemModel.ZendevioID, value, "ZendevioID") Then
					RaisePropertyChanged("ZendevioID")
					' Visibility depends on whether ZendevioID is Nothing, so ZendevioID_Visible
					' is raised with it.
					RaisePropertyChanged("ZendevioID_Visible")
				End If
				PropertyModified(Of Guid?)("ZendevioID", OriginalValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property ZendevioID_Label() As String
		Get
			Dim RetVal = ""
			If UserGetLabelDsc("ZendevioID", RetVal) = False Then
				RetVal = XperiosLanguage.GetLanguageString("ZendevioID", "Zendevio ID")
			End If
			Return RetVal
		End Get
	End Property

	''' <summary>
	''' IsChecked has no stored value of its own. It reports whether ZendevioID holds a value.
	''' </summary>
	Public Property ZendevioID_IsChecked() As Boolean
		Get
			' Reading this goes through the full ZendevioID getter, so it follows the same
			' ItemModel-then-lookup-row fallback.
			Return ZendevioID.HasValue
		End Get
		Set(value As Boolean)
			Dim OriginalValue = ZendevioID.HasValue
			If value = False Then
				ZendevioID = Nothing
			Else
				ZendevioID = Nothing
			End If
			RaisePropertyChanged("ZendevioID_IsChecked")
			RaisePropertyChanged("ZendevioID_Visible")
			PropertyModified(Of Boolean)("ZendevioID_IsChecked", OriginalValue, True)
		End Set
	End Property

	Public ReadOnly Property ZendevioID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ZendevioID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = RecordCardModeEnum.Viewing Then
						' Emptiness here is an Is Nothing test on the nullable Guid rather than a
						' string or default-value comparison.
						If ZendevioID Is Nothing Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property ZendevioID_ToolTip() As String
		Get
			Dim RetVal = UserDefinedToolTip("ZendevioID")
			If RetVal = "" Then
				RetVal = XperiosLanguage.GetLanguageString("ZendevioID_ToolTip", "Enter Zendevio ID")
			End If
			Return RetVal
		End Get
	End Property

	''' <summary>
	''' The StaceTrace name is used as it stands for the column, the model property and the lookup
	''' key, so all three must match.
	''' </summary>
	<VSEditor("tblErrorLog", "StaceTrace", MaxLength:=1000)>
	Public Property StaceTrace As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(StaceTrace Value)"
			Else
				If (ItemModel IsNot Nothing) Then
					Return ItemModel.StaceTrace
				ElseIf (LKErrorLogViewModel IsNot Nothing) Then
					Return LKErrorLogViewModel.GetValue(Of String)("StaceTrace")
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(value As String)
			If value Is Nothing Then Return
			If ItemModel IsNot Nothing Then
				Dim OriginalValue = ItemModel.StaceTrace
				If ChangePropertyValue(ItemModel.StaceTrace, value, "StaceTrace") Then
					RaisePropertyChanged("StaceTrace")
				End If
				PropertyModified(Of String)("StaceTrace", OriginalValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property StaceTrace_Label() As String
		Get
			Dim RetVal = ""
			If UserGetLabelDsc("StaceTrace", RetVal) = False Then
				RetVal = XperiosLanguage.GetLanguageString("StaceTrace", "Stace Trace")
			End If
			Return RetVal
		End Get
	End Property

	Public ReadOnly Property StaceTrace_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("StaceTrace")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = RecordCardModeEnum.Viewing Then
						If StaceTrace = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property StaceTrace_ToolTip() As String
		Get
			Dim RetVal = UserDefinedToolTip("StaceTrace")
			If RetVal = "" Then
				RetVal = XperiosLanguage.GetLanguageString("StaceTrace_ToolTip", "Enter Stace Trace")
			End If
			Return RetVal
		End Get
	End Property

#End Region

	Public ReadOnly Property AbbrvDsc As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "AB"
			Else
				' GetAbbrv is the user override; when it returns empty, the abbreviation comes
				' from the lookup row if one is loaded and is otherwise derived from DisplayName.
				Dim RetVal = GetAbbrv()
				If RetVal = "" Then
					If LKViewModel Is Nothing Then
						RetVal = CoreFunctions.GetAbbreviation(DisplayName)
					Else
						RetVal = LKViewModel.AbbrvDsc
					End If
				End If
				Return RetVal
			End If
		End Get
	End Property

	Public Overrides ReadOnly Property DisplayName As String
		Get
			' GetDisplayName takes priority; without a lookup row the description is used, and a
			' newly added record with an empty description reads "Adding New Record".
			Dim RetVal = GetDisplayName()
			If RetVal = "" Then
				If LKViewModel Is Nothing Then
					' The If turns a Nothing description into "", so the emptiness test that
					' follows and the returned name are never Nothing.
					RetVal = If(ErrorLogDsc Is Nothing, "", ErrorLogDsc)
					If RetVal = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then RetVal = "Adding New Record"
				Else
					RetVal = LKViewModel.DisplayName
				End If
			End If
			Return RetVal
		End Get
	End Property

	Public ReadOnly Property LKErrorLogViewModel As LKErrorLogViewModel
		Get
			' CType returns Nothing when LKViewModel is Nothing and throws if LKViewModel holds a
			' view model of another type.
			Return CType(LKViewModel, LKErrorLogViewModel)
		End Get
	End Property

	Private Property ParentExtractViewModel As ErrorLogViewModel

	Public Sub New()
		MyBase.New
	End Sub

	''' <summary>
	''' Root, parent and the complex flag are stored before InitialiseViewModel runs, so base
	''' initialisation sees them in place.
	''' </summary>
	Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
		MyBase.SetRootViewModel(RootViewModel)
		Me.ParentViewModel = ParentViewModel
		Me.ComplexViewModel = ComplexViewModel
		MyBase.InitialiseViewModel()
	End Sub

	''' <summary>
	''' This record has no lookup-driven fields to fill, so success is reported without any work.
	''' </summary>
	Protected Overrides Function SetLookupValues() As Boolean

		Return True

	End Function

	Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)

		Me.ParentExtractViewModel = ParentExtractViewModel

	End Sub

	Protected Overrides Sub ClearDependencyLists()

		'Nothing to do

	End Sub

	''' <summary>
	''' Going through the ErrorLog setter means this has an effect only once ItemModel exists, and
	''' it raises change notifications and PropertyModified.
	''' </summary>
	Public Overrides Sub SetRecordID(ID As Guid)

		Me.ErrorLog = ID

	End Sub

	Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

		' No lookups are needed; the flag is set so callers see lookups as loaded, and the
		' completed task keeps the async signature.
		LookupsLoaded = True

		Return Await Task.FromResult(True)

	End Function

	Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

		' ID is stored first because the parameterless overload reads Me.ID for the fetch.
		Me.ID = ID

		Return Await GetItemAsync(IncludeDependantsMask)

	End Function

	Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

		Me.IncludeDependantsMask = IncludeDependantsMask

		' When the base reports that no update is required, an empty reply is returned and
		' ItemModel is left as it was.
		If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext

		LookupsLoaded = Await LoadLookupsAsync()

		BeforeGetItem()

		Dim ItemsReply = Await (New ErrorLogProxy(UseMaster, False)).GetErrorLogModelAsync(ID)

		If ItemsReply.Success Then
			' A successful call with no model is turned into a failure that carries a not-found
			' error context naming the requested ID, so callers handle a missing record like any
			' other failed fetch.
			If ItemsReply.Model Is Nothing Then
				ItemsReply.ResultInformation = ""
				ItemsReply.Success = False
				ItemsReply.ErrorContext = New ErrorContext($"ErrorLog with ID {ID} not found", "", "")
				Return ItemsReply.ToServerReplyContext
			Else
				' ItemModel is assigned before the linked tables and AfterGetItemAsync run, so
				' both see the loaded record.
				ItemModel = ItemsReply.Model

				Await LoadLinkedTablesAsync()

				Await AfterGetItemAsync()

				' Modified is cleared last, so changes made by the load steps above do not leave
				' the card marked as edited.
				Modified = False
			End If

		End If
		Return ItemsReply.ToServerReplyContext

	End Function

	Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)

		Dim LKItemsReply As ServerLKModelReplyContext(Of LKErrorLogModel)

		' A lookup row that is already present means nothing is fetched and an empty reply is
		' returned.
		If LKViewModel IsNot Nothing Then
			Return New ServerReplyContext
		End If

		' The Using block disposes the proxy after the lookup reply has been returned.
		Using myProxy As New ErrorLogProxy(UseMaster, False)
			LKItemsReply = Await (myProxy.ErrorLogLookupItemAsync(ID))

			If LKItemsReply.Success Then
				' The new lookup view model wraps the returned model; on failure LKViewModel stays
				' Nothing and the failed reply is still returned to the caller.
				LKViewModel = New LKErrorLogViewModel With {.LKErrorLogModel = LKItemsReply.Model}

				Await LoadLookupsAsync()
			End If

			Return LKItemsReply
		End Using

	End Function

	Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

		' There are no linked tables, so an empty reply is returned.
		Return Await Task.FromResult(New ServerReplyContext)

	End Function

	Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

		' The pre-update user code can stop the whole save; its failed reply is returned before
		' any proxy call is made.
		Dim SaveReply = Await BeforeUpdateProcessUserCodeAsync()
		If SaveReply.Success = False Then Return SaveReply

		Dim myProxy As New ErrorLogProxy(UseMaster, False)

		' Nothing is sent when the model has no pending add, change or delete; the reply from the
		' pre-update step then decides whether the after-update hook runs.
		If ItemModel.IsAddedOrModifiedOrDeleted Then

			SaveReply = Await BeforeUpdateUserCodeAsync()

			' UpdateStages counts this save as one stage, and UpdateProgress advances once the
			' proxy call has returned, whether it succeeded or not.
			UpdateStages += 1
			SaveReply = Await myProxy.UpdateErrorLogModelAsync(ItemModel)

			UpdateProgress += 1
			If SaveReply.Success = False Then Return SaveReply

			' After-update user code runs only after a successful proxy write and can still end
			' the save before the lookup list is touched.
			SaveReply = Await AfterUpdateUserCodeAsync()
			If SaveReply.Success = False Then Return SaveReply

			Modified = False

			Dim LKErrorLogVMC As LKErrorLogViewModelCollection = Nothing
			' The lookup list is updated only when the console's display container currently holds
			' an error-log lookup collection; otherwise UpdateLKDataAsync receives Nothing and
			' only syncs through the proxy.
			If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKErrorLogViewModelCollection Then
				LKErrorLogVMC = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKErrorLogViewModelCollection)
			End If
			Await UpdateLKDataAsync(myProxy, LKErrorLogVMC)

			If LKErrorLogVMC IsNot Nothing Then LKErrorLogVMC.RefreshLookupList()

			RaisePropertyChanged("LKViewModel")
			' AcceptAllChanges comes after UpdateLKDataAsync, which still reads this save's added,
			' modified or deleted state from the model.
			ItemModel.AcceptAllChanges()

		End If

		' The reply tested here is the after-update result when a write happened, or the
		' pre-update result when nothing was sent.
		If SaveReply.Success = True Then
			SaveReply = Await AfterUpdateProcessUserCodeAsync()
		End If

		Return SaveReply

	End Function

	Public Async Function UpdateLKDataAsync(ErrorLogProxy As ErrorLogProxy, LKErrorLogViewModelCollection As LKErrorLogViewModelCollection) As Task

		Dim ReplyContext As ServerReplyContext

		'Follow these instructions when updating an existing parent record
		' 1. Ensure that all changes have been accepted before you send data 
		'    to the data access layer
		' 2. Ensure that the AutoAcceptModifications property(defined in the
		'    BaseModel class) is set to false otherwise changes will be applied
		'    automatically when the record is changed
		' 3. Only accept changes on the parent record if all database updates
		'    are successful
		' 4. Only after all changes have been accepted should you refresh the view

		If ItemModel.WasAddedOrModified Then

			' A fresh ErrorLogModel is built from the current property values, so the sync call
			' receives a new object rather than ItemModel itself.
			Dim NewErrorLogModel As New ErrorLogModel With {.ErrorLog = ErrorLog, .ErrorLogDsc = ErrorLogDsc,
				.Message = Message, .StaceTrace = StaceTrace, .MethodName = MethodName, .AdditionalInformation = AdditionalInformation,
				.DateTimeStamp = DateTimeStamp, .ZendevioID = ZendevioID}

			' Archive comes from the base view model and is copied onto the new model after the
			' initialiser.
			NewErrorLogModel.Archive = Archive

			ReplyContext = Await ErrorLogProxy.UpdateErrorLogToSyncAsync(True, NewErrorLogModel)

			If LKErrorLogViewModelCollection IsNot Nothing Then

				' The lookup row is re-read through the proxy by record ID, so the list entry
				' holds whatever ErrorLogLookupItemAsync returns for this record.
				Dim LKNewErrorLogReply = Await ErrorLogProxy.ErrorLogLookupItemAsync(ErrorLog)

				If LKNewErrorLogReply.Success AndAlso LKNewErrorLogReply.Model IsNot Nothing Then

					Dim LKNewErrorLogModel = LKNewErrorLogReply.Model

					' An added record gets a new lookup entry, which then becomes the current one;
					' a modified record has its existing entry's model replaced in place. Each
					' branch returns early when VMLK is Nothing.
					If ItemModel.WasAdded Then

						If LKErrorLogViewModelCollection.VMLK Is Nothing Then
							Return
						End If

						Dim NewLKViewErrorLog As New LKErrorLogViewModel With {.LKErrorLogModel = LKNewErrorLogModel}
						LKErrorLogViewModelCollection.VMLK.Add(NewLKViewErrorLog)

						Await LKErrorLogViewModelCollection.SetCurrentLKViewModelAsync(NewLKViewErrorLog)

					Else

						If LKErrorLogViewModelCollection Is Nothing OrElse LKErrorLogViewModelCollection.VMLK Is Nothing Then
							Return
						End If

						' The entry is matched by ID against the record key; if none matches, the
						' list is left unchanged.
						Dim LKOldErrorLogViewModel As LKErrorLogViewModel = LKErrorLogViewModelCollection.VMLK.Where(Function(VM) VM.ID = ErrorLog).FirstOrDefault

						If LKOldErrorLogViewModel Is Nothing Then
							Return
						End If

						LKOldErrorLogViewModel.LKErrorLogModel = LKNewErrorLogModel

					End If

				End If

			End If

		ElseIf ItemModel.WasDeleted Then

			Dim LKOldErrorLogViewModel As LKErrorLogViewModel = Nothing

			If LKErrorLogViewModelCollection IsNot Nothing Then

				' The lookup entry is removed before the delete is sent. Selection then moves:
				' with no filtered entries left the current item is cleared, otherwise the
				' selection index is set to -1.
				LKOldErrorLogViewModel = LKErrorLogViewModelCollection.VMLK.Where(Function(VM) VM.ID = ErrorLog).FirstOrDefault

				Dim OldErrorLogModel As LKErrorLogModel = If(LKOldErrorLogViewModel Is Nothing, Nothing, LKOldErrorLogViewModel.LKErrorLogModel)

				LKErrorLogViewModelCollection.VMLK.Remove(LKOldErrorLogViewModel)

				If LKErrorLogViewModelCollection.VMFilteredLK.Count = 0 Then
					Await LKErrorLogViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
				Else
					Await LKErrorLogViewModelCollection.SetSelectedAsync(-1)
				End If

			End If

			' The delete sync runs whether or not a lookup collection was supplied.
			ReplyContext = Await ErrorLogProxy.DeleteErrorLogToSyncAsync(True, ErrorLog)

		End If

	End Function

	''' <summary>
	''' Performs the same sync write or delete as the overload above but leaves every lookup list
	''' untouched.
	''' </summary>
	Public Async Function UpdateLKDataAsync(ErrorLogProxy As ErrorLogProxy) As Task

		'Follow these instructions when updating an existing parent record
		' 1. Ensure that all changes have been accepted before you send data 
		'    to the data access layer
		' 2. Ensure that the AutoAcceptModifications property(defined in the
		'    BaseModel class) is set to false otherwise changes will be applied
		'    automatically when the record is changed
		' 3. Only accept changes on the parent record if all database updates
		'    are successful
		' 4. Only after all changes have been accepted should you refresh the view

		If ItemModel.WasAddedOrModified Then

			' As above, a new model built from the current property values is sent, not ItemModel
			' itself.
			Dim NewErrorLogModel As New ErrorLogModel With {.ErrorLog = ErrorLog, .ErrorLogDsc = ErrorLogDsc,
				.Message = Message, .StaceTrace = StaceTrace, .MethodName = MethodName, .AdditionalInformation = AdditionalInformation,
				.DateTimeStamp = DateTimeStamp, .ZendevioID = ZendevioID}

			NewErrorLogModel.Archive = Archive

			Dim ReplyContext = Await ErrorLogProxy.UpdateErrorLogToSyncAsync(True, NewErrorLogModel)

		ElseIf ItemModel.WasDeleted Then

			Dim ReplyContext = Await ErrorLogProxy.DeleteErrorLogToSyncAsync(True, ErrorLog)

		End If

	End Function

End Class
