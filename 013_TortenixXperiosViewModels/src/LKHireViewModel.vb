' Exposes one hire record to data-bound views, reading each field from the hire lookup model held
' by the inherited pupil-activity view model. Most fields come as a group of properties: the raw
' value, a `_Label` caption, a `_Visible` flag, and sometimes a `_Formatted` display string. Each
' helper first asks the inherited user-customisation calls (`UserGetLabelDsc`,
' `UserGetFormattedValue`, `UserCodeCheckVisibility`) for an override and falls back to built-in
' text or rules when none exists. Value getters return fixed placeholders in design mode or while
' no model is loaded. `EnsureItemLoadedAsync` fills the model once through `HireProxy`, and the
' model setter is the single point that stores it and notifies bindings.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Module.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Helper.Xperios.Language
Imports Tortenix.Xperios.Models

''' <summary>
''' View model for a hire, layered on `LKPupilActivityViewModel`. It keeps no state of its own.
''' Every property recomputes from the inherited `LKBaseModel` slot each time it is read, so a new
''' model shows up as soon as a binding re-reads.
''' </summary>
Public Class LKHireViewModel
	Inherits LKPupilActivityViewModel
	Implements ILKHireViewModel

	''' <summary>
	''' Typed view over the inherited `LKBaseModel` slot, so the hire and its pupil-activity base
	''' share one stored model object.
	''' </summary>
	Public Property LKHireModel As LKHireModel Implements ILKHireViewModel.LKHireModel
		Get
			' `DirectCast` passes `Nothing` through unchanged, which is what the `Is Nothing`
			' guards in the other getters rely on. If the slot holds an object that is not a
			' `Models.LKHireModel`, this throws `InvalidCastException` on every read.
			Return DirectCast(LKBaseModel, Models.LKHireModel)
		End Get
		Set
			' Writes the shared base slot rather than a field here, so the inherited members see
			' the same model.
			LKBaseModel = Value
			' Only the `LKHireModel` name is announced here; the per-field properties below are
			' not raised by name from this setter.
			RaisePropertyChanged("LKHireModel")
		End Set
	End Property

	''' <summary>
	''' Overrides the base identity so it comes from the hire model. It yields the parsed fixed GUID
	''' while designing or before a model is loaded, because `LKHireModel.ID` cannot be read from
	''' `Nothing`.
	''' </summary>
	Public Overrides ReadOnly Property ID As Guid
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return LKHireModel.ID
		End Get
	End Property

	''' <summary>
	''' Caption for the hire identifier. A user-defined caption wins; otherwise the language lookup
	''' is used.
	''' </summary>
	Public ReadOnly Property HireID_Label As String
		Get
			Dim LabelStr As String = ""

			' `LabelStr` starts empty and is handed to `UserGetLabelDsc`. If that call returns
			' True, whatever `LabelStr` then holds is returned. If it returns False,
			' `GetLanguageString` replaces it, using the key and the English default given as the
			' second argument.
			If UserGetLabelDsc("HireID", LabelStr) = False Then LabelStr = GetLanguageString("HireID", "Hire ID")

			Return LabelStr
		End Get
	End Property
	''' <summary>
	''' Visibility follows the user setting for the key: `Hide` gives False and `Show` gives True.
	''' When nothing is specified, each field applies its own default rule, and any other enum value
	''' hides the field.
	''' </summary>
	Public ReadOnly Property HireID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireID")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				' The identifier has no "empty" test, so with no user setting it is always shown.
				Case CheckVisibilityEnum.Notspecified : Return True
				' Catches enum values beyond the three named ones, so an unexpected setting hides
				' rather than shows.
				Case Else : Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Nullable date passed through from the model. No model or design mode gives a fixed
	''' placeholder, so the designer always has a date to render.
	''' </summary>
	Public ReadOnly Property AcceptedDate As Date? Implements ILKHireViewModel.AcceptedDate
		Get
			' The literal is a string, converted implicitly to a `Date` on return, so the
			' placeholder depends on that conversion accepting this text.
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return "01-Jan-2000"
			If Not LKHireModel Is Nothing Then
				' Returns the unwrapped date only when the model's value is present; otherwise
				' control falls to the return below.
				If LKHireModel.AcceptedDate.HasValue = True Then Return LKHireModel.AcceptedDate.Value
			End If
			' In a `Date?` getter, `Return Nothing` produces a nullable without a value, which
			' `_Formatted` and `_Visible` test through `HasValue`.
			Return Nothing
		End Get
	End Property
	''' <summary>
	''' Display text for the accepted date. A user formatter wins; otherwise it is a short date, or
	''' an empty string when there is no date.
	''' </summary>
	Public ReadOnly Property AcceptedDate_Formatted As String
		Get
			Dim FormattedStr As String = ""

			' When `UserGetFormattedValue` returns True, its output in `FormattedStr` is returned
			' untouched and the built-in pattern is skipped.
			If UserGetFormattedValue("AcceptedDate", FormattedStr) = False Then
				' Formats with the current UI culture. For example, a day of 5 prints as `05`, the
				' month as its abbreviated culture name, and the year as its last two digits. A
				' missing date leaves `FormattedStr` as `""`.
				If Me.AcceptedDate.HasValue = True Then FormattedStr = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcceptedDate)
			End If

			Return FormattedStr
		End Get
	End Property
	Public ReadOnly Property AcceptedDate_Label As String
		Get
			Dim LabelStr As String = ""

			If UserGetLabelDsc("AcceptedDate", LabelStr) = False Then LabelStr = GetLanguageString("AcceptedDate", "Accepted Date")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property AcceptedDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("AcceptedDate")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				' With no user setting, the field is hidden while the date is absent. So a hire
				' never accepted shows no empty date row.
				Case CheckVisibilityEnum.Notspecified : If Me.AcceptedDate.HasValue = False Then Return False Else Return True
				Case Else : Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Free-text notes from the model. A bracketed marker stands in while designing so the layout
	''' shows a non-empty value.
	''' </summary>
	Public ReadOnly Property Notes As String Implements ILKHireViewModel.Notes
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return "(Notes Value)"
			Return LKHireModel.Notes
		End Get
	End Property
	Public ReadOnly Property Notes_Label As String
		Get
			Dim LabelStr As String = ""

			If UserGetLabelDsc("Notes", LabelStr) = False Then LabelStr = GetLanguageString("Notes", "Notes")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property Notes_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Notes")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				' VB string equality treats `Nothing` and `""` as equal, so notes that are null or
				' empty both hide the field when no user setting applies.
				Case CheckVisibilityEnum.Notspecified : If Me.Notes = "" Then Return False Else Return True
				Case Else : Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Raw XML text from the model. `_Formatted` turns it into display text and `_Visible` hides it
	''' when empty.
	''' </summary>
	Public ReadOnly Property AdditionalInformationXML As String Implements ILKHireViewModel.AdditionalInformationXML
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return "(AdditionalInformationXML Value)"
			Return LKHireModel.AdditionalInformationXML
		End Get
	End Property
	Public ReadOnly Property AdditionalInformationXML_Formatted As String
		Get
			Dim FormattedStr As String = ""

			' Without a user formatter, the raw XML is passed to `CoreFunctions.FormatXMLContent`
			' on every read; no formatted result is cached.
			If UserGetFormattedValue("AdditionalInformationXML", FormattedStr) = False Then FormattedStr = CoreFunctions.FormatXMLContent(Me.AdditionalInformationXML)

			Return FormattedStr
		End Get
	End Property
	Public ReadOnly Property AdditionalInformationXML_Label As String
		Get
			Dim LabelStr As String = ""

			If UserGetLabelDsc("AdditionalInformationXML", LabelStr) = False Then LabelStr = GetLanguageString("AdditionalInformationXML", "Additional Information XML")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property AdditionalInformationXML_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("AdditionalInformationXML")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				' As with notes, an absent or empty XML string hides the field unless the user
				' forced it visible.
				Case CheckVisibilityEnum.Notspecified : If Me.AdditionalInformationXML = "" Then Return False Else Return True
				Case Else : Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Non-nullable group identifier read through the `LKPupilActivityModel` type of the same model
	''' object.
	''' </summary>
	Public ReadOnly Property ResourceGroup As Guid Implements ILKHireViewModel.ResourceGroup
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			' `.Value` unwraps the base model's nullable group directly, so this getter needs the
			' loaded model to carry a group.
			Return DirectCast(LKHireModel, LKPupilActivityModel).ResourceGroup.Value
		End Get
	End Property
	Public ReadOnly Property ResourceGroup_Label As String
		Get
			Dim LabelStr As String = ""

			If UserGetLabelDsc("ResourceGroup", LabelStr) = False Then LabelStr = GetLanguageString("ResourceGroup", "Resource Group")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property ResourceGroup_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ResourceGroup")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				' A group is assumed always present, so with no user setting it is shown without
				' any value test.
				Case CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Optional resource type. Design mode and a missing model both give the parsed fixed GUID, a
	''' value that has `HasValue` True, so the field stays visible in the designer.
	''' </summary>
	Public ReadOnly Property ResourceType As Guid? Implements ILKHireViewModel.ResourceType
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If Not LKHireModel Is Nothing Then
				' Unwraps only when present; an absent type falls through to `Return Nothing`,
				' which hides the field below.
				If LKHireModel.ResourceType.HasValue = True Then Return LKHireModel.ResourceType.Value
			End If
			Return Nothing
		End Get
	End Property
	Public ReadOnly Property ResourceType_Label As String
		Get
			Dim LabelStr As String = ""

			If UserGetLabelDsc("ResourceType", LabelStr) = False Then LabelStr = GetLanguageString("ResourceType", "Resource Type")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property ResourceType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ResourceType")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				' Visible by default only when a resource type is set.
				Case CheckVisibilityEnum.Notspecified : If Me.ResourceType.HasValue = False Then Return False Else Return True
				Case Else : Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Hire quantity. The design placeholder is 1 rather than 0, so the field is not hidden by the
	''' zero rule while designing.
	''' </summary>
	Public ReadOnly Property Quantity As Integer Implements ILKHireViewModel.Quantity
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return 1
			Return LKHireModel.Quantity
		End Get
	End Property
	Public ReadOnly Property Quantity_Label As String
		Get
			Dim LabelStr As String = ""

			If UserGetLabelDsc("Quantity", LabelStr) = False Then LabelStr = GetLanguageString("Quantity", "Quantity")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property Quantity_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Quantity")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				' A quantity of 0 hides the field by default. For example, Quantity 3 with no user
				' setting gives True, and Quantity 0 gives False.
				Case CheckVisibilityEnum.Notspecified : If Me.Quantity = 0 Then Return False Else Return True
				Case Else : Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Optional date tied to a leave-request notification. It follows the same nullable pattern as
	''' `AcceptedDate`, including the string placeholder in design mode.
	''' </summary>
	Public ReadOnly Property LeaveRequestNotificationDate As Date? Implements ILKHireViewModel.LeaveRequestNotificationDate
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return "01-Jan-2000"
			If Not LKHireModel Is Nothing Then
				If LKHireModel.LeaveRequestNotificationDate.HasValue = True Then Return LKHireModel.LeaveRequestNotificationDate.Value
			End If
			Return Nothing
		End Get
	End Property
	Public ReadOnly Property LeaveRequestNotificationDate_Formatted As String
		Get
			Dim FormattedStr As String = ""

			If UserGetFormattedValue("LeaveRequestNotificationDate", FormattedStr) = False Then
				' The same short `dd-MMM-yy` pattern as the other dates, using the UI culture; an
				' absent date yields `""`.
				If Me.LeaveRequestNotificationDate.HasValue = True Then FormattedStr = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.LeaveRequestNotificationDate)
			End If

			Return FormattedStr
		End Get
	End Property
	Public ReadOnly Property LeaveRequestNotificationDate_Label As String
		Get
			Dim LabelStr As String = ""

			' The fallback caption is the shorter word "Notification" rather than the full field
			' name; the language key still uses the full name.
			If UserGetLabelDsc("LeaveRequestNotificationDate", LabelStr) = False Then LabelStr = GetLanguageString("LeaveRequestNotificationDate", "Notification")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property LeaveRequestNotificationDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("LeaveRequestNotificationDate")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				Case CheckVisibilityEnum.Notspecified : If Me.LeaveRequestNotificationDate.HasValue = False Then Return False Else Return True
				Case Else : Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' The activity rate lives on the pupil-activity type, so both the presence test and the unwrap
	''' go through that cast of the hire model.
	''' </summary>
	Public ReadOnly Property ActivityRate As Guid? Implements ILKHireViewModel.ActivityRate
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If Not LKHireModel Is Nothing Then
				If DirectCast(LKHireModel, LKPupilActivityModel).ActivityRate.HasValue = True Then Return DirectCast(LKHireModel, LKPupilActivityModel).ActivityRate.Value
			End If
			Return Nothing
		End Get
	End Property
	Public ReadOnly Property ActivityRate_Label As String
		Get
			Dim LabelStr As String = ""

			If UserGetLabelDsc("ActivityRate", LabelStr) = False Then LabelStr = GetLanguageString("ActivityRate", "Activity Rate")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property ActivityRate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				' Shown by default only when a rate is linked.
				Case CheckVisibilityEnum.Notspecified : If Me.ActivityRate.HasValue = False Then Return False Else Return True
				Case Else : Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Remission reference read from the pupil-activity type. Its amount is exposed separately as
	''' `RemissionAmt`.
	''' </summary>
	Public ReadOnly Property Remission As Guid? Implements ILKHireViewModel.Remission
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If Not LKHireModel Is Nothing Then
				If DirectCast(LKHireModel, LKPupilActivityModel).Remission.HasValue = True Then Return DirectCast(LKHireModel, LKPupilActivityModel).Remission.Value
			End If
			Return Nothing
		End Get
	End Property
	Public ReadOnly Property Remission_Label As String
		Get
			Dim LabelStr As String = ""

			If UserGetLabelDsc("Remission", LabelStr) = False Then LabelStr = GetLanguageString("Remission", "Remission")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property Remission_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Remission")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				Case CheckVisibilityEnum.Notspecified : If Me.Remission.HasValue = False Then Return False Else Return True
				Case Else : Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Subsidy reference read straight from the hire model. Its amount is `SubsidyAmt` further
	''' down.
	''' </summary>
	Public ReadOnly Property Subsidy As Guid? Implements ILKHireViewModel.Subsidy
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If Not LKHireModel Is Nothing Then
				If LKHireModel.Subsidy.HasValue = True Then Return LKHireModel.Subsidy.Value
			End If
			Return Nothing
		End Get
	End Property
	Public ReadOnly Property Subsidy_Label As String
		Get
			Dim LabelStr As String = ""

			If UserGetLabelDsc("Subsidy", LabelStr) = False Then LabelStr = GetLanguageString("Subsidy", "Subsidy")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property Subsidy_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Subsidy")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				Case CheckVisibilityEnum.Notspecified : If Me.Subsidy.HasValue = False Then Return False Else Return True
				Case Else : Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Text describing the discount, paired with the numeric `Discount` below; each has its own
	''' visibility rule.
	''' </summary>
	Public ReadOnly Property DiscountDsc As String Implements ILKHireViewModel.DiscountDsc
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return "(DiscountDsc Value)"
			Return LKHireModel.DiscountDsc
		End Get
	End Property
	Public ReadOnly Property DiscountDsc_Label As String
		Get
			Dim LabelStr As String = ""

			If UserGetLabelDsc("DiscountDsc", LabelStr) = False Then LabelStr = GetLanguageString("DiscountDsc", "Discount")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property DiscountDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DiscountDsc")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				' An empty or null description hides the caption by default, even when a non-zero
				' `Discount` is shown.
				Case CheckVisibilityEnum.Notspecified : If Me.DiscountDsc = "" Then Return False Else Return True
				Case Else : Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Discount amount. Design mode gives 1 so the zero rule in `Discount_Visible` keeps it
	''' visible.
	''' </summary>
	Public ReadOnly Property Discount As Decimal Implements ILKHireViewModel.Discount
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return 1D
			Return LKHireModel.Discount
		End Get
	End Property
	Public ReadOnly Property Discount_Formatted As String
		Get
			Dim FormattedStr As String = ""

			' `String.Format` is called without a provider here, so the currency symbol and
			' decimals follow the thread's current culture, not the UI culture used for dates. For
			' example, 12.5 in a two-decimal culture shows its symbol with 12.50.
			If UserGetFormattedValue("Discount", FormattedStr) = False Then FormattedStr = String.Format("{0:c}", Me.Discount)

			Return FormattedStr
		End Get
	End Property
	Public ReadOnly Property Discount_Label As String
		Get
			Dim LabelStr As String = ""

			If UserGetLabelDsc("Discount", LabelStr) = False Then LabelStr = GetLanguageString("Discount", "Discount")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property Discount_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Discount")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				' Exactly 0 hides the discount by default, while a negative amount still counts as
				' non-zero and is shown.
				Case CheckVisibilityEnum.Notspecified : If Me.Discount = 0 Then Return False Else Return True
				Case Else : Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Narrative text from the model. Its visibility follows the same empty-string rule as notes.
	''' </summary>
	Public ReadOnly Property Narrative As String Implements ILKHireViewModel.Narrative
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return "(Narrative Value)"
			Return LKHireModel.Narrative
		End Get
	End Property
	Public ReadOnly Property Narrative_Label As String
		Get
			Dim LabelStr As String = ""

			If UserGetLabelDsc("Narrative", LabelStr) = False Then LabelStr = GetLanguageString("Narrative", "Narrative")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property Narrative_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Narrative")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				Case CheckVisibilityEnum.Notspecified : If Me.Narrative = "" Then Return False Else Return True
				Case Else : Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Tags are exposed as one string, not a list; an empty string hides them by default.
	''' </summary>
	Public ReadOnly Property Tags As String Implements ILKHireViewModel.Tags
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return "(Tags Value)"
			Return LKHireModel.Tags
		End Get
	End Property
	Public ReadOnly Property Tags_Label As String
		Get
			Dim LabelStr As String = ""

			If UserGetLabelDsc("Tags", LabelStr) = False Then LabelStr = GetLanguageString("Tags", "Tags")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property Tags_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Tags")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				Case CheckVisibilityEnum.Notspecified : If Me.Tags = "" Then Return False Else Return True
				Case Else : Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Flag from the model. Design mode and the no-model state both read as False.
	''' </summary>
	Public ReadOnly Property LinkedHire As Boolean Implements ILKHireViewModel.LinkedHire
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return False
			Return LKHireModel.LinkedHire
		End Get
	End Property
	Public ReadOnly Property LinkedHire_Label As String
		Get
			Dim LabelStr As String = ""

			If UserGetLabelDsc("LinkedHire", LabelStr) = False Then LabelStr = GetLanguageString("LinkedHire", "Linked Hire")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property LinkedHire_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("LinkedHire")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				' Flags have no "empty" state, so with no user setting they are always shown,
				' whether True or False.
				Case CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Flag for whether resources have been assigned; it follows the same always-shown default as
	''' `LinkedHire`.
	''' </summary>
	Public ReadOnly Property ResourcesAssigned As Boolean Implements ILKHireViewModel.ResourcesAssigned
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return False
			Return LKHireModel.ResourcesAssigned
		End Get
	End Property
	Public ReadOnly Property ResourcesAssigned_Label As String
		Get
			Dim LabelStr As String = ""

			If UserGetLabelDsc("ResourcesAssigned", LabelStr) = False Then LabelStr = GetLanguageString("ResourcesAssigned", "Resources Assigned")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property ResourcesAssigned_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ResourcesAssigned")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				Case CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Optional academic-year reference, with the same placeholder-and-unwrap pattern as the other
	''' nullable GUIDs.
	''' </summary>
	Public ReadOnly Property AcademicYear As Guid? Implements ILKHireViewModel.AcademicYear
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If Not LKHireModel Is Nothing Then
				If LKHireModel.AcademicYear.HasValue = True Then Return LKHireModel.AcademicYear.Value
			End If
			Return Nothing
		End Get
	End Property
	Public ReadOnly Property AcademicYear_Label As String
		Get
			Dim LabelStr As String = ""

			If UserGetLabelDsc("AcademicYear", LabelStr) = False Then LabelStr = GetLanguageString("AcademicYear", "Academic Year")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property AcademicYear_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("AcademicYear")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				Case CheckVisibilityEnum.Notspecified : If Me.AcademicYear.HasValue = False Then Return False Else Return True
				Case Else : Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' First of six per-term invoice line references, Term1 to Term6. Each has the same nullable
	''' read and hides when unset, so only billed terms appear by default.
	''' </summary>
	Public ReadOnly Property Term1InvoiceLineID As Guid? Implements ILKHireViewModel.Term1InvoiceLineID
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If Not LKHireModel Is Nothing Then
				If LKHireModel.Term1InvoiceLineID.HasValue = True Then Return LKHireModel.Term1InvoiceLineID.Value
			End If
			Return Nothing
		End Get
	End Property
	Public ReadOnly Property Term1InvoiceLineID_Label As String
		Get
			Dim LabelStr As String = ""

			If UserGetLabelDsc("Term1InvoiceLineID", LabelStr) = False Then LabelStr = GetLanguageString("Term1InvoiceLineID", "Term 1 Invoice Line ID")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property Term1InvoiceLineID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Term1InvoiceLineID")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				' A term with no invoice line hides by default. For example, a hire billed only
				' for terms 1 and 2 shows just those two rows unless the user setting says
				' otherwise.
				Case CheckVisibilityEnum.Notspecified : If Me.Term1InvoiceLineID.HasValue = False Then Return False Else Return True
				Case Else : Return False
			End Select
		End Get
	End Property


	Public ReadOnly Property Term2InvoiceLineID As Guid? Implements ILKHireViewModel.Term2InvoiceLineID
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If Not LKHireModel Is Nothing Then
				If LKHireModel.Term2InvoiceLineID.HasValue = True Then Return LKHireModel.Term2InvoiceLineID.Value
			End If
			Return Nothing
		End Get
	End Property
	Public ReadOnly Property Term2InvoiceLineID_Label As String
		Get
			Dim LabelStr As String = ""

			If UserGetLabelDsc("Term2InvoiceLineID", LabelStr) = False Then LabelStr = GetLanguageString("Term2InvoiceLineID", "Term 2 Invoice Line ID")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property Term2InvoiceLineID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Term2InvoiceLineID")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				Case CheckVisibilityEnum.Notspecified : If Me.Term2InvoiceLineID.HasValue = False Then Return False Else Return True
				Case Else : Return False
			End Select
		End Get
	End Property


	Public ReadOnly Property Term3InvoiceLineID As Guid? Implements ILKHireViewModel.Term3InvoiceLineID
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If Not LKHireModel Is Nothing Then
				If LKHireModel.Term3InvoiceLineID.HasValue = True Then Return LKHireModel.Term3InvoiceLineID.Value
			End If
			Return Nothing
		End Get
	End Property
	Public ReadOnly Property Term3InvoiceLineID_Label As String
		Get
			Dim LabelStr As String = ""

			If UserGetLabelDsc("Term3InvoiceLineID", LabelStr) = False Then LabelStr = GetLanguageString("Term3InvoiceLineID", "Term 3 Invoice Line ID")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property Term3InvoiceLineID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Term3InvoiceLineID")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				Case CheckVisibilityEnum.Notspecified : If Me.Term3InvoiceLineID.HasValue = False Then Return False Else Return True
				Case Else : Return False
			End Select
		End Get
	End Property


	Public ReadOnly Property Term4InvoiceLineID As Guid? Implements ILKHireViewModel.Term4InvoiceLineID
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If Not LKHireModel Is Nothing Then
				If LKHireModel.Term4InvoiceLineID.HasValue = True Then Return LKHireModel.Term4InvoiceLineID.Value
			End If
			Return Nothing
		End Get
	End Property
	Public ReadOnly Property Term4InvoiceLineID_Label As String
		Get
			Dim LabelStr As String = ""

			If UserGetLabelDsc("Term4InvoiceLineID", LabelStr) = False Then LabelStr = GetLanguageString("Term4InvoiceLineID", "Term 4 Invoice Line ID")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property Term4InvoiceLineID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Term4InvoiceLineID")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				Case CheckVisibilityEnum.Notspecified : If Me.Term4InvoiceLineID.HasValue = False Then Return False Else Return True
				Case Else : Return False
			End Select
		End Get
	End Property


	Public ReadOnly Property Term5InvoiceLineID As Guid? Implements ILKHireViewModel.Term5InvoiceLineID
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If Not LKHireModel Is Nothing Then
				If LKHireModel.Term5InvoiceLineID.HasValue = True Then Return LKHireModel.Term5InvoiceLineID.Value
			End If
			Return Nothing
		End Get
	End Property
	Public ReadOnly Property Term5InvoiceLineID_Label As String
		Get
			Dim LabelStr As String = ""

			If UserGetLabelDsc("Term5InvoiceLineID", LabelStr) = False Then LabelStr = GetLanguageString("Term5InvoiceLineID", "Term 5 Invoice Line ID")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property Term5InvoiceLineID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Term5InvoiceLineID")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				Case CheckVisibilityEnum.Notspecified : If Me.Term5InvoiceLineID.HasValue = False Then Return False Else Return True
				Case Else : Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' The last term reference; a seventh term would need another block following this same
	''' pattern.
	''' </summary>
	Public ReadOnly Property Term6InvoiceLineID As Guid? Implements ILKHireViewModel.Term6InvoiceLineID
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If Not LKHireModel Is Nothing Then
				If LKHireModel.Term6InvoiceLineID.HasValue = True Then Return LKHireModel.Term6InvoiceLineID.Value
			End If
			Return Nothing
		End Get
	End Property
	Public ReadOnly Property Term6InvoiceLineID_Label As String
		Get
			Dim LabelStr As String = ""

			If UserGetLabelDsc("Term6InvoiceLineID", LabelStr) = False Then LabelStr = GetLanguageString("Term6InvoiceLineID", "Term 6 Invoice Line ID")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property Term6InvoiceLineID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Term6InvoiceLineID")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				Case CheckVisibilityEnum.Notspecified : If Me.Term6InvoiceLineID.HasValue = False Then Return False Else Return True
				Case Else : Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Delivery flags follow the boolean pattern: False when designing or unloaded, always shown
	''' when no user setting exists.
	''' </summary>
	Public ReadOnly Property DeliveryOffered As Boolean Implements ILKHireViewModel.DeliveryOffered
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return False
			Return LKHireModel.DeliveryOffered
		End Get
	End Property
	Public ReadOnly Property DeliveryOffered_Label As String
		Get
			Dim LabelStr As String = ""

			If UserGetLabelDsc("DeliveryOffered", LabelStr) = False Then LabelStr = GetLanguageString("DeliveryOffered", "Delivery Offered")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property DeliveryOffered_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DeliveryOffered")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				' Shown even when False, so a "no" answer stays visible by default.
				Case CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Whether delivery is needed, alongside `DeliveryOffered`. The delivery charges appear later
	''' as `DeliveryAmt` and `DeliveryVATValue`.
	''' </summary>
	Public ReadOnly Property DeliveryRequired As Boolean Implements ILKHireViewModel.DeliveryRequired
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return False
			Return LKHireModel.DeliveryRequired
		End Get
	End Property
	Public ReadOnly Property DeliveryRequired_Label As String
		Get
			Dim LabelStr As String = ""

			If UserGetLabelDsc("DeliveryRequired", LabelStr) = False Then LabelStr = GetLanguageString("DeliveryRequired", "Delivery Required")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property DeliveryRequired_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DeliveryRequired")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				Case CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Deposit flag. The deposit's date and held amount have their own properties near the end.
	''' </summary>
	Public ReadOnly Property DepositRequired As Boolean Implements ILKHireViewModel.DepositRequired
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return False
			Return LKHireModel.DepositRequired
		End Get
	End Property
	Public ReadOnly Property DepositRequired_Label As String
		Get
			Dim LabelStr As String = ""

			If UserGetLabelDsc("DepositRequired", LabelStr) = False Then LabelStr = GetLanguageString("DepositRequired", "Deposit Required")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property DepositRequired_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DepositRequired")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				Case CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Flag for an individual hire, read as-is from the model.
	''' </summary>
	Public ReadOnly Property Individual As Boolean Implements ILKHireViewModel.Individual
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return False
			Return LKHireModel.Individual
		End Get
	End Property
	Public ReadOnly Property Individual_Label As String
		Get
			Dim LabelStr As String = ""

			If UserGetLabelDsc("Individual", LabelStr) = False Then LabelStr = GetLanguageString("Individual", "Individual")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property Individual_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Individual")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				Case CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Debtor name parts come from the hire model itself. The design marker is named after the
	''' plain field, without the "Debtor" prefix.
	''' </summary>
	Public ReadOnly Property DebtorFirstName As String Implements ILKHireViewModel.DebtorFirstName
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return "(FirstName Value)"
			Return LKHireModel.DebtorFirstName
		End Get
	End Property
	Public ReadOnly Property DebtorFirstName_Label As String
		Get
			Dim LabelStr As String = ""

			If UserGetLabelDsc("DebtorFirstName", LabelStr) = False Then LabelStr = GetLanguageString("DebtorFirstName", "Debtor First Name")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property DebtorFirstName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DebtorFirstName")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				' An absent first name hides the field by default; the last and contact name
				' fields apply the same rule independently.
				Case CheckVisibilityEnum.Notspecified : If Me.DebtorFirstName = "" Then Return False Else Return True
				Case Else : Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Last name of the debtor, with its own placeholder marker.
	''' </summary>
	Public ReadOnly Property DebtorLastName As String Implements ILKHireViewModel.DebtorLastName
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return "(LastName Value)"
			Return LKHireModel.DebtorLastName
		End Get
	End Property
	Public ReadOnly Property DebtorLastName_Label As String
		Get
			Dim LabelStr As String = ""

			If UserGetLabelDsc("DebtorLastName", LabelStr) = False Then LabelStr = GetLanguageString("DebtorLastName", "Debtor Last Name")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property DebtorLastName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DebtorLastName")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				Case CheckVisibilityEnum.Notspecified : If Me.DebtorLastName = "" Then Return False Else Return True
				Case Else : Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Contact name for the debtor. It is hidden when null or empty unless the user forces it
	''' visible.
	''' </summary>
	Public ReadOnly Property DebtorContactName As String Implements ILKHireViewModel.DebtorContactName
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return "(ContactName Value)"
			Return LKHireModel.DebtorContactName
		End Get
	End Property
	Public ReadOnly Property DebtorContactName_Label As String
		Get
			Dim LabelStr As String = ""

			If UserGetLabelDsc("DebtorContactName", LabelStr) = False Then LabelStr = GetLanguageString("DebtorContactName", "Debtor Contact Name")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property DebtorContactName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DebtorContactName")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				Case CheckVisibilityEnum.Notspecified : If Me.DebtorContactName = "" Then Return False Else Return True
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Communication-block flag for the debtor. As a flag it is shown by default whether set or
	''' not.
	''' </summary>
	Public ReadOnly Property DebtorBlockAllCommunication As Boolean Implements ILKHireViewModel.DebtorBlockAllCommunication
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return False
			Return LKHireModel.DebtorBlockAllCommunication
		End Get
	End Property
	Public ReadOnly Property DebtorBlockAllCommunication_Label As String
		Get
			Dim LabelStr As String = ""

			If UserGetLabelDsc("DebtorBlockAllCommunication", LabelStr) = False Then LabelStr = GetLanguageString("DebtorBlockAllCommunication", "Debtor Block All Communication")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property DebtorBlockAllCommunication_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DebtorBlockAllCommunication")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				Case CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Descriptive text for the resource group, alongside the `ResourceGroup` GUID above.
	''' </summary>
	Public ReadOnly Property ResourceGroupDsc As String Implements ILKHireViewModel.ResourceGroupDsc
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return "(ResourceGroupDsc Value)"
			Return LKHireModel.ResourceGroupDsc
		End Get
	End Property
	Public ReadOnly Property ResourceGroupDsc_Label As String
		Get
			Dim LabelStr As String = ""

			' Its fallback caption is the same "Resource Group" text as the GUID field, so the two
			' differ only by language key.
			If UserGetLabelDsc("ResourceGroupDsc", LabelStr) = False Then LabelStr = GetLanguageString("ResourceGroupDsc", "Resource Group")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property ResourceGroupDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ResourceGroupDsc")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				Case CheckVisibilityEnum.Notspecified : If Me.ResourceGroupDsc = "" Then Return False Else Return True
				Case Else : Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Descriptive text for the service type, hidden by default when empty.
	''' </summary>
	Public ReadOnly Property ServiceTypeDsc As String Implements ILKHireViewModel.ServiceTypeDsc
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return "(ServiceTypeDsc Value)"
			Return LKHireModel.ServiceTypeDsc
		End Get
	End Property
	Public ReadOnly Property ServiceTypeDsc_Label As String
		Get
			Dim LabelStr As String = ""

			If UserGetLabelDsc("ServiceTypeDsc", LabelStr) = False Then LabelStr = GetLanguageString("ServiceTypeDsc", "Service Type")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property ServiceTypeDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ServiceTypeDsc")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				Case CheckVisibilityEnum.Notspecified : If Me.ServiceTypeDsc = "" Then Return False Else Return True
				Case Else : Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Category held in one byte. The design placeholder is 1, and there is no zero test, so it is
	''' always shown by default.
	''' </summary>
	Public ReadOnly Property ServiceTypeCategory As Byte Implements ILKHireViewModel.ServiceTypeCategory
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return 1
			Return LKHireModel.ServiceTypeCategory
		End Get
	End Property
	Public ReadOnly Property ServiceTypeCategory_Label As String
		Get
			Dim LabelStr As String = ""

			If UserGetLabelDsc("ServiceTypeCategory", LabelStr) = False Then LabelStr = GetLanguageString("ServiceTypeCategory", "Service Type Category")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property ServiceTypeCategory_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ServiceTypeCategory")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				Case CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Optional link to the record this hire progressed to, paired with `ProgressedFrom` for the
	''' opposite direction.
	''' </summary>
	Public ReadOnly Property ProgressedTo As Guid? Implements ILKHireViewModel.ProgressedTo
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If Not LKHireModel Is Nothing Then
				If LKHireModel.ProgressedTo.HasValue = True Then Return LKHireModel.ProgressedTo.Value
			End If
			Return Nothing
		End Get
	End Property
	Public ReadOnly Property ProgressedTo_Label As String
		Get
			Dim LabelStr As String = ""

			If UserGetLabelDsc("ProgressedTo", LabelStr) = False Then LabelStr = GetLanguageString("ProgressedTo", "Progressed To")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property ProgressedTo_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ProgressedTo")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				Case CheckVisibilityEnum.Notspecified : If Me.ProgressedTo.HasValue = False Then Return False Else Return True
				Case Else : Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Optional link to the record this hire progressed from. Each direction is shown only when
	''' set.
	''' </summary>
	Public ReadOnly Property ProgressedFrom As Guid? Implements ILKHireViewModel.ProgressedFrom
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If Not LKHireModel Is Nothing Then
				If LKHireModel.ProgressedFrom.HasValue = True Then Return LKHireModel.ProgressedFrom.Value
			End If
			Return Nothing
		End Get
	End Property
	Public ReadOnly Property ProgressedFrom_Label As String
		Get
			Dim LabelStr As String = ""

			If UserGetLabelDsc("ProgressedFrom", LabelStr) = False Then LabelStr = GetLanguageString("ProgressedFrom", "Progressed From")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property ProgressedFrom_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ProgressedFrom")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				Case CheckVisibilityEnum.Notspecified : If Me.ProgressedFrom.HasValue = False Then Return False Else Return True
				Case Else : Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Date of the progression notice, with the string placeholder in design mode.
	''' </summary>
	Public ReadOnly Property ProgressedNotification As Date? Implements ILKHireViewModel.ProgressedNotification
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return "01-Jan-2000"
			If Not LKHireModel Is Nothing Then
				If LKHireModel.ProgressedNotification.HasValue = True Then Return LKHireModel.ProgressedNotification.Value
			End If
			Return Nothing
		End Get
	End Property
	Public ReadOnly Property ProgressedNotification_Formatted As String
		Get
			Dim FormattedStr As String = ""

			If UserGetFormattedValue("ProgressedNotification", FormattedStr) = False Then
				' Same culture-aware short date as the other `_Formatted` dates; empty when no
				' notice date exists.
				If Me.ProgressedNotification.HasValue = True Then FormattedStr = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ProgressedNotification)
			End If

			Return FormattedStr
		End Get
	End Property
	Public ReadOnly Property ProgressedNotification_Label As String
		Get
			Dim LabelStr As String = ""

			If UserGetLabelDsc("ProgressedNotification", LabelStr) = False Then LabelStr = GetLanguageString("ProgressedNotification", "Progressed Notification")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property ProgressedNotification_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ProgressedNotification")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				Case CheckVisibilityEnum.Notspecified : If Me.ProgressedNotification.HasValue = False Then Return False Else Return True
				Case Else : Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' One-letter status code from the model. Design mode returns `"A"`, so the designer shows
	''' "Active".
	''' </summary>
	Public ReadOnly Property TuitionStatus As String Implements ILKHireViewModel.TuitionStatus
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return "A"
			Return LKHireModel.TuitionStatus
		End Get
	End Property
	''' <summary>
	''' Turns the status code into display text unless a user formatter supplies it.
	''' </summary>
	Public ReadOnly Property TuitionStatus_Formatted As String
		Get
			Dim FormattedStr As String = ""

			' Only when `UserGetFormattedValue` returns True does the `FormattedStr` value reach
			' the final `Return`.
			If UserGetFormattedValue("TuitionStatus", FormattedStr) = False Then
				' Each branch returns at once, so a built-in mapping never passes through
				' `FormattedStr`. For example, `"W"` returns "Waiting List" and `"O"` returns
				' "Offered".
				Select Case Me.TuitionStatus
                       Case "A" : Return "Active"
                       Case "C" : Return "Cancelled Application"
                       Case "D" : Return "Offer Declined"
                       Case "E" : Return "Evaluating"
                       Case "L" : Return "Considering"
                       Case "M" : Return "Modification Requested"
                       Case "O" : Return "Offered"
                       Case "R" : Return "RequestedCancellation"
                       Case "V" : Return "Validation Required"
                       Case "W" : Return "Waiting List"
                       ' A code outside the ten listed, including an empty one, gives `""` rather
                       ' than echoing the code.
                       Case Else : Return ""
                   End Select
			End If

			' Reached only after a user formatter succeeded, since every branch of the `Select`
			' above returns.
			Return FormattedStr
		End Get
	End Property
	Public ReadOnly Property TuitionStatus_Label As String
		Get
			Dim LabelStr As String = ""

			If UserGetLabelDsc("TuitionStatus", LabelStr) = False Then LabelStr = GetLanguageString("TuitionStatus", "Tuition Status")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property TuitionStatus_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TuitionStatus")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				' An absent or empty code hides the status by default; an unknown non-empty code
				' still shows.
				Case CheckVisibilityEnum.Notspecified : If Me.TuitionStatus = "" Then Return False Else Return True
				Case Else : Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Per-status switches, one for each mapped code. Their user keys add a suffix to
	''' `TuitionStatus`, and they never look at the hire's current status, so with no setting each
	''' is True.
	''' </summary>
	Public ReadOnly Property TuitionStatus_Active_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TuitionStatus_Active")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				Case CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' The key says "Cancelled" where the formatted text says "Cancelled Application", so a user
	''' setting must use this key name.
	''' </summary>
	Public ReadOnly Property TuitionStatus_Cancelled_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TuitionStatus_Cancelled")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				Case CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property TuitionStatus_OfferDeclined_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TuitionStatus_OfferDeclined")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				Case CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property TuitionStatus_Evaluating_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TuitionStatus_Evaluating")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				Case CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property TuitionStatus_Considering_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TuitionStatus_Considering")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				Case CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property TuitionStatus_ModificationRequested_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TuitionStatus_ModificationRequested")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				Case CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property TuitionStatus_Offered_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TuitionStatus_Offered")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				Case CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Switch for the `"R"` code, keyed as `TuitionStatus_RequestedCancellation`.
	''' </summary>
	Public ReadOnly Property TuitionStatus_RequestedCancellation_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TuitionStatus_RequestedCancellation")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				Case CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property TuitionStatus_ValidationRequired_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TuitionStatus_ValidationRequired")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				Case CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' The key ends in "Waiting", not the "Waiting List" text shown for code `"W"`.
	''' </summary>
	Public ReadOnly Property TuitionStatus_Waiting_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TuitionStatus_Waiting")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				Case CheckVisibilityEnum.Notspecified : Return True
				Case Else : Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Optional deposit date, following the same nullable pattern and string placeholder as the
	''' other dates.
	''' </summary>
	Public ReadOnly Property DepositDate As Date? Implements ILKHireViewModel.DepositDate
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return "01-Jan-2000"
			If Not LKHireModel Is Nothing Then
				If LKHireModel.DepositDate.HasValue = True Then Return LKHireModel.DepositDate.Value
			End If
			Return Nothing
		End Get
	End Property
	Public ReadOnly Property DepositDate_Formatted As String
		Get
			Dim FormattedStr As String = ""

			If UserGetFormattedValue("DepositDate", FormattedStr) = False Then
				' Built-in display uses the UI culture's short `dd-MMM-yy` form; a missing date
				' gives `""`.
				If Me.DepositDate.HasValue = True Then FormattedStr = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DepositDate)
			End If

			Return FormattedStr
		End Get
	End Property
	Public ReadOnly Property DepositDate_Label As String
		Get
			Dim LabelStr As String = ""

			If UserGetLabelDsc("DepositDate", LabelStr) = False Then LabelStr = GetLanguageString("DepositDate", "Deposit Date")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property DepositDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DepositDate")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				Case CheckVisibilityEnum.Notspecified : If Me.DepositDate.HasValue = False Then Return False Else Return True
				Case Else : Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Amount of deposit held. Design mode gives 1 so it is not hidden by the zero rule.
	''' </summary>
	Public ReadOnly Property DepositHeld As Decimal Implements ILKHireViewModel.DepositHeld
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return 1D
			Return LKHireModel.DepositHeld
		End Get
	End Property
	Public ReadOnly Property DepositHeld_Formatted As String
		Get
			Dim FormattedStr As String = ""

			' Currency text from the current culture, as for `Discount`, when no user formatter
			' applies.
			If UserGetFormattedValue("DepositHeld", FormattedStr) = False Then FormattedStr = String.Format("{0:c}", Me.DepositHeld)

			Return FormattedStr
		End Get
	End Property
	Public ReadOnly Property DepositHeld_Label As String
		Get
			Dim LabelStr As String = ""

			If UserGetLabelDsc("DepositHeld", LabelStr) = False Then LabelStr = GetLanguageString("DepositHeld", "Deposit Held")

			Return LabelStr
		End Get
	End Property
	Public ReadOnly Property DepositHeld_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DepositHeld")
				Case CheckVisibilityEnum.Hide : Return False
				Case CheckVisibilityEnum.Show : Return True
				' A held amount of exactly 0 hides the field by default. So a hire with a deposit
				' date but nothing held shows the date without the amount.
				Case CheckVisibilityEnum.Notspecified : If Me.DepositHeld = 0 Then Return False Else Return True
				Case Else : Return False
			End Select
		End Get
	End Property


	' The hire's amounts as the lookup model carries them; the transferred-from and progressed-from groups read them.
	Public ReadOnly Property RemissionAmt As Decimal
		Get
			' These amount getters have no label or visibility companions, and design mode returns
			' 0, unlike the value getters above that use non-zero placeholders.
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return 0
			Return LKHireModel.RemissionAmt
		End Get
	End Property
	''' <summary>
	''' Subsidy amount, counterpart of the `Subsidy` reference above.
	''' </summary>
	Public ReadOnly Property SubsidyAmt As Decimal
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return 0
			Return LKHireModel.SubsidyAmt
		End Get
	End Property
	''' <summary>
	''' Sibling discount kind as text. It is empty when designing or with no model loaded.
	''' </summary>
	Public ReadOnly Property SiblingDiscountType As String
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return ""
			Return LKHireModel.SiblingDiscountType
		End Get
	End Property
	''' <summary>
	''' `Single` rather than `Decimal`. `SiblingDiscountType` says how it is applied, and
	''' `SiblingDiscount` holds the resulting amount.
	''' </summary>
	Public ReadOnly Property SiblingDiscountValue As Single
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return 0
			Return LKHireModel.SiblingDiscountValue
		End Get
	End Property
	''' <summary>
	''' Sibling discount amount as the model holds it; this getter does no arithmetic.
	''' </summary>
	Public ReadOnly Property SiblingDiscount As Decimal
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return 0
			Return LKHireModel.SiblingDiscount
		End Get
	End Property
	''' <summary>
	''' Delivery charge amount, read alongside the delivery flags.
	''' </summary>
	Public ReadOnly Property DeliveryAmt As Decimal
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return 0
			Return LKHireModel.DeliveryAmt
		End Get
	End Property
	''' <summary>
	''' VAT on delivery, kept separate from `DeliveryAmt` as the model provides it.
	''' </summary>
	Public ReadOnly Property DeliveryVATValue As Decimal
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKHireModel Is Nothing Then Return 0
			Return LKHireModel.DeliveryVATValue
		End Get
	End Property

	''' <summary>
	''' Loads the hire once. If a model is already set, it returns at once without comparing that
	''' model to the requested `ID`. The parameter named `ID` hides the `ID` property inside this
	''' method.
	''' </summary>
	Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
		' The same fresh `ServerReplyContext` is returned here as on a successful load, so callers
		' cannot tell "already loaded" from "just loaded".
		If LKHireModel Is Nothing = False Then Return New ServerReplyContext

		' The presence test runs before the `Await`. Calls that overlap both reach the proxy, and
		' whichever finishes last sets the model.
		Dim ItmProxy As New HireProxy
		Dim ItmReply As ServerLKModelReplyContext(Of LKHireModel) = Await ItmProxy.HireLookupItemAsync(ID)
		' On failure, the proxy's reply is converted and returned, and the current model stays
		' `Nothing`, so a later call tries again.
		If ItmReply.Success = False Then Return ItmReply.ToServerReplyContext

		' Assigning through the property stores the model in the base slot and raises
		' `PropertyChanged` for `LKHireModel`.
		Me.LKHireModel = ItmReply.Model

		Return New ServerReplyContext
	End Function


End Class
