' Exposes the leave, ledger, linked-hire and multi-discount fields of a hire record as bindable
' properties. Each field has a value, a label, a visibility rule, a tooltip and, for some fields,
' a formatted text or an IsChecked toggle. Values are read from a design-mode placeholder first,
' then from ItemModel, then from LKHireViewModel through GetValue. Writes go only to ItemModel: a
' setter updates the field through ChangePropertyValue and raises notifications for the value and
' the properties derived from it. It then flags the item, the parent collection when attached, and
' this view model as modified, and reports through PropertyModified. The date IsChecked setters
' assign their date property, so they follow the same write path.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels


Partial Public Class HireViewModel



	Public Overrides ReadOnly Property LeaveReason_Label As String
		Get
			Dim result As String = ""
			' A user-defined label wins. Otherwise the language string for this key is used,
			' falling back to the English text given.
			If Not UserGetLabelDsc("LeaveReason", result) Then
				result = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
			End If
			Return result
		End Get
	End Property

	''' <summary>
	''' Checked is derived from LeaveReason having a value and is never stored separately, so
	''' anything that sets or clears LeaveReason also changes this getter's result.
	''' </summary>
	Public Overrides Property LeaveReason_IsChecked As Boolean
		Get
			Return LeaveReason.HasValue
		End Get
		Set(value As Boolean)
			' Captured before the assignment below changes the underlying value.
			Dim oldValue As Boolean = LeaveReason.HasValue
			If Not value Then
				' Unchecking clears the leave reason by assigning the LeaveReason property, not
				' the model directly.
				LeaveReason = Nothing
			ElseIf AvailableLeaveReasonLK.Count = 0 Then
				' With an empty lookup list nothing is assigned and LeaveReason keeps whatever
				' value it had. The user only sees this message, titled with the current label
				' text.
				BaseViewModel.DisplayMessage("Select " & LeaveReason_Label, "No 'Leave Reasons' found. Please close this form and define at least one 'Leave Reason' in order to select this option")
			Else
				' Checking selects the first entry of AvailableLeaveReasonLK.
				LeaveReason_LeaveReasonLK = AvailableLeaveReasonLK(0)
				RaisePropertyChanged("LeaveReason_LeaveReasonLK")
			End If
			' These notifications are raised on every branch. If no leave reason could be chosen,
			' the getter still returns False, so a bound checkbox re-reads it and goes back to
			' unchecked.
			RaisePropertyChanged("LeaveReason_IsChecked")
			' In Auto view mode, visibility depends on whether a leave reason is set, so it is
			' refreshed together with the checked state.
			RaisePropertyChanged("LeaveReason_Visible")
			' Called even when the checked state ends up unchanged, as with an empty lookup list.
			Me.PropertyModified("LeaveReason_IsChecked", oldValue, True)
		End Set
	End Property

	Public Overrides ReadOnly Property LeaveReason_Visible As Boolean
		Get
			' A user visibility rule decides first. Auto hides the field only in View mode, and
			' only while it has no value. In every other mode it stays visible so it can be filled
			' in. Any value not listed hides the field.
			Select Case UserCodeCheckVisibility("LeaveReason")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Auto
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						If Not LeaveReason.HasValue Then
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

	Public Overrides ReadOnly Property LeaveReason_ToolTip As String
		Get
			' Without a user tooltip this falls back to an empty string and does no
			' language-string lookup, unlike the date tooltips.
			Dim result As String = UserDefinedToolTip("LeaveReason")
			' Nothing compares equal to "" in Visual Basic, so this assignment turns a Nothing
			' tooltip into an empty string. The getter therefore never returns Nothing.
			If result = "" Then
				result = ""
			End If
			Return result
		End Get
	End Property

	Public Overrides Property LeaveReasonInfo As String
		Get
			' The read order is the design-mode placeholder, then the attached ItemModel, then the
			' LKHireViewModel lookup, and Nothing when neither object exists.
			If Bootstrapper.IsDesignMode Then
				Return "(LeaveReasonInfo Value)"
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.LeaveReasonInfo
			ElseIf Me.LKHireViewModel IsNot Nothing Then
				Return Me.LKHireViewModel.GetValue(Of String)("LeaveReasonInfo")
			Else
				Return Nothing
			End If
		End Get
		Set(value As String)
			' A Nothing value is ignored and the stored text stays as it was. Assigning "" is how
			' the field is blanked.
			If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
				' Captured before the write so PropertyModified can report the previous text.
				Dim oldValue As String = ItemModel.LeaveReasonInfo
				' The change notification fires only when ChangePropertyValue returns True. The
				' modification flags below are set even when the new text equals the old.
				If ChangePropertyValue(ItemModel.LeaveReasonInfo, value, "LeaveReasonInfo") Then
					RaisePropertyChanged("LeaveReasonInfo")
				End If
				ItemModel.MarkAsModified()
				' The parent collection is flagged only while this view model is attached.
				If Me.Attached Then
					ParentCollection.Modified = True
				End If
				Me.Modified = True
				Me.PropertyModified("LeaveReasonInfo", oldValue, True)
			End If
		End Set
	End Property

	Public Overrides ReadOnly Property LeaveReasonInfo_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("LeaveReasonInfo", result) Then
				result = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
			End If
			Return result
		End Get
	End Property

	Public Overrides ReadOnly Property LeaveReasonInfo_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("LeaveReasonInfo")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Auto
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' In Visual Basic, a string compared with = "" is also equal when it is
						' Nothing. In Auto view mode, both null and empty text hide the field.
						If LeaveReasonInfo = "" Then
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

	Public Overrides ReadOnly Property LeaveReasonInfo_ToolTip As String
		Get
			Dim result As String = UserDefinedToolTip("LeaveReasonInfo")
			' Same normalisation as LeaveReason_ToolTip: a Nothing tooltip becomes an empty
			' string.
			If result = "" Then
				result = ""
			End If
			Return result
		End Get
	End Property

	Public ReadOnly Property LeaveRequestDate_Formatted As String
		Get
			Dim result As String = ""
			' A user-defined formatted value wins over the built-in format below.
			If Not UserGetFormattedValue("LeaveRequestDate", result) Then
				If LeaveRequestDate.HasValue Then
					' Uses the current UI culture: two-digit day, abbreviated month name,
					' two-digit year. Without a date the result stays an empty string.
					result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LeaveRequestDate)
				End If
			End If
			Return result
		End Get
	End Property

	Public Overrides Property LeaveRequestDate As Date?
		Get
			' Design mode returns a fixed date of 1 January 2000 instead of any model value.
			If Bootstrapper.IsDesignMode Then
				Return CDate("01-Jan-2000")
			ElseIf ItemModel IsNot Nothing Then
				' A model date without a value comes back as Nothing, and the IsChecked and Auto
				' visibility getters both test HasValue on this result.
				If ItemModel.LeaveRequestDate.HasValue Then
					Return ItemModel.LeaveRequestDate
				Else
					Return Nothing
				End If
			ElseIf Me.LKHireViewModel IsNot Nothing Then
				Return Me.LKHireViewModel.GetValue(Of Date?)("LeaveRequestDate")
			Else
				Return Nothing
			End If
		End Get
		Set(value As Date?)
			' Without an ItemModel the assignment is dropped, even when LKHireViewModel supplies
			' the value being read. Values from that source cannot be changed through this setter.
			If ItemModel IsNot Nothing Then
				Dim oldValue As Date? = ItemModel.LeaveRequestDate
				' Unlike the text setters, Nothing is passed through, so assigning Nothing clears
				' the stored date.
				If ChangePropertyValue(ItemModel.LeaveRequestDate, value, "LeaveRequestDate") Then
					RaisePropertyChanged("LeaveRequestDate")
					' The formatted text and the Auto visibility both derive from this date, so
					' they are refreshed together with it.
					RaisePropertyChanged("LeaveRequestDate_Formatted")
					RaisePropertyChanged("LeaveRequestDate_Visible")
				End If
				ItemModel.MarkAsModified()
				If Me.Attached Then
					ParentCollection.Modified = True
				End If
				Me.Modified = True
				' oldValue is the model's date before the write, so for a first assignment it is
				' Nothing.
				Me.PropertyModified("LeaveRequestDate", oldValue, True)
			End If
		End Set
	End Property

	Public Overrides ReadOnly Property LeaveRequestDate_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("LeaveRequestDate", result) Then
				result = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
			End If
			Return result
		End Get
	End Property

	Public Overrides Property LeaveRequestDate_IsChecked As Boolean
		Get
			Return LeaveRequestDate.HasValue
		End Get
		Set(value As Boolean)
			Dim oldValue As Boolean = LeaveRequestDate.HasValue
			' Checking always writes today's local date with no time part. Checking a box that
			' already holds a date therefore replaces that date with today. Unchecking clears it.
			Me.LeaveRequestDate = If(value, New Date?(Date.Now.Date), Nothing)
			' The date setter never raises this name, so it must be raised here. Visible is raised
			' again because the setter raises it only when the date really changes.
			RaisePropertyChanged("LeaveRequestDate_IsChecked")
			RaisePropertyChanged("LeaveRequestDate_Visible")
			' When ItemModel is present the date setter has already reported LeaveRequestDate, so
			' one click produces two PropertyModified calls: one for the date and one for the
			' checkbox.
			Me.PropertyModified("LeaveRequestDate_IsChecked", oldValue, True)
		End Set
	End Property

	Public Overrides ReadOnly Property LeaveRequestDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("LeaveRequestDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Auto
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						If Not LeaveRequestDate.HasValue Then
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

	Public Overrides ReadOnly Property LeaveRequestDate_ToolTip As String
		Get
			Dim result As String = UserDefinedToolTip("LeaveRequestDate")
			If result = "" Then
				' Without a user tooltip, the language string for the _ToolTip key is used, and
				' its default is empty.
				result = XperiosLanguage.GetLanguageString("LeaveRequestDate_ToolTip", "")
			End If
			Return result
		End Get
	End Property

	Public Overrides Property LeaveRequestInfo As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(LeaveRequestInfo Value)"
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.LeaveRequestInfo
			ElseIf Me.LKHireViewModel IsNot Nothing Then
				Return Me.LKHireViewModel.GetValue(Of String)("LeaveRequestInfo")
			Else
				Return Nothing
			End If
		End Get
		Set(value As String)
			' Same rule as LeaveReasonInfo: a Nothing value leaves the stored text unchanged, and
			' only "" blanks it.
			If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
				Dim oldValue As String = ItemModel.LeaveRequestInfo
				If ChangePropertyValue(ItemModel.LeaveRequestInfo, value, "LeaveRequestInfo") Then
					RaisePropertyChanged("LeaveRequestInfo")
				End If
				ItemModel.MarkAsModified()
				If Me.Attached Then
					ParentCollection.Modified = True
				End If
				Me.Modified = True
				Me.PropertyModified("LeaveRequestInfo", oldValue, True)
			End If
		End Set
	End Property

	Public Overrides ReadOnly Property LeaveRequestInfo_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("LeaveRequestInfo", result) Then
				result = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
			End If
			Return result
		End Get
	End Property

	Public Overrides ReadOnly Property LeaveRequestInfo_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("LeaveRequestInfo")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Auto
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						If LeaveRequestInfo = "" Then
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

	Public Overrides ReadOnly Property LeaveRequestInfo_ToolTip As String
		Get
			Dim result As String = UserDefinedToolTip("LeaveRequestInfo")
			If result = "" Then
				result = ""
			End If
			Return result
		End Get
	End Property

	Public ReadOnly Property LeaveRequestNotificationDate_Formatted As String
		Get
			Dim result As String = ""
			If Not UserGetFormattedValue("LeaveRequestNotificationDate", result) Then
				If LeaveRequestNotificationDate.HasValue Then
					' Uses the same UI-culture dd-MMM-yy pattern as LeaveRequestDate_Formatted,
					' and an unset date gives an empty string.
					result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LeaveRequestNotificationDate)
				End If
			End If
			Return result
		End Get
	End Property

	Public Overrides Property LeaveRequestNotificationDate As Date?
		Get
			If Bootstrapper.IsDesignMode Then
				Return CDate("01-Jan-2000")
			ElseIf ItemModel IsNot Nothing Then
				If ItemModel.LeaveRequestNotificationDate.HasValue Then
					Return ItemModel.LeaveRequestNotificationDate
				Else
					Return Nothing
				End If
			ElseIf Me.LKHireViewModel IsNot Nothing Then
				Return Me.LKHireViewModel.GetValue(Of Date?)("LeaveRequestNotificationDate")
			Else
				Return Nothing
			End If
		End Get
		Set(value As Date?)
			' As with LeaveRequestDate, a write needs an ItemModel; without one the value is
			' discarded.
			If ItemModel IsNot Nothing Then
				Dim oldValue As Date? = ItemModel.LeaveRequestNotificationDate
				If ChangePropertyValue(ItemModel.LeaveRequestNotificationDate, value, "LeaveRequestNotificationDate") Then
					RaisePropertyChanged("LeaveRequestNotificationDate")
					RaisePropertyChanged("LeaveRequestNotificationDate_Formatted")
					RaisePropertyChanged("LeaveRequestNotificationDate_Visible")
				End If
				ItemModel.MarkAsModified()
				If Me.Attached Then
					ParentCollection.Modified = True
				End If
				Me.Modified = True
				Me.PropertyModified("LeaveRequestNotificationDate", oldValue, True)
			End If
		End Set
	End Property

	Public Overrides ReadOnly Property LeaveRequestNotificationDate_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("LeaveRequestNotificationDate", result) Then
				' The fallback text is "Notification", not a spaced form of the property name like
				' the other labels.
				result = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
			End If
			Return result
		End Get
	End Property

	Public Overrides Property LeaveRequestNotificationDate_IsChecked As Boolean
		Get
			Return LeaveRequestNotificationDate.HasValue
		End Get
		Set(value As Boolean)
			Dim oldValue As Boolean = LeaveRequestNotificationDate.HasValue
			' Unchecking an empty box, or checking a box that already holds today's date, still
			' runs the date setter. That setter marks the item modified even though the value is
			' the same.
			Me.LeaveRequestNotificationDate = If(value, New Date?(Date.Now.Date), Nothing)
			RaisePropertyChanged("LeaveRequestNotificationDate_IsChecked")
			RaisePropertyChanged("LeaveRequestNotificationDate_Visible")
			Me.PropertyModified("LeaveRequestNotificationDate_IsChecked", oldValue, True)
		End Set
	End Property

	Public Overrides ReadOnly Property LeaveRequestNotificationDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("LeaveRequestNotificationDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Auto
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						If Not LeaveRequestNotificationDate.HasValue Then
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

	Public Overrides ReadOnly Property LeaveRequestNotificationDate_ToolTip As String
		Get
			Dim result As String = UserDefinedToolTip("LeaveRequestNotificationDate")
			If result = "" Then
				result = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate_ToolTip", "")
			End If
			Return result
		End Get
	End Property

	Public Overrides Property LedgerCode As Guid?
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf ItemModel IsNot Nothing Then
				If ItemModel.LedgerCode.HasValue Then
					' LedgerCode_IsChecked and the Auto visibility rule both rely on this being
					' Nothing when the model holds no code.
					Return ItemModel.LedgerCode
				Else
					Return Nothing
				End If
			ElseIf Me.LKHireViewModel IsNot Nothing Then
				Return Me.LKHireViewModel.GetValue(Of Guid?)("LedgerCode")
			Else
				Return Nothing
			End If
		End Get
		Set(value As Guid?)
			If ItemModel IsNot Nothing Then
				Dim oldValue As Guid? = ItemModel.LedgerCode
				' A new code also refreshes LedgerCode_LedgerCodeLK, so a binding on the lookup
				' selection re-reads it against the new value.
				If ChangePropertyValue(ItemModel.LedgerCode, value, "LedgerCode") Then
					RaisePropertyChanged("LedgerCode")
					RaisePropertyChanged("LedgerCode_Visible")
					RaisePropertyChanged("LedgerCode_LedgerCodeLK")
				End If
				ItemModel.MarkAsModified()
				If Me.Attached Then
					ParentCollection.Modified = True
				End If
				Me.Modified = True
				Me.PropertyModified("LedgerCode", oldValue, True)
			End If
		End Set
	End Property

	Public Overrides ReadOnly Property LedgerCode_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("LedgerCode", result) Then
				result = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
			End If
			Return result
		End Get
	End Property

	Public Overrides Property LedgerCode_IsChecked As Boolean
		Get
			Return LedgerCode.HasValue
		End Get
		Set(value As Boolean)
			Dim oldValue As Boolean = LedgerCode.HasValue
			' Unchecking clears the code through the LedgerCode property, which runs the setter
			' above with its notifications and modification flags.
			If Not value Then
				LedgerCode = Nothing
			ElseIf AvailableLedgerCodeLK.Count = 0 Then
				' Same empty-lookup behaviour as LeaveReason: only a message is shown and the code
				' keeps its previous value. The IsChecked notification below then makes a bound
				' checkbox re-read its state.
				BaseViewModel.DisplayMessage("Select " & LedgerCode_Label, "No 'Ledger Codes' found. Please close this form and define at least one 'Ledger Code' in order to select this option")
			Else
				' Checking selects the first entry of AvailableLedgerCodeLK.
				LedgerCode_LedgerCodeLK = AvailableLedgerCodeLK(0)
				' Raised here as well because the LedgerCode setter raises this name only when the
				' value actually changes.
				RaisePropertyChanged("LedgerCode_LedgerCodeLK")
			End If
			RaisePropertyChanged("LedgerCode_IsChecked")
			RaisePropertyChanged("LedgerCode_Visible")
			Me.PropertyModified("LedgerCode_IsChecked", oldValue, True)
		End Set
	End Property

	Public Overrides ReadOnly Property LedgerCode_Visible As Boolean
		Get
			' Same rule as the other nullable fields: Auto hides the field in View mode only while
			' LedgerCode has no value, and any unlisted result hides it.
			Select Case UserCodeCheckVisibility("LedgerCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Auto
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						If Not LedgerCode.HasValue Then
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

	Public Overrides ReadOnly Property LedgerCode_ToolTip As String
		Get
			' Falls back to an empty string, with no language-string lookup.
			Dim result As String = UserDefinedToolTip("LedgerCode")
			If result = "" Then
				result = ""
			End If
			Return result
		End Get
	End Property

	<VSEditor("tblHire", "LinkedHire")>
	Public Property LinkedHire As Boolean
		Get
			' The design-mode and no-source fallbacks both read as False, so a bound checkbox
			' shows unchecked when there is no data.
			If Bootstrapper.IsDesignMode Then
				Return False
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.LinkedHire
			ElseIf Me.LKHireViewModel IsNot Nothing Then
				Return Me.LKHireViewModel.GetValue(Of Boolean)("LinkedHire")
			Else
				Return False
			End If
		End Get
		Set(value As Boolean)
			' As with the other setters, a write without ItemModel is dropped.
			If ItemModel IsNot Nothing Then
				Dim oldValue As Boolean = ItemModel.LinkedHire
				' Only a real change raises LinkedHire. The item is marked modified regardless.
				If ChangePropertyValue(ItemModel.LinkedHire, value, "LinkedHire") Then
					RaisePropertyChanged("LinkedHire")
				End If
				ItemModel.MarkAsModified()
				If Me.Attached Then
					ParentCollection.Modified = True
				End If
				Me.Modified = True
				Me.PropertyModified("LinkedHire", oldValue, True)
			End If
		End Set
	End Property

	''' <summary>
	''' Declared without Overrides, like LinkedHire itself, so unlike most members here it does not
	''' override a base-class member.
	''' </summary>
	Public ReadOnly Property LinkedHire_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("LinkedHire", result) Then
				result = XperiosLanguage.GetLanguageString("LinkedHire", "Linked Hire")
			End If
			Return result
		End Get
	End Property

	Public ReadOnly Property LinkedHire_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("LinkedHire")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Auto
					' A Boolean has no empty state, so Auto always shows this field, View mode
					' included.
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property LinkedHire_ToolTip As String
		Get
			Dim result As String = UserDefinedToolTip("LinkedHire")
			If result = "" Then
				result = ""
			End If
			Return result
		End Get
	End Property

	Public ReadOnly Property MultiDiscount_Formatted As String
		Get
			Dim result As String = ""
			' The formatted text may be rounded to the culture's currency decimals while
			' MultiDiscount keeps the full Decimal. For example, a stored 12.344 displays as 12.34
			' in a two-decimal culture, but the property still returns 12.344.
			If Not UserGetFormattedValue("MultiDiscount", result) Then
				' No format provider is passed, so "c" uses the thread's current culture, not the
				' UI culture the date fields use. In a culture with two currency decimals, 12.5
				' shows as 12.50 with that culture's symbol.
				result = String.Format("{0:c}", MultiDiscount)
			End If
			Return result
		End Get
	End Property

	Public Overrides Property MultiDiscount As Decimal
		Get
			If Bootstrapper.IsDesignMode Then
				Return 1D
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.MultiDiscount
			ElseIf Me.LKHireViewModel IsNot Nothing Then
				Return Me.LKHireViewModel.GetValue(Of Decimal)("MultiDiscount")
			Else
				' With neither ItemModel nor LKHireViewModel the discount reads as 0. In design
				' mode it reads as 1.
				Return 0D
			End If
		End Get
		Set(value As Decimal)
			' Writes need ItemModel; a value set while only LKHireViewModel is present is
			' discarded.
			If ItemModel IsNot Nothing Then
				Dim oldValue As Decimal = ItemModel.MultiDiscount
				If ChangePropertyValue(ItemModel.MultiDiscount, value, "MultiDiscount") Then
					RaisePropertyChanged("MultiDiscount")
					' Only the value and its formatted text are refreshed here, and no Visible
					' name is raised, unlike the date and ledger setters.
					RaisePropertyChanged("MultiDiscount_Formatted")
				End If
				ItemModel.MarkAsModified()
				If Me.Attached Then
					ParentCollection.Modified = True
				End If
				Me.Modified = True
				Me.PropertyModified("MultiDiscount", oldValue, True)
			End If
		End Set
	End Property

	Public Overrides ReadOnly Property MultiDiscount_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("MultiDiscount", result) Then
				result = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
			End If
			Return result
		End Get
	End Property

End Class
