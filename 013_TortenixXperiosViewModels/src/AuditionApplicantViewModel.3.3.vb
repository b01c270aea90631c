' Exposes the field-level properties a form binds to for an audition applicant: each field has a
' value property plus companion label, visibility, tooltip and, for some fields, formatted-text
' and checkbox properties. Value getters read from ItemModel when it is loaded and otherwise fall
' back to LKAuditionApplicantViewModel by field name. Value setters write through
' ChangePropertyValue, raise change notifications only when the value actually changed, then mark
' the model, the attached parent collection and this view model as modified and fire
' PropertyModified. Visibility combines the UserCodeCheckVisibility hook with ViewMode, so empty
' values are hidden only when viewing.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class AuditionApplicantViewModel


#Region " Generated Code "

#Region " Debtor "


	''' <summary>
	''' The UserGetLabelDsc hook wins when it returns True; otherwise the label comes from
	''' XperiosLanguage by key, with the second argument as the default text.
	''' </summary>
	Public Overrides ReadOnly Property Debtor_Label As String
		Get
			Dim NewValue As String = ""
			If Me.UserGetLabelDsc("Debtor", NewValue) = False Then
				Return XperiosLanguage.GetLanguageString("Debtor", "Debtor")
			End If
			Return NewValue
		End Get
	End Property

	''' <summary>
	''' Checkbox view of whether Debtor holds a value; the getter reads Debtor directly, so the two
	''' cannot disagree.
	''' </summary>
	Public Overrides Property Debtor_IsChecked As Boolean

		Get
			Return Debtor.HasValue
		End Get
		Set(ByVal value As Boolean)

			' OldState is captured before any change so PropertyModified reports the state the
			' checkbox had before this call.
			Dim OldState As Boolean = Debtor.HasValue
			' Only unchecking acts on the data, by clearing Debtor; checking assigns nothing here,
			' so the getter still reflects whatever Debtor already holds.
			If value = False Then Debtor = Nothing
			RaisePropertyChanged("Debtor_IsChecked")
			' Debtor_Visible depends on Debtor.HasValue in View mode, so it is refreshed together
			' with the checkbox.
			RaisePropertyChanged("Debtor_Visible")
			Me.PropertyModified("Debtor_IsChecked", OldState, True)

		End Set
	End Property

	''' <summary>
	''' Hidden and Visible from the hook are returned as is; Always shows the field in every mode
	''' except View, where it is shown only when Debtor has a value; any other result hides it.
	''' </summary>
	Public Overrides ReadOnly Property Debtor_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
					If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
						If Debtor.HasValue = False Then Return False Else Return True
					Else
						Return True
					End If
				Case Else : Return False
			End Select
		End Get
	End Property

	Public Overrides ReadOnly Property Debtor_ToolTip As String
		Get
			' The text comes entirely from UserDefinedToolTip.
			Dim NewToolTip = UserDefinedToolTip("Debtor")
			If NewToolTip = "" Then NewToolTip = ""
			Return NewToolTip
		End Get
	End Property

#End Region

#Region " Discount "

	''' <summary>
	''' Falls back to the "c" currency format of the current culture when the formatting hook
	''' declines, e.g. 12.5 becomes "$12.50" under en-US.
	''' </summary>
	Public ReadOnly Property Discount_Formatted As String
		Get
			Dim NewValue As String = ""
			If Me.UserGetFormattedValue("Discount", NewValue) = False Then Return String.Format("{0:c}", Me.Discount)
			Return NewValue
		End Get
	End Property

	Public Overrides Property Discount As Decimal
		Get
			' In design mode a fixed 1 is shown so bound controls have something to render.
			If Bootstrapper.IsDesignMode = True Then Return 1
			If ItemModel Is Nothing Then
				' Returning Nothing from a Decimal property yields 0, so a missing lookup source
				' reads as a zero discount.
				If LKAuditionApplicantViewModel Is Nothing Then Return Nothing
				Return LKAuditionApplicantViewModel.GetValue(Of Decimal)("Discount")
			End If
			Return ItemModel.Discount
		End Get
		Set(ByVal value As Decimal)
			' With no ItemModel the value is read-only: the assignment is dropped without
			' notifications or modified flags.
			If ItemModel IsNot Nothing Then
				Dim OldValue As Decimal = ItemModel.Discount		'Store Old Value
				Dim Changed As Boolean = Me.ChangePropertyValue(ItemModel.Discount, value, "Discount") 'Make the Change						
				' Discount_Formatted is derived from Discount, so both are re-announced together,
				' but only when ChangePropertyValue reports a real change.
				If Changed = True Then
					RaisePropertyChanged("Discount")
					RaisePropertyChanged("Discount_Formatted")
				End If
				' The modified flags and PropertyModified below run even when Changed is False, so
				' assigning the same value still marks the record dirty.
				ItemModel.MarkAsModified()										'Mark the Model as Modified
				' ParentCollection is only touched while Attached is True.
				If Me.Attached = True Then ParentCollection.Modified = True		'Mark the Parent Model as Modified
				Me.Modified = True												'Mark the View Model as Modified
				Me.PropertyModified("Discount", OldValue, True)					'Fire the 'Property Modified' Event		
			End If
		End Set
	End Property

	Public Overrides ReadOnly Property Discount_Label As String
		Get
			Dim NewValue As String = ""
			If Me.UserGetLabelDsc("Discount", NewValue) = False Then
				Return XperiosLanguage.GetLanguageString("Discount", "Discount")
			End If
			Return NewValue
		End Get
	End Property

	''' <summary>
	''' Same rule as the other visibility properties; under Always in View mode a discount of
	''' exactly 0 hides the field, while 0.01 or a negative amount shows it.
	''' </summary>
	Public Overrides ReadOnly Property Discount_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Discount")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
					If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
						If Discount = 0 Then Return False Else Return True
					Else
						Return True
					End If
				Case Else : Return False
			End Select
		End Get
	End Property

	Public Overrides ReadOnly Property Discount_ToolTip As String
		Get
			Dim NewToolTip = UserDefinedToolTip("Discount")
			If NewToolTip = "" Then NewToolTip = ""
			Return NewToolTip
		End Get
	End Property

#End Region

#Region " DiscountCodeAmt "

	''' <summary>
	''' Same fallback as Discount_Formatted: "c" currency format of the current culture when the
	''' hook declines.
	''' </summary>
	Public ReadOnly Property DiscountCodeAmt_Formatted As String
		Get
			Dim NewValue As String = ""
			If Me.UserGetFormattedValue("DiscountCodeAmt", NewValue) = False Then Return String.Format("{0:c}", Me.DiscountCodeAmt)
			Return NewValue
		End Get
	End Property

	Public Overrides Property DiscountCodeAmt As Decimal
		Get
			' A design-mode placeholder, as with Discount.
			If Bootstrapper.IsDesignMode = True Then Return 1
			If ItemModel Is Nothing Then
				' A missing lookup source yields 0 for this Decimal.
				If LKAuditionApplicantViewModel Is Nothing Then Return Nothing
				Return LKAuditionApplicantViewModel.GetValue(Of Decimal)("DiscountCodeAmt")
			End If
			Return ItemModel.DiscountCodeAmt
		End Get
		Set(ByVal value As Decimal)
			' The same write sequence as Discount: change, conditional notifications, then
			' unconditional modified flags and the PropertyModified event.
			If ItemModel IsNot Nothing Then
				Dim OldValue As Decimal = ItemModel.DiscountCodeAmt		'Store Old Value
				Dim Changed As Boolean = Me.ChangePropertyValue(ItemModel.DiscountCodeAmt, value, "DiscountCodeAmt") 'Make the Change						
				If Changed = True Then
					RaisePropertyChanged("DiscountCodeAmt")
					RaisePropertyChanged("DiscountCodeAmt_Formatted")
				End If
				ItemModel.MarkAsModified()										'Mark the Model as Modified
				If Me.Attached = True Then ParentCollection.Modified = True		'Mark the Parent Model as Modified
				Me.Modified = True												'Mark the View Model as Modified
				Me.PropertyModified("DiscountCodeAmt", OldValue, True)					'Fire the 'Property Modified' Event		
			End If
		End Set
	End Property

	Public Overrides ReadOnly Property DiscountCodeAmt_Label As String
		Get
			Dim NewValue As String = ""
			If Me.UserGetLabelDsc("DiscountCodeAmt", NewValue) = False Then
				Return XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
			End If
			Return NewValue
		End Get
	End Property

	''' <summary>
	''' In View mode under Always, a zero amount hides the field; other modes show it regardless of
	''' value.
	''' </summary>
	Public Overrides ReadOnly Property DiscountCodeAmt_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DiscountCodeAmt")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
					If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
						If DiscountCodeAmt = 0 Then Return False Else Return True
					Else
						Return True
					End If
				Case Else : Return False
			End Select
		End Get
	End Property

	Public Overrides ReadOnly Property DiscountCodeAmt_ToolTip As String
		Get
			Dim NewToolTip = UserDefinedToolTip("DiscountCodeAmt")
			If NewToolTip = "" Then NewToolTip = ""
			Return NewToolTip
		End Get
	End Property

#End Region

#Region " DiscountCodeID "

	''' <summary>
	''' Nullable key property; the checkbox, visibility and lookup-selection properties below all
	''' derive from whether it has a value.
	''' </summary>
	Public Overrides Property DiscountCodeID As Guid?
		Get
			If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel Is Nothing Then
				' If neither ItemModel nor the lookup source exists, the key reads as no value.
				If LKAuditionApplicantViewModel Is Nothing Then Return Nothing
				Return LKAuditionApplicantViewModel.GetValue(Of Guid?)("DiscountCodeID")
			End If
			' An empty model value is returned explicitly as Nothing rather than passed through.
			If ItemModel.DiscountCodeID.HasValue = False Then Return Nothing
			Return ItemModel.DiscountCodeID
		End Get
		Set(ByVal value As Guid?)
			If ItemModel IsNot Nothing Then
				Dim OldValue As Guid? = ItemModel.DiscountCodeID		'Store Old Value
				Dim Changed As Boolean = Me.ChangePropertyValue(ItemModel.DiscountCodeID, value, "DiscountCodeID") 'Make the Change						
				' A key change also affects DiscountCodeID_Visible (HasValue in View mode) and the
				' selected lookup item, so those bindings are refreshed too.
				If Changed = True Then
					RaisePropertyChanged("DiscountCodeID")
					RaisePropertyChanged("DiscountCodeID_Visible")
					RaisePropertyChanged("DiscountCodeID_DiscountCodeLK")
				End If
				ItemModel.MarkAsModified()										'Mark the Model as Modified
				If Me.Attached = True Then ParentCollection.Modified = True		'Mark the Parent Model as Modified
				Me.Modified = True												'Mark the View Model as Modified
				Me.PropertyModified("DiscountCodeID", OldValue, True)					'Fire the 'Property Modified' Event		
			End If
		End Set
	End Property

	Public Overrides ReadOnly Property DiscountCodeID_Label As String
		Get
			Dim NewValue As String = ""
			If Me.UserGetLabelDsc("DiscountCodeID", NewValue) = False Then
				Return XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
			End If
			Return NewValue
		End Get
	End Property

	''' <summary>
	''' Checkbox view of whether a discount code is selected; it reads back True only while
	''' DiscountCodeID has a value.
	''' </summary>
	Public Overrides Property DiscountCodeID_IsChecked As Boolean

		Get
			Return DiscountCodeID.HasValue
		End Get
		Set(ByVal value As Boolean)

			' Captured before the key is cleared or a code is picked so PropertyModified receives
			' the prior checkbox state.
			Dim OldState As Boolean = DiscountCodeID.HasValue
			If value = False Then
				' Unchecking clears the key through the DiscountCodeID setter, which raises its
				' own notifications and modified flags.
				DiscountCodeID = Nothing
			Else
				' With no codes to choose from, a message is shown and the key is left empty, so
				' the checkbox will read back False after this set.
				If AvailableDiscountCodeLK.Count = 0 Then
					DisplayMessage("Select " & Me.DiscountCodeID_Label, "No 'Discount Codes' found. Please close this form and define at least one 'Discount Code' in order to select this option")
				Else
					' Checking with codes available selects the first entry of
					' AvailableDiscountCodeLK through DiscountCodeID_DiscountCodeLK.
					DiscountCodeID_DiscountCodeLK = AvailableDiscountCodeLK.Item(0)
					RaisePropertyChanged("DiscountCodeID_DiscountCodeLK")
				End If
			End If
			' These notifications are raised in every branch, including the one where nothing
			' could be selected, so the bound checkbox re-reads its real state.
			RaisePropertyChanged("DiscountCodeID_IsChecked")
			RaisePropertyChanged("DiscountCodeID_Visible")
			Me.PropertyModified("DiscountCodeID_IsChecked", OldState, True)

		End Set
	End Property

	''' <summary>
	''' Under Always in View mode the field is hidden while no discount code is set.
	''' </summary>
	Public Overrides ReadOnly Property DiscountCodeID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DiscountCodeID")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
					If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
						If DiscountCodeID.HasValue = False Then Return False Else Return True
					Else
						Return True
					End If
				Case Else : Return False
			End Select
		End Get
	End Property

	Public Overrides ReadOnly Property DiscountCodeID_ToolTip As String
		Get
			Dim NewToolTip = UserDefinedToolTip("DiscountCodeID")
			If NewToolTip = "" Then NewToolTip = ""
			Return NewToolTip
		End Get
	End Property

#End Region

#Region " DiscountDsc "

	''' <summary>
	''' String value field; unlike the Decimal fields, a missing lookup source yields Nothing rather
	''' than a default.
	''' </summary>
	Public Overrides Property DiscountDsc As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(DiscountDsc Value)"
			If ItemModel Is Nothing Then
				If LKAuditionApplicantViewModel Is Nothing Then Return Nothing
				Return LKAuditionApplicantViewModel.GetValue(Of String)("DiscountDsc")
			End If
			Return ItemModel.DiscountDsc
		End Get
		Set(ByVal value As String)
			' A Nothing assignment is ignored entirely, so the text can be emptied only by
			' assigning "".
			If value IsNot Nothing Then
				If ItemModel IsNot Nothing Then
					Dim OldValue As String = ItemModel.DiscountDsc		'Store Old Value
					Dim Changed As Boolean = Me.ChangePropertyValue(ItemModel.DiscountDsc, value, "DiscountDsc") 'Make the Change						
					' This field has no derived properties, so only its own name is raised.
					If Changed = True Then
						RaisePropertyChanged("DiscountDsc")
					End If
					ItemModel.MarkAsModified()										'Mark the Model as Modified
					If Me.Attached = True Then ParentCollection.Modified = True		'Mark the Parent Model as Modified
					Me.Modified = True												'Mark the View Model as Modified
					Me.PropertyModified("DiscountDsc", OldValue, True)					'Fire the 'Property Modified' Event		
				End If
			End If
		End Set
	End Property

	Public Overrides ReadOnly Property DiscountDsc_Label As String
		Get
			Dim NewValue As String = ""
			If Me.UserGetLabelDsc("DiscountDsc", NewValue) = False Then
				Return XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
			End If
			Return NewValue
		End Get
	End Property

	''' <summary>
	''' In View mode under Always the field is hidden when the text is empty; VB string equality
	''' treats Nothing as equal to "", so a missing value hides it too.
	''' </summary>
	Public Overrides ReadOnly Property DiscountDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DiscountDsc")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
					If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
						If DiscountDsc = "" Then Return False Else Return True
					Else
						Return True
					End If
				Case Else : Return False
			End Select
		End Get
	End Property

	Public Overrides ReadOnly Property DiscountDsc_ToolTip As String
		Get
			Dim NewToolTip = UserDefinedToolTip("DiscountDsc")
			If NewToolTip = "" Then NewToolTip = ""
			Return NewToolTip
		End Get
	End Property

#End Region

#Region " Experience "

	''' <summary>
	''' Same read path and guards as DiscountDsc: design placeholder, then ItemModel, then the
	''' lookup source.
	''' </summary>
	Public Overrides Property Experience As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(Experience Value)"
			If ItemModel Is Nothing Then
				If LKAuditionApplicantViewModel Is Nothing Then Return Nothing
				Return LKAuditionApplicantViewModel.GetValue(Of String)("Experience")
			End If
			Return ItemModel.Experience
		End Get
		Set(ByVal value As String)
			' A Nothing assignment is ignored; only ItemModel-backed instances accept changes.
			If value IsNot Nothing Then
				If ItemModel IsNot Nothing Then
					Dim OldValue As String = ItemModel.Experience		'Store Old Value
					Dim Changed As Boolean = Me.ChangePropertyValue(ItemModel.Experience, value, "Experience") 'Make the Change						
					' Notification is gated on a real change, but the modified flags below are set
					' on every non-Nothing assignment.
					If Changed = True Then
						RaisePropertyChanged("Experience")
					End If
					ItemModel.MarkAsModified()										'Mark the Model as Modified
					If Me.Attached = True Then ParentCollection.Modified = True		'Mark the Parent Model as Modified
					Me.Modified = True												'Mark the View Model as Modified
					Me.PropertyModified("Experience", OldValue, True)					'Fire the 'Property Modified' Event		
				End If
			End If
		End Set
	End Property

	Public Overrides ReadOnly Property Experience_Label As String
		Get
			Dim NewValue As String = ""
			If Me.UserGetLabelDsc("Experience", NewValue) = False Then
				Return XperiosLanguage.GetLanguageString("Experience", "Experience")
			End If
			Return NewValue
		End Get
	End Property

	''' <summary>
	''' Hidden in View mode under Always when Experience is Nothing or empty.
	''' </summary>
	Public Overrides ReadOnly Property Experience_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Experience")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
					If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
						If Experience = "" Then Return False Else Return True
					Else
						Return True
					End If
				Case Else : Return False
			End Select
		End Get
	End Property

	Public Overrides ReadOnly Property Experience_ToolTip As String
		Get
			Dim NewToolTip = UserDefinedToolTip("Experience")
			If NewToolTip = "" Then NewToolTip = ""
			Return NewToolTip
		End Get
	End Property

#End Region

#Region " Fee "

	''' <summary>
	''' Currency fallback formatting, as for the other money fields.
	''' </summary>
	Public ReadOnly Property Fee_Formatted As String
		Get
			Dim NewValue As String = ""
			If Me.UserGetFormattedValue("Fee", NewValue) = False Then Return String.Format("{0:c}", Me.Fee)
			Return NewValue
		End Get
	End Property

	''' <summary>
	''' Read path mirrors Discount: design value 1, then ItemModel, then the lookup source, with a
	''' missing source reading as 0.
	''' </summary>
	Public Overrides Property Fee As Decimal
		Get
			If Bootstrapper.IsDesignMode = True Then Return 1
			If ItemModel Is Nothing Then
				If LKAuditionApplicantViewModel Is Nothing Then Return Nothing
				Return LKAuditionApplicantViewModel.GetValue(Of Decimal)("Fee")
			End If
			Return ItemModel.Fee
		End Get
		Set(ByVal value As Decimal)
			' Writes are dropped when ItemModel is absent.
			If ItemModel IsNot Nothing Then
				Dim OldValue As Decimal = ItemModel.Fee		'Store Old Value
				Dim Changed As Boolean = Me.ChangePropertyValue(ItemModel.Fee, value, "Fee") 'Make the Change						
				' Fee_Formatted is re-announced alongside Fee only when the value changed.
				If Changed = True Then
					RaisePropertyChanged("Fee")
					RaisePropertyChanged("Fee_Formatted")
				End If
				ItemModel.MarkAsModified()										'Mark the Model as Modified
				If Me.Attached = True Then ParentCollection.Modified = True		'Mark the Parent Model as Modified
				Me.Modified = True												'Mark the View Model as Modified
				Me.PropertyModified("Fee", OldValue, True)					'Fire the 'Property Modified' Event		
			End If
		End Set
	End Property

	Public Overrides ReadOnly Property Fee_Label As String
		Get
			Dim NewValue As String = ""
			If Me.UserGetLabelDsc("Fee", NewValue) = False Then
				Return XperiosLanguage.GetLanguageString("Fee", "Fee")
			End If
			Return NewValue
		End Get
	End Property

	''' <summary>
	''' Under Always in View mode a zero fee hides the field.
	''' </summary>
	Public Overrides ReadOnly Property Fee_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Fee")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
					If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
						If Fee = 0 Then Return False Else Return True
					Else
						Return True
					End If
				Case Else : Return False
			End Select
		End Get
	End Property

	Public Overrides ReadOnly Property Fee_ToolTip As String
		Get
			Dim NewToolTip = UserDefinedToolTip("Fee")
			If NewToolTip = "" Then NewToolTip = ""
			Return NewToolTip
		End Get
	End Property

#End Region

#Region " FinishDate "

	''' <summary>
	''' Without a hook value, a set date is formatted as two-digit day, abbreviated month name and
	''' two-digit year using the current UI culture.
	''' </summary>
	Public ReadOnly Property FinishDate_Formatted As String
		Get
			Dim NewValue As String = ""
			If Me.UserGetFormattedValue("FinishDate", NewValue) = False Then
				' When the hook declines and there is no date, the method falls through and
				' returns whatever NewValue holds.
				If FinishDate.HasValue Then
					Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FinishDate)
				End If
			End If
			Return NewValue
		End Get
	End Property

	''' <summary>
	''' Nullable date; the checkbox and visibility properties below derive from FinishDate.HasValue.
	''' </summary>
	Public Overrides Property FinishDate As Date?
		Get
			If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
			If ItemModel Is Nothing Then
				If LKAuditionApplicantViewModel Is Nothing Then Return Nothing
				Return LKAuditionApplicantViewModel.GetValue(Of Date?)("FinishDate")
			End If
			' An empty model value is returned explicitly as Nothing.
			If ItemModel.FinishDate.HasValue = False Then Return Nothing
			Return ItemModel.FinishDate
		End Get
		Set(ByVal value As Date?)
			If ItemModel IsNot Nothing Then
				Dim OldValue As Date? = ItemModel.FinishDate		'Store Old Value
				Dim Changed As Boolean = Me.ChangePropertyValue(ItemModel.FinishDate, value, "FinishDate") 'Make the Change						
				' FinishDate_Visible depends on HasValue in View mode and FinishDate_Formatted on
				' the value itself, so both are refreshed with it.
				If Changed = True Then
					RaisePropertyChanged("FinishDate")
					RaisePropertyChanged("FinishDate_Formatted")
					RaisePropertyChanged("FinishDate_Visible")
				End If
				ItemModel.MarkAsModified()										'Mark the Model as Modified
				If Me.Attached = True Then ParentCollection.Modified = True		'Mark the Parent Model as Modified
				Me.Modified = True												'Mark the View Model as Modified
				Me.PropertyModified("FinishDate", OldValue, True)					'Fire the 'Property Modified' Event		
			End If
		End Set
	End Property

	Public Overrides ReadOnly Property FinishDate_Label As String
		Get
			Dim NewValue As String = ""
			If Me.UserGetLabelDsc("FinishDate", NewValue) = False Then
				Return XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
			End If
			Return NewValue
		End Get
	End Property

	''' <summary>
	''' Checkbox view of whether a finish date is set.
	''' </summary>
	Public Overrides Property FinishDate_IsChecked As Boolean

		Get
			Return FinishDate.HasValue
		End Get
		Set(ByVal value As Boolean)

			Dim OldState As Boolean = FinishDate.HasValue
			' Checking always stamps today's date at midnight, overwriting any earlier date;
			' unchecking clears it. Both go through the FinishDate setter, which does the model
			' update and its own notifications.
			FinishDate = If(value, CDate(System.DateTime.Now.Date), CType(Nothing, Date?))
			RaisePropertyChanged("FinishDate_IsChecked")
			RaisePropertyChanged("FinishDate_Visible")
			Me.PropertyModified("FinishDate_IsChecked", OldState, True)

		End Set
	End Property

	''' <summary>
	''' Under Always in View mode the field is hidden while no finish date is set.
	''' </summary>
	Public Overrides ReadOnly Property FinishDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("FinishDate")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
					If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
						If FinishDate.HasValue = False Then Return False Else Return True
					Else
						Return True
					End If
				Case Else : Return False
			End Select
		End Get
	End Property

	Public Overrides ReadOnly Property FinishDate_ToolTip As String
		Get
			Dim NewToolTip = UserDefinedToolTip("FinishDate")
			If NewToolTip = "" Then NewToolTip = ""
			Return NewToolTip
		End Get
	End Property

#End Region

#Region " GoodsValue "

	''' <summary>
	''' Currency fallback formatting of GoodsValue when the formatting hook declines, matching the
	''' other money fields.
	''' </summary>
	Public ReadOnly Property GoodsValue_Formatted As String
		Get
			Dim NewValue As String = ""
			If Me.UserGetFormattedValue("GoodsValue", NewValue) = False Then Return String.Format("{0:c}", Me.GoodsValue)
			Return NewValue
		End Get
	End Property



#End Region

#End Region

End Class
