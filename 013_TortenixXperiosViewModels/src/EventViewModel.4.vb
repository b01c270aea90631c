' Exposes one group of event fields to data binding, each as a value property plus companion
' label, tooltip, visibility and sometimes formatted-text properties. Value getters return a
' design-mode placeholder first, then read ItemModel, then fall back to a by-name lookup on
' LKEventViewModel, and finally return Nothing. Setters write only when ItemModel exists: they go
' through ChangePropertyValue, raise change notifications for the field and any companion property
' derived from it, and then report the old value to PropertyModified. Each companion property
' first asks a user hook (UserGetLabelDsc, UserDefinedToolTip, UserGetFormattedValue or
' UserCodeCheckVisibility) and uses the built-in default only when that hook supplies nothing.
Option Strict On
Option Explicit On

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class EventViewModel
	Implements IPupilActivityParentViewModel
	Implements IActivityServiceViewModel

	''' <summary>
	''' The getter reads from ItemModel before LKEventViewModel, so when both exist the model wins.
	''' The setter ignores a Nothing value and does nothing without ItemModel, so a value that only
	''' comes from LKEventViewModel cannot be changed here.
	''' </summary>
	<VSEditor("tblEvent", "Instructions", MaxLength:=10000)>
	Public Property Instructions() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(Instructions Value)"
			If ItemModel IsNot Nothing Then Return ItemModel.Instructions
			If LKEventViewModel IsNot Nothing Then Return LKEventViewModel.GetValue(Of String)("Instructions")
			Return Nothing
		End Get
		Set(value As String)
			' Nothing is dropped before any change tracking, so binding cannot push a null into
			' the model; an empty string still passes through and is stored.
			If value Is Nothing Then Exit Property
			If ItemModel IsNot Nothing Then
				Dim OldValue As String = ItemModel.Instructions
				' Only a True result from ChangePropertyValue raises the notification, so
				' listeners are not told about an unchanged value.
				If ChangePropertyValue(ItemModel.Instructions, value, "Instructions") Then
					RaisePropertyChanged("Instructions")
				End If
				' PropertyModified runs whether or not ChangePropertyValue reported a change, and
				' it receives the value captured before the write.
				PropertyModified("Instructions", OldValue)
			End If
		End Set
	End Property

	''' <summary>
	''' UserGetLabelDsc can fill rVal and return True to override the text; otherwise the language
	''' service looks up the field key, with the English text as its default.
	''' </summary>
	Public ReadOnly Property Instructions_Label As String
		Get
			Dim rVal As String = ""
			If UserGetLabelDsc("Instructions", rVal) = True Then Return rVal
			Return XperiosLanguage.GetLanguageString("Instructions", "Instructions")
		End Get
	End Property

	Public ReadOnly Property Instructions_Visible As Boolean
		Get
			' A user hook result of Hide or Show is final; only Notspecified falls through to the
			' view-mode rule below.
			Select Case UserCodeCheckVisibility("Instructions")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.SingleRecord
							' VB string equality treats Nothing as "", so in single-record view
							' both an empty and a missing value hide the field, while every other
							' view mode shows it.
							If Instructions = "" Then Return False
							Return True
						Case Else
							Return True
					End Select
			End Select
			' Reached only when the hook returns a value other than the three handled cases.
			Return False
		End Get
	End Property

	Public ReadOnly Property Instructions_ToolTip As String
		Get
			' An empty result from UserDefinedToolTip means there is no user tooltip, so the
			' language lookup supplies the default.
			Dim rVal As String = UserDefinedToolTip("Instructions")
			If rVal = "" Then
				rVal = XperiosLanguage.GetLanguageString("Instructions_ToolTip", "Enter Instructions")
			End If
			Return rVal
		End Get
	End Property
	Public ReadOnly Property LeadDelegateCost_Formatted As String
		Get
			Dim rVal As String = ""
			If UserGetFormattedValue("LeadDelegateCost", rVal) = True Then Return rVal
			' The "c" format without a provider uses the current culture, so 12.5 shows as
			' "$12.50" under en-US but with another symbol and separator elsewhere.
			Return String.Format("{0:c}", LeadDelegateCost)
		End Get
	End Property

	<VSEditor("tblEvent", "LeadDelegateCost")>
	Public Property LeadDelegateCost() As Decimal
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			If ItemModel IsNot Nothing Then Return ItemModel.LeadDelegateCost
			If LKEventViewModel IsNot Nothing Then Return LKEventViewModel.GetValue(Of Decimal)("LeadDelegateCost")
			' Returning Nothing from a Decimal property yields 0, so the cost reads as zero when
			' there is no source.
			Return Nothing
		End Get
		Set(value As Decimal)
			If ItemModel IsNot Nothing Then
				Dim OldValue As Decimal = ItemModel.LeadDelegateCost
				If ChangePropertyValue(ItemModel.LeadDelegateCost, value, "LeadDelegateCost") Then
					RaisePropertyChanged("LeadDelegateCost")
					' The formatted text is derived from this value, so its binding is told to
					' refresh as well.
					RaisePropertyChanged("LeadDelegateCost_Formatted")
				End If
				PropertyModified("LeadDelegateCost", OldValue)
			End If
		End Set
	End Property

	Public ReadOnly Property LeadDelegateCost_Label As String
		Get
			Dim rVal As String = ""
			If UserGetLabelDsc("LeadDelegateCost", rVal) = True Then Return rVal
			Return XperiosLanguage.GetLanguageString("LeadDelegateCost", "Lead Delegate Cost")
		End Get
	End Property

	Public ReadOnly Property LeadDelegateCost_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("LeadDelegateCost")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.SingleRecord
							' A genuine cost of 0 is hidden in single-record view just like an
							' unset one, because both read as 0.
							If LeadDelegateCost = 0 Then Return False
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property LeadDelegateCost_ToolTip As String
		Get
			Dim rVal As String = UserDefinedToolTip("LeadDelegateCost")
			If rVal = "" Then
				rVal = XperiosLanguage.GetLanguageString("LeadDelegateCost_ToolTip", "Enter Lead Delegate Cost")
			End If
			Return rVal
		End Get
	End Property
	<VSEditor("tblEvent", "LedgerCode")>
	Public Property LedgerCode() As Guid
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing Then Return ItemModel.LedgerCode
			If LKEventViewModel IsNot Nothing Then Return LKEventViewModel.GetValue(Of Guid)("LedgerCode")
			Return Nothing
		End Get
		Set(value As Guid)
			If ItemModel IsNot Nothing Then
				Dim OldValue As Guid = ItemModel.LedgerCode
				If ChangePropertyValue(ItemModel.LedgerCode, value, "LedgerCode") Then
					RaisePropertyChanged("LedgerCode")
					' The property named LedgerCode_LedgerCodeLK depends on this code, so its
					' binding is notified along with the code itself.
					RaisePropertyChanged("LedgerCode_LedgerCodeLK")
				End If
				PropertyModified("LedgerCode", OldValue)
			End If
		End Set
	End Property

	Public ReadOnly Property LedgerCode_Label As String
		Get
			Dim rVal As String = ""
			If UserGetLabelDsc("LedgerCode", rVal) = True Then Return rVal
			Return XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
		End Get
	End Property

	Public ReadOnly Property LedgerCode_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("LedgerCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' This Select has only Case Else, so with no user decision the ledger code is
					' visible in every view mode; no empty-value rule is applied to it.
					Select Case ViewMode
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property LedgerCode_ToolTip As String
		Get
			Dim rVal As String = UserDefinedToolTip("LedgerCode")
			If rVal = "" Then
				rVal = XperiosLanguage.GetLanguageString("LedgerCode_ToolTip", "Enter Ledger Code")
			End If
			Return rVal
		End Get
	End Property

	<VSEditor("tblEvent", "MinimumRequirements", MaxLength:=10000)>
	Public Property MinimumRequirements() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(MinimumRequirements Value)"
			If ItemModel IsNot Nothing Then Return ItemModel.MinimumRequirements
			If LKEventViewModel IsNot Nothing Then Return LKEventViewModel.GetValue(Of String)("MinimumRequirements")
			Return Nothing
		End Get
		Set(value As String)
			' As with Instructions, a Nothing assignment is ignored, so this text can be blanked
			' only with an empty string.
			If value Is Nothing Then Exit Property
			If ItemModel IsNot Nothing Then
				Dim OldValue As String = ItemModel.MinimumRequirements
				If ChangePropertyValue(ItemModel.MinimumRequirements, value, "MinimumRequirements") Then
					RaisePropertyChanged("MinimumRequirements")
				End If
				PropertyModified("MinimumRequirements", OldValue)
			End If
		End Set
	End Property

	Public ReadOnly Property MinimumRequirements_Label As String
		Get
			Dim rVal As String = ""
			If UserGetLabelDsc("MinimumRequirements", rVal) = True Then Return rVal
			Return XperiosLanguage.GetLanguageString("MinimumRequirements", "Minimum Requirements")
		End Get
	End Property

	Public ReadOnly Property MinimumRequirements_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("MinimumRequirements")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.SingleRecord
							' Nothing and "" both compare equal to "" here, so a missing value
							' hides the field in single-record view.
							If MinimumRequirements = "" Then Return False
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property MinimumRequirements_ToolTip As String
		Get
			Dim rVal As String = UserDefinedToolTip("MinimumRequirements")
			If rVal = "" Then
				rVal = XperiosLanguage.GetLanguageString("MinimumRequirements_ToolTip", "Enter Minimum Requirements")
			End If
			Return rVal
		End Get
	End Property

	<VSEditor("tblEvent", "OfferInstallments")>
	Public Property OfferInstallments() As Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			If ItemModel IsNot Nothing Then Return ItemModel.OfferInstallments
			If LKEventViewModel IsNot Nothing Then Return LKEventViewModel.GetValue(Of Boolean)("OfferInstallments")
			' Nothing in a Boolean getter yields False, so with no source the option reads as off.
			Return Nothing
		End Get
		Set(value As Boolean)
			If ItemModel IsNot Nothing Then
				Dim OldValue As Boolean = ItemModel.OfferInstallments
				If ChangePropertyValue(ItemModel.OfferInstallments, value, "OfferInstallments") Then
					RaisePropertyChanged("OfferInstallments")
				End If
				PropertyModified("OfferInstallments", OldValue)
			End If
		End Set
	End Property

	Public ReadOnly Property OfferInstallments_Label As String
		Get
			Dim rVal As String = ""
			If UserGetLabelDsc("OfferInstallments", rVal) = True Then Return rVal
			Return XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
		End Get
	End Property

	Public ReadOnly Property OfferInstallments_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("OfferInstallments")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' There is no view-mode rule for this flag, so a False value is still shown in
					' single-record view.
					Select Case ViewMode
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property OfferInstallments_ToolTip As String
		Get
			Dim rVal As String = UserDefinedToolTip("OfferInstallments")
			If rVal = "" Then
				rVal = XperiosLanguage.GetLanguageString("OfferInstallments_ToolTip", "Enter Offer Installments")
			End If
			Return rVal
		End Get
	End Property

	Public ReadOnly Property OpenDate_Formatted As String
		Get
			Dim rVal As String = ""
			If UserGetFormattedValue("OpenDate", rVal) = True Then Return rVal
			' Uses the UI culture, not the formatting culture, so the abbreviated month name
			' follows the interface language in a two-digit day, month abbreviation and two-digit
			' year layout.
			Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OpenDate)
		End Get
	End Property

	<VSEditor("tblEvent", "OpenDate")>
	Public Property OpenDate() As Date
		Get
			If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
			If ItemModel IsNot Nothing Then Return ItemModel.OpenDate
			If LKEventViewModel IsNot Nothing Then Return LKEventViewModel.GetValue(Of Date)("OpenDate")
			' Nothing in a Date getter yields Date.MinValue, which the visibility check below
			' treats as unset.
			Return Nothing
		End Get
		Set(value As Date)
			If ItemModel IsNot Nothing Then
				Dim OldValue As Date = ItemModel.OpenDate
				If ChangePropertyValue(ItemModel.OpenDate, value, "OpenDate") Then
					RaisePropertyChanged("OpenDate")
					' OpenDate_Formatted is derived from this date, so both bindings refresh
					' together.
					RaisePropertyChanged("OpenDate_Formatted")
				End If
				PropertyModified("OpenDate", OldValue)
			End If
		End Set
	End Property

	Public ReadOnly Property OpenDate_Label As String
		Get
			Dim rVal As String = ""
			If UserGetLabelDsc("OpenDate", rVal) = True Then Return rVal
			Return XperiosLanguage.GetLanguageString("OpenDate", "Open Date")
		End Get
	End Property

	Public ReadOnly Property OpenDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("OpenDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.SingleRecord
							' Comparing a Date with Nothing tests for Date.MinValue, so a
							' never-set date is hidden in single-record view.
							If OpenDate = Nothing Then Return False
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property OpenDate_ToolTip As String
		Get
			Dim rVal As String = UserDefinedToolTip("OpenDate")
			If rVal = "" Then
				rVal = XperiosLanguage.GetLanguageString("OpenDate_ToolTip", "Enter Open Date")
			End If
			Return rVal
		End Get
	End Property
	Public ReadOnly Property OverCapacityOption_Formatted As String
		Get
			Dim rVal As String = ""
			If UserGetFormattedValue("OverCapacityOption", rVal) = True Then Return rVal

			' Codes 1 to 3 map to fixed English text that does not pass through the language
			' service; a null or any other code gives "". For example, a stored 3 displays "Add to
			' waiting list".
			Select Case OverCapacityOption
				Case 1
					Return "Dont Allow"
				Case 2
					Return "Allow"
				Case 3
					Return "Add to waiting list"
				Case Else
					Return ""
			End Select
		End Get
	End Property

	<VSEditor("tblEvent", "OverCapacityOption")>
	Public Property OverCapacityOption() As Byte?
		Get
			' The design-mode value 1 shows the first choice's text in a designer.
			If Bootstrapper.IsDesignMode Then Return CByte(1)
			If ItemModel IsNot Nothing Then Return ItemModel.OverCapacityOption
			If LKEventViewModel IsNot Nothing Then Return LKEventViewModel.GetValue(Of Byte?)("OverCapacityOption")
			Return Nothing
		End Get
		Set(value As Byte?)
			' Nothing is ignored, so once an option is stored it can be switched between codes but
			' not cleared through this setter.
			If value Is Nothing Then Exit Property
			If ItemModel IsNot Nothing Then
				Dim OldValue As Byte? = ItemModel.OverCapacityOption
				' value.Value is safe here because Nothing was rejected above.
				If ChangePropertyValue(ItemModel.OverCapacityOption, value.Value, "OverCapacityOption") Then
					RaisePropertyChanged("OverCapacityOption")
					RaisePropertyChanged("OverCapacityOption_Formatted")
				End If
				PropertyModified("OverCapacityOption", OldValue)
			End If
		End Set
	End Property

	Public ReadOnly Property OverCapacityOption_Label As String
		Get
			Dim rVal As String = ""
			If UserGetLabelDsc("OverCapacityOption", rVal) = True Then Return rVal
			Return XperiosLanguage.GetLanguageString("OverCapacityOption", "Over Capacity Option")
		End Get
	End Property

	Public ReadOnly Property OverCapacityOption_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("OverCapacityOption")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Each choice of the option has its own user-hook key, made from the field name plus a suffix.
	''' There is no view-mode rule, so Notspecified shows the choice.
	''' </summary>
	Public ReadOnly Property OverCapacityOption_DontAllow_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("OverCapacityOption_DontAllow")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property OverCapacityOption_Allow_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("OverCapacityOption_Allow")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property OverCapacityOption_AddToWaitingList_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("OverCapacityOption_AddToWaitingList")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property OverCapacityOption_ToolTip As String
		Get
			Dim rVal As String = UserDefinedToolTip("OverCapacityOption")
			If rVal = "" Then
				rVal = XperiosLanguage.GetLanguageString("OverCapacityOption_ToolTip", "Enter Over Capacity Option")
			End If
			Return rVal
		End Get
	End Property

	Public ReadOnly Property PaymentDueBy_Formatted As String
		Get
			Dim rVal As String = ""
			If UserGetFormattedValue("PaymentDueBy", rVal) = True Then Return rVal
			' Same culture-sensitive layout as OpenDate_Formatted, so both dates display
			' consistently.
			Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDueBy)
		End Get
	End Property

	<VSEditor("tblEvent", "PaymentDueBy")>
	Public Property PaymentDueBy() As Date
		Get
			If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
			If ItemModel IsNot Nothing Then Return ItemModel.PaymentDueBy
			If LKEventViewModel IsNot Nothing Then Return LKEventViewModel.GetValue(Of Date)("PaymentDueBy")
			Return Nothing
		End Get
		Set(value As Date)
			If ItemModel IsNot Nothing Then
				Dim OldValue As Date = ItemModel.PaymentDueBy
				If ChangePropertyValue(ItemModel.PaymentDueBy, value, "PaymentDueBy") Then
					RaisePropertyChanged("PaymentDueBy")
					RaisePropertyChanged("PaymentDueBy_Formatted")
				End If
				PropertyModified("PaymentDueBy", OldValue)
			End If
		End Set
	End Property

	Public ReadOnly Property PaymentDueBy_Label As String
		Get
			Dim rVal As String = ""
			If UserGetLabelDsc("PaymentDueBy", rVal) = True Then Return rVal
			Return XperiosLanguage.GetLanguageString("PaymentDueBy", "Payment Due By")
		End Get
	End Property

	Public ReadOnly Property PaymentDueBy_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PaymentDueBy")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.SingleRecord
							' Date.MinValue counts as unset, hiding the due date in single-record
							' view.
							If PaymentDueBy = Nothing Then Return False
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property PaymentDueBy_ToolTip As String
		Get
			Dim rVal As String = UserDefinedToolTip("PaymentDueBy")
			If rVal = "" Then
				rVal = XperiosLanguage.GetLanguageString("PaymentDueBy_ToolTip", "Enter Payment Due By")
			End If
			Return rVal
		End Get
	End Property

	<VSEditor("tblEvent", "PrimaryTeacherID")>
	Public Property PrimaryTeacherID() As Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			' A null teacher id stays Nothing; otherwise the value is unwrapped and returned in a
			' new nullable Guid.
			If ItemModel IsNot Nothing Then
				If ItemModel.PrimaryTeacherID Is Nothing Then Return Nothing
				Return New Guid?(CType(ItemModel.PrimaryTeacherID, Guid))
			End If
			' The lookup asks for Guid? so that a missing teacher can come back as Nothing instead
			' of a default Guid.
			If LKEventViewModel IsNot Nothing Then Return LKEventViewModel.GetValue(Of Guid?)("PrimaryTeacherID")
			Return Nothing
		End Get
		Set(value As Guid?)
			If ItemModel IsNot Nothing Then
				Dim OldValue As Guid? = ItemModel.PrimaryTeacherID
				' Unlike the string and Byte? setters, this one accepts Nothing, which is how
				' PrimaryTeacherID_IsChecked clears the teacher.
				If ChangePropertyValue(ItemModel.PrimaryTeacherID, value, "PrimaryTeacherID") Then
					RaisePropertyChanged("PrimaryTeacherID")
					' Visibility in single-record view depends on whether an id is present, so it
					' is refreshed together with the id and its dependent property.
					RaisePropertyChanged("PrimaryTeacherID_Visible")
					RaisePropertyChanged("PrimaryTeacherID_PrimaryTeacherIDLK")
				End If
				PropertyModified("PrimaryTeacherID", OldValue)
			End If
		End Set
	End Property

	Public ReadOnly Property PrimaryTeacherID_Label As String
		Get
			Dim rVal As String = ""
			If UserGetLabelDsc("PrimaryTeacherID", rVal) = True Then Return rVal
			Return XperiosLanguage.GetLanguageString("PrimaryTeacherID", "Primary Teacher ID")
		End Get
	End Property

	''' <summary>
	''' Maps a checkbox to whether a teacher is set: checked means PrimaryTeacherID is not Nothing.
	''' </summary>
	Public Property PrimaryTeacherID_IsChecked As Boolean
		Get
			Return PrimaryTeacherID IsNot Nothing
		End Get
		Set(value As Boolean)
			' The old checked state is captured before any change, so PropertyModified gets the
			' state from before the write.
			Dim OldValue As Boolean = (PrimaryTeacherID IsNot Nothing)
			If value = False Then
				Dim bval As Guid? = Nothing
				' Assigning through the PrimaryTeacherID setter (not ItemModel directly) gets the
				' id's own change tracking and notifications.
				PrimaryTeacherID = bval
			Else
				' When no teachers are available, a message is shown and the id is left unset.
				' Because the getter derives from PrimaryTeacherID, the notification below makes
				' the checkbox go back to unchecked.
				If AvailableTeacherLK.Count = 0 Then
					DisplayMessage("Select " & PrimaryTeacherID_Label, "No 'Teachers' found. Please close this form and define at least one 'Teacher' in order to select this option")
				Else
					' Checking the box picks the first entry of AvailableTeacherLK, so the order
					' of that list decides the default teacher.
					PrimaryTeacherID_TeacherLK = AvailableTeacherLK.Item(0)
					RaisePropertyChanged("PrimaryTeacherID_TeacherLK")
				End If
			End If
			' These notifications are raised on every path, including the one that only shows a
			' message, so bindings reread the real state.
			RaisePropertyChanged("PrimaryTeacherID_IsChecked")
			RaisePropertyChanged("PrimaryTeacherID_Visible")
			PropertyModified("PrimaryTeacherID_IsChecked", OldValue)
		End Set
	End Property

	Public ReadOnly Property PrimaryTeacherID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PrimaryTeacherID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.SingleRecord
							' With no user decision, single-record view hides the teacher when
							' none is set.
							If PrimaryTeacherID Is Nothing Then Return False
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property PrimaryTeacherID_ToolTip As String
		Get
			Dim rVal As String = UserDefinedToolTip("PrimaryTeacherID")
			If rVal = "" Then
				rVal = XperiosLanguage.GetLanguageString("PrimaryTeacherID_ToolTip", "Enter Primary Teacher ID")
			End If
			Return rVal
		End Get
	End Property

	''' <summary>
	''' The attribute gives this text a MaxLength of 256, much shorter than the 10000 on the other
	''' text fields here.
	''' </summary>
	<VSEditor("tblEvent", "ReasonQuestion", MaxLength:=256)>
	Public Property ReasonQuestion() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(ReasonQuestion Value)"
			If ItemModel IsNot Nothing Then Return ItemModel.ReasonQuestion
			If LKEventViewModel IsNot Nothing Then Return LKEventViewModel.GetValue(Of String)("ReasonQuestion")
			Return Nothing
		End Get
		Set(value As String)
			' Nothing is ignored, so this question can be blanked only with an empty string.
			If value Is Nothing Then Exit Property
			If ItemModel IsNot Nothing Then
				Dim OldValue As String = ItemModel.ReasonQuestion
				If ChangePropertyValue(ItemModel.ReasonQuestion, value, "ReasonQuestion") Then
					RaisePropertyChanged("ReasonQuestion")
				End If
				PropertyModified("ReasonQuestion", OldValue)
			End If
		End Set
	End Property

	Public ReadOnly Property ReasonQuestion_Label As String
		Get
			Dim rVal As String = ""
			If UserGetLabelDsc("ReasonQuestion", rVal) = True Then Return rVal
			Return XperiosLanguage.GetLanguageString("ReasonQuestion", "Reason Question")
		End Get
	End Property

	Public ReadOnly Property ReasonQuestion_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ReasonQuestion")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.SingleRecord
							' As with the other text fields, Nothing or "" hides the question in
							' single-record view, and other view modes show it.
							If ReasonQuestion = "" Then Return False
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property ReasonQuestion_ToolTip As String
		Get
			Dim rVal As String = UserDefinedToolTip("ReasonQuestion")
			If rVal = "" Then
				rVal = XperiosLanguage.GetLanguageString("ReasonQuestion_ToolTip", "Enter Reason Question")
			End If
			Return rVal
		End Get
	End Property

End Class
