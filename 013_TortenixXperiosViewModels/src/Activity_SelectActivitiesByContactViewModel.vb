Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class Activity_SelectActivitiesByContactViewModel
	Inherits ListItemBaseViewModel

	''' ----------------------------------------------------------------------------------------
	''' <summary>
	''' Typed shortcut to get access to the parent Collection
	''' </summary>
	''' ----------------------------------------------------------------------------------------
	Public Shadows ReadOnly Property ParentCollection As Activity_SelectActivitiesByContactViewModelCollection
		Get
			' DirectCast lets Nothing through as Nothing. A parent list of any other type throws
			' InvalidCastException instead of yielding Nothing.
			Return DirectCast(ParentListCollection, Activity_SelectActivitiesByContactViewModelCollection)
		End Get
	End Property

	''' ----------------------------------------------------------------------------------------
	''' <summary>
	''' Typed shortcut to get access to the underlying Model
	''' </summary>
	''' ----------------------------------------------------------------------------------------
	Public Overloads Property ItemModel As Activity_SelectActivitiesByContactModel
		Get
			' Nothing passes through. A stored model of another type throws InvalidCastException
			' here.
			Return DirectCast(ItemModelBase, Activity_SelectActivitiesByContactModel)
		End Get
		Set(Value As Activity_SelectActivitiesByContactModel)
			' Writes the base slot that every accessor reads through ItemModel, so replacing the
			' model changes what all fields return.
			ItemModelBase = DirectCast(Value, IBaseModel)
		End Set
	End Property

	''' <summary>
	''' Public property that gives the UI access to AcademicYear.
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<VSEditor("", "AcademicYear")>
	Public Property AcademicYear() As Guid?
		Get
			' Design surfaces get a fixed placeholder instead of reading a model.
			If IsDesignMode = True Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf ItemModel Is Nothing = False Then
				If ItemModel.AcademicYear.HasValue = True Then Return ItemModel.AcademicYear
				Return Nothing
			Else
				Return Nothing
			End If
		End Get
		Set(value As Guid?)
			' With no model there is nothing to write to. The assignment is dropped silently: no
			' notification is sent and nothing is marked modified.
			If ItemModel Is Nothing = True Then Exit Property

			' Captured before ChangePropertyValue, so that PropertyModified receives the value
			' held before this assignment.
			Dim LastValue As Guid? = ItemModel.AcademicYear
			Dim PropertyNameString As String = "AcademicYear"
			' Notifications go out only when ChangePropertyValue returns True.
			' AcademicYear_Visible is raised along with the value because in the standard view its
			' answer depends on whether a year is set.
			If ChangePropertyValue(ItemModel.AcademicYear, value, PropertyNameString) = True Then
				RaisePropertyChanged("AcademicYear")
				RaisePropertyChanged("AcademicYear_Visible")
			End If

			' These steps run whether or not ChangePropertyValue reports a change. Assigning the
			' value already held still flags the model, the list and the row as modified.
			ItemModel.MarkAsModified()
			' Only an attached row flags its list. A detached row records its own change and
			' leaves ParentCollection.Modified untouched.
			If Attached = True Then ParentCollection.Modified = True
			Modified = True
			' Gets the value as it was before the assignment, read in the capture above.
			PropertyModified(PropertyNameString, LastValue, True)
		End Set
	End Property
	''' <summary>
	''' Public property that provides UserDefined system language for AcademicYear.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property AcademicYear_Label As String
		Get
			Dim Result As String = ""
			' A user-defined caption wins. Otherwise the language table is searched with the field
			' name as the key, and the English text is used when the table has no entry.
			If UserGetLabelDsc("AcademicYear", Result) = False Then Result = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
			Return Result
		End Get
	End Property
	''' <summary>
	''' Public property that ensures that the assocaited property is only visible in the UI when required.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property AcademicYear_IsChecked() As Boolean
		Get
			' Reads through the public getter. In design mode the placeholder counts as a value,
			' so the box shows ticked.
			Return AcademicYear.HasValue
		End Get
		Set(value As Boolean)

			' Captured before the assignments below, so PropertyModified reports the tick state as
			' it was.
			Dim LastValue As Boolean = AcademicYear.HasValue

			If value = False Then
				AcademicYear = Nothing
			Else
				AcademicYear = Nothing
			End If

			RaisePropertyChanged("AcademicYear_IsChecked")
			RaisePropertyChanged("AcademicYear_Visible")
			PropertyModified("AcademicYear_IsChecked", LastValue, True)
		End Set
	End Property

	''' <summary>
	''' Public property that returns the visibility of a property based on whether the property is mandatory, a rule exists or if the property has been set.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property AcademicYear_Visible() As Boolean
		Get
			' CheckIsHidden and CheckIsVisible override any value test. CheckAutoUI hides an empty
			' field only in StandardView and shows it in every other view mode. Any other result
			' hides the field.
			Select Case UserCodeCheckVisibility("AcademicYear")

				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckAutoUI
					If ViewMode = TortenixCoreEnums.ViewModeEnum.StandardView Then
						If AcademicYear.HasValue = False Then Return False
					End If
					Return True
				Case Else
					Return False

			End Select
		End Get
	End Property
	''' <summary>
	''' Public property that provides UserDefined system ToolTip for AcademicYear.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property AcademicYear_ToolTip() As String
		Get

			Dim ToolTipText As String = UserDefinedToolTip("AcademicYear")
			' A Nothing from UserDefinedToolTip also takes the fallback, because VB compares a
			' null string as equal to "". The fallback text uses the raw field name, not the
			' label.
			If ToolTipText = "" Then ToolTipText = "Enter AcademicYear"

			Return ToolTipText

		End Get
	End Property


	''' <summary>
	''' Public property that gives the UI access to AcademicYearNo.
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<VSEditor("", "AcademicYearNo")>
	Public Property AcademicYearNo() As Integer?
		Get
			If IsDesignMode = True Then
				' Design-time placeholder. Outside design mode a missing model yields Nothing.
				Return 1
			ElseIf ItemModel Is Nothing = False Then
				If ItemModel.AcademicYearNo.HasValue = True Then Return ItemModel.AcademicYearNo
				Return Nothing
			Else
				Return Nothing
			End If
		End Get
		Set(value As Integer?)
			If ItemModel Is Nothing = True Then Exit Property

			' Old value for PropertyModified, read before ChangePropertyValue can change the
			' model.
			Dim LastValue As Integer? = ItemModel.AcademicYearNo
			Dim PropertyNameString As String = "AcademicYearNo"
			' AcademicYearNo_Visible depends on the number, so it is raised together with the
			' value.
			If ChangePropertyValue(ItemModel.AcademicYearNo, value, PropertyNameString) = True Then
				RaisePropertyChanged("AcademicYearNo")
				RaisePropertyChanged("AcademicYearNo_Visible")
			End If

			ItemModel.MarkAsModified()
			If Attached = True Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(PropertyNameString, LastValue, True)
		End Set
	End Property
	''' <summary>
	''' Public property that provides UserDefined system language for AcademicYearNo.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property AcademicYearNo_Label As String
		Get
			Dim Result As String = ""
			If UserGetLabelDsc("AcademicYearNo", Result) = False Then Result = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
			Return Result
		End Get
	End Property
	''' <summary>
	''' Public property that ensures that the assocaited property is only visible in the UI when required.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property AcademicYearNo_IsChecked() As Boolean
		Get
			' A stored 0 still counts as ticked, because only HasValue is tested.
			Return AcademicYearNo.HasValue
		End Get
		Set(value As Boolean)

			Dim LastValue As Boolean = AcademicYearNo.HasValue

			' Only unticking changes the value. Ticking leaves AcademicYearNo as it is. Because
			' the getter reads HasValue, the box shows as ticked only once a number is stored.
			If value = False Then
				AcademicYearNo = Nothing
			End If

			RaisePropertyChanged("AcademicYearNo_IsChecked")
			RaisePropertyChanged("AcademicYearNo_Visible")
			PropertyModified("AcademicYearNo_IsChecked", LastValue, True)
		End Set
	End Property

	''' <summary>
	''' Public property that returns the visibility of a property based on whether the property is mandatory, a rule exists or if the property has been set.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property AcademicYearNo_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("AcademicYearNo")

				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckAutoUI
					If ViewMode = TortenixCoreEnums.ViewModeEnum.StandardView Then
						' A stored 0 hides the field in the standard view, the same as for the
						' non-nullable counters.
						If AcademicYearNo = 0 Then Return False
					End If
					Return True
				Case Else
					Return False

			End Select
		End Get
	End Property
	''' <summary>
	''' Public property that provides UserDefined system ToolTip for AcademicYearNo.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property AcademicYearNo_ToolTip() As String
		Get

			Dim ToolTipText As String = UserDefinedToolTip("AcademicYearNo")
			If ToolTipText = "" Then ToolTipText = "Enter AcademicYearNo"

			Return ToolTipText

		End Get
	End Property

	''' <summary>
	''' Read-only and recomputed on every read. The AcceptedDate setter raises its change so that
	''' bound text refreshes.
	''' </summary>
	Public ReadOnly Property AcceptedDate_Formatted() As String
		Get
			Dim Result As String = ""
			' A user-defined format takes precedence. When UserGetFormattedValue returns True, no
			' built-in formatting is applied at all.
			If UserGetFormattedValue("AcceptedDate", Result) = False Then
				' Runs only when UserGetFormattedValue returns False. The date is formatted with
				' the UI culture, not the data culture, so month names follow the display
				' language: 5 March 2024 shows as "05-Mar-24" under an English UI culture. A Date?
				' that holds a value boxes as a plain Date, so the custom pattern applies to it. A
				' missing date leaves Result as the empty string it started with.
				If AcceptedDate.HasValue = True Then Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcceptedDate)
			End If
			Return Result
		End Get
	End Property

	''' <summary>
	''' Public property that gives the UI access to AcceptedDate.
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<VSEditor("", "AcceptedDate")>
	Public Property AcceptedDate() As Date?
		Get
			If IsDesignMode = True Then
				Return CDate("01-Jan-2000")
			ElseIf ItemModel Is Nothing = False Then
				If ItemModel.AcceptedDate.HasValue = True Then Return ItemModel.AcceptedDate
				Return Nothing
			Else
				Return Nothing
			End If
		End Get
		Set(value As Date?)
			If ItemModel Is Nothing = True Then Exit Property

			Dim LastValue As Date? = ItemModel.AcceptedDate
			Dim PropertyNameString As String = "AcceptedDate"
			If ChangePropertyValue(ItemModel.AcceptedDate, value, PropertyNameString) = True Then
				RaisePropertyChanged("AcceptedDate")
				' Raised because the formatted text is derived from AcceptedDate and keeps no copy
				' of its own.
				RaisePropertyChanged("AcceptedDate_Formatted")
				' Visibility in the standard view depends on whether a date is set.
				RaisePropertyChanged("AcceptedDate_Visible")
			End If

			ItemModel.MarkAsModified()
			If Attached = True Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(PropertyNameString, LastValue, True)
		End Set
	End Property
	''' <summary>
	''' Public property that provides UserDefined system language for AcceptedDate.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property AcceptedDate_Label As String
		Get
			Dim Result As String = ""
			If UserGetLabelDsc("AcceptedDate", Result) = False Then Result = XperiosLanguage.GetLanguageString("AcceptedDate", "Accepted Date")
			Return Result
		End Get
	End Property
	''' <summary>
	''' Public property that ensures that the assocaited property is only visible in the UI when required.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property AcceptedDate_IsChecked() As Boolean
		Get
			' Ticked exactly when a date is stored. Unticking clears the date, and ticking sets
			' today.
			Return AcceptedDate.HasValue
		End Get
		Set(value As Boolean)

			Dim LastValue As Boolean = AcceptedDate.HasValue

			If value = False Then
				' Unticking also goes through the setter. It marks the row modified even when the
				' date was already empty.
				AcceptedDate = Nothing
			Else
				' Ticking stores today's local date at midnight (DateTime.Now.Date), not the
				' current time. The assignment goes through the AcceptedDate setter, so the row
				' and its list are flagged modified there. AcceptedDate_Visible is also raised
				' there, as well as below.
				AcceptedDate = DateTime.Now.Date
			End If

			RaisePropertyChanged("AcceptedDate_IsChecked")
			RaisePropertyChanged("AcceptedDate_Visible")
			PropertyModified("AcceptedDate_IsChecked", LastValue, True)
		End Set
	End Property

	''' <summary>
	''' Public property that returns the visibility of a property based on whether the property is mandatory, a rule exists or if the property has been set.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property AcceptedDate_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("AcceptedDate")

				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckAutoUI
					If ViewMode = TortenixCoreEnums.ViewModeEnum.StandardView Then
						' An empty date hides the field in the standard view. In any other view
						' mode it stays visible.
						If AcceptedDate.HasValue = False Then Return False
					End If
					Return True
				Case Else
					Return False

			End Select
		End Get
	End Property
	''' <summary>
	''' Public property that provides UserDefined system ToolTip for AcceptedDate.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property AcceptedDate_ToolTip() As String
		Get

			Dim ToolTipText As String = UserDefinedToolTip("AcceptedDate")
			If ToolTipText = "" Then ToolTipText = "Enter AcceptedDate"

			Return ToolTipText

		End Get
	End Property


	''' <summary>
	''' Public property that gives the UI access to ActivityDsc.
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<VSEditor("", "ActivityDsc", MaxLength:=100)>
	Public Property ActivityDsc() As String
		Get
			If IsDesignMode = True Then
				Return "(ActivityDsc Value)"
			ElseIf ItemModel Is Nothing = False Then
				' Returned as stored. This can be Nothing or longer than the MaxLength in the
				' VSEditor attribute, because nothing here trims the text.
				Return ItemModel.ActivityDsc
			Else
				Return Nothing
			End If
		End Get
		Set(value As String)
			' Nothing is ignored, so this field cannot be set to null through the view model;
			' assign "" to clear it. The value check comes before the model check, and both exit
			' without marking anything.
			If value Is Nothing = True Then Exit Property
			If ItemModel Is Nothing = True Then Exit Property

			Dim LastValue As String = ItemModel.ActivityDsc
			Dim PropertyNameString As String = "ActivityDsc"
			If ChangePropertyValue(ItemModel.ActivityDsc, value, PropertyNameString) = True Then
				RaisePropertyChanged("ActivityDsc")
			End If

			ItemModel.MarkAsModified()
			If Attached = True Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(PropertyNameString, LastValue, True)
		End Set
	End Property
	''' <summary>
	''' Public property that provides UserDefined system language for ActivityDsc.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ActivityDsc_Label As String
		Get
			Dim Result As String = ""
			' The fallback caption is "Activity", not the field name.
			If UserGetLabelDsc("ActivityDsc", Result) = False Then Result = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
			Return Result
		End Get
	End Property
	''' <summary>
	''' Public property that returns the visibility of a property based on whether the property is mandatory, a rule exists or if the property has been set.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ActivityDsc_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityDsc")

				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckAutoUI
					If ViewMode = TortenixCoreEnums.ViewModeEnum.StandardView Then
						' In a VB string comparison Nothing equals "". A missing description and
						' an empty one therefore both hide the field in the standard view.
						If ActivityDsc = "" Then Return False
					End If
					Return True
				Case Else
					Return False

			End Select
		End Get
	End Property
	''' <summary>
	''' Public property that provides UserDefined system ToolTip for ActivityDsc.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ActivityDsc_ToolTip() As String
		Get

			Dim ToolTipText As String = UserDefinedToolTip("ActivityDsc")
			If ToolTipText = "" Then ToolTipText = "Enter ActivityDsc"

			Return ToolTipText

		End Get
	End Property

	Public ReadOnly Property ActivityEndDate_Formatted() As String
		Get
			Dim Result As String = ""
			If UserGetFormattedValue("ActivityEndDate", Result) = False Then
				' Same rules as AcceptedDate_Formatted: the user format first, then "dd-MMM-yy" in
				' the UI culture. An empty end date gives an empty string.
				If ActivityEndDate.HasValue = True Then Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActivityEndDate)
			End If
			Return Result
		End Get
	End Property

	''' <summary>
	''' Public property that gives the UI access to ActivityEndDate.
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<VSEditor("", "ActivityEndDate")>
	Public Property ActivityEndDate() As Date?
		Get
			If IsDesignMode = True Then
				Return CDate("01-Jan-2000")
			ElseIf ItemModel Is Nothing = False Then
				If ItemModel.ActivityEndDate.HasValue = True Then Return ItemModel.ActivityEndDate
				Return Nothing
			Else
				Return Nothing
			End If
		End Get
		Set(value As Date?)
			If ItemModel Is Nothing = True Then Exit Property

			Dim LastValue As Date? = ItemModel.ActivityEndDate
			Dim PropertyNameString As String = "ActivityEndDate"
			' The formatted text and the visibility are both derived from the end date, so both
			' are raised with it.
			If ChangePropertyValue(ItemModel.ActivityEndDate, value, PropertyNameString) = True Then
				RaisePropertyChanged("ActivityEndDate")
				RaisePropertyChanged("ActivityEndDate_Formatted")
				RaisePropertyChanged("ActivityEndDate_Visible")
			End If

			ItemModel.MarkAsModified()
			If Attached = True Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(PropertyNameString, LastValue, True)
		End Set
	End Property
	''' <summary>
	''' Public property that provides UserDefined system language for ActivityEndDate.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ActivityEndDate_Label As String
		Get
			Dim Result As String = ""
			If UserGetLabelDsc("ActivityEndDate", Result) = False Then Result = XperiosLanguage.GetLanguageString("ActivityEndDate", "Activity End Date")
			Return Result
		End Get
	End Property
	''' <summary>
	''' Public property that ensures that the assocaited property is only visible in the UI when required.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property ActivityEndDate_IsChecked() As Boolean
		Get
			Return ActivityEndDate.HasValue
		End Get
		Set(value As Boolean)

			Dim LastValue As Boolean = ActivityEndDate.HasValue

			If value = False Then
				ActivityEndDate = Nothing
			Else
				' Today's local date at midnight, set through the setter, so the row is flagged
				' modified.
				ActivityEndDate = DateTime.Now.Date
			End If

			RaisePropertyChanged("ActivityEndDate_IsChecked")
			RaisePropertyChanged("ActivityEndDate_Visible")
			PropertyModified("ActivityEndDate_IsChecked", LastValue, True)
		End Set
	End Property

	''' <summary>
	''' Public property that returns the visibility of a property based on whether the property is mandatory, a rule exists or if the property has been set.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ActivityEndDate_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityEndDate")

				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckAutoUI
					If ViewMode = TortenixCoreEnums.ViewModeEnum.StandardView Then
						' Hidden in the standard view while no end date is stored.
						If ActivityEndDate.HasValue = False Then Return False
					End If
					Return True
				Case Else
					Return False

			End Select
		End Get
	End Property
	''' <summary>
	''' Public property that provides UserDefined system ToolTip for ActivityEndDate.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ActivityEndDate_ToolTip() As String
		Get

			Dim ToolTipText As String = UserDefinedToolTip("ActivityEndDate")
			If ToolTipText = "" Then ToolTipText = "Enter ActivityEndDate"

			Return ToolTipText

		End Get
	End Property


	''' <summary>
	''' Public property that gives the UI access to ActivityID.
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<VSEditor("", "ActivityID")>
	Public Property ActivityID() As Guid
		Get
			If IsDesignMode = True Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf ItemModel Is Nothing = False Then
				' Non-nullable, so the model always supplies a value. There is no tick-box for
				' this field.
				Return ItemModel.ActivityID
			Else
				' Nothing for a Guid property gives the default Guid value.
				Return Nothing
			End If
		End Get
		Set(value As Guid)
			If ItemModel Is Nothing = True Then Exit Property

			Dim LastValue As Guid = ItemModel.ActivityID
			Dim PropertyNameString As String = "ActivityID"
			' Only the value is raised. Under CheckAutoUI the visibility of this field does not
			' depend on the value.
			If ChangePropertyValue(ItemModel.ActivityID, value, PropertyNameString) = True Then
				RaisePropertyChanged("ActivityID")
			End If

			ItemModel.MarkAsModified()
			If Attached = True Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(PropertyNameString, LastValue, True)
		End Set
	End Property
	''' <summary>
	''' Public property that provides UserDefined system language for ActivityID.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ActivityID_Label As String
		Get
			Dim Result As String = ""
			' Passes the field name as the lookup key and "Activity ID" as the fallback caption.
			If UserGetLabelDsc("ActivityID", Result) = False Then Result = XperiosLanguage.GetLanguageString("ActivityID", "Activity ID")
			Return Result
		End Get
	End Property
	''' <summary>
	''' Public property that returns the visibility of a property based on whether the property is mandatory, a rule exists or if the property has been set.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ActivityID_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityID")

				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckAutoUI
					If ViewMode = TortenixCoreEnums.ViewModeEnum.StandardView Then
					End If
					Return True
				Case Else
					Return False

			End Select
		End Get
	End Property
	''' <summary>
	''' Public property that provides UserDefined system ToolTip for ActivityID.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ActivityID_ToolTip() As String
		Get

			Dim ToolTipText As String = UserDefinedToolTip("ActivityID")
			If ToolTipText = "" Then ToolTipText = "Enter ActivityID"

			Return ToolTipText

		End Get
	End Property

	Public ReadOnly Property ActivityStartDate_Formatted() As String
		Get
			Dim Result As String = ""
			If UserGetFormattedValue("ActivityStartDate", Result) = False Then
				' An empty start date formats as an empty string. Otherwise the pattern gives, for
				' example, "05-Mar-24" for 5 March 2024.
				If ActivityStartDate.HasValue = True Then Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActivityStartDate)
			End If
			Return Result
		End Get
	End Property

	''' <summary>
	''' Public property that gives the UI access to ActivityStartDate.
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<VSEditor("", "ActivityStartDate")>
	Public Property ActivityStartDate() As Date?
		Get
			If IsDesignMode = True Then
				Return CDate("01-Jan-2000")
			ElseIf ItemModel Is Nothing = False Then
				If ItemModel.ActivityStartDate.HasValue = True Then Return ItemModel.ActivityStartDate
				Return Nothing
			Else
				Return Nothing
			End If
		End Get
		Set(value As Date?)
			If ItemModel Is Nothing = True Then Exit Property

			Dim LastValue As Date? = ItemModel.ActivityStartDate
			Dim PropertyNameString As String = "ActivityStartDate"
			' Formatted text and visibility are derived from the start date, so they are raised
			' with it.
			If ChangePropertyValue(ItemModel.ActivityStartDate, value, PropertyNameString) = True Then
				RaisePropertyChanged("ActivityStartDate")
				RaisePropertyChanged("ActivityStartDate_Formatted")
				RaisePropertyChanged("ActivityStartDate_Visible")
			End If

			ItemModel.MarkAsModified()
			If Attached = True Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(PropertyNameString, LastValue, True)
		End Set
	End Property
	''' <summary>
	''' Public property that provides UserDefined system language for ActivityStartDate.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ActivityStartDate_Label As String
		Get
			Dim Result As String = ""
			If UserGetLabelDsc("ActivityStartDate", Result) = False Then Result = XperiosLanguage.GetLanguageString("ActivityStartDate", "Activity Start Date")
			Return Result
		End Get
	End Property
	''' <summary>
	''' Public property that ensures that the assocaited property is only visible in the UI when required.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property ActivityStartDate_IsChecked() As Boolean
		Get
			Return ActivityStartDate.HasValue
		End Get
		Set(value As Boolean)

			Dim LastValue As Boolean = ActivityStartDate.HasValue

			If value = False Then
				ActivityStartDate = Nothing
			Else
				' Ticking stores today at midnight and goes through the setter, which raises the
				' formatted text as well.
				ActivityStartDate = DateTime.Now.Date
			End If

			RaisePropertyChanged("ActivityStartDate_IsChecked")
			RaisePropertyChanged("ActivityStartDate_Visible")
			PropertyModified("ActivityStartDate_IsChecked", LastValue, True)
		End Set
	End Property

	''' <summary>
	''' Public property that returns the visibility of a property based on whether the property is mandatory, a rule exists or if the property has been set.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ActivityStartDate_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityStartDate")

				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckAutoUI
					If ViewMode = TortenixCoreEnums.ViewModeEnum.StandardView Then
						' Hidden in the standard view while the start date is empty.
						If ActivityStartDate.HasValue = False Then Return False
					End If
					Return True
				Case Else
					Return False

			End Select
		End Get
	End Property
	''' <summary>
	''' Public property that provides UserDefined system ToolTip for ActivityStartDate.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ActivityStartDate_ToolTip() As String
		Get

			Dim ToolTipText As String = UserDefinedToolTip("ActivityStartDate")
			If ToolTipText = "" Then ToolTipText = "Enter ActivityStartDate"

			Return ToolTipText

		End Get
	End Property


	''' <summary>
	''' Public property that gives the UI access to ActivityStatus.
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<VSEditor("", "ActivityStatus", MaxLength:=1)>
	Public Property ActivityStatus() As String
		Get
			If IsDesignMode = True Then
				Return "(ActivityStatus Value)"
			ElseIf ItemModel Is Nothing = False Then
				Return ItemModel.ActivityStatus
			Else
				Return Nothing
			End If
		End Get
		Set(value As String)
			' A Nothing status is ignored. Assign "" to empty the field.
			If value Is Nothing = True Then Exit Property
			If ItemModel Is Nothing = True Then Exit Property

			Dim LastValue As String = ItemModel.ActivityStatus
			Dim PropertyNameString As String = "ActivityStatus"
			If ChangePropertyValue(ItemModel.ActivityStatus, value, PropertyNameString) = True Then
				RaisePropertyChanged("ActivityStatus")
			End If

			ItemModel.MarkAsModified()
			If Attached = True Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(PropertyNameString, LastValue, True)
		End Set
	End Property
	''' <summary>
	''' Public property that provides UserDefined system language for ActivityStatus.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ActivityStatus_Label As String
		Get
			Dim Result As String = ""
			If UserGetLabelDsc("ActivityStatus", Result) = False Then Result = XperiosLanguage.GetLanguageString("ActivityStatus", "Activity Status")
			Return Result
		End Get
	End Property
	''' <summary>
	''' Public property that returns the visibility of a property based on whether the property is mandatory, a rule exists or if the property has been set.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ActivityStatus_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityStatus")

				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckAutoUI
					If ViewMode = TortenixCoreEnums.ViewModeEnum.StandardView Then
						' Nothing and "" both hide the status in the standard view.
						If ActivityStatus = "" Then Return False
					End If
					Return True
				Case Else
					Return False

			End Select
		End Get
	End Property
	''' <summary>
	''' Public property that provides UserDefined system ToolTip for ActivityStatus.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ActivityStatus_ToolTip() As String
		Get

			Dim ToolTipText As String = UserDefinedToolTip("ActivityStatus")
			If ToolTipText = "" Then ToolTipText = "Enter ActivityStatus"

			Return ToolTipText

		End Get
	End Property


	''' <summary>
	''' Public property that gives the UI access to ActivityType.
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<VSEditor("", "ActivityType", MaxLength:=1)>
	Public Property ActivityType() As String
		Get
			If IsDesignMode = True Then
				Return "(ActivityType Value)"
			ElseIf ItemModel Is Nothing = False Then
				Return ItemModel.ActivityType
			Else
				Return Nothing
			End If
		End Get
		Set(value As String)
			' A Nothing type is ignored rather than stored.
			If value Is Nothing = True Then Exit Property
			If ItemModel Is Nothing = True Then Exit Property

			Dim LastValue As String = ItemModel.ActivityType
			Dim PropertyNameString As String = "ActivityType"
			' ActivityType_Visible tests for an empty type, so it is raised together with the
			' value.
			If ChangePropertyValue(ItemModel.ActivityType, value, PropertyNameString) = True Then
				RaisePropertyChanged("ActivityType")
				RaisePropertyChanged("ActivityType_Visible")
			End If

			ItemModel.MarkAsModified()
			If Attached = True Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(PropertyNameString, LastValue, True)
		End Set
	End Property
	''' <summary>
	''' Public property that provides UserDefined system language for ActivityType.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ActivityType_Label As String
		Get
			Dim Result As String = ""
			If UserGetLabelDsc("ActivityType", Result) = False Then Result = XperiosLanguage.GetLanguageString("ActivityType", "Activity Type")
			Return Result
		End Get
	End Property
	''' <summary>
	''' Public property that returns the visibility of a property based on whether the property is mandatory, a rule exists or if the property has been set.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ActivityType_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityType")

				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckAutoUI
					If ViewMode = TortenixCoreEnums.ViewModeEnum.StandardView Then
						' Nothing and "" both hide the type in the standard view.
						If ActivityType = "" Then Return False
					End If
					Return True
				Case Else
					Return False

			End Select
		End Get
	End Property
	''' <summary>
	''' Public property that provides UserDefined system ToolTip for ActivityType.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ActivityType_ToolTip() As String
		Get

			Dim ToolTipText As String = UserDefinedToolTip("ActivityType")
			If ToolTipText = "" Then ToolTipText = "Enter ActivityType"

			Return ToolTipText

		End Get
	End Property


	''' <summary>
	''' Public property that gives the UI access to ApplicantsRequireApproval.
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<VSEditor("", "ApplicantsRequireApproval")>
	Public Property ApplicantsRequireApproval() As Integer
		Get
			If IsDesignMode = True Then
				Return 1
			ElseIf ItemModel Is Nothing = False Then
				' Non-nullable, so there is no tick-box, and an unset value arrives as 0.
				Return ItemModel.ApplicantsRequireApproval
			Else
				' Nothing for an Integer property gives 0, which the visibility rule below treats
				' as empty.
				Return Nothing
			End If
		End Get
		Set(value As Integer)
			If ItemModel Is Nothing = True Then Exit Property

			Dim LastValue As Integer = ItemModel.ApplicantsRequireApproval
			Dim PropertyNameString As String = "ApplicantsRequireApproval"
			If ChangePropertyValue(ItemModel.ApplicantsRequireApproval, value, PropertyNameString) = True Then
				RaisePropertyChanged("ApplicantsRequireApproval")
			End If

			ItemModel.MarkAsModified()
			If Attached = True Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(PropertyNameString, LastValue, True)
		End Set
	End Property
	''' <summary>
	''' Public property that provides UserDefined system language for ApplicantsRequireApproval.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ApplicantsRequireApproval_Label As String
		Get
			Dim Result As String = ""
			If UserGetLabelDsc("ApplicantsRequireApproval", Result) = False Then Result = XperiosLanguage.GetLanguageString("ApplicantsRequireApproval", "Applicants Require Approval")
			Return Result
		End Get
	End Property
	''' <summary>
	''' Public property that returns the visibility of a property based on whether the property is mandatory, a rule exists or if the property has been set.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ApplicantsRequireApproval_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ApplicantsRequireApproval")

				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckAutoUI
					If ViewMode = TortenixCoreEnums.ViewModeEnum.StandardView Then
						' A value of 0, including the 0 returned when there is no model, hides the
						' field in the standard view.
						If ApplicantsRequireApproval = 0 Then Return False
					End If
					Return True
				Case Else
					Return False

			End Select
		End Get
	End Property
	''' <summary>
	''' Public property that provides UserDefined system ToolTip for ApplicantsRequireApproval.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ApplicantsRequireApproval_ToolTip() As String
		Get

			Dim ToolTipText As String = UserDefinedToolTip("ApplicantsRequireApproval")
			If ToolTipText = "" Then ToolTipText = "Enter ApplicantsRequireApproval"

			Return ToolTipText

		End Get
	End Property

	Public ReadOnly Property ApplicationDateTime_Formatted() As String
		Get
			Dim Result As String = ""
			If UserGetFormattedValue("ApplicationDateTime", Result) = False Then
				' The pattern has no time part. An application made at 14:30 on 5 March 2024 shows
				' as "05-Mar-24", so two applications on the same day display the same text.
				If ApplicationDateTime.HasValue = True Then Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ApplicationDateTime)
			End If
			Return Result
		End Get
	End Property

	''' <summary>
	''' Public property that gives the UI access to ApplicationDateTime.
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<VSEditor("", "ApplicationDateTime")>
	Public Property ApplicationDateTime() As Date?
		Get
			If IsDesignMode = True Then
				Return CDate("01-Jan-2000")
			ElseIf ItemModel Is Nothing = False Then
				If ItemModel.ApplicationDateTime.HasValue = True Then Return ItemModel.ApplicationDateTime
				Return Nothing
			Else
				Return Nothing
			End If
		End Get
		Set(value As Date?)
			If ItemModel Is Nothing = True Then Exit Property

			Dim LastValue As Date? = ItemModel.ApplicationDateTime
			Dim PropertyNameString As String = "ApplicationDateTime"
			' The formatted text and the visibility are both derived from ApplicationDateTime.
			If ChangePropertyValue(ItemModel.ApplicationDateTime, value, PropertyNameString) = True Then
				RaisePropertyChanged("ApplicationDateTime")
				RaisePropertyChanged("ApplicationDateTime_Formatted")
				RaisePropertyChanged("ApplicationDateTime_Visible")
			End If

			ItemModel.MarkAsModified()
			If Attached = True Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(PropertyNameString, LastValue, True)
		End Set
	End Property
	''' <summary>
	''' Public property that provides UserDefined system language for ApplicationDateTime.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ApplicationDateTime_Label As String
		Get
			Dim Result As String = ""
			If UserGetLabelDsc("ApplicationDateTime", Result) = False Then Result = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
			Return Result
		End Get
	End Property
	''' <summary>
	''' Public property that ensures that the assocaited property is only visible in the UI when required.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property ApplicationDateTime_IsChecked() As Boolean
		Get
			Return ApplicationDateTime.HasValue
		End Get
		Set(value As Boolean)

			Dim LastValue As Boolean = ApplicationDateTime.HasValue

			If value = False Then
				ApplicationDateTime = Nothing
			Else
				' Ticking stores midnight of today, so no time of day is kept until a full value
				' is assigned.
				ApplicationDateTime = DateTime.Now.Date
			End If

			RaisePropertyChanged("ApplicationDateTime_IsChecked")
			RaisePropertyChanged("ApplicationDateTime_Visible")
			PropertyModified("ApplicationDateTime_IsChecked", LastValue, True)
		End Set
	End Property

	''' <summary>
	''' Public property that returns the visibility of a property based on whether the property is mandatory, a rule exists or if the property has been set.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ApplicationDateTime_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ApplicationDateTime")

				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckAutoUI
					If ViewMode = TortenixCoreEnums.ViewModeEnum.StandardView Then
						' Hidden in the standard view while no application date is stored.
						If ApplicationDateTime.HasValue = False Then Return False
					End If
					Return True
				Case Else
					Return False

			End Select
		End Get
	End Property
	''' <summary>
	''' Public property that provides UserDefined system ToolTip for ApplicationDateTime.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ApplicationDateTime_ToolTip() As String
		Get

			Dim ToolTipText As String = UserDefinedToolTip("ApplicationDateTime")
			If ToolTipText = "" Then ToolTipText = "Enter ApplicationDateTime"

			Return ToolTipText

		End Get
	End Property


	''' <summary>
	''' Public property that gives the UI access to ApplicationRef.
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<VSEditor("", "ApplicationRef", MaxLength:=20)>
	Public Property ApplicationRef() As String
		Get
			If IsDesignMode = True Then
				Return "(ApplicationRef Value)"
			ElseIf ItemModel Is Nothing = False Then
				Return ItemModel.ApplicationRef
			Else
				Return Nothing
			End If
		End Get
		Set(value As String)
			' A Nothing reference is ignored. Assign "" to clear it.
			If value Is Nothing = True Then Exit Property
			If ItemModel Is Nothing = True Then Exit Property

			Dim LastValue As String = ItemModel.ApplicationRef
			Dim PropertyNameString As String = "ApplicationRef"
			If ChangePropertyValue(ItemModel.ApplicationRef, value, PropertyNameString) = True Then
				RaisePropertyChanged("ApplicationRef")
			End If

			ItemModel.MarkAsModified()
			If Attached = True Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(PropertyNameString, LastValue, True)
		End Set
	End Property
	''' <summary>
	''' Public property that provides UserDefined system language for ApplicationRef.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ApplicationRef_Label As String
		Get
			Dim Result As String = ""
			If UserGetLabelDsc("ApplicationRef", Result) = False Then Result = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
			Return Result
		End Get
	End Property
	''' <summary>
	''' Public property that returns the visibility of a property based on whether the property is mandatory, a rule exists or if the property has been set.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ApplicationRef_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ApplicationRef")

				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckAutoUI
					If ViewMode = TortenixCoreEnums.ViewModeEnum.StandardView Then
						' Nothing and "" both hide the reference in the standard view.
						If ApplicationRef = "" Then Return False
					End If
					Return True
				Case Else
					Return False

			End Select
		End Get
	End Property
	''' <summary>
	''' Public property that provides UserDefined system ToolTip for ApplicationRef.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ApplicationRef_ToolTip() As String
		Get

			Dim ToolTipText As String = UserDefinedToolTip("ApplicationRef")
			If ToolTipText = "" Then ToolTipText = "Enter ApplicationRef"

			Return ToolTipText

		End Get
	End Property


	''' <summary>
	''' Public property that gives the UI access to AssociatedHireID.
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<VSEditor("", "AssociatedHireID")>
	Public Property AssociatedHireID() As Guid?
		Get
			If IsDesignMode = True Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf ItemModel Is Nothing = False Then
				If ItemModel.AssociatedHireID.HasValue = True Then Return ItemModel.AssociatedHireID
				Return Nothing
			Else
				Return Nothing
			End If
		End Get
		Set(value As Guid?)
			If ItemModel Is Nothing = True Then Exit Property

			Dim LastValue As Guid? = ItemModel.AssociatedHireID
			Dim PropertyNameString As String = "AssociatedHireID"
			' The visibility depends on whether an ID is stored, so it is raised with the value.
			If ChangePropertyValue(ItemModel.AssociatedHireID, value, PropertyNameString) = True Then
				RaisePropertyChanged("AssociatedHireID")
				RaisePropertyChanged("AssociatedHireID_Visible")
			End If

			ItemModel.MarkAsModified()
			If Attached = True Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(PropertyNameString, LastValue, True)
		End Set
	End Property
	''' <summary>
	''' Public property that provides UserDefined system language for AssociatedHireID.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property AssociatedHireID_Label As String
		Get
			Dim Result As String = ""
			If UserGetLabelDsc("AssociatedHireID", Result) = False Then Result = XperiosLanguage.GetLanguageString("AssociatedHireID", "Associated Hire ID")
			Return Result
		End Get
	End Property
	''' <summary>
	''' Public property that ensures that the assocaited property is only visible in the UI when required.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property AssociatedHireID_IsChecked() As Boolean
		Get
			Return AssociatedHireID.HasValue
		End Get
		Set(value As Boolean)

			' Captured before the assignments below, for PropertyModified.
			Dim LastValue As Boolean = AssociatedHireID.HasValue

			If value = False Then
				AssociatedHireID = Nothing
			Else
				AssociatedHireID = Nothing
			End If

			RaisePropertyChanged("AssociatedHireID_IsChecked")
			RaisePropertyChanged("AssociatedHireID_Visible")
			PropertyModified("AssociatedHireID_IsChecked", LastValue, True)
		End Set
	End Property

	''' <summary>
	''' Public property that returns the visibility of a property based on whether the property is mandatory, a rule exists or if the property has been set.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property AssociatedHireID_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("AssociatedHireID")

				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckAutoUI
					If ViewMode = TortenixCoreEnums.ViewModeEnum.StandardView Then
						' Hidden in the standard view while no hire ID is stored.
						If AssociatedHireID.HasValue = False Then Return False
					End If
					Return True
				Case Else
					Return False

			End Select
		End Get
	End Property
	''' <summary>
	''' Public property that provides UserDefined system ToolTip for AssociatedHireID.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property AssociatedHireID_ToolTip() As String
		Get

			Dim ToolTipText As String = UserDefinedToolTip("AssociatedHireID")
			If ToolTipText = "" Then ToolTipText = "Enter AssociatedHireID"

			Return ToolTipText

		End Get
	End Property


	''' <summary>
	''' Public property that gives the UI access to Booker.
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<VSEditor("", "Booker")>
	Public Property Booker() As Guid?
		Get
			If IsDesignMode = True Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf ItemModel Is Nothing = False Then
				If ItemModel.Booker.HasValue = True Then Return ItemModel.Booker
				Return Nothing
			Else
				Return Nothing
			End If
		End Get
		Set(value As Guid?)
			If ItemModel Is Nothing = True Then Exit Property

			Dim LastValue As Guid? = ItemModel.Booker
			Dim PropertyNameString As String = "Booker"
			' Booker_Visible is raised together with the value because it tests HasValue.
			If ChangePropertyValue(ItemModel.Booker, value, PropertyNameString) = True Then
				RaisePropertyChanged("Booker")
				RaisePropertyChanged("Booker_Visible")
			End If

			ItemModel.MarkAsModified()
			If Attached = True Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(PropertyNameString, LastValue, True)
		End Set
	End Property
	''' <summary>
	''' Public property that provides UserDefined system language for Booker.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property Booker_Label As String
		Get
			Dim Result As String = ""
			If UserGetLabelDsc("Booker", Result) = False Then Result = XperiosLanguage.GetLanguageString("Booker", "Booker")
			Return Result
		End Get
	End Property
	''' <summary>
	''' Public property that ensures that the assocaited property is only visible in the UI when required.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property Booker_IsChecked() As Boolean
		Get
			Return Booker.HasValue
		End Get
		Set(value As Boolean)

			Dim LastValue As Boolean = Booker.HasValue

			If value = False Then
				Booker = Nothing
			Else
				Booker = Nothing
			End If

			RaisePropertyChanged("Booker_IsChecked")
			RaisePropertyChanged("Booker_Visible")
			PropertyModified("Booker_IsChecked", LastValue, True)
		End Set
	End Property

	''' <summary>
	''' Public property that returns the visibility of a property based on whether the property is mandatory, a rule exists or if the property has been set.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property Booker_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker")

				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckAutoUI
					If ViewMode = TortenixCoreEnums.ViewModeEnum.StandardView Then
						' Hidden in the standard view while no booker is stored.
						If Booker.HasValue = False Then Return False
					End If
					Return True
				Case Else
					Return False

			End Select
		End Get
	End Property
	''' <summary>
	''' Public property that provides UserDefined system ToolTip for Booker.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property Booker_ToolTip() As String
		Get

			Dim ToolTipText As String = UserDefinedToolTip("Booker")
			If ToolTipText = "" Then ToolTipText = "Enter Booker"

			Return ToolTipText

		End Get
	End Property


	''' <summary>
	''' Public property that gives the UI access to ContactID.
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<VSEditor("", "ContactID")>
	Public Property ContactID() As Guid?
		Get
			If IsDesignMode = True Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf ItemModel Is Nothing = False Then
				If ItemModel.ContactID.HasValue = True Then Return ItemModel.ContactID
				Return Nothing
			Else
				Return Nothing
			End If
		End Get
		Set(value As Guid?)
			If ItemModel Is Nothing = True Then Exit Property

			Dim LastValue As Guid? = ItemModel.ContactID
			Dim PropertyNameString As String = "ContactID"
			' ContactID_Visible tests HasValue, so it is raised together with the value.
			If ChangePropertyValue(ItemModel.ContactID, value, PropertyNameString) = True Then
				RaisePropertyChanged("ContactID")
				RaisePropertyChanged("ContactID_Visible")
			End If

			ItemModel.MarkAsModified()
			If Attached = True Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(PropertyNameString, LastValue, True)
		End Set
	End Property
	''' <summary>
	''' Public property that provides UserDefined system language for ContactID.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ContactID_Label As String
		Get
			Dim Result As String = ""
			If UserGetLabelDsc("ContactID", Result) = False Then Result = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
			Return Result
		End Get
	End Property
	''' <summary>
	''' Public property that ensures that the assocaited property is only visible in the UI when required.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property ContactID_IsChecked() As Boolean
		Get
			Return ContactID.HasValue
		End Get
		Set(value As Boolean)

			Dim LastValue As Boolean = ContactID.HasValue

			If value = False Then
				ContactID = Nothing
			Else
				ContactID = Nothing
			End If

			RaisePropertyChanged("ContactID_IsChecked")
			RaisePropertyChanged("ContactID_Visible")
			PropertyModified("ContactID_IsChecked", LastValue, True)
		End Set
	End Property

	''' <summary>
	''' Public property that returns the visibility of a property based on whether the property is mandatory, a rule exists or if the property has been set.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ContactID_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ContactID")

				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckAutoUI
					If ViewMode = TortenixCoreEnums.ViewModeEnum.StandardView Then
						' Hidden in the standard view while no contact ID is stored.
						If ContactID.HasValue = False Then Return False
					End If
					Return True
				Case Else
					Return False

			End Select
		End Get
	End Property
	''' <summary>
	''' Public property that provides UserDefined system ToolTip for ContactID.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ContactID_ToolTip() As String
		Get

			Dim ToolTipText As String = UserDefinedToolTip("ContactID")
			If ToolTipText = "" Then ToolTipText = "Enter ContactID"

			Return ToolTipText

		End Get
	End Property


	''' <summary>
	''' Public property that gives the UI access to Debtor.
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<VSEditor("", "Debtor")>
	Public Property Debtor() As Guid?
		Get
			If IsDesignMode = True Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf ItemModel Is Nothing = False Then
				If ItemModel.Debtor.HasValue = True Then Return ItemModel.Debtor
				Return Nothing
			Else
				Return Nothing
			End If
		End Get
		Set(value As Guid?)
			If ItemModel Is Nothing = True Then Exit Property

			Dim LastValue As Guid? = ItemModel.Debtor
			Dim PropertyNameString As String = "Debtor"
			' Debtor_Visible tests HasValue and is raised with the value.
			If ChangePropertyValue(ItemModel.Debtor, value, PropertyNameString) = True Then
				RaisePropertyChanged("Debtor")
				RaisePropertyChanged("Debtor_Visible")
			End If

			ItemModel.MarkAsModified()
			If Attached = True Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(PropertyNameString, LastValue, True)
		End Set
	End Property
	''' <summary>
	''' Public property that provides UserDefined system language for Debtor.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property Debtor_Label As String
		Get
			Dim Result As String = ""
			If UserGetLabelDsc("Debtor", Result) = False Then Result = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
			Return Result
		End Get
	End Property
	''' <summary>
	''' Public property that ensures that the assocaited property is only visible in the UI when required.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property Debtor_IsChecked() As Boolean
		Get
			Return Debtor.HasValue
		End Get
		Set(value As Boolean)

			Dim LastValue As Boolean = Debtor.HasValue

			If value = False Then
				Debtor = Nothing
			Else
				Debtor = Nothing
			End If

			RaisePropertyChanged("Debtor_IsChecked")
			RaisePropertyChanged("Debtor_Visible")
			PropertyModified("Debtor_IsChecked", LastValue, True)
		End Set
	End Property

	''' <summary>
	''' Public property that returns the visibility of a property based on whether the property is mandatory, a rule exists or if the property has been set.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property Debtor_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor")

				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckAutoUI
					If ViewMode = TortenixCoreEnums.ViewModeEnum.StandardView Then
						' Hidden in the standard view while no debtor is stored.
						If Debtor.HasValue = False Then Return False
					End If
					Return True
				Case Else
					Return False

			End Select
		End Get
	End Property
	''' <summary>
	''' Public property that provides UserDefined system ToolTip for Debtor.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property Debtor_ToolTip() As String
		Get

			Dim ToolTipText As String = UserDefinedToolTip("Debtor")
			If ToolTipText = "" Then ToolTipText = "Enter Debtor"

			Return ToolTipText

		End Get
	End Property


	''' <summary>
	''' Public property that gives the UI access to Duration.
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<VSEditor("", "Duration")>
	Public Property Duration() As Integer?
		Get
			If IsDesignMode = True Then
				Return 1
			ElseIf ItemModel Is Nothing = False Then
				If ItemModel.Duration.HasValue = True Then Return ItemModel.Duration
				Return Nothing
			Else
				Return Nothing
			End If
		End Get
		Set(value As Integer?)
			If ItemModel Is Nothing = True Then Exit Property

			Dim LastValue As Integer? = ItemModel.Duration
			Dim PropertyNameString As String = "Duration"
			' Duration_Visible compares the value with 0, so it is raised together with the value.
			If ChangePropertyValue(ItemModel.Duration, value, PropertyNameString) = True Then
				RaisePropertyChanged("Duration")
				RaisePropertyChanged("Duration_Visible")
			End If

			ItemModel.MarkAsModified()
			If Attached = True Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(PropertyNameString, LastValue, True)
		End Set
	End Property
	''' <summary>
	''' Public property that provides UserDefined system language for Duration.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property Duration_Label As String
		Get
			Dim Result As String = ""
			If UserGetLabelDsc("Duration", Result) = False Then Result = XperiosLanguage.GetLanguageString("Duration", "Duration")
			Return Result
		End Get
	End Property
	''' <summary>
	''' Public property that ensures that the assocaited property is only visible in the UI when required.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property Duration_IsChecked() As Boolean
		Get
			' A stored 0 still shows as ticked, because only HasValue is tested.
			Return Duration.HasValue
		End Get
		Set(value As Boolean)

			Dim LastValue As Boolean = Duration.HasValue

			' Only unticking changes the value. Ticking leaves Duration unset, so the box reads as
			' ticked only after a number is entered.
			If value = False Then
				Duration = Nothing
			End If

			RaisePropertyChanged("Duration_IsChecked")
			RaisePropertyChanged("Duration_Visible")
			PropertyModified("Duration_IsChecked", LastValue, True)
		End Set
	End Property

	''' <summary>
	''' Public property that returns the visibility of a property based on whether the property is mandatory, a rule exists or if the property has been set.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property Duration_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Duration")

				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckAutoUI
					If ViewMode = TortenixCoreEnums.ViewModeEnum.StandardView Then
						' A duration of 0 hides the field in the standard view.
						If Duration = 0 Then Return False
					End If
					Return True
				Case Else
					Return False

			End Select
		End Get
	End Property
	''' <summary>
	''' Public property that provides UserDefined system ToolTip for Duration.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property Duration_ToolTip() As String
		Get

			Dim ToolTipText As String = UserDefinedToolTip("Duration")
			If ToolTipText = "" Then ToolTipText = "Enter Duration"

			Return ToolTipText

		End Get
	End Property

	Public ReadOnly Property EndDate_Formatted() As String
		Get
			Dim Result As String = ""
			If UserGetFormattedValue("EndDate", Result) = False Then
				' The user format comes first. Otherwise the date is shown as "dd-MMM-yy" in the
				' UI culture, and an empty end date gives "".
				If EndDate.HasValue = True Then Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EndDate)
			End If
			Return Result
		End Get
	End Property

	''' <summary>
	''' Public property that gives the UI access to EndDate.
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<VSEditor("", "EndDate")>
	Public Property EndDate() As Date?
		Get
			If IsDesignMode = True Then
				Return CDate("01-Jan-2000")
			ElseIf ItemModel Is Nothing = False Then
				If ItemModel.EndDate.HasValue = True Then Return ItemModel.EndDate
				Return Nothing
			Else
				Return Nothing
			End If
		End Get
		Set(value As Date?)
			If ItemModel Is Nothing = True Then Exit Property

			Dim LastValue As Date? = ItemModel.EndDate
			Dim PropertyNameString As String = "EndDate"
			' The formatted text and the visibility follow EndDate, so both are raised with it.
			If ChangePropertyValue(ItemModel.EndDate, value, PropertyNameString) = True Then
				RaisePropertyChanged("EndDate")
				RaisePropertyChanged("EndDate_Formatted")
				RaisePropertyChanged("EndDate_Visible")
			End If

			ItemModel.MarkAsModified()
			If Attached = True Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(PropertyNameString, LastValue, True)
		End Set
	End Property
	''' <summary>
	''' Public property that provides UserDefined system language for EndDate.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property EndDate_Label As String
		Get
			Dim Result As String = ""
			If UserGetLabelDsc("EndDate", Result) = False Then Result = XperiosLanguage.GetLanguageString("EndDate", "End Date")
			Return Result
		End Get
	End Property
	''' <summary>
	''' Public property that ensures that the assocaited property is only visible in the UI when required.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property EndDate_IsChecked() As Boolean
		Get
			Return EndDate.HasValue
		End Get
		Set(value As Boolean)

			Dim LastValue As Boolean = EndDate.HasValue

			If value = False Then
				EndDate = Nothing
			Else
				' Today's local date at midnight, assigned through the setter so the row is
				' flagged modified.
				EndDate = DateTime.Now.Date
			End If

			RaisePropertyChanged("EndDate_IsChecked")
			RaisePropertyChanged("EndDate_Visible")
			PropertyModified("EndDate_IsChecked", LastValue, True)
		End Set
	End Property

	''' <summary>
	''' Public property that returns the visibility of a property based on whether the property is mandatory, a rule exists or if the property has been set.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property EndDate_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("EndDate")

				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckAutoUI
					If ViewMode = TortenixCoreEnums.ViewModeEnum.StandardView Then
						' Hidden in the standard view while no end date is stored.
						If EndDate.HasValue = False Then Return False
					End If
					Return True
				Case Else
					Return False

			End Select
		End Get
	End Property
	''' <summary>
	''' Public property that provides UserDefined system ToolTip for EndDate.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property EndDate_ToolTip() As String
		Get

			Dim ToolTipText As String = UserDefinedToolTip("EndDate")
			If ToolTipText = "" Then ToolTipText = "Enter EndDate"

			Return ToolTipText

		End Get
	End Property


	''' <summary>
	''' Public property that gives the UI access to EvidenceRequired.
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<VSEditor("", "EvidenceRequired")>
	Public Property EvidenceRequired() As Integer
		Get
			If IsDesignMode = True Then
				Return 1
			ElseIf ItemModel Is Nothing = False Then
				' Non-nullable. With no model the getter yields 0, which hides the field in the
				' standard view.
				Return ItemModel.EvidenceRequired
			Else
				Return Nothing
			End If
		End Get
		Set(value As Integer)
			If ItemModel Is Nothing = True Then Exit Property

			Dim LastValue As Integer = ItemModel.EvidenceRequired
			Dim PropertyNameString As String = "EvidenceRequired"
			If ChangePropertyValue(ItemModel.EvidenceRequired, value, PropertyNameString) = True Then
				RaisePropertyChanged("EvidenceRequired")
			End If

			ItemModel.MarkAsModified()
			If Attached = True Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(PropertyNameString, LastValue, True)
		End Set
	End Property
	''' <summary>
	''' Public property that provides UserDefined system language for EvidenceRequired.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property EvidenceRequired_Label As String
		Get
			Dim Result As String = ""
			If UserGetLabelDsc("EvidenceRequired", Result) = False Then Result = XperiosLanguage.GetLanguageString("EvidenceRequired", "Evidence Required")
			Return Result
		End Get
	End Property
	''' <summary>
	''' Public property that returns the visibility of a property based on whether the property is mandatory, a rule exists or if the property has been set.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property EvidenceRequired_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("EvidenceRequired")

				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckAutoUI
					If ViewMode = TortenixCoreEnums.ViewModeEnum.StandardView Then
						' A value of 0 hides the field in the standard view.
						If EvidenceRequired = 0 Then Return False
					End If
					Return True
				Case Else
					Return False

			End Select
		End Get
	End Property
	''' <summary>
	''' Public property that provides UserDefined system ToolTip for EvidenceRequired.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property EvidenceRequired_ToolTip() As String
		Get

			Dim ToolTipText As String = UserDefinedToolTip("EvidenceRequired")
			If ToolTipText = "" Then ToolTipText = "Enter EvidenceRequired"

			Return ToolTipText

		End Get
	End Property


	''' <summary>
	''' Public property that gives the UI access to HireAvailable.
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<VSEditor("", "HireAvailable")>
	Public Property HireAvailable() As Integer?
		Get
			If IsDesignMode = True Then
				Return 1
			ElseIf ItemModel Is Nothing = False Then
				If ItemModel.HireAvailable.HasValue = True Then Return ItemModel.HireAvailable
				Return Nothing
			Else
				Return Nothing
			End If
		End Get
		Set(value As Integer?)
			If ItemModel Is Nothing = True Then Exit Property

			Dim LastValue As Integer? = ItemModel.HireAvailable
			Dim PropertyNameString As String = "HireAvailable"
			' HireAvailable_Visible compares the value with 0, so it is raised together with the
			' value.
			If ChangePropertyValue(ItemModel.HireAvailable, value, PropertyNameString) = True Then
				RaisePropertyChanged("HireAvailable")
				RaisePropertyChanged("HireAvailable_Visible")
			End If

			ItemModel.MarkAsModified()
			If Attached = True Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(PropertyNameString, LastValue, True)
		End Set
	End Property
	''' <summary>
	''' Public property that provides UserDefined system language for HireAvailable.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property HireAvailable_Label As String
		Get
			Dim Result As String = ""
			If UserGetLabelDsc("HireAvailable", Result) = False Then Result = XperiosLanguage.GetLanguageString("HireAvailable", "Hire Available")
			Return Result
		End Get
	End Property
	''' <summary>
	''' Public property that ensures that the assocaited property is only visible in the UI when required.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property HireAvailable_IsChecked() As Boolean
		Get
			Return HireAvailable.HasValue
		End Get
		Set(value As Boolean)

			Dim LastValue As Boolean = HireAvailable.HasValue

			' Only unticking changes the value. Ticking leaves HireAvailable as it is, so the box
			' stays unticked until a number is entered.
			If value = False Then
				HireAvailable = Nothing
			End If

			RaisePropertyChanged("HireAvailable_IsChecked")
			RaisePropertyChanged("HireAvailable_Visible")
			PropertyModified("HireAvailable_IsChecked", LastValue, True)
		End Set
	End Property

	''' <summary>
	''' Public property that returns the visibility of a property based on whether the property is mandatory, a rule exists or if the property has been set.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property HireAvailable_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireAvailable")

				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckAutoUI
					If ViewMode = TortenixCoreEnums.ViewModeEnum.StandardView Then
						' A stored 0 hides the field in the standard view.
						If HireAvailable = 0 Then Return False
					End If
					Return True
				Case Else
					Return False

			End Select
		End Get
	End Property
	''' <summary>
	''' Public property that provides UserDefined system ToolTip for HireAvailable.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property HireAvailable_ToolTip() As String
		Get

			Dim ToolTipText As String = UserDefinedToolTip("HireAvailable")
			If ToolTipText = "" Then ToolTipText = "Enter HireAvailable"

			Return ToolTipText

		End Get
	End Property


	''' <summary>
	''' Public property that gives the UI access to InvoiceTransID.
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<VSEditor("", "InvoiceTransID")>
	Public Property InvoiceTransID() As Guid?
		Get
			If IsDesignMode = True Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf ItemModel Is Nothing = False Then
				If ItemModel.InvoiceTransID.HasValue = True Then Return ItemModel.InvoiceTransID
				Return Nothing
			Else
				Return Nothing
			End If
		End Get
		Set(value As Guid?)
			If ItemModel Is Nothing = True Then Exit Property

			Dim LastValue As Guid? = ItemModel.InvoiceTransID
			Dim PropertyNameString As String = "InvoiceTransID"
			' InvoiceTransID_Visible tests HasValue and is raised with the value.
			If ChangePropertyValue(ItemModel.InvoiceTransID, value, PropertyNameString) = True Then
				RaisePropertyChanged("InvoiceTransID")
				RaisePropertyChanged("InvoiceTransID_Visible")
			End If

			ItemModel.MarkAsModified()
			If Attached = True Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(PropertyNameString, LastValue, True)
		End Set
	End Property
	''' <summary>
	''' Public property that provides UserDefined system language for InvoiceTransID.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property InvoiceTransID_Label As String
		Get
			Dim Result As String = ""
			If UserGetLabelDsc("InvoiceTransID", Result) = False Then Result = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
			Return Result
		End Get
	End Property
	''' <summary>
	''' Public property that ensures that the assocaited property is only visible in the UI when required.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property InvoiceTransID_IsChecked() As Boolean
		Get
			Return InvoiceTransID.HasValue
		End Get
		Set(value As Boolean)

			Dim LastValue As Boolean = InvoiceTransID.HasValue

			If value = False Then
				InvoiceTransID = Nothing
			Else
				InvoiceTransID = Nothing
			End If

			RaisePropertyChanged("InvoiceTransID_IsChecked")
			RaisePropertyChanged("InvoiceTransID_Visible")
			PropertyModified("InvoiceTransID_IsChecked", LastValue, True)
		End Set
	End Property

	''' <summary>
	''' Public property that returns the visibility of a property based on whether the property is mandatory, a rule exists or if the property has been set.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property InvoiceTransID_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("InvoiceTransID")

				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckAutoUI
					If ViewMode = TortenixCoreEnums.ViewModeEnum.StandardView Then
						' Hidden in the standard view while no invoice transaction ID is stored.
						If InvoiceTransID.HasValue = False Then Return False
					End If
					Return True
				Case Else
					Return False

			End Select
		End Get
	End Property
	''' <summary>
	''' Public property that provides UserDefined system ToolTip for InvoiceTransID.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property InvoiceTransID_ToolTip() As String
		Get

			Dim ToolTipText As String = UserDefinedToolTip("InvoiceTransID")
			If ToolTipText = "" Then ToolTipText = "Enter InvoiceTransID"

			Return ToolTipText

		End Get
	End Property


	''' <summary>
	''' Public property that gives the UI access to LeaveReasonInfo.
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<VSEditor("", "LeaveReasonInfo", MaxLength:=1000)>
	Public Property LeaveReasonInfo() As String
		Get
			If IsDesignMode = True Then
				Return "(LeaveReasonInfo Value)"
			ElseIf ItemModel Is Nothing = False Then
				Return ItemModel.LeaveReasonInfo
			Else
				Return Nothing
			End If
		End Get
		Set(value As String)
			' A Nothing value is ignored. Assign "" to clear the text.
			If value Is Nothing = True Then Exit Property
			If ItemModel Is Nothing = True Then Exit Property

			Dim LastValue As String = ItemModel.LeaveReasonInfo
			Dim PropertyNameString As String = "LeaveReasonInfo"
			If ChangePropertyValue(ItemModel.LeaveReasonInfo, value, PropertyNameString) = True Then
				RaisePropertyChanged("LeaveReasonInfo")
			End If

			ItemModel.MarkAsModified()
			If Attached = True Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(PropertyNameString, LastValue, True)
		End Set
	End Property
	''' <summary>
	''' Public property that provides UserDefined system language for LeaveReasonInfo.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property LeaveReasonInfo_Label As String
		Get
			Dim Result As String = ""
			If UserGetLabelDsc("LeaveReasonInfo", Result) = False Then Result = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
			Return Result
		End Get
	End Property
	''' <summary>
	''' Public property that returns the visibility of a property based on whether the property is mandatory, a rule exists or if the property has been set.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property LeaveReasonInfo_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("LeaveReasonInfo")

				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckAutoUI
					If ViewMode = TortenixCoreEnums.ViewModeEnum.StandardView Then
						' Nothing and "" both hide the text in the standard view.
						If LeaveReasonInfo = "" Then Return False
					End If
					Return True
				Case Else
					Return False

			End Select
		End Get
	End Property
	''' <summary>
	''' Public property that provides UserDefined system ToolTip for LeaveReasonInfo.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property LeaveReasonInfo_ToolTip() As String
		Get

			Dim ToolTipText As String = UserDefinedToolTip("LeaveReasonInfo")
			If ToolTipText = "" Then ToolTipText = "Enter LeaveReasonInfo"

			Return ToolTipText

		End Get
	End Property


	''' <summary>
	''' Public property that gives the UI access to ParentArchive.
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<VSEditor("", "ParentArchive")>
	Public Property ParentArchive() As Integer
		Get
			If IsDesignMode = True Then
				Return 1
			ElseIf ItemModel Is Nothing = False Then
				' Non-nullable, so there is no tick-box. With no model the getter yields 0.
				Return ItemModel.ParentArchive
			Else
				Return Nothing
			End If
		End Get
		Set(value As Integer)
			If ItemModel Is Nothing = True Then Exit Property

			Dim LastValue As Integer = ItemModel.ParentArchive
			Dim PropertyNameString As String = "ParentArchive"
			If ChangePropertyValue(ItemModel.ParentArchive, value, PropertyNameString) = True Then
				RaisePropertyChanged("ParentArchive")
			End If

			ItemModel.MarkAsModified()
			If Attached = True Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(PropertyNameString, LastValue, True)
		End Set
	End Property
	''' <summary>
	''' Public property that provides UserDefined system language for ParentArchive.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ParentArchive_Label As String
		Get
			Dim Result As String = ""
			If UserGetLabelDsc("ParentArchive", Result) = False Then Result = XperiosLanguage.GetLanguageString("ParentArchive", "Parent Archive")
			Return Result
		End Get
	End Property
	''' <summary>
	''' Public property that returns the visibility of a property based on whether the property is mandatory, a rule exists or if the property has been set.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ParentArchive_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ParentArchive")

				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckAutoUI
					If ViewMode = TortenixCoreEnums.ViewModeEnum.StandardView Then
						' A value of 0 hides the field in the standard view.
						If ParentArchive = 0 Then Return False
					End If
					Return True
				Case Else
					Return False

			End Select
		End Get
	End Property
	''' <summary>
	''' Public property that provides UserDefined system ToolTip for ParentArchive.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ParentArchive_ToolTip() As String
		Get

			Dim ToolTipText As String = UserDefinedToolTip("ParentArchive")
			If ToolTipText = "" Then ToolTipText = "Enter ParentArchive"

			Return ToolTipText

		End Get
	End Property


	''' <summary>
	''' Public property that gives the UI access to ParentStatus.
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<VSEditor("", "ParentStatus", MaxLength:=1)>
	Public Property ParentStatus() As String
		Get
			If IsDesignMode = True Then
				Return "(ParentStatus Value)"
			ElseIf ItemModel Is Nothing = False Then
				Return ItemModel.ParentStatus
			Else
				Return Nothing
			End If
		End Get
		Set(value As String)
			' A Nothing status is ignored rather than stored.
			If value Is Nothing = True Then Exit Property
			If ItemModel Is Nothing = True Then Exit Property

			Dim LastValue As String = ItemModel.ParentStatus
			Dim PropertyNameString As String = "ParentStatus"
			If ChangePropertyValue(ItemModel.ParentStatus, value, PropertyNameString) = True Then
				RaisePropertyChanged("ParentStatus")
			End If

			ItemModel.MarkAsModified()
			If Attached = True Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(PropertyNameString, LastValue, True)
		End Set
	End Property
	''' <summary>
	''' Public property that provides UserDefined system language for ParentStatus.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ParentStatus_Label As String
		Get
			Dim Result As String = ""
			If UserGetLabelDsc("ParentStatus", Result) = False Then Result = XperiosLanguage.GetLanguageString("ParentStatus", "Parent Status")
			Return Result
		End Get
	End Property
	''' <summary>
	''' Public property that returns the visibility of a property based on whether the property is mandatory, a rule exists or if the property has been set.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ParentStatus_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ParentStatus")

				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckAutoUI
					If ViewMode = TortenixCoreEnums.ViewModeEnum.StandardView Then
						' Nothing and "" both hide the status in the standard view.
						If ParentStatus = "" Then Return False
					End If
					Return True
				Case Else
					Return False

			End Select
		End Get
	End Property
	''' <summary>
	''' Public property that provides UserDefined system ToolTip for ParentStatus.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ParentStatus_ToolTip() As String
		Get

			Dim ToolTipText As String = UserDefinedToolTip("ParentStatus")
			If ToolTipText = "" Then ToolTipText = "Enter ParentStatus"

			Return ToolTipText

		End Get
	End Property


	''' <summary>
	''' Public property that gives the UI access to PupilFirstName.
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<VSEditor("", "PupilFirstName", MaxLength:=30)>
	Public Property PupilFirstName() As String
		Get
			If IsDesignMode = True Then
				Return "(PupilFirstName Value)"
			ElseIf ItemModel Is Nothing = False Then
				Return ItemModel.PupilFirstName
			Else
				Return Nothing
			End If
		End Get
		Set(value As String)
			' A Nothing name is ignored. Assign "" to clear it.
			If value Is Nothing = True Then Exit Property
			If ItemModel Is Nothing = True Then Exit Property

			Dim LastValue As String = ItemModel.PupilFirstName
			Dim PropertyNameString As String = "PupilFirstName"
			If ChangePropertyValue(ItemModel.PupilFirstName, value, PropertyNameString) = True Then
				RaisePropertyChanged("PupilFirstName")
			End If

			ItemModel.MarkAsModified()
			If Attached = True Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(PropertyNameString, LastValue, True)
		End Set
	End Property
	''' <summary>
	''' Public property that provides UserDefined system language for PupilFirstName.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property PupilFirstName_Label As String
		Get
			Dim Result As String = ""
			If UserGetLabelDsc("PupilFirstName", Result) = False Then Result = XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
			Return Result
		End Get
	End Property
	''' <summary>
	''' Public property that returns the visibility of a property based on whether the property is mandatory, a rule exists or if the property has been set.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property PupilFirstName_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilFirstName")

				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckAutoUI
					If ViewMode = TortenixCoreEnums.ViewModeEnum.StandardView Then
						' Nothing and "" both hide the first name in the standard view.
						If PupilFirstName = "" Then Return False
					End If
					Return True
				Case Else
					Return False

			End Select
		End Get
	End Property
	''' <summary>
	''' Public property that provides UserDefined system ToolTip for PupilFirstName.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property PupilFirstName_ToolTip() As String
		Get

			Dim ToolTipText As String = UserDefinedToolTip("PupilFirstName")
			If ToolTipText = "" Then ToolTipText = "Enter PupilFirstName"

			Return ToolTipText

		End Get
	End Property


	''' <summary>
	''' Public property that gives the UI access to PupilID.
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<VSEditor("", "PupilID")>
	Public Property PupilID() As Guid?
		Get
			If IsDesignMode = True Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf ItemModel Is Nothing = False Then
				If ItemModel.PupilID.HasValue = True Then Return ItemModel.PupilID
				Return Nothing
			Else
				Return Nothing
			End If
		End Get
		Set(value As Guid?)
			If ItemModel Is Nothing = True Then Exit Property

			Dim LastValue As Guid? = ItemModel.PupilID
			Dim PropertyNameString As String = "PupilID"
			' PupilID_Visible tests HasValue, so it is raised together with the value.
			If ChangePropertyValue(ItemModel.PupilID, value, PropertyNameString) = True Then
				RaisePropertyChanged("PupilID")
				RaisePropertyChanged("PupilID_Visible")
			End If

			ItemModel.MarkAsModified()
			If Attached = True Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(PropertyNameString, LastValue, True)
		End Set
	End Property
	''' <summary>
	''' Public property that provides UserDefined system language for PupilID.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property PupilID_Label As String
		Get
			Dim Result As String = ""
			If UserGetLabelDsc("PupilID", Result) = False Then Result = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
			Return Result
		End Get
	End Property
	''' <summary>
	''' Public property that ensures that the assocaited property is only visible in the UI when required.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property PupilID_IsChecked() As Boolean
		Get
			Return PupilID.HasValue
		End Get
		Set(value As Boolean)

			Dim LastValue As Boolean = PupilID.HasValue

			If value = False Then
				PupilID = Nothing
			Else
				PupilID = Nothing
			End If

			RaisePropertyChanged("PupilID_IsChecked")
			RaisePropertyChanged("PupilID_Visible")
			PropertyModified("PupilID_IsChecked", LastValue, True)
		End Set
	End Property

	''' <summary>
	''' Public property that returns the visibility of a property based on whether the property is mandatory, a rule exists or if the property has been set.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property PupilID_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID")

				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckAutoUI
					If ViewMode = TortenixCoreEnums.ViewModeEnum.StandardView Then
						' Hidden in the standard view while no pupil ID is stored.
						If PupilID.HasValue = False Then Return False
					End If
					Return True
				Case Else
					Return False

			End Select
		End Get
	End Property
	''' <summary>
	''' Public property that provides UserDefined system ToolTip for PupilID.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property PupilID_ToolTip() As String
		Get

			Dim ToolTipText As String = UserDefinedToolTip("PupilID")
			If ToolTipText = "" Then ToolTipText = "Enter PupilID"

			Return ToolTipText

		End Get
	End Property


	''' <summary>
	''' Public property that gives the UI access to PupilLastName.
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<VSEditor("", "PupilLastName", MaxLength:=30)>
	Public Property PupilLastName() As String
		Get
			If IsDesignMode = True Then
				Return "(PupilLastName Value)"
			ElseIf ItemModel Is Nothing = False Then
				Return ItemModel.PupilLastName
			Else
				Return Nothing
			End If
		End Get
		Set(value As String)
			' A Nothing name is ignored. Assign "" to clear it.
			If value Is Nothing = True Then Exit Property
			If ItemModel Is Nothing = True Then Exit Property

			Dim LastValue As String = ItemModel.PupilLastName
			Dim PropertyNameString As String = "PupilLastName"
			If ChangePropertyValue(ItemModel.PupilLastName, value, PropertyNameString) = True Then
				RaisePropertyChanged("PupilLastName")
			End If

			ItemModel.MarkAsModified()
			If Attached = True Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(PropertyNameString, LastValue, True)
		End Set
	End Property
	''' <summary>
	''' Public property that provides UserDefined system language for PupilLastName.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property PupilLastName_Label As String
		Get
			Dim Result As String = ""
			If UserGetLabelDsc("PupilLastName", Result) = False Then Result = XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
			Return Result
		End Get
	End Property
	''' <summary>
	''' Public property that returns the visibility of a property based on whether the property is mandatory, a rule exists or if the property has been set.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property PupilLastName_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilLastName")

				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckAutoUI
					If ViewMode = TortenixCoreEnums.ViewModeEnum.StandardView Then
						' Nothing and "" both hide the last name in the standard view.
						If PupilLastName = "" Then Return False
					End If
					Return True
				Case Else
					Return False

			End Select
		End Get
	End Property
	''' <summary>
	''' Public property that provides UserDefined system ToolTip for PupilLastName.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property PupilLastName_ToolTip() As String
		Get

			Dim ToolTipText As String = UserDefinedToolTip("PupilLastName")
			If ToolTipText = "" Then ToolTipText = "Enter PupilLastName"

			Return ToolTipText

		End Get
	End Property


	''' <summary>
	''' Public property that gives the UI access to ServiceType.
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<VSEditor("", "ServiceType")>
	Public Property ServiceType() As Guid
		Get
			If IsDesignMode = True Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf ItemModel Is Nothing = False Then
				' Non-nullable, so the model always supplies a value. There is no tick-box for
				' this field.
				Return ItemModel.ServiceType
			Else
				' Nothing for a Guid property gives the default Guid value.
				Return Nothing
			End If
		End Get
		Set(value As Guid)
			If ItemModel Is Nothing = True Then Exit Property

			Dim LastValue As Guid = ItemModel.ServiceType
			Dim PropertyNameString As String = "ServiceType"
			' Only the value is raised. Under CheckAutoUI the visibility of this field does not
			' depend on the value.
			If ChangePropertyValue(ItemModel.ServiceType, value, PropertyNameString) = True Then
				RaisePropertyChanged("ServiceType")
			End If

			ItemModel.MarkAsModified()
			If Attached = True Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(PropertyNameString, LastValue, True)
		End Set
	End Property
	''' <summary>
	''' Public property that provides UserDefined system language for ServiceType.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ServiceType_Label As String
		Get
			Dim Result As String = ""
			If UserGetLabelDsc("ServiceType", Result) = False Then Result = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
			Return Result
		End Get
	End Property
	''' <summary>
	''' Public property that returns the visibility of a property based on whether the property is mandatory, a rule exists or if the property has been set.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ServiceType_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ServiceType")

				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckAutoUI
					If ViewMode = TortenixCoreEnums.ViewModeEnum.StandardView Then
					End If
					Return True
				Case Else
					Return False

			End Select
		End Get
	End Property
	''' <summary>
	''' Public property that provides UserDefined system ToolTip for ServiceType.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ServiceType_ToolTip() As String
		Get

			Dim ToolTipText As String = UserDefinedToolTip("ServiceType")
			If ToolTipText = "" Then ToolTipText = "Enter ServiceType"

			Return ToolTipText

		End Get
	End Property


	''' <summary>
	''' Public property that gives the UI access to ServiceTypeCategory.
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<VSEditor("", "ServiceTypeCategory")>
	Public Property ServiceTypeCategory() As Integer
		Get
			If IsDesignMode = True Then
				Return 1
			ElseIf ItemModel Is Nothing = False Then
				' With no model the getter yields 0, which hides the field in the standard view.
				Return ItemModel.ServiceTypeCategory
			Else
				Return Nothing
			End If
		End Get
		Set(value As Integer)
			If ItemModel Is Nothing = True Then Exit Property

			Dim LastValue As Integer = ItemModel.ServiceTypeCategory
			Dim PropertyNameString As String = "ServiceTypeCategory"
			If ChangePropertyValue(ItemModel.ServiceTypeCategory, value, PropertyNameString) = True Then
				RaisePropertyChanged("ServiceTypeCategory")
			End If

			ItemModel.MarkAsModified()
			If Attached = True Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(PropertyNameString, LastValue, True)
		End Set
	End Property
	''' <summary>
	''' Public property that provides UserDefined system language for ServiceTypeCategory.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ServiceTypeCategory_Label As String
		Get
			Dim Result As String = ""
			If UserGetLabelDsc("ServiceTypeCategory", Result) = False Then Result = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
			Return Result
		End Get
	End Property
	''' <summary>
	''' Public property that returns the visibility of a property based on whether the property is mandatory, a rule exists or if the property has been set.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ServiceTypeCategory_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ServiceTypeCategory")

				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckAutoUI
					If ViewMode = TortenixCoreEnums.ViewModeEnum.StandardView Then
						' A category of 0 hides the field in the standard view.
						If ServiceTypeCategory = 0 Then Return False
					End If
					Return True
				Case Else
					Return False

			End Select
		End Get
	End Property
	''' <summary>
	''' Public property that provides UserDefined system ToolTip for ServiceTypeCategory.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property ServiceTypeCategory_ToolTip() As String
		Get

			Dim ToolTipText As String = UserDefinedToolTip("ServiceTypeCategory")
			If ToolTipText = "" Then ToolTipText = "Enter ServiceTypeCategory"

			Return ToolTipText

		End Get
	End Property

	Public ReadOnly Property StartDate_Formatted() As String
		Get
			Dim Result As String = ""
			If UserGetFormattedValue("StartDate", Result) = False Then
				' The user format comes first. Otherwise 5 March 2024 shows as "05-Mar-24" in an
				' English UI culture, and an empty date gives "".
				If StartDate.HasValue = True Then Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
			End If
			Return Result
		End Get
	End Property

	''' <summary>
	''' Public property that gives the UI access to StartDate.
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<VSEditor("", "StartDate")>
	Public Property StartDate() As Date?
		Get
			If IsDesignMode = True Then
				Return CDate("01-Jan-2000")
			ElseIf ItemModel Is Nothing = False Then
				If ItemModel.StartDate.HasValue = True Then Return ItemModel.StartDate
				Return Nothing
			Else
				Return Nothing
			End If
		End Get
		Set(value As Date?)
			If ItemModel Is Nothing = True Then Exit Property

			Dim LastValue As Date? = ItemModel.StartDate
			Dim PropertyNameString As String = "StartDate"
			' The formatted text and the visibility are derived from StartDate, so both are raised
			' with it.
			If ChangePropertyValue(ItemModel.StartDate, value, PropertyNameString) = True Then
				RaisePropertyChanged("StartDate")
				RaisePropertyChanged("StartDate_Formatted")
				RaisePropertyChanged("StartDate_Visible")
			End If

			ItemModel.MarkAsModified()
			If Attached = True Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(PropertyNameString, LastValue, True)
		End Set
	End Property
	''' <summary>
	''' Public property that provides UserDefined system language for StartDate.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property StartDate_Label As String
		Get
			Dim Result As String = ""
			If UserGetLabelDsc("StartDate", Result) = False Then Result = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
			Return Result
		End Get
	End Property
	''' <summary>
	''' Public property that ensures that the assocaited property is only visible in the UI when required.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property StartDate_IsChecked() As Boolean
		Get
			Return StartDate.HasValue
		End Get
		Set(value As Boolean)

			Dim LastValue As Boolean = StartDate.HasValue

			If value = False Then
				StartDate = Nothing
			Else
				' Ticking stores today at midnight through the setter, which raises
				' StartDate_Formatted as well.
				StartDate = DateTime.Now.Date
			End If

			RaisePropertyChanged("StartDate_IsChecked")
			RaisePropertyChanged("StartDate_Visible")
			PropertyModified("StartDate_IsChecked", LastValue, True)
		End Set
	End Property

	''' <summary>
	''' Public property that returns the visibility of a property based on whether the property is mandatory, a rule exists or if the property has been set.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property StartDate_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("StartDate")

				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckAutoUI
					If ViewMode = TortenixCoreEnums.ViewModeEnum.StandardView Then
						' Hidden in the standard view while no start date is stored.
						If StartDate.HasValue = False Then Return False
					End If
					Return True
				Case Else
					Return False

			End Select
		End Get
	End Property
	''' <summary>
	''' Public property that provides UserDefined system ToolTip for StartDate.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property StartDate_ToolTip() As String
		Get

			Dim ToolTipText As String = UserDefinedToolTip("StartDate")
			If ToolTipText = "" Then ToolTipText = "Enter StartDate"

			Return ToolTipText

		End Get
	End Property


	''' <summary>
	''' Public property that gives the UI access to TestIndicator.
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<VSEditor("", "TestIndicator")>
	Public Property TestIndicator() As Integer
		Get
			If IsDesignMode = True Then
				Return 1
			ElseIf ItemModel Is Nothing = False Then
				' Non-nullable. With no model the getter yields 0.
				Return ItemModel.TestIndicator
			Else
				Return Nothing
			End If
		End Get
		Set(value As Integer)
			If ItemModel Is Nothing = True Then Exit Property

			Dim LastValue As Integer = ItemModel.TestIndicator
			Dim PropertyNameString As String = "TestIndicator"
			If ChangePropertyValue(ItemModel.TestIndicator, value, PropertyNameString) = True Then
				RaisePropertyChanged("TestIndicator")
			End If

			ItemModel.MarkAsModified()
			If Attached = True Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(PropertyNameString, LastValue, True)
		End Set
	End Property
	''' <summary>
	''' Public property that provides UserDefined system language for TestIndicator.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property TestIndicator_Label As String
		Get
			Dim Result As String = ""
			If UserGetLabelDsc("TestIndicator", Result) = False Then Result = XperiosLanguage.GetLanguageString("TestIndicator", "Test Indicator")
			Return Result
		End Get
	End Property
	''' <summary>
	''' Public property that returns the visibility of a property based on whether the property is mandatory, a rule exists or if the property has been set.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property TestIndicator_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("TestIndicator")

				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckAutoUI
					If ViewMode = TortenixCoreEnums.ViewModeEnum.StandardView Then
						' A value of 0 hides the field in the standard view.
						If TestIndicator = 0 Then Return False
					End If
					Return True
				Case Else
					Return False

			End Select
		End Get
	End Property
	''' <summary>
	''' Public property that provides UserDefined system ToolTip for TestIndicator.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property TestIndicator_ToolTip() As String
		Get

			Dim ToolTipText As String = UserDefinedToolTip("TestIndicator")
			If ToolTipText = "" Then ToolTipText = "Enter TestIndicator"

			Return ToolTipText

		End Get
	End Property


	''' <summary>
	''' Public property that gives the UI access to TransferredTo.
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<VSEditor("", "TransferredTo")>
	Public Property TransferredTo() As Guid?
		Get
			If IsDesignMode = True Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf ItemModel Is Nothing = False Then
				If ItemModel.TransferredTo.HasValue = True Then Return ItemModel.TransferredTo
				Return Nothing
			Else
				Return Nothing
			End If
		End Get
		Set(value As Guid?)
			If ItemModel Is Nothing = True Then Exit Property

			Dim LastValue As Guid? = ItemModel.TransferredTo
			Dim PropertyNameString As String = "TransferredTo"
			' TransferredTo_Visible tests HasValue and is raised together with the value.
			If ChangePropertyValue(ItemModel.TransferredTo, value, PropertyNameString) = True Then
				RaisePropertyChanged("TransferredTo")
				RaisePropertyChanged("TransferredTo_Visible")
			End If

			ItemModel.MarkAsModified()
			If Attached = True Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(PropertyNameString, LastValue, True)
		End Set
	End Property
	''' <summary>
	''' Public property that provides UserDefined system language for TransferredTo.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property TransferredTo_Label As String
		Get
			Dim Result As String = ""
			If UserGetLabelDsc("TransferredTo", Result) = False Then Result = XperiosLanguage.GetLanguageString("TransferredTo", "Transferred To")
			Return Result
		End Get
	End Property
	''' <summary>
	''' Public property that ensures that the assocaited property is only visible in the UI when required.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property TransferredTo_IsChecked() As Boolean
		Get
			Return TransferredTo.HasValue
		End Get
		Set(value As Boolean)

			Dim LastValue As Boolean = TransferredTo.HasValue

			If value = False Then
				TransferredTo = Nothing
			Else
				TransferredTo = Nothing
			End If

			RaisePropertyChanged("TransferredTo_IsChecked")
			RaisePropertyChanged("TransferredTo_Visible")
			PropertyModified("TransferredTo_IsChecked", LastValue, True)
		End Set
	End Property

	''' <summary>
	''' Public property that returns the visibility of a property based on whether the property is mandatory, a rule exists or if the property has been set.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property TransferredTo_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("TransferredTo")

				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckAutoUI
					If ViewMode = TortenixCoreEnums.ViewModeEnum.StandardView Then
						' Hidden in the standard view while no transfer target is stored.
						If TransferredTo.HasValue = False Then Return False
					End If
					Return True
				Case Else
					Return False

			End Select
		End Get
	End Property
	''' <summary>
	''' Public property that provides UserDefined system ToolTip for TransferredTo.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property TransferredTo_ToolTip() As String
		Get

			Dim ToolTipText As String = UserDefinedToolTip("TransferredTo")
			If ToolTipText = "" Then ToolTipText = "Enter TransferredTo"

			Return ToolTipText

		End Get
	End Property


	''' <summary>
	''' Public property that gives the UI access to VenueDsc.
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<VSEditor("", "VenueDsc", MaxLength:=100)>
	Public Property VenueDsc() As String
		Get
			If IsDesignMode = True Then
				Return "(VenueDsc Value)"
			ElseIf ItemModel Is Nothing = False Then
				Return ItemModel.VenueDsc
			Else
				Return Nothing
			End If
		End Get
		Set(value As String)
			' A Nothing venue is ignored. Assign "" to clear it.
			If value Is Nothing = True Then Exit Property
			If ItemModel Is Nothing = True Then Exit Property

			Dim LastValue As String = ItemModel.VenueDsc
			Dim PropertyNameString As String = "VenueDsc"
			' VenueDsc_Visible tests for an empty venue, so it is raised together with the value.
			If ChangePropertyValue(ItemModel.VenueDsc, value, PropertyNameString) = True Then
				RaisePropertyChanged("VenueDsc")
				RaisePropertyChanged("VenueDsc_Visible")
			End If

			ItemModel.MarkAsModified()
			If Attached = True Then ParentCollection.Modified = True
			Modified = True
			PropertyModified(PropertyNameString, LastValue, True)
		End Set
	End Property
	''' <summary>
	''' Public property that provides UserDefined system language for VenueDsc.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property VenueDsc_Label As String
		Get
			Dim Result As String = ""
			If UserGetLabelDsc("VenueDsc", Result) = False Then Result = XperiosLanguage.GetLanguageString("VenueDsc", "Venue")
			Return Result
		End Get
	End Property
	''' <summary>
	''' Public property that returns the visibility of a property based on whether the property is mandatory, a rule exists or if the property has been set.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property VenueDsc_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("VenueDsc")

				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsHidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckIsVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.CheckAutoUI
					If ViewMode = TortenixCoreEnums.ViewModeEnum.StandardView Then
						' Nothing and "" both hide the venue in the standard view.
						If VenueDsc = "" Then Return False
					End If
					Return True
				Case Else
					Return False

			End Select
		End Get
	End Property
	''' <summary>
	''' Public property that provides UserDefined system ToolTip for VenueDsc.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property VenueDsc_ToolTip() As String
		Get

			Dim ToolTipText As String = UserDefinedToolTip("VenueDsc")
			If ToolTipText = "" Then ToolTipText = "Enter VenueDsc"

			Return ToolTipText

		End Get
	End Property


	''' <summary>
	''' Provides access to the higher ParentUpdateableViewModel
	''' </summary>
	Public ReadOnly Property ParentUpdateableViewModel() As IUpdateableViewModel
		Get
			' A row with no parent list returns Nothing instead of throwing, so callers must check
			' for Nothing.
			If ParentCollection Is Nothing = True Then Return Nothing
			Return ParentCollection.ParentUpdateableViewModel
		End Get
	End Property


	''' <summary>
	''' Provides access to the ParentContainerViewModel
	''' </summary>
	Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
		Get
			' Returns Nothing for a row with no parent list. Otherwise it hands on whatever that
			' list reports.
			If ParentCollection Is Nothing = True Then Return Nothing
			Return ParentCollection.ParentContainerViewModel
		End Get
	End Property

	''' <summary>
	''' Constructor
	''' </summary>
	''' <remarks></remarks>
	Public Sub New(ParentCollection As Activity_SelectActivitiesByContactViewModelCollection, Attach As Boolean)
		' In design mode the row is linked to no collection and Attached keeps its default.
		' Setters then never reach a parent list.
		If IsDesignMode = False Then
			ParentListCollection = ParentCollection
			' Attached decides whether every setter also sets ParentCollection.Modified.
			Attached = Attach
			' "Me." is required here because the parameter named ParentCollection hides the
			' property. The property reads ParentListCollection, which is assigned two lines up,
			' so this line must come after that assignment. Passing Attach = True with a Nothing
			' collection fails here with a NullReferenceException.
			If Attach = True Then Me.ParentCollection.VmList.Add(Me)
		End If

		' Assigned before the two calls below, so both run with the item type already named.
		ItemTypeDsc = "Activity_SelectActivitiesByContacts"

		InitialiseViewModel()
		DefineMenuToolBar()
	End Sub

	''' <summary>
	''' Static design-time instances for XAML binding.
	''' </summary>
	Public Shared ReadOnly Property Activity_SelectActivitiesByContactViewModel_DesignMode() As Activity_SelectActivitiesByContactViewModel
		Get
			' The row is built with Attach = True. Outside design mode this adds it to the new
			' collection's VmList. In design mode the constructor skips that linking.
			Dim VM As New Activity_SelectActivitiesByContactViewModel(New Activity_SelectActivitiesByContactViewModelCollection, True)
			Dim MDL As New Activity_SelectActivitiesByContactModel
			' Goes through ItemModelBase. In design mode the getters return their placeholders
			' whatever this model holds.
			VM.ItemModelBase = MDL
			Return VM
		End Get
	End Property

End Class
