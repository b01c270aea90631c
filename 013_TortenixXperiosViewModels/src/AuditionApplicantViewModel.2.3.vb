' Exposes the applicant's Booker, bursary, bursary amount, change-request and Debtor fields as
' bindable view-model properties with labels, visibility, tooltips and formatted text. Each main
' property reads from ItemModel when one is attached, otherwise from LKAuditionApplicantViewModel
' by property name, and otherwise returns Nothing. Writes go only to ItemModel, then flag the
' item, this view model and any attached parent collection as modified. The _IsChecked setters
' route through the main setters, so their side effects run as well. The _Visible getters combine
' the user-code access check with ViewMode, and the change notifications raised here keep those
' dependent values refreshed in bindings.
Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums


Partial Public Class AuditionApplicantViewModel


#Region " 'Booker' Property "

	''' <summary>
	''' Nullable reference, where no value means unset; Booker_IsChecked and Booker_Visible both
	''' derive from HasValue here.
	''' </summary>
	Public Overrides Property Booker As Guid?
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				' An attached ItemModel takes precedence; the lookup view model is consulted only
				' when there is no ItemModel.
				If Me.ItemModel IsNot Nothing Then
					If Me.ItemModel.Booker.HasValue Then
						Return Me.ItemModel.Booker
					Else
						Return Nothing
					End If
				Else
					' Fallback read by string key, so the name passed to GetValue must match the
					' property name exactly.
					If Me.LKAuditionApplicantViewModel IsNot Nothing Then
						Return CType(Me.LKAuditionApplicantViewModel, BaseViewModel).GetValue(Of Guid?)("Booker")
					End If
				End If
				' Reached when neither ItemModel nor the lookup view model is available, so
				' callers get no value rather than an exception.
				Return Nothing
			End If
		End Get
		Set(value As Guid?)
			' Without an ItemModel the assignment is silently dropped; writes never go to the
			' lookup view model.
			If Me.ItemModel IsNot Nothing Then
				Dim oldValue = Me.ItemModel.Booker
				' The extra names raised here refresh bindings to Booker_Visible and
				' Booker_ContactLK. They are raised only when the value actually changed, and
				' each string must match its property name exactly.
				If ChangePropertyValue(Me.ItemModel.Booker, value, "Booker") Then
					Me.RaisePropertyChanged("Booker")
					Me.RaisePropertyChanged("Booker_Visible")
					Me.RaisePropertyChanged("Booker_ContactLK")
				End If
				' From here on the steps run whether or not ChangePropertyValue saw a change, so
				' assigning the same value still marks the item, the view model and an attached
				' parent collection as modified and calls PropertyModified.
				Me.ItemModel.MarkAsModified()
				If Me.Attached Then
					Me.ParentCollection.Modified = True
				End If
				Me.Modified = True
				' The old value is captured before ChangePropertyValue so PropertyModified
				' receives the value before the write.
				Me.PropertyModified("Booker", oldValue, True)
			End If
		End Set
	End Property

	''' <summary>
	''' A user-code label takes priority; when UserGetLabelDsc returns False, the language lookup is
	''' used with the given key and English default.
	''' </summary>
	Public Overrides ReadOnly Property Booker_Label As String
		Get
			Dim result As String = ""
			If Not Me.UserGetLabelDsc("Booker", result) Then
				result = XperiosLanguage.GetLanguageString("Booker", "Booker")
			End If
			Return result
		End Get
	End Property

	''' <summary>
	''' Derived checkbox state: it is checked exactly when Booker holds a value, so it has no
	''' storage of its own.
	''' </summary>
	Public Overrides Property Booker_IsChecked As Boolean
		Get
			Return Me.Booker.HasValue
		End Get
		Set(value As Boolean)
			' Captured before any change so PropertyModified sees the previous checked state.
			Dim oldValue As Boolean = Me.Booker.HasValue

			' Only unchecking acts, by clearing Booker through its setter; checking leaves Booker
			' untouched, so the getter still reads False until a Booker is assigned.
			If Not value Then
				Me.Booker = Nothing
			End If
			Me.RaisePropertyChanged("Booker_IsChecked")
			Me.RaisePropertyChanged("Booker_Visible")
			Me.PropertyModified("Booker_IsChecked", oldValue, True)
		End Set
	End Property

	''' <summary>
	''' Maps the user-code access result to visibility: NoAccess hides, ReadOnly shows, FullAccess
	''' shows unless the view is ViewOnly and the field is empty, and any other result hides.
	''' </summary>
	Public Overrides ReadOnly Property Booker_Visible As Boolean
		Get
			Dim result As Boolean
			Select Case Me.UserCodeCheckVisibility("Booker")
				Case CheckVisibilityEnum.NoAccess
					result = False
				Case CheckVisibilityEnum.ReadOnly
					result = True
				Case CheckVisibilityEnum.FullAccess
					' In ViewOnly mode an empty field is hidden rather than shown blank, which is
					' why the Booker setter also raises Booker_Visible.
					If Me.ViewMode = ViewModeEnum.ViewOnly Then
						' check if we should display
						result = Me.Booker.HasValue
					Else
						result = True
					End If
				Case Else
					result = False
			End Select
			Return result
		End Get
	End Property

	''' <summary>
	''' Returns whatever UserDefinedToolTip supplies for this field.
	''' </summary>
	Public Overrides ReadOnly Property Booker_ToolTip As String
		Get
			Dim result As String = Me.UserDefinedToolTip("Booker")
			If result = "" Then
				result = ""
			End If
			Return result
		End Get
	End Property

#End Region

#Region " 'Bursary1' Property "

	''' <summary>
	''' Same read and write pattern as Booker, with Bursary1_BursaryLK refreshed on change.
	''' </summary>
	Public Overrides Property Bursary1 As Guid?
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If Me.ItemModel IsNot Nothing Then
					If Me.ItemModel.Bursary1.HasValue Then
						Return Me.ItemModel.Bursary1
					Else
						Return Nothing
					End If
				Else
					If Me.LKAuditionApplicantViewModel IsNot Nothing Then
						Return CType(Me.LKAuditionApplicantViewModel, BaseViewModel).GetValue(Of Guid?)("Bursary1")
					End If
				End If
				Return Nothing
			End If
		End Get
		Set(value As Guid?)
			If Me.ItemModel IsNot Nothing Then
				Dim oldValue = Me.ItemModel.Bursary1
				If ChangePropertyValue(Me.ItemModel.Bursary1, value, "Bursary1") Then
					Me.RaisePropertyChanged("Bursary1")
					Me.RaisePropertyChanged("Bursary1_Visible")
					Me.RaisePropertyChanged("Bursary1_BursaryLK")
				End If
				Me.ItemModel.MarkAsModified()
				If Me.Attached Then
					Me.ParentCollection.Modified = True
				End If
				Me.Modified = True
				Me.PropertyModified("Bursary1", oldValue, True)
			End If
		End Set
	End Property

	Public Overrides ReadOnly Property Bursary1_Label As String
		Get
			Dim result As String = ""
			If Not Me.UserGetLabelDsc("Bursary1", result) Then
				result = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
			End If
			Return result
		End Get
	End Property

	''' <summary>
	''' Checked state is derived from Bursary1.HasValue; unchecking clears Bursary1, while checking
	''' picks a default bursary.
	''' </summary>
	Public Overrides Property Bursary1_IsChecked As Boolean
		Get
			Return Me.Bursary1.HasValue
		End Get
		Set(value As Boolean)
			Dim oldValue As Boolean = Me.Bursary1.HasValue

			If Not value Then
				Me.Bursary1 = Nothing
			Else
				' With an empty AvailableBursaryLK a message is shown and nothing is assigned, so
				' Bursary1 stays empty and the getter reads False again after the notification
				' below.
				If Me.AvailableBursaryLK.Count = 0 Then
					BaseViewModel.DisplayMessage("Select " & Me.Bursary1_Label, "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
				Else
					' Defaults to the first entry of AvailableBursaryLK; the user can change the
					' selection afterwards.
					Me.Bursary1_BursaryLK = Me.AvailableBursaryLK(0)
					Me.RaisePropertyChanged("Bursary1_BursaryLK")
				End If
			End If
			' Raised on every path, including the empty-list path, so a bound checkbox re-reads
			' its derived state and reverts if nothing was selected.
			Me.RaisePropertyChanged("Bursary1_IsChecked")
			Me.RaisePropertyChanged("Bursary1_Visible")
			Me.PropertyModified("Bursary1_IsChecked", oldValue, True)
		End Set
	End Property

	Public Overrides ReadOnly Property Bursary1_Visible As Boolean
		Get
			Dim result As Boolean
			Select Case Me.UserCodeCheckVisibility("Bursary1")
				Case CheckVisibilityEnum.NoAccess
					result = False
				Case CheckVisibilityEnum.ReadOnly
					result = True
				Case CheckVisibilityEnum.FullAccess
					If Me.ViewMode = ViewModeEnum.ViewOnly Then
						' check if we should display
						result = Me.Bursary1.HasValue
					Else
						result = True
					End If
				Case Else
					result = False
			End Select
			Return result
		End Get
	End Property

	Public Overrides ReadOnly Property Bursary1_ToolTip As String
		Get
			Dim result As String = Me.UserDefinedToolTip("Bursary1")
			If result = "" Then
				result = ""
			End If
			Return result
		End Get
	End Property

#End Region

#Region " 'Bursary1Amt' Property "

	''' <summary>
	''' A user-code formatted value wins; otherwise the "c" currency format is used with the current
	''' culture, for example 1234.5 in an en-US culture becomes "$1,234.50".
	''' </summary>
	Public ReadOnly Property Bursary1Amt_Formatted As String
		Get
			Dim result As String = ""
			If Not Me.UserGetFormattedValue("Bursary1Amt", result) Then
				result = String.Format("{0:c}", Me.Bursary1Amt)
			End If
			Return result
		End Get
	End Property

	''' <summary>
	''' Non-nullable amount: with neither ItemModel nor lookup view model the trailing Return
	''' Nothing yields 0, so "no data" and a zero amount look the same.
	''' </summary>
	Public Overrides Property Bursary1Amt As Decimal
		Get
			If Bootstrapper.IsDesignMode Then
				Return 1
			Else
				If Me.ItemModel IsNot Nothing Then
					Return Me.ItemModel.Bursary1Amt
				Else
					If Me.LKAuditionApplicantViewModel IsNot Nothing Then
						Return CType(Me.LKAuditionApplicantViewModel, BaseViewModel).GetValue(Of Decimal)("Bursary1Amt")
					End If
				End If
				' For Decimal, Nothing converts to 0.
				Return Nothing
			End If
		End Get
		Set(value As Decimal)
			' Setter mirrors the Guid fields but refreshes Bursary1Amt_Formatted instead of a
			' lookup property.
			If Me.ItemModel IsNot Nothing Then
				Dim oldValue = Me.ItemModel.Bursary1Amt
				If ChangePropertyValue(Me.ItemModel.Bursary1Amt, value, "Bursary1Amt") Then
					Me.RaisePropertyChanged("Bursary1Amt")
					Me.RaisePropertyChanged("Bursary1Amt_Formatted")
				End If
				Me.ItemModel.MarkAsModified()
				If Me.Attached Then
					Me.ParentCollection.Modified = True
				End If
				Me.Modified = True
				Me.PropertyModified("Bursary1Amt", oldValue, True)
			End If
		End Set
	End Property

	Public Overrides ReadOnly Property Bursary1Amt_Label As String
		Get
			Dim result As String = ""
			If Not Me.UserGetLabelDsc("Bursary1Amt", result) Then
				result = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1Amt")
			End If
			Return result
		End Get
	End Property

	Public Overrides ReadOnly Property Bursary1Amt_Visible As Boolean
		Get
			Dim result As Boolean
			Select Case Me.UserCodeCheckVisibility("Bursary1Amt")
				Case CheckVisibilityEnum.NoAccess
					result = False
				Case CheckVisibilityEnum.ReadOnly
					result = True
				Case CheckVisibilityEnum.FullAccess
					' Comparing a Decimal with Nothing compares with 0, so in ViewOnly a zero
					' amount is hidden and any non-zero amount, such as 250.00 or a negative
					' value, is shown.
					If Me.ViewMode = ViewModeEnum.ViewOnly Then
						' check if we should display
						result = (Not (Me.Bursary1Amt = Nothing))
					Else
						result = True
					End If
				Case Else
					result = False
			End Select
			Return result
		End Get
	End Property

	Public Overrides ReadOnly Property Bursary1Amt_ToolTip As String
		Get
			Dim result As String = Me.UserDefinedToolTip("Bursary1Amt")
			If result = "" Then
				result = ""
			End If
			Return result
		End Get
	End Property

#End Region

#Region " 'Bursary2' Property "

	''' <summary>
	''' Same read and write pattern as Bursary1, with Bursary2_BursaryLK refreshed on change.
	''' </summary>
	Public Overrides Property Bursary2 As Guid?
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If Me.ItemModel IsNot Nothing Then
					If Me.ItemModel.Bursary2.HasValue Then
						Return Me.ItemModel.Bursary2
					Else
						Return Nothing
					End If
				Else
					If Me.LKAuditionApplicantViewModel IsNot Nothing Then
						Return CType(Me.LKAuditionApplicantViewModel, BaseViewModel).GetValue(Of Guid?)("Bursary2")
					End If
				End If
				Return Nothing
			End If
		End Get
		Set(value As Guid?)
			If Me.ItemModel IsNot Nothing Then
				Dim oldValue = Me.ItemModel.Bursary2
				If ChangePropertyValue(Me.ItemModel.Bursary2, value, "Bursary2") Then
					Me.RaisePropertyChanged("Bursary2")
					Me.RaisePropertyChanged("Bursary2_Visible")
					Me.RaisePropertyChanged("Bursary2_BursaryLK")
				End If
				Me.ItemModel.MarkAsModified()
				If Me.Attached Then
					Me.ParentCollection.Modified = True
				End If
				Me.Modified = True
				Me.PropertyModified("Bursary2", oldValue, True)
			End If
		End Set
	End Property

	Public Overrides ReadOnly Property Bursary2_Label As String
		Get
			Dim result As String = ""
			If Not Me.UserGetLabelDsc("Bursary2", result) Then
				result = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
			End If
			Return result
		End Get
	End Property

	''' <summary>
	''' Behaves like Bursary1_IsChecked but writes Bursary2 and Bursary2_BursaryLK, sharing the same
	''' AvailableBursaryLK list.
	''' </summary>
	Public Overrides Property Bursary2_IsChecked As Boolean
		Get
			Return Me.Bursary2.HasValue
		End Get
		Set(value As Boolean)
			Dim oldValue As Boolean = Me.Bursary2.HasValue

			If Not value Then
				Me.Bursary2 = Nothing
			Else
				' If no bursaries are available, nothing is assigned and the checkbox reads back
				' as unchecked.
				If Me.AvailableBursaryLK.Count = 0 Then
					BaseViewModel.DisplayMessage("Select " & Me.Bursary2_Label, "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
				Else
					Me.Bursary2_BursaryLK = Me.AvailableBursaryLK(0)
					Me.RaisePropertyChanged("Bursary2_BursaryLK")
				End If
			End If
			Me.RaisePropertyChanged("Bursary2_IsChecked")
			Me.RaisePropertyChanged("Bursary2_Visible")
			Me.PropertyModified("Bursary2_IsChecked", oldValue, True)
		End Set
	End Property

	Public Overrides ReadOnly Property Bursary2_Visible As Boolean
		Get
			Dim result As Boolean
			Select Case Me.UserCodeCheckVisibility("Bursary2")
				Case CheckVisibilityEnum.NoAccess
					result = False
				Case CheckVisibilityEnum.ReadOnly
					result = True
				Case CheckVisibilityEnum.FullAccess
					If Me.ViewMode = ViewModeEnum.ViewOnly Then
						' check if we should display
						result = Me.Bursary2.HasValue
					Else
						result = True
					End If
				Case Else
					result = False
			End Select
			Return result
		End Get
	End Property

	Public Overrides ReadOnly Property Bursary2_ToolTip As String
		Get
			Dim result As String = Me.UserDefinedToolTip("Bursary2")
			If result = "" Then
				result = ""
			End If
			Return result
		End Get
	End Property

#End Region

#Region " 'Bursary2Amt' Property "

	''' <summary>
	''' Same precedence as Bursary1Amt_Formatted: user-code formatting first, then culture currency
	''' formatting of Bursary2Amt.
	''' </summary>
	Public ReadOnly Property Bursary2Amt_Formatted As String
		Get
			Dim result As String = ""
			If Not Me.UserGetFormattedValue("Bursary2Amt", result) Then
				result = String.Format("{0:c}", Me.Bursary2Amt)
			End If
			Return result
		End Get
	End Property

	''' <summary>
	''' Returns 0 when no source is available, because Nothing converts to 0 for Decimal.
	''' </summary>
	Public Overrides Property Bursary2Amt As Decimal
		Get
			If Bootstrapper.IsDesignMode Then
				Return 1
			Else
				If Me.ItemModel IsNot Nothing Then
					Return Me.ItemModel.Bursary2Amt
				Else
					If Me.LKAuditionApplicantViewModel IsNot Nothing Then
						Return CType(Me.LKAuditionApplicantViewModel, BaseViewModel).GetValue(Of Decimal)("Bursary2Amt")
					End If
				End If
				Return Nothing
			End If
		End Get
		Set(value As Decimal)
			If Me.ItemModel IsNot Nothing Then
				Dim oldValue = Me.ItemModel.Bursary2Amt
				If ChangePropertyValue(Me.ItemModel.Bursary2Amt, value, "Bursary2Amt") Then
					Me.RaisePropertyChanged("Bursary2Amt")
					Me.RaisePropertyChanged("Bursary2Amt_Formatted")
				End If
				Me.ItemModel.MarkAsModified()
				If Me.Attached Then
					Me.ParentCollection.Modified = True
				End If
				Me.Modified = True
				Me.PropertyModified("Bursary2Amt", oldValue, True)
			End If
		End Set
	End Property

	Public Overrides ReadOnly Property Bursary2Amt_Label As String
		Get
			Dim result As String = ""
			If Not Me.UserGetLabelDsc("Bursary2Amt", result) Then
				result = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2Amt")
			End If
			Return result
		End Get
	End Property

	Public Overrides ReadOnly Property Bursary2Amt_Visible As Boolean
		Get
			Dim result As Boolean
			Select Case Me.UserCodeCheckVisibility("Bursary2Amt")
				Case CheckVisibilityEnum.NoAccess
					result = False
				Case CheckVisibilityEnum.ReadOnly
					result = True
				Case CheckVisibilityEnum.FullAccess
					' In ViewOnly a zero Bursary2Amt is treated as empty and hidden.
					If Me.ViewMode = ViewModeEnum.ViewOnly Then
						' check if we should display
						result = (Not (Me.Bursary2Amt = Nothing))
					Else
						result = True
					End If
				Case Else
					result = False
			End Select
			Return result
		End Get
	End Property

	Public Overrides ReadOnly Property Bursary2Amt_ToolTip As String
		Get
			Dim result As String = Me.UserDefinedToolTip("Bursary2Amt")
			If result = "" Then
				result = ""
			End If
			Return result
		End Get
	End Property

#End Region

#Region " 'ChangeRequestDate' Property "

	''' <summary>
	''' Empty string when there is no date; otherwise a two-digit day, abbreviated month name and
	''' two-digit year, with the month name taken from the UI culture.
	''' </summary>
	Public ReadOnly Property ChangeRequestDate_Formatted As String
		Get
			Dim result As String = ""
			' User code may supply the text; only when it declines is the date formatted here.
			If Not Me.UserGetFormattedValue("ChangeRequestDate", result) Then
				If Me.ChangeRequestDate.HasValue Then
					result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ChangeRequestDate)
				End If
			End If
			Return result
		End Get
	End Property

	''' <summary>
	''' Nullable date; the checkbox, the visibility and the formatted text all key off whether it
	''' has a value.
	''' </summary>
	Public Overrides Property ChangeRequestDate As DateTime?
		Get
			If Bootstrapper.IsDesignMode Then
				Return CDate("01-Jan-2000")
			Else
				If Me.ItemModel IsNot Nothing Then
					If Me.ItemModel.ChangeRequestDate.HasValue Then
						Return Me.ItemModel.ChangeRequestDate
					Else
						Return Nothing
					End If
				Else
					If Me.LKAuditionApplicantViewModel IsNot Nothing Then
						Return CType(Me.LKAuditionApplicantViewModel, BaseViewModel).GetValue(Of DateTime?)("ChangeRequestDate")
					End If
				End If
				Return Nothing
			End If
		End Get
		Set(value As DateTime?)
			' On an actual change this also refreshes the formatted text and visibility, which
			' both read this property.
			If Me.ItemModel IsNot Nothing Then
				Dim oldValue = Me.ItemModel.ChangeRequestDate
				If ChangePropertyValue(Me.ItemModel.ChangeRequestDate, value, "ChangeRequestDate") Then
					Me.RaisePropertyChanged("ChangeRequestDate")
					Me.RaisePropertyChanged("ChangeRequestDate_Formatted")
					Me.RaisePropertyChanged("ChangeRequestDate_Visible")
				End If
				Me.ItemModel.MarkAsModified()
				If Me.Attached Then
					Me.ParentCollection.Modified = True
				End If
				Me.Modified = True
				Me.PropertyModified("ChangeRequestDate", oldValue, True)
			End If
		End Set
	End Property

	Public Overrides ReadOnly Property ChangeRequestDate_Label As String
		Get
			Dim result As String = ""
			If Not Me.UserGetLabelDsc("ChangeRequestDate", result) Then
				result = XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
			End If
			Return result
		End Get
	End Property

	''' <summary>
	''' Checked exactly when ChangeRequestDate has a value.
	''' </summary>
	Public Overrides Property ChangeRequestDate_IsChecked As Boolean
		Get
			Return (Not (Me.ChangeRequestDate Is Nothing))
		End Get
		Set(value As Boolean)
			Dim oldValue As Boolean = (Not (Me.ChangeRequestDate Is Nothing))

			' Checking writes today's date with the time part stripped, replacing any existing
			' date; unchecking writes an empty Nullable. Both go through the main setter, so the
			' modified flags are set either way.
			Me.ChangeRequestDate = If(value, Date.Now.Date, New DateTime?())

			Me.RaisePropertyChanged("ChangeRequestDate_IsChecked")
			Me.RaisePropertyChanged("ChangeRequestDate_Visible")
			Me.PropertyModified("ChangeRequestDate_IsChecked", oldValue, True)
		End Set
	End Property

	Public Overrides ReadOnly Property ChangeRequestDate_Visible As Boolean
		Get
			Dim result As Boolean
			Select Case Me.UserCodeCheckVisibility("ChangeRequestDate")
				Case CheckVisibilityEnum.NoAccess
					result = False
				Case CheckVisibilityEnum.ReadOnly
					result = True
				Case CheckVisibilityEnum.FullAccess
					' In ViewOnly the field is shown only when a date is present.
					If Me.ViewMode = ViewModeEnum.ViewOnly Then
						' check if we should display
						result = (Not (Me.ChangeRequestDate Is Nothing))
					Else
						result = True
					End If
				Case Else
					result = False
			End Select
			Return result
		End Get
	End Property

	Public Overrides ReadOnly Property ChangeRequestDate_ToolTip As String
		Get
			Dim result As String = Me.UserDefinedToolTip("ChangeRequestDate")
			If result = "" Then
				result = ""
			End If
			Return result
		End Get
	End Property

#End Region

#Region " 'ChangeRequestInfo' Property "

	''' <summary>
	''' Plain string: the getter passes through whatever ItemModel or the lookup view model holds,
	''' including Nothing.
	''' </summary>
	Public Overrides Property ChangeRequestInfo As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(ChangeRequestInfo Value)"
			Else
				If Me.ItemModel IsNot Nothing Then
					Return Me.ItemModel.ChangeRequestInfo
				Else
					If Me.LKAuditionApplicantViewModel IsNot Nothing Then
						Return CType(Me.LKAuditionApplicantViewModel, BaseViewModel).GetValue(Of String)("ChangeRequestInfo")
					End If
				End If
				' Returned when neither source exists, which ChangeRequestInfo_Visible treats as
				' empty.
				Return Nothing
			End If
		End Get
		Set(value As String)
			' Assigning Nothing is ignored entirely: nothing is written and no modified flag or
			' notification is raised.
			If value IsNot Nothing Then
				If Me.ItemModel IsNot Nothing Then
					Dim oldValue = Me.ItemModel.ChangeRequestInfo
					If ChangePropertyValue(Me.ItemModel.ChangeRequestInfo, value, "ChangeRequestInfo") Then
						Me.RaisePropertyChanged("ChangeRequestInfo")
					End If
					Me.ItemModel.MarkAsModified()
					If Me.Attached Then
						Me.ParentCollection.Modified = True
					End If
					Me.Modified = True
					Me.PropertyModified("ChangeRequestInfo", oldValue, True)
				End If
			End If
		End Set
	End Property

	Public Overrides ReadOnly Property ChangeRequestInfo_Label As String
		Get
			Dim result As String = ""
			If Not Me.UserGetLabelDsc("ChangeRequestInfo", result) Then
				result = XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
			End If
			Return result
		End Get
	End Property

	''' <summary>
	''' Same access mapping as the other fields; in ViewOnly, text that is Nothing or "" is hidden,
	''' because VB string comparison treats Nothing as equal to "".
	''' </summary>
	Public Overrides ReadOnly Property ChangeRequestInfo_Visible As Boolean
		Get
			Dim result As Boolean
			Select Case Me.UserCodeCheckVisibility("ChangeRequestInfo")
				Case CheckVisibilityEnum.NoAccess
					result = False
				Case CheckVisibilityEnum.ReadOnly
					result = True
				Case CheckVisibilityEnum.FullAccess
					If Me.ViewMode = ViewModeEnum.ViewOnly Then
						' check if we should display
						result = (ChangeRequestInfo <> "")
					Else
						result = True
					End If
				Case Else
					result = False
			End Select
			Return result
		End Get
	End Property

	Public Overrides ReadOnly Property ChangeRequestInfo_ToolTip As String
		Get
			Dim result As String = Me.UserDefinedToolTip("ChangeRequestInfo")
			If result = "" Then
				result = ""
			End If
			Return result
		End Get
	End Property

#End Region

#Region " 'Debtor' Property "

	''' <summary>
	''' Same read and write pattern as Booker, with Debtor_DebtorLK refreshed on change.
	''' </summary>
	Public Overrides Property Debtor As Guid?
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If Me.ItemModel IsNot Nothing Then
					If Me.ItemModel.Debtor.HasValue Then
						Return Me.ItemModel.Debtor
					Else
						Return Nothing
					End If
				Else
					If Me.LKAuditionApplicantViewModel IsNot Nothing Then
						Return CType(Me.LKAuditionApplicantViewModel, BaseViewModel).GetValue(Of Guid?)("Debtor")
					End If
				End If
				Return Nothing
			End If
		End Get
		Set(value As Guid?)
			If Me.ItemModel IsNot Nothing Then
				Dim oldValue = Me.ItemModel.Debtor
				' Debtor_Visible and Debtor_DebtorLK are refreshed only when ChangePropertyValue
				' reports a change; the modified flags below are set in every case.
				If ChangePropertyValue(Me.ItemModel.Debtor, value, "Debtor") Then
					Me.RaisePropertyChanged("Debtor")
					Me.RaisePropertyChanged("Debtor_Visible")
					Me.RaisePropertyChanged("Debtor_DebtorLK")
				End If
				Me.ItemModel.MarkAsModified()
				If Me.Attached Then
					Me.ParentCollection.Modified = True
				End If
				Me.Modified = True
				Me.PropertyModified("Debtor", oldValue, True)
			End If
		End Set
	End Property

#End Region

End Class
