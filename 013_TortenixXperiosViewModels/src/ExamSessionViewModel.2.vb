' Exposes the fields of an exam session record to a card-style user interface: each field has a
' value property plus label, visibility, tooltip and sometimes formatted-text properties that bind
' to it. Value getters return a fixed placeholder in design mode, otherwise read the loaded
' ItemModel, and fall back to named lookups on LKExamSessionViewModel when no item is loaded.
' Setters write only into ItemModel through ChangePropertyValue, raise change notifications for
' the field and any derived property, then report the old value to PropertyModified. Label,
' tooltip, visibility and formatted text each ask a user-code hook first and use built-in defaults
' only when the hook gives nothing.
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Partial Public Class ExamSessionViewModel
	Inherits RecordCardBaseViewModel(Of ExamSessionModel)
	Implements IPupilActivityParentViewModel
	Implements IActivityServiceViewModel


#Region "Properties"

#Region "ExamBoard"

	''' <summary>
	''' The attribute ties this property to the ExamBoard column of tblExamSession; every value
	''' property in this class carries the same kind of attribute for its own column.
	''' </summary>
	<VSEditor("tblExamSession", "ExamBoard")>
	Public Property ExamBoard As System.Guid
		Get
			' Design mode returns a fixed placeholder so a designer surface can render the field
			' without a loaded record or lookup.
			If IsDesignMode = True Then
				Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If
			' The loaded item takes priority; the lookup view model is read only when no item is
			' loaded, and both being absent yields the default Guid value.
			If ItemModel IsNot Nothing Then
				Return ItemModel.ExamBoard
			ElseIf LKExamSessionViewModel IsNot Nothing Then
				Return LKExamSessionViewModel.GetValue(Of System.Guid)("ExamBoard")
			Else
				' Returning Nothing from a Guid property gives the type's default value, not a
				' null reference.
				Return Nothing
			End If
		End Get
		Set(ByVal value As System.Guid)
			' With no ItemModel loaded the assignment is dropped silently, because the lookup
			' source is never written to.
			If ItemModel IsNot Nothing Then
				Dim oldvalue As System.Guid = ItemModel.ExamBoard
				' The old value is captured first so PropertyModified receives what was there
				' before ChangePropertyValue ran.
				If ChangePropertyValue(ItemModel.ExamBoard, value, "ExamBoard") = True Then
					RaisePropertyChanged("ExamBoard")
					' A second notification is raised under the name ExamBoard_ExamBoardLK so
					' bindings on that name refresh when the board changes.
					RaisePropertyChanged("ExamBoard_ExamBoardLK")
				End If
				' PropertyModified runs even when ChangePropertyValue returned False, so it is
				' reached for unchanged assignments as well.
				Me.PropertyModified(Of System.Guid)("ExamBoard", oldvalue, True)
			End If
		End Set
	End Property


	''' <summary>
	''' Label text comes from UserGetLabelDsc when that hook returns True; otherwise the language
	''' table is asked for key "ExamBoard" with "Exam Board" as the fallback text.
	''' </summary>
	Public ReadOnly Property ExamBoard_Label As String
		Get
			Dim userstring As String = ""
			' UserGetLabelDsc fills userstring through its second argument, so the empty initial
			' value only survives if the hook returns True without setting it.
			If UserGetLabelDsc("ExamBoard", userstring) = False Then
				userstring = XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
			End If
			Return userstring
		End Get
	End Property

	''' <summary>
	''' Visibility is resolved from the user-code verdict: Hide gives False, Show gives True, and
	''' Notspecified gives True in every view mode.
	''' </summary>
	Public ReadOnly Property ExamBoard_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ExamBoard")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				' Both branches return True, so for this Guid field the view mode has no effect on
				' visibility.
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.CardViewModeEnum.Normal Then
						Return True
					Else
						Return True
					End If

				' Any verdict other than the three handled ones hides the field.
				Case Else
					Return False

			End Select
		End Get
	End Property

	''' <summary>
	''' A non-empty user-defined tooltip wins; an empty one falls through to the language table
	''' under key "ExamBoard_ToolTip".
	''' </summary>
	Public ReadOnly Property ExamBoard_ToolTip As String
		Get
			Dim userstring As String = UserDefinedToolTip("ExamBoard")
			If userstring = "" Then
				userstring = XperiosLanguage.GetLanguageString("ExamBoard_ToolTip", "Enter Exam Board")
			End If
			Return userstring
		End Get
	End Property


#End Region

#Region "ExamSession"

	''' <summary>
	''' Same getter and setter pattern as ExamBoard, but the setter raises only its own
	''' notification.
	''' </summary>
	<VSEditor("tblExamSession", "ExamSession")>
	Public Property ExamSession As System.Guid
		Get
			If IsDesignMode = True Then
				Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If
			If ItemModel IsNot Nothing Then
				Return ItemModel.ExamSession
			ElseIf LKExamSessionViewModel IsNot Nothing Then
				' Without a loaded item, the lookup is read under the name "ID" rather than
				' "ExamSession".
				Return LKExamSessionViewModel.GetValue(Of System.Guid)("ID")
			Else
				Return Nothing
			End If
		End Get
		Set(ByVal value As System.Guid)
			' As with the other Guid fields, assignment is ignored when no item is loaded.
			If ItemModel IsNot Nothing Then
				Dim oldvalue As System.Guid = ItemModel.ExamSession
				If ChangePropertyValue(ItemModel.ExamSession, value, "ExamSession") = True Then
					RaisePropertyChanged("ExamSession")
				End If
				Me.PropertyModified(Of System.Guid)("ExamSession", oldvalue, True)
			End If
		End Set
	End Property


	''' <summary>
	''' Default label "Exam Session" is used only when the user-code hook declines.
	''' </summary>
	Public ReadOnly Property ExamSession_Label As String
		Get
			Dim userstring As String = ""
			If UserGetLabelDsc("ExamSession", userstring) = False Then
				userstring = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
			End If
			Return userstring
		End Get
	End Property

	''' <summary>
	''' Notspecified yields True in both view modes, so only an explicit Hide or an unhandled
	''' verdict hides this field.
	''' </summary>
	Public ReadOnly Property ExamSession_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ExamSession")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.CardViewModeEnum.Normal Then
						Return True
					Else
						Return True
					End If

				Case Else
					Return False

			End Select
		End Get
	End Property

	''' <summary>
	''' Tooltip falls back to language key "ExamSession_ToolTip" when no user tooltip is defined.
	''' </summary>
	Public ReadOnly Property ExamSession_ToolTip As String
		Get
			Dim userstring As String = UserDefinedToolTip("ExamSession")
			If userstring = "" Then
				userstring = XperiosLanguage.GetLanguageString("ExamSession_ToolTip", "Enter Exam Session")
			End If
			Return userstring
		End Get
	End Property


#End Region

#Region "ExamSessionCode"

	''' <summary>
	''' MaxLength:=30 is declared on the attribute; the setter below applies no length check of its
	''' own.
	''' </summary>
	<VSEditor("tblExamSession", "ExamSessionCode", MaxLength:=30)>
	Public Property ExamSessionCode As String
		Get
			If IsDesignMode = True Then
				Return "(ExamSessionCode Value)"
			End If
			If ItemModel IsNot Nothing Then
				Return ItemModel.ExamSessionCode
			ElseIf LKExamSessionViewModel IsNot Nothing Then
				Return LKExamSessionViewModel.GetValue(Of String)("ExamSessionCode")
			Else
				Return Nothing
			End If
		End Get
		Set(ByVal value As String)
			' Assigning Nothing is ignored, leaving the stored code unchanged; an empty string is
			' accepted and stored.
			If value IsNot Nothing Then
				If ItemModel IsNot Nothing Then
					Dim oldvalue As String = ItemModel.ExamSessionCode
					If ChangePropertyValue(ItemModel.ExamSessionCode, value, "ExamSessionCode") = True Then
						RaisePropertyChanged("ExamSessionCode")
					End If
					Me.PropertyModified(Of String)("ExamSessionCode", oldvalue, True)
				End If
			End If
		End Set
	End Property


	''' <summary>
	''' Label falls back to language key "ExamSessionCode" with default text "Exam Session Code".
	''' </summary>
	Public ReadOnly Property ExamSessionCode_Label As String
		Get
			Dim userstring As String = ""
			If UserGetLabelDsc("ExamSessionCode", userstring) = False Then
				userstring = XperiosLanguage.GetLanguageString("ExamSessionCode", "Exam Session Code")
			End If
			Return userstring
		End Get
	End Property

	''' <summary>
	''' Unlike the Guid fields, a Notspecified verdict in Normal view mode shows this field only
	''' when it holds text; other view modes always show it.
	''' </summary>
	Public ReadOnly Property ExamSessionCode_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ExamSessionCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.CardViewModeEnum.Normal Then
						' VB string equality treats Nothing as equal to "", so both a missing and
						' an empty code hide the field in Normal mode.
						If ExamSessionCode = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If

				Case Else
					Return False

			End Select
		End Get
	End Property

	''' <summary>
	''' Tooltip uses language key "ExamSessionCode_ToolTip" when no user tooltip exists.
	''' </summary>
	Public ReadOnly Property ExamSessionCode_ToolTip As String
		Get
			Dim userstring As String = UserDefinedToolTip("ExamSessionCode")
			If userstring = "" Then
				userstring = XperiosLanguage.GetLanguageString("ExamSessionCode_ToolTip", "Enter Exam Session Code")
			End If
			Return userstring
		End Get
	End Property


#End Region

#Region "ExamSessionDsc"

	''' <summary>
	''' Description column declared with MaxLength:=100; the getter falls back to the lookup's
	''' "ExamSessionDsc" value when no item is loaded.
	''' </summary>
	<VSEditor("tblExamSession", "ExamSessionDsc", MaxLength:=100)>
	Public Property ExamSessionDsc As String
		Get
			If IsDesignMode = True Then
				Return "(ExamSessionDsc Value)"
			End If
			If ItemModel IsNot Nothing Then
				Return ItemModel.ExamSessionDsc
			ElseIf LKExamSessionViewModel IsNot Nothing Then
				Return LKExamSessionViewModel.GetValue(Of String)("ExamSessionDsc")
			Else
				Return Nothing
			End If
		End Get
		Set(ByVal value As String)
			' Nothing is ignored here too, so clearing the description needs an empty string
			' rather than Nothing.
			If value IsNot Nothing Then
				If ItemModel IsNot Nothing Then
					Dim oldvalue As String = ItemModel.ExamSessionDsc
					If ChangePropertyValue(ItemModel.ExamSessionDsc, value, "ExamSessionDsc") = True Then
						RaisePropertyChanged("ExamSessionDsc")
					End If
					Me.PropertyModified(Of String)("ExamSessionDsc", oldvalue, True)
				End If
			End If
		End Set
	End Property


	Public ReadOnly Property ExamSessionDsc_Label As String
		Get
			Dim userstring As String = ""
			If UserGetLabelDsc("ExamSessionDsc", userstring) = False Then
				' The default text matches the ExamSession label's default, but the language key
				' differs, so the two can be translated separately.
				userstring = XperiosLanguage.GetLanguageString("ExamSessionDsc", "Exam Session")
			End If
			Return userstring
		End Get
	End Property

	''' <summary>
	''' Same content-dependent rule as ExamSessionCode: hidden in Normal mode when empty or Nothing,
	''' shown in any other view mode.
	''' </summary>
	Public ReadOnly Property ExamSessionDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ExamSessionDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.CardViewModeEnum.Normal Then
						' An all-whitespace description is not equal to "" and therefore still
						' shows.
						If ExamSessionDsc = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If

				Case Else
					Return False

			End Select
		End Get
	End Property

	''' <summary>
	''' Tooltip falls back to language key "ExamSessionDsc_ToolTip".
	''' </summary>
	Public ReadOnly Property ExamSessionDsc_ToolTip As String
		Get
			Dim userstring As String = UserDefinedToolTip("ExamSessionDsc")
			If userstring = "" Then
				userstring = XperiosLanguage.GetLanguageString("ExamSessionDsc_ToolTip", "Enter Exam Session")
			End If
			Return userstring
		End Get
	End Property


#End Region

#Region "ExamSessionStatus"

	''' <summary>
	''' Turns the one-character status code into display text; a user-code formatted value, when
	''' supplied, replaces the built-in mapping entirely.
	''' </summary>
	Public ReadOnly Property ExamSessionStatus_Formatted As String
		Get
			Dim userstring As String = ""
			' UserGetFormattedValue returning False is what selects the built-in mapping below.
			If UserGetFormattedValue("ExamSessionStatus", userstring) = False Then
				If ExamSessionStatus Is Nothing Then
					userstring = ""
				Else
					' Only "L" and "P" are mapped, giving "Live" and "Pending"; the result text is
					' fixed here and is not passed through the language table.
					Select Case ExamSessionStatus
						Case "L"
							userstring = "Live"
						Case "P"
							userstring = "Pending"

						' Any other code, including "", produces an empty display string rather
						' than echoing the raw code.
						Case Else
							userstring = ""
					End Select
				End If
			End If
			Return userstring
		End Get
	End Property

	''' <summary>
	''' MaxLength:=1 reflects the single-character status codes that the formatted property maps.
	''' </summary>
	<VSEditor("tblExamSession", "ExamSessionStatus", MaxLength:=1)>
	Public Property ExamSessionStatus As String
		Get
			If IsDesignMode = True Then
				' Design mode returns "L", so the formatted property shows "Live" in a designer.
				Return "L"
			End If
			If ItemModel IsNot Nothing Then
				Return ItemModel.ExamSessionStatus
			ElseIf LKExamSessionViewModel IsNot Nothing Then
				Return LKExamSessionViewModel.GetValue(Of String)("ExamSessionStatus")
			Else
				Return Nothing
			End If
		End Get
		Set(ByVal value As String)
			If value IsNot Nothing Then
				If ItemModel IsNot Nothing Then
					Dim oldvalue As String = ItemModel.ExamSessionStatus
					If ChangePropertyValue(ItemModel.ExamSessionStatus, value, "ExamSessionStatus") = True Then
						RaisePropertyChanged("ExamSessionStatus")
						' ExamSessionStatus_Formatted is derived from this value, so its
						' notification is raised with the field's own to keep bound displays in
						' step.
						RaisePropertyChanged("ExamSessionStatus_Formatted")
					End If
					Me.PropertyModified(Of String)("ExamSessionStatus", oldvalue, True)
				End If
			End If
		End Set
	End Property


	''' <summary>
	''' Label falls back to language key "ExamSessionStatus" with default text "Exam Session
	''' Status".
	''' </summary>
	Public ReadOnly Property ExamSessionStatus_Label As String
		Get
			Dim userstring As String = ""
			If UserGetLabelDsc("ExamSessionStatus", userstring) = False Then
				userstring = XperiosLanguage.GetLanguageString("ExamSessionStatus", "Exam Session Status")
			End If
			Return userstring
		End Get
	End Property

	''' <summary>
	''' In Normal view mode with no user verdict, the field shows only when a status code is
	''' present.
	''' </summary>
	Public ReadOnly Property ExamSessionStatus_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ExamSessionStatus")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.CardViewModeEnum.Normal Then
						' A status of Nothing or "" hides the field in Normal mode; an unmapped
						' code such as "X" still shows it even though its formatted text is empty.
						If ExamSessionStatus = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If

				Case Else
					Return False

			End Select
		End Get
	End Property

	''' <summary>
	''' Per-option visibility for the "Live" choice: unlike the field-level rules it ignores view
	''' mode and the current value, so it shows unless user code hides it.
	''' </summary>
	Public ReadOnly Property ExamSessionStatus_Live_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ExamSessionStatus_Live")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True

				Case Else
					Return False

			End Select
		End Get
	End Property

	''' <summary>
	''' Same rule for the "Pending" choice, resolved under its own user-code key
	''' "ExamSessionStatus_Pending".
	''' </summary>
	Public ReadOnly Property ExamSessionStatus_Pending_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ExamSessionStatus_Pending")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True

				Case Else
					Return False

			End Select
		End Get
	End Property

	''' <summary>
	''' Tooltip falls back to language key "ExamSessionStatus_ToolTip".
	''' </summary>
	Public ReadOnly Property ExamSessionStatus_ToolTip As String
		Get
			Dim userstring As String = UserDefinedToolTip("ExamSessionStatus")
			If userstring = "" Then
				userstring = XperiosLanguage.GetLanguageString("ExamSessionStatus_ToolTip", "Enter Exam Session Status")
			End If
			Return userstring
		End Get
	End Property


#End Region

#Region "FullDsc"

	''' <summary>
	''' Long text column declared with MaxLength:=10000; the getter and setter follow the same
	''' string pattern as the other text fields.
	''' </summary>
	<VSEditor("tblExamSession", "FullDsc", MaxLength:=10000)>
	Public Property FullDsc As String
		Get
			If IsDesignMode = True Then
				Return "(FullDsc Value)"
			End If
			If ItemModel IsNot Nothing Then
				Return ItemModel.FullDsc
			ElseIf LKExamSessionViewModel IsNot Nothing Then
				Return LKExamSessionViewModel.GetValue(Of String)("FullDsc")
			Else
				Return Nothing
			End If
		End Get
		Set(ByVal value As String)
			' Nothing is ignored; assignments only reach ItemModel when an item is loaded.
			If value IsNot Nothing Then
				If ItemModel IsNot Nothing Then
					Dim oldvalue As String = ItemModel.FullDsc
					If ChangePropertyValue(ItemModel.FullDsc, value, "FullDsc") = True Then
						RaisePropertyChanged("FullDsc")
					End If
					Me.PropertyModified(Of String)("FullDsc", oldvalue, True)
				End If
			End If
		End Set
	End Property


	Public ReadOnly Property FullDsc_Label As String
		Get
			Dim userstring As String = ""
			If UserGetLabelDsc("FullDsc", userstring) = False Then
				' The built-in fallback label is just "Full" under language key "FullDsc".
				userstring = XperiosLanguage.GetLanguageString("FullDsc", "Full")
			End If
			Return userstring
		End Get
	End Property

	''' <summary>
	''' Hidden in Normal view mode when empty, shown in other modes unless user code says otherwise.
	''' </summary>
	Public ReadOnly Property FullDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("FullDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.CardViewModeEnum.Normal Then
						' Nothing and "" both count as empty here under VB string comparison.
						If FullDsc = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If

				Case Else
					Return False

			End Select
		End Get
	End Property

	Public ReadOnly Property FullDsc_ToolTip As String
		Get
			Dim userstring As String = UserDefinedToolTip("FullDsc")
			If userstring = "" Then
				userstring = XperiosLanguage.GetLanguageString("FullDsc_ToolTip", "Enter Full")
			End If
			Return userstring
		End Get
	End Property


#End Region

#Region "ImageExists"

	''' <summary>
	''' Boolean flag column; like the Guid fields, its setter has no null guard because a Boolean
	''' cannot be Nothing.
	''' </summary>
	<VSEditor("tblExamSession", "ImageExists")>
	Public Property ImageExists As Boolean
		Get
			If IsDesignMode = True Then
				Return False
			End If
			If ItemModel IsNot Nothing Then
				Return ItemModel.ImageExists
			ElseIf LKExamSessionViewModel IsNot Nothing Then
				Return LKExamSessionViewModel.GetValue(Of Boolean)("ImageExists")
			Else
				' Returning Nothing from a Boolean property yields False, so a missing item and
				' lookup reads the same as an unset flag.
				Return Nothing
			End If
		End Get
		Set(ByVal value As Boolean)
			If ItemModel IsNot Nothing Then
				Dim oldvalue As Boolean = ItemModel.ImageExists
				' Only the flag's own notification is raised; no derived property depends on it in
				' this class.
				If ChangePropertyValue(ItemModel.ImageExists, value, "ImageExists") = True Then
					RaisePropertyChanged("ImageExists")
				End If
				Me.PropertyModified(Of Boolean)("ImageExists", oldvalue, True)
			End If
		End Set
	End Property


	Public ReadOnly Property ImageExists_Label As String
		Get
			Dim userstring As String = ""
			If UserGetLabelDsc("ImageExists", userstring) = False Then
				userstring = XperiosLanguage.GetLanguageString("ImageExists", "Image Exists")
			End If
			Return userstring
		End Get
	End Property

	''' <summary>
	''' Notspecified returns True in both view modes, so a False flag is still displayed.
	''' </summary>
	Public ReadOnly Property ImageExists_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ImageExists")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.CardViewModeEnum.Normal Then
						Return True
					Else
						Return True
					End If

				Case Else
					Return False

			End Select
		End Get
	End Property

	''' <summary>
	''' Tooltip falls back to language key "ImageExists_ToolTip".
	''' </summary>
	Public ReadOnly Property ImageExists_ToolTip As String
		Get
			Dim userstring As String = UserDefinedToolTip("ImageExists")
			If userstring = "" Then
				userstring = XperiosLanguage.GetLanguageString("ImageExists_ToolTip", "Enter Image Exists")
			End If
			Return userstring
		End Get
	End Property


#End Region

#Region "Instructions"

	''' <summary>
	''' Long text column declared with MaxLength:=10000, read from ItemModel first and then from the
	''' lookup's "Instructions" value.
	''' </summary>
	<VSEditor("tblExamSession", "Instructions", MaxLength:=10000)>
	Public Property Instructions As String
		Get
			If IsDesignMode = True Then
				Return "(Instructions Value)"
			End If
			If ItemModel IsNot Nothing Then
				Return ItemModel.Instructions
			ElseIf LKExamSessionViewModel IsNot Nothing Then
				Return LKExamSessionViewModel.GetValue(Of String)("Instructions")
			Else
				Return Nothing
			End If
		End Get
		Set(ByVal value As String)
			' Assigning Nothing leaves the stored instructions untouched.
			If value IsNot Nothing Then
				If ItemModel IsNot Nothing Then
					Dim oldvalue As String = ItemModel.Instructions
					If ChangePropertyValue(ItemModel.Instructions, value, "Instructions") = True Then
						RaisePropertyChanged("Instructions")
					End If
					Me.PropertyModified(Of String)("Instructions", oldvalue, True)
				End If
			End If
		End Set
	End Property


	Public ReadOnly Property Instructions_Label As String
		Get
			Dim userstring As String = ""
			If UserGetLabelDsc("Instructions", userstring) = False Then
				userstring = XperiosLanguage.GetLanguageString("Instructions", "Instructions")
			End If
			Return userstring
		End Get
	End Property

	''' <summary>
	''' Hidden in Normal view mode when there are no instructions; other modes show the field even
	''' when it is empty.
	''' </summary>
	Public ReadOnly Property Instructions_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Instructions")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.CardViewModeEnum.Normal Then
						' Both Nothing and "" satisfy this comparison, so either hides the field.
						If Instructions = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If

				Case Else
					Return False

			End Select
		End Get
	End Property

	Public ReadOnly Property Instructions_ToolTip As String
		Get
			Dim userstring As String = UserDefinedToolTip("Instructions")
			If userstring = "" Then
				userstring = XperiosLanguage.GetLanguageString("Instructions_ToolTip", "Enter Instructions")
			End If
			Return userstring
		End Get
	End Property


#End Region

#Region "LedgerCode"

	''' <summary>
	''' Guid column handled like ExamBoard, including a paired notification for a lookup-style
	''' companion name.
	''' </summary>
	<VSEditor("tblExamSession", "LedgerCode")>
	Public Property LedgerCode As System.Guid
		Get
			If IsDesignMode = True Then
				Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If
			If ItemModel IsNot Nothing Then
				Return ItemModel.LedgerCode
			ElseIf LKExamSessionViewModel IsNot Nothing Then
				Return LKExamSessionViewModel.GetValue(Of System.Guid)("LedgerCode")
			Else
				' With no item and no lookup, Nothing converts to the default Guid value.
				Return Nothing
			End If
		End Get
		Set(ByVal value As System.Guid)
			If ItemModel IsNot Nothing Then
				Dim oldvalue As System.Guid = ItemModel.LedgerCode
				If ChangePropertyValue(ItemModel.LedgerCode, value, "LedgerCode") = True Then
					RaisePropertyChanged("LedgerCode")
					' LedgerCode_LedgerCodeLK is notified alongside LedgerCode so bindings on that
					' name refresh after a change.
					RaisePropertyChanged("LedgerCode_LedgerCodeLK")
				End If
				Me.PropertyModified(Of System.Guid)("LedgerCode", oldvalue, True)
			End If
		End Set
	End Property


	Public ReadOnly Property LedgerCode_Label As String
		Get
			Dim userstring As String = ""
			If UserGetLabelDsc("LedgerCode", userstring) = False Then
				userstring = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
			End If
			Return userstring
		End Get
	End Property

	''' <summary>
	''' As with the other Guid fields, Notspecified shows the field whatever the view mode.
	''' </summary>
	Public ReadOnly Property LedgerCode_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("LedgerCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.CardViewModeEnum.Normal Then
						Return True
					Else
						Return True
					End If

				Case Else
					Return False

			End Select
		End Get
	End Property

	''' <summary>
	''' Tooltip falls back to language key "LedgerCode_ToolTip".
	''' </summary>
	Public ReadOnly Property LedgerCode_ToolTip As String
		Get
			Dim userstring As String = UserDefinedToolTip("LedgerCode")
			If userstring = "" Then
				userstring = XperiosLanguage.GetLanguageString("LedgerCode_ToolTip", "Enter Ledger Code")
			End If
			Return userstring
		End Get
	End Property


#End Region

#Region "MinimumRequirements"

	''' <summary>
	''' Long text column declared with MaxLength:=10000, with the usual item-then-lookup read order.
	''' </summary>
	<VSEditor("tblExamSession", "MinimumRequirements", MaxLength:=10000)>
	Public Property MinimumRequirements As String
		Get
			If IsDesignMode = True Then
				Return "(MinimumRequirements Value)"
			End If
			If ItemModel IsNot Nothing Then
				Return ItemModel.MinimumRequirements
			ElseIf LKExamSessionViewModel IsNot Nothing Then
				Return LKExamSessionViewModel.GetValue(Of String)("MinimumRequirements")
			Else
				Return Nothing
			End If
		End Get
		Set(ByVal value As String)
			' Nothing is ignored; an empty string is the way to clear the value.
			If value IsNot Nothing Then
				If ItemModel IsNot Nothing Then
					Dim oldvalue As String = ItemModel.MinimumRequirements
					If ChangePropertyValue(ItemModel.MinimumRequirements, value, "MinimumRequirements") = True Then
						RaisePropertyChanged("MinimumRequirements")
					End If
					Me.PropertyModified(Of String)("MinimumRequirements", oldvalue, True)
				End If
			End If
		End Set
	End Property


	Public ReadOnly Property MinimumRequirements_Label As String
		Get
			Dim userstring As String = ""
			If UserGetLabelDsc("MinimumRequirements", userstring) = False Then
				userstring = XperiosLanguage.GetLanguageString("MinimumRequirements", "Minimum Requirements")
			End If
			Return userstring
		End Get
	End Property

	''' <summary>
	''' Shown in Normal view mode only when requirements text is present.
	''' </summary>
	Public ReadOnly Property MinimumRequirements_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("MinimumRequirements")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.CardViewModeEnum.Normal Then
						' Nothing and "" both hide the field here.
						If MinimumRequirements = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If

				Case Else
					Return False

			End Select
		End Get
	End Property

	''' <summary>
	''' Tooltip falls back to language key "MinimumRequirements_ToolTip".
	''' </summary>
	Public ReadOnly Property MinimumRequirements_ToolTip As String
		Get
			Dim userstring As String = UserDefinedToolTip("MinimumRequirements")
			If userstring = "" Then
				userstring = XperiosLanguage.GetLanguageString("MinimumRequirements_ToolTip", "Enter Minimum Requirements")
			End If
			Return userstring
		End Get
	End Property


#End Region

#Region "OpenDate"

	''' <summary>
	''' Display text for OpenDate; a user-code formatted value replaces the built-in format when the
	''' hook returns True.
	''' </summary>
	Public ReadOnly Property OpenDate_Formatted As String
		Get
			Dim userstring As String = ""
			If UserGetFormattedValue("OpenDate", userstring) = False Then
				' Formats with the current thread's UI culture as a two-digit day, the culture's
				' abbreviated month name and a two-digit year, so month names follow the user's UI
				' language.
				userstring = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OpenDate)
			End If
			Return userstring
		End Get
	End Property


	''' <summary>
	''' Date column; unlike the string fields there is no null guard, since a DateTime cannot be
	''' Nothing.
	''' </summary>
	<VSEditor("tblExamSession", "OpenDate")>
	Public Property OpenDate As System.DateTime
		Get
			If IsDesignMode = True Then
				' CType converts the fixed design-time string using the current culture's date
				' parsing rules.
				Return CType("01-Jan-2000", System.DateTime)
			End If
			If ItemModel IsNot Nothing Then
				Return ItemModel.OpenDate
			ElseIf LKExamSessionViewModel IsNot Nothing Then
				Return LKExamSessionViewModel.GetValue(Of System.DateTime)("OpenDate")
			Else
				' Nothing converts to the default DateTime, which OpenDate_Visible treats as no
				' date.
				Return Nothing
			End If
		End Get
		Set(ByVal value As System.DateTime)
			If ItemModel IsNot Nothing Then
				Dim oldvalue As System.DateTime = ItemModel.OpenDate
				If ChangePropertyValue(ItemModel.OpenDate, value, "OpenDate") = True Then
					RaisePropertyChanged("OpenDate")
					' OpenDate_Formatted is derived from this value, so its notification is raised
					' as well.
					RaisePropertyChanged("OpenDate_Formatted")
				End If
				Me.PropertyModified(Of System.DateTime)("OpenDate", oldvalue, True)
			End If
		End Set
	End Property


	''' <summary>
	''' Label falls back to language key "OpenDate" with default text "Open Date".
	''' </summary>
	Public ReadOnly Property OpenDate_Label As String
		Get
			Dim userstring As String = ""
			If UserGetLabelDsc("OpenDate", userstring) = False Then
				userstring = XperiosLanguage.GetLanguageString("OpenDate", "Open Date")
			End If
			Return userstring
		End Get
	End Property

	''' <summary>
	''' Hidden in Normal view mode when no date is set, shown in other modes unless user code
	''' decides otherwise.
	''' </summary>
	Public ReadOnly Property OpenDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("OpenDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.CardViewModeEnum.Normal Then
						' Comparing with Nothing tests against the default DateTime, which is the
						' value the getter returns when neither source is available.
						If OpenDate = Nothing Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If

				Case Else
					Return False

			End Select
		End Get
	End Property

	''' <summary>
	''' Tooltip falls back to language key "OpenDate_ToolTip".
	''' </summary>
	Public ReadOnly Property OpenDate_ToolTip As String
		Get
			Dim userstring As String = UserDefinedToolTip("OpenDate")
			If userstring = "" Then
				userstring = XperiosLanguage.GetLanguageString("OpenDate_ToolTip", "Enter Open Date")
			End If
			Return userstring
		End Get
	End Property


#End Region

#Region "PrerequisiteQuestion"

	''' <summary>
	''' Text column declared with MaxLength:=1000, read from ItemModel first and then from the
	''' lookup's "PrerequisiteQuestion" value.
	''' </summary>
	<VSEditor("tblExamSession", "PrerequisiteQuestion", MaxLength:=1000)>
	Public Property PrerequisiteQuestion As String
		Get
			If IsDesignMode = True Then
				Return "(PrerequisiteQuestion Value)"
			End If
			If ItemModel IsNot Nothing Then
				Return ItemModel.PrerequisiteQuestion
			ElseIf LKExamSessionViewModel IsNot Nothing Then
				Return LKExamSessionViewModel.GetValue(Of String)("PrerequisiteQuestion")
			Else
				Return Nothing
			End If
		End Get
		Set(ByVal value As String)
			' Nothing is ignored here as in the other string setters.
			If value IsNot Nothing Then
				If ItemModel IsNot Nothing Then
					Dim oldvalue As String = ItemModel.PrerequisiteQuestion
					If ChangePropertyValue(ItemModel.PrerequisiteQuestion, value, "PrerequisiteQuestion") = True Then
						RaisePropertyChanged("PrerequisiteQuestion")
					End If
					Me.PropertyModified(Of String)("PrerequisiteQuestion", oldvalue, True)
				End If
			End If
		End Set
	End Property


	''' <summary>
	''' Label falls back to language key "PrerequisiteQuestion" with default text "Prerequisite
	''' Question".
	''' </summary>
	Public ReadOnly Property PrerequisiteQuestion_Label As String
		Get
			Dim userstring As String = ""
			If UserGetLabelDsc("PrerequisiteQuestion", userstring) = False Then
				userstring = XperiosLanguage.GetLanguageString("PrerequisiteQuestion", "Prerequisite Question")
			End If
			Return userstring
		End Get
	End Property

	''' <summary>
	''' Hidden in Normal view mode when the question is empty or Nothing, shown in other modes.
	''' </summary>
	Public ReadOnly Property PrerequisiteQuestion_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PrerequisiteQuestion")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.CardViewModeEnum.Normal Then
						' An empty question counts as absent, so the field disappears from a
						' Normal view card.
						If PrerequisiteQuestion = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If

				Case Else
					Return False

			End Select
		End Get
	End Property

	''' <summary>
	''' Tooltip falls back to language key "PrerequisiteQuestion_ToolTip", whose default text is
	''' worded differently from the other fields' "Enter ..." defaults.
	''' </summary>
	Public ReadOnly Property PrerequisiteQuestion_ToolTip As String
		Get
			Dim userstring As String = UserDefinedToolTip("PrerequisiteQuestion")
			If userstring = "" Then
				userstring = XperiosLanguage.GetLanguageString("PrerequisiteQuestion_ToolTip", "Enter the pre-requesite question")
			End If
			Return userstring
		End Get
	End Property


#End Region

#End Region

End Class
