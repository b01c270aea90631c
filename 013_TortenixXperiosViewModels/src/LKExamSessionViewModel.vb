' Exposes one exam session record to a data-bound view as read-only values, each paired with a
' display label and a visibility flag, plus a formatted string for dates, money and status. Every
' value getter reads through the model held in the base class's LKBaseModel. In design mode, or
' while no model is set, each getter returns a fixed literal instead. Labels and visibility first
' ask per-field hooks, keyed by the field name, and fall back to a language lookup and a set of
' visibility rules. The model arrives either through the LKExamSessionModel setter or through
' EnsureItemLoadedAsync, which fetches it through ExamSessionProxy only when none is present yet.
Imports System
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Every field follows the same key convention: the string passed to UserGetLabelDsc,
''' UserCodeCheckVisibility and UserGetFormattedValue equals the property name without its suffix.
''' Renaming a property without changing its key string would detach it from any per-field hooks
''' configured under the old key.
''' </summary>
Public Class LKExamSessionViewModel
	Inherits LKBaseViewModel
	Implements ILKExamSessionViewModel


	''' <summary>
	''' Leaves the model unset, so every value getter returns its fixed fallback until the model is
	''' assigned or EnsureItemLoadedAsync succeeds.
	''' </summary>
	Public Sub New()

	End Sub

	''' <summary>
	''' Typed view of the shared LKBaseModel slot; the base class and this class read and write the
	''' same storage, so assigning either replaces the record for every getter below.
	''' </summary>
	Public Property LKExamSessionModel() As LKExamSessionModel Implements ILKExamSessionViewModel.LKExamSessionModel
		Get
			' The stored base model is returned as LKExamSessionModel, so whatever is placed in
			' LKBaseModel must be usable as that type for this getter to succeed.
			Return LKBaseModel
		End Get
		Set(value As LKExamSessionModel)
			LKBaseModel = value
			' This setter raises a change notification only for "LKExamSessionModel"; the field
			' getters read the model on every access, so bound fields show the new record only
			' when they are read again.
			RaisePropertyChanged("LKExamSessionModel")
		End Set
	End Property

	''' <summary>
	''' Overrides the base identity so it follows the current model rather than any separate field.
	''' </summary>
	Public Overrides ReadOnly Property ID As Guid
		Get
			' Design mode is checked first, so a designer never touches the model even if one
			' happens to be set.
			If Bootstrapper.IsDesignMode OrElse LKExamSessionModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return LKExamSessionModel.ID
			End If
		End Get
	End Property

	' Exam Session
	Public ReadOnly Property [ExamSession_Label]() As String
		Get
			' Starts empty so that when the hook reports success, whatever it wrote into outLabel
			' is returned unchanged.
			Dim outLabel As String = ""
			' The hook receives outLabel by reference; only a False result triggers the language
			' lookup, with "Exam Session" as the default text passed alongside the key.
			If UserGetLabelDsc("ExamSession", outLabel) = False Then
				outLabel = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
			End If
			Return outLabel
		End Get
	End Property

	''' <summary>
	''' The key "ExamSession" has no matching value property in this class, so the Notspecified case
	''' cannot test for emptiness and shows the field.
	''' </summary>
	Public ReadOnly Property [ExamSession_Visible]() As Boolean
		Get
			Dim uiVisible As Boolean
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ExamSession")

			' Four outcomes: Hide gives False, Show gives True, Notspecified applies a per-field
			' default, and any other enum value gives False. The same mapping recurs in every
			' _Visible property below; only the Notspecified rule differs between fields.
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					uiVisible = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					uiVisible = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					uiVisible = True
				' Any enum value not listed above falls here and hides the field, so adding a new
				' enum member hides every field until it is handled.
				Case Else ' NotImplemented
					uiVisible = False
			End Select
			Return uiVisible
		End Get
	End Property

	' ExamSessionDsc
	Public ReadOnly Property ExamSessionDsc() As String Implements ILKExamSessionViewModel.ExamSessionDsc
		Get

			' Design mode or a missing model yields the literal "(ExamSessionDsc Value)", which is
			' non-empty, so ExamSessionDsc_Visible shows the field in that state.
			If Bootstrapper.IsDesignMode OrElse LKExamSessionModel Is Nothing Then
				Return "(ExamSessionDsc Value)"
			Else

				' Returned as stored; a model value of Nothing passes through to the view.
				Return LKExamSessionModel.ExamSessionDsc
			End If
		End Get
	End Property

	Public ReadOnly Property [ExamSessionDsc_Label]() As String
		Get
			Dim outLabel As String = ""
			' The fallback default text here is "Exam Session", the same text used by
			' ExamSession_Label, so the two labels read alike unless a hook or the language lookup
			' distinguishes them.
			If UserGetLabelDsc("ExamSessionDsc", outLabel) = False Then
				outLabel = XperiosLanguage.GetLanguageString("ExamSessionDsc", "Exam Session")
			End If
			Return outLabel
		End Get
	End Property

	''' <summary>
	''' For string fields, Notspecified hides the field when the value is empty, so a blank
	''' description is not shown with its label.
	''' </summary>
	Public ReadOnly Property [ExamSessionDsc_Visible]() As Boolean
		Get
			Dim uiVisible As Boolean
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ExamSessionDsc")

			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					uiVisible = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					uiVisible = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' VB string equality treats Nothing as equal to "", so a model whose
					' ExamSessionDsc is Nothing also hides the field; for example Notspecified
					' with Nothing gives False, while Notspecified with "A1" gives True.
					If ExamSessionDsc = "" Then
						uiVisible = False
					Else
						uiVisible = True
					End If
				Case Else ' NotImplemented
					uiVisible = False
			End Select
			Return uiVisible
		End Get
	End Property

	' ExamSessionCode
	Public ReadOnly Property ExamSessionCode() As String Implements ILKExamSessionViewModel.ExamSessionCode
		Get

			' Same design-mode and missing-model short-circuit as the other string getters, giving
			' a non-empty literal.
			If Bootstrapper.IsDesignMode OrElse LKExamSessionModel Is Nothing Then
				Return "(ExamSessionCode Value)"
			Else

				Return LKExamSessionModel.ExamSessionCode
			End If
		End Get
	End Property

	Public ReadOnly Property [ExamSessionCode_Label]() As String
		Get
			Dim outLabel As String = ""
			If UserGetLabelDsc("ExamSessionCode", outLabel) = False Then
				outLabel = XperiosLanguage.GetLanguageString("ExamSessionCode", "Exam Session Code")
			End If
			Return outLabel
		End Get
	End Property

	Public ReadOnly Property [ExamSessionCode_Visible]() As Boolean
		Get
			Dim uiVisible As Boolean
			' The hook is called on every read of this property; nothing is cached between reads.
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ExamSessionCode")

			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					uiVisible = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					uiVisible = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Empty or Nothing codes hide the field when the hook leaves visibility
					' unspecified.
					If ExamSessionCode = "" Then
						uiVisible = False
					Else
						uiVisible = True
					End If
				Case Else ' NotImplemented
					uiVisible = False
			End Select
			Return uiVisible
		End Get
	End Property

	' ServiceType
	Public ReadOnly Property ServiceType() As Guid Implements ILKExamSessionViewModel.ServiceType
		Get

			' Guid values cannot be Nothing, so the fallback is a fixed parsed Guid rather than a
			' missing value.
			If Bootstrapper.IsDesignMode OrElse LKExamSessionModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else

				Return LKExamSessionModel.ServiceType
			End If
		End Get
	End Property

	Public ReadOnly Property [ServiceType_Label]() As String
		Get
			Dim outLabel As String = ""
			If UserGetLabelDsc("ServiceType", outLabel) = False Then
				outLabel = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
			End If
			Return outLabel
		End Get
	End Property

	''' <summary>
	''' Guid fields have no empty test under Notspecified: the field is shown whatever Guid the
	''' model holds.
	''' </summary>
	Public ReadOnly Property [ServiceType_Visible]() As Boolean
		Get
			Dim uiVisible As Boolean
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType")

			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					uiVisible = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					uiVisible = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					uiVisible = True
				Case Else ' NotImplemented
					uiVisible = False
			End Select
			Return uiVisible
		End Get
	End Property

	' StartDate
	Public ReadOnly Property StartDate() As Date Implements ILKExamSessionViewModel.StartDate
		Get

			' The literal is converted to Date with VB's string conversion on each read, giving 1
			' January 2000, which is not Date.MinValue, so StartDate_Visible shows the field in
			' design mode.
			If Bootstrapper.IsDesignMode OrElse LKExamSessionModel Is Nothing Then
				Return CType("01-Jan-2000", Date)
			Else

				Return LKExamSessionModel.StartDate
			End If
		End Get
	End Property

	''' <summary>
	''' The formatting hook gets the first chance; its output is used as-is when it returns True.
	''' </summary>
	Public ReadOnly Property [StartDate_Formatted]() As String
		Get
			Dim outFormatted As String = ""
			If UserGetFormattedValue("StartDate", outFormatted) = False Then
				' Uses the UI culture for month names; for example the design-mode date 1 Jan 2000
				' under an English UI culture becomes "01-Jan-00".
				outFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
			End If

			Return outFormatted
		End Get
	End Property

	Public ReadOnly Property [StartDate_Label]() As String
		Get
			Dim outLabel As String = ""
			If UserGetLabelDsc("StartDate", outLabel) = False Then
				outLabel = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
			End If
			Return outLabel
		End Get
	End Property

	''' <summary>
	''' Date is a value type, so "no date" can only be expressed as its default, Date.MinValue,
	''' which is what the Notspecified case tests.
	''' </summary>
	Public ReadOnly Property [StartDate_Visible]() As Boolean
		Get
			Dim uiVisible As Boolean
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("StartDate")

			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					uiVisible = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					uiVisible = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' A model StartDate left at Date.MinValue hides the field; any other date,
					' including 1 Jan 0001 plus one tick, shows it.
					If StartDate = Date.MinValue Then
						uiVisible = False
					Else
						uiVisible = True
					End If
				Case Else ' NotImplemented
					uiVisible = False
			End Select
			Return uiVisible
		End Get
	End Property

	' EndDate
	Public ReadOnly Property EndDate() As Date Implements ILKExamSessionViewModel.EndDate
		Get

			' Same fixed literal date as StartDate, so both read as 1 January 2000 in design mode.
			If Bootstrapper.IsDesignMode OrElse LKExamSessionModel Is Nothing Then
				Return CType("01-Jan-2000", Date)
			Else

				Return LKExamSessionModel.EndDate
			End If
		End Get
	End Property

	Public ReadOnly Property [EndDate_Formatted]() As String
		Get
			Dim outFormatted As String = ""
			If UserGetFormattedValue("EndDate", outFormatted) = False Then
				' Same "dd-MMM-yy" pattern and UI culture as StartDate_Formatted, keeping the two
				' dates consistent on screen.
				outFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EndDate)
			End If

			Return outFormatted
		End Get
	End Property

	Public ReadOnly Property [EndDate_Label]() As String
		Get
			Dim outLabel As String = ""
			If UserGetLabelDsc("EndDate", outLabel) = False Then
				outLabel = XperiosLanguage.GetLanguageString("EndDate", "End Date")
			End If
			Return outLabel
		End Get
	End Property

	Public ReadOnly Property [EndDate_Visible]() As Boolean
		Get
			Dim uiVisible As Boolean
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("EndDate")

			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					uiVisible = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					uiVisible = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Hidden only for the default Date value, mirroring StartDate_Visible.
					If EndDate = Date.MinValue Then
						uiVisible = False
					Else
						uiVisible = True
					End If
				Case Else ' NotImplemented
					uiVisible = False
			End Select
			Return uiVisible
		End Get
	End Property

	' AcademicYear
	Public ReadOnly Property AcademicYear() As Guid Implements ILKExamSessionViewModel.AcademicYear
		Get

			' Falls back to a fixed parsed Guid; the model is read only when it exists outside
			' design mode.
			If Bootstrapper.IsDesignMode OrElse LKExamSessionModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else

				Return LKExamSessionModel.AcademicYear
			End If
		End Get
	End Property

	Public ReadOnly Property [AcademicYear_Label]() As String
		Get
			Dim outLabel As String = ""
			If UserGetLabelDsc("AcademicYear", outLabel) = False Then
				outLabel = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
			End If
			Return outLabel
		End Get
	End Property

	''' <summary>
	''' Like the other Guid fields, Notspecified shows AcademicYear regardless of its value.
	''' </summary>
	Public ReadOnly Property [AcademicYear_Visible]() As Boolean
		Get
			Dim uiVisible As Boolean
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("AcademicYear")

			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					uiVisible = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					uiVisible = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					uiVisible = True
				Case Else ' NotImplemented
					uiVisible = False
			End Select
			Return uiVisible
		End Get
	End Property

	' FullDsc
	Public ReadOnly Property FullDsc() As String Implements ILKExamSessionViewModel.FullDsc
		Get

			' Fallback literal is non-empty, so FullDsc_Visible shows the field while no model is
			' present.
			If Bootstrapper.IsDesignMode OrElse LKExamSessionModel Is Nothing Then
				Return "(FullDsc Value)"
			Else

				Return LKExamSessionModel.FullDsc
			End If
		End Get
	End Property

	Public ReadOnly Property [FullDsc_Label]() As String
		Get
			Dim outLabel As String = ""
			If UserGetLabelDsc("FullDsc", outLabel) = False Then
				' The language lookup default here is "Full", passed alongside the key "FullDsc".
				outLabel = XperiosLanguage.GetLanguageString("FullDsc", "Full")
			End If
			Return outLabel
		End Get
	End Property

	''' <summary>
	''' Hides an empty or Nothing FullDsc when the hook does not decide.
	''' </summary>
	Public ReadOnly Property [FullDsc_Visible]() As Boolean
		Get
			Dim uiVisible As Boolean
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("FullDsc")

			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					uiVisible = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					uiVisible = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If FullDsc = "" Then
						uiVisible = False
					Else
						uiVisible = True
					End If
				Case Else ' NotImplemented
					uiVisible = False
			End Select
			Return uiVisible
		End Get
	End Property

	' Audience
	Public ReadOnly Property Audience() As String Implements ILKExamSessionViewModel.Audience
		Get

			' Audience follows the same pattern: literal in design mode or without a model, model
			' value otherwise.
			If Bootstrapper.IsDesignMode OrElse LKExamSessionModel Is Nothing Then
				Return "(Audience Value)"
			Else

				Return LKExamSessionModel.Audience
			End If
		End Get
	End Property

	Public ReadOnly Property [Audience_Label]() As String
		Get
			Dim outLabel As String = ""
			If UserGetLabelDsc("Audience", outLabel) = False Then
				outLabel = XperiosLanguage.GetLanguageString("Audience", "Audience")
			End If
			Return outLabel
		End Get
	End Property

	''' <summary>
	''' Notspecified shows Audience only when it holds text.
	''' </summary>
	Public ReadOnly Property [Audience_Visible]() As Boolean
		Get
			Dim uiVisible As Boolean
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Audience")

			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					uiVisible = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					uiVisible = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Audience = "" Then
						uiVisible = False
					Else
						uiVisible = True
					End If
				Case Else ' NotImplemented
					uiVisible = False
			End Select
			Return uiVisible
		End Get
	End Property

	' ActivitySection
	Public ReadOnly Property ActivitySection() As Guid? Implements ILKExamSessionViewModel.ActivitySection
		Get

			' The fallback is a parsed Guid wrapped in the nullable, not Nothing, so
			' ActivitySection_Visible shows the field in design mode.
			If Bootstrapper.IsDesignMode OrElse LKExamSessionModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else

				' By this point the model is known to exist; the extra checks leave the model
				' value unchanged when it has a value and return Nothing otherwise, so the result
				' equals the model's nullable either way.
				If LKExamSessionModel IsNot Nothing AndAlso Not LKExamSessionModel.ActivitySection Is Nothing Then
					Return LKExamSessionModel.ActivitySection
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property [ActivitySection_Label]() As String
		Get
			Dim outLabel As String = ""
			If UserGetLabelDsc("ActivitySection", outLabel) = False Then
				outLabel = XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
			End If
			Return outLabel
		End Get
	End Property

	''' <summary>
	''' For nullable Guid fields the Notspecified test is presence: Nothing hides, any Guid
	''' including an all-zero one shows.
	''' </summary>
	Public ReadOnly Property [ActivitySection_Visible]() As Boolean
		Get
			Dim uiVisible As Boolean
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivitySection")

			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					uiVisible = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					uiVisible = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Is Nothing on a Guid? is true only when HasValue is False.
					If ActivitySection Is Nothing Then
						uiVisible = False
					Else
						uiVisible = True
					End If
				Case Else ' NotImplemented
					uiVisible = False
			End Select
			Return uiVisible
		End Get
	End Property

	' ActivityLevel
	Public ReadOnly Property ActivityLevel() As Guid? Implements ILKExamSessionViewModel.ActivityLevel
		Get

			' Same fallback and nullable handling as ActivitySection.
			If Bootstrapper.IsDesignMode OrElse LKExamSessionModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else

				' Returns the model's value when present and Nothing otherwise, matching
				' ActivitySection's handling.
				If LKExamSessionModel IsNot Nothing AndAlso Not LKExamSessionModel.ActivityLevel Is Nothing Then
					Return LKExamSessionModel.ActivityLevel
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property [ActivityLevel_Label]() As String
		Get
			Dim outLabel As String = ""
			If UserGetLabelDsc("ActivityLevel", outLabel) = False Then
				outLabel = XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
			End If
			Return outLabel
		End Get
	End Property

	Public ReadOnly Property [ActivityLevel_Visible]() As Boolean
		Get
			Dim uiVisible As Boolean
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityLevel")

			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					uiVisible = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					uiVisible = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' ActivityLevel is hidden under Notspecified only when the model has no value
					' for it.
					If ActivityLevel Is Nothing Then
						uiVisible = False
					Else
						uiVisible = True
					End If
				Case Else ' NotImplemented
					uiVisible = False
			End Select
			Return uiVisible
		End Get
	End Property

	' MinimumRequirements
	Public ReadOnly Property MinimumRequirements() As String Implements ILKExamSessionViewModel.MinimumRequirements
		Get

			' Returned as stored from the model outside design mode; a non-empty literal
			' otherwise.
			If Bootstrapper.IsDesignMode OrElse LKExamSessionModel Is Nothing Then
				Return "(MinimumRequirements Value)"
			Else

				Return LKExamSessionModel.MinimumRequirements
			End If
		End Get
	End Property

	Public ReadOnly Property [MinimumRequirements_Label]() As String
		Get
			Dim outLabel As String = ""
			If UserGetLabelDsc("MinimumRequirements", outLabel) = False Then
				outLabel = XperiosLanguage.GetLanguageString("MinimumRequirements", "Minimum Requirements")
			End If
			Return outLabel
		End Get
	End Property

	''' <summary>
	''' Notspecified hides empty or Nothing requirements text.
	''' </summary>
	Public ReadOnly Property [MinimumRequirements_Visible]() As Boolean
		Get
			Dim uiVisible As Boolean
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("MinimumRequirements")

			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					uiVisible = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					uiVisible = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If MinimumRequirements = "" Then
						uiVisible = False
					Else
						uiVisible = True
					End If
				Case Else ' NotImplemented
					uiVisible = False
			End Select
			Return uiVisible
		End Get
	End Property

	' Instructions
	Public ReadOnly Property Instructions() As String Implements ILKExamSessionViewModel.Instructions
		Get

			' Instructions follows the standard string pattern.
			If Bootstrapper.IsDesignMode OrElse LKExamSessionModel Is Nothing Then
				Return "(Instructions Value)"
			Else

				Return LKExamSessionModel.Instructions
			End If
		End Get
	End Property

	Public ReadOnly Property [Instructions_Label]() As String
		Get
			Dim outLabel As String = ""
			If UserGetLabelDsc("Instructions", outLabel) = False Then
				outLabel = XperiosLanguage.GetLanguageString("Instructions", "Instructions")
			End If
			Return outLabel
		End Get
	End Property

	''' <summary>
	''' Notspecified shows Instructions only when it holds text.
	''' </summary>
	Public ReadOnly Property [Instructions_Visible]() As Boolean
		Get
			Dim uiVisible As Boolean
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Instructions")

			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					uiVisible = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					uiVisible = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Instructions = "" Then
						uiVisible = False
					Else
						uiVisible = True
					End If
				Case Else ' NotImplemented
					uiVisible = False
			End Select
			Return uiVisible
		End Get
	End Property

	' LedgerCode
	Public ReadOnly Property LedgerCode() As Guid Implements ILKExamSessionViewModel.LedgerCode
		Get

			' Fixed parsed Guid fallback; model value otherwise.
			If Bootstrapper.IsDesignMode OrElse LKExamSessionModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else

				Return LKExamSessionModel.LedgerCode
			End If
		End Get
	End Property

	Public ReadOnly Property [LedgerCode_Label]() As String
		Get
			Dim outLabel As String = ""
			If UserGetLabelDsc("LedgerCode", outLabel) = False Then
				outLabel = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
			End If
			Return outLabel
		End Get
	End Property

	''' <summary>
	''' Notspecified shows LedgerCode regardless of value, as with every non-nullable Guid field
	''' here.
	''' </summary>
	Public ReadOnly Property [LedgerCode_Visible]() As Boolean
		Get
			Dim uiVisible As Boolean
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("LedgerCode")

			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					uiVisible = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					uiVisible = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					uiVisible = True
				Case Else ' NotImplemented
					uiVisible = False
			End Select
			Return uiVisible
		End Get
	End Property

	' ExamSessionStatus
	Public ReadOnly Property ExamSessionStatus() As String Implements ILKExamSessionViewModel.ExamSessionStatus
		Get

			' Falls back to the one-letter code "L", so ExamSessionStatus_Formatted reads "Live"
			' in design mode or without a model.
			If Bootstrapper.IsDesignMode OrElse LKExamSessionModel Is Nothing Then
				Return "L"
			Else

				Return LKExamSessionModel.ExamSessionStatus
			End If
		End Get
	End Property

	''' <summary>
	''' Turns the one-letter status into display text unless the formatting hook supplies its own.
	''' </summary>
	Public ReadOnly Property [ExamSessionStatus_Formatted]() As String
		Get
			Dim outFormatted As String = ""
			If UserGetFormattedValue("ExamSessionStatus", outFormatted) = False Then
				' Matching is exact and case-sensitive: "L" gives "Live", "P" gives "Pending"; for
				' example "l" or "X" gives an empty string.
				Select Case ExamSessionStatus
					Case "L"
						outFormatted = "Live"

					Case "P"
						outFormatted = "Pending"

					' Any other code, Nothing included, formats to an empty string rather than
					' echoing the raw code.
					Case Else
						outFormatted = ""

				End Select
			End If

			Return outFormatted
		End Get
	End Property

	Public ReadOnly Property [ExamSessionStatus_Label]() As String
		Get
			Dim outLabel As String = ""
			If UserGetLabelDsc("ExamSessionStatus", outLabel) = False Then
				outLabel = XperiosLanguage.GetLanguageString("ExamSessionStatus", "Exam Session Status")
			End If
			Return outLabel
		End Get
	End Property

	Public ReadOnly Property [ExamSessionStatus_Visible]() As Boolean
		Get
			Dim uiVisible As Boolean
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ExamSessionStatus")

			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					uiVisible = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					uiVisible = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Visibility tests the raw code, not the formatted text, so an unrecognised
					' code such as "X" still shows the field even though its formatted text is
					' empty.
					If ExamSessionStatus = "" Then
						uiVisible = False
					Else
						uiVisible = True
					End If
				Case Else ' NotImplemented
					uiVisible = False
			End Select
			Return uiVisible
		End Get
	End Property

	' ExamSessionStatus_Live visible flag
	Public ReadOnly Property [ExamSessionStatus_Live_Visible]() As Boolean
		Get
			' Visibility of the "Live" choice is driven only by the hook key
			' "ExamSessionStatus_Live"; it does not depend on the current status value.
			Dim uiVisible As Boolean
			' Under Notspecified this option is always shown.
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ExamSessionStatus_Live")

			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					uiVisible = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					uiVisible = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					uiVisible = True
				Case Else ' NotImplemented
					uiVisible = False
			End Select
			Return uiVisible
		End Get
	End Property

	' ExamSessionStatus_Pending visible flag
	Public ReadOnly Property [ExamSessionStatus_Pending_Visible]() As Boolean
		Get
			' Same as the Live flag but keyed "ExamSessionStatus_Pending"; both choices are shown
			' together unless a hook hides one.
			Dim uiVisible As Boolean
			' The hook key differs from the status value "P"; only the key string links this flag
			' to any configured rule.
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ExamSessionStatus_Pending")

			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					uiVisible = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					uiVisible = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					uiVisible = True
				Case Else ' NotImplemented
					uiVisible = False
			End Select
			Return uiVisible
		End Get
	End Property

	' ExamBoard
	Public ReadOnly Property ExamBoard() As Guid Implements ILKExamSessionViewModel.ExamBoard
		Get

			' Fixed parsed Guid fallback; model value otherwise.
			If Bootstrapper.IsDesignMode OrElse LKExamSessionModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else

				Return LKExamSessionModel.ExamBoard
			End If
		End Get
	End Property

	Public ReadOnly Property [ExamBoard_Label]() As String
		Get
			Dim outLabel As String = ""
			If UserGetLabelDsc("ExamBoard", outLabel) = False Then
				outLabel = XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
			End If
			Return outLabel
		End Get
	End Property

	''' <summary>
	''' ExamBoard is shown under Notspecified whatever its value.
	''' </summary>
	Public ReadOnly Property [ExamBoard_Visible]() As Boolean
		Get
			Dim uiVisible As Boolean
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ExamBoard")

			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					uiVisible = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					uiVisible = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					uiVisible = True
				Case Else ' NotImplemented
					uiVisible = False
			End Select
			Return uiVisible
		End Get
	End Property

	' VATCode
	Public ReadOnly Property VATCode() As Guid Implements ILKExamSessionViewModel.VATCode
		Get

			' VATCode follows the same Guid pattern.
			If Bootstrapper.IsDesignMode OrElse LKExamSessionModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else

				Return LKExamSessionModel.VATCode
			End If
		End Get
	End Property

	Public ReadOnly Property [VATCode_Label]() As String
		Get
			Dim outLabel As String = ""
			If UserGetLabelDsc("VATCode", outLabel) = False Then
				' The language default passed here is "VATCode", the same text as the key.
				outLabel = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
			End If
			Return outLabel
		End Get
	End Property

	''' <summary>
	''' Notspecified shows VATCode regardless of value.
	''' </summary>
	Public ReadOnly Property [VATCode_Visible]() As Boolean
		Get
			Dim uiVisible As Boolean
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("VATCode")

			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					uiVisible = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					uiVisible = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					uiVisible = True
				Case Else ' NotImplemented
					uiVisible = False
			End Select
			Return uiVisible
		End Get
	End Property

	' AdditionalInformationForm
	Public ReadOnly Property AdditionalInformationForm() As Guid? Implements ILKExamSessionViewModel.AdditionalInformationForm
		Get

			' As with the other nullable Guids, the fallback is a present value, not Nothing.
			If Bootstrapper.IsDesignMode OrElse LKExamSessionModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else

				' Returns the model's value when present and Nothing otherwise.
				If LKExamSessionModel IsNot Nothing AndAlso Not LKExamSessionModel.AdditionalInformationForm Is Nothing Then
					Return LKExamSessionModel.AdditionalInformationForm
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property [AdditionalInformationForm_Label]() As String
		Get
			Dim outLabel As String = ""
			If UserGetLabelDsc("AdditionalInformationForm", outLabel) = False Then
				outLabel = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
			End If
			Return outLabel
		End Get
	End Property

	Public ReadOnly Property [AdditionalInformationForm_Visible]() As Boolean
		Get
			Dim uiVisible As Boolean
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("AdditionalInformationForm")

			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					uiVisible = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					uiVisible = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Hidden under Notspecified only when no form is set.
					If AdditionalInformationForm Is Nothing Then
						uiVisible = False
					Else
						uiVisible = True
					End If
				Case Else ' NotImplemented
					uiVisible = False
			End Select
			Return uiVisible
		End Get
	End Property

	' OpenDate
	Public ReadOnly Property OpenDate() As Date Implements ILKExamSessionViewModel.OpenDate
		Get

			' Fixed 1 January 2000 fallback, so OpenDate is visible and formatted in design mode.
			If Bootstrapper.IsDesignMode OrElse LKExamSessionModel Is Nothing Then
				Return CType("01-Jan-2000", Date)
			Else

				Return LKExamSessionModel.OpenDate
			End If
		End Get
	End Property

	Public ReadOnly Property [OpenDate_Formatted]() As String
		Get
			Dim outFormatted As String = ""
			If UserGetFormattedValue("OpenDate", outFormatted) = False Then
				' Same pattern and UI culture as the other date strings; a model date of
				' Date.MinValue would still format, as "01-Jan-01" under an English UI culture.
				outFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OpenDate)
			End If

			Return outFormatted
		End Get
	End Property

	Public ReadOnly Property [OpenDate_Label]() As String
		Get
			Dim outLabel As String = ""
			If UserGetLabelDsc("OpenDate", outLabel) = False Then
				outLabel = XperiosLanguage.GetLanguageString("OpenDate", "Open Date")
			End If
			Return outLabel
		End Get
	End Property

	Public ReadOnly Property [OpenDate_Visible]() As Boolean
		Get
			Dim uiVisible As Boolean
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("OpenDate")

			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					uiVisible = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					uiVisible = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Hidden under Notspecified only for the default Date value.
					If OpenDate = Date.MinValue Then
						uiVisible = False
					Else
						uiVisible = True
					End If
				Case Else ' NotImplemented
					uiVisible = False
			End Select
			Return uiVisible
		End Get
	End Property

	' CloseDate
	Public ReadOnly Property CloseDate() As Date Implements ILKExamSessionViewModel.CloseDate
		Get

			' CloseDate uses the same fixed fallback date as OpenDate.
			If Bootstrapper.IsDesignMode OrElse LKExamSessionModel Is Nothing Then
				Return CType("01-Jan-2000", Date)
			Else

				Return LKExamSessionModel.CloseDate
			End If
		End Get
	End Property

	Public ReadOnly Property [CloseDate_Formatted]() As String
		Get
			Dim outFormatted As String = ""
			If UserGetFormattedValue("CloseDate", outFormatted) = False Then
				' Formatted with the UI culture and "dd-MMM-yy", like the other three dates.
				outFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CloseDate)
			End If

			Return outFormatted
		End Get
	End Property

	Public ReadOnly Property [CloseDate_Label]() As String
		Get
			Dim outLabel As String = ""
			If UserGetLabelDsc("CloseDate", outLabel) = False Then
				outLabel = XperiosLanguage.GetLanguageString("CloseDate", "Close Date")
			End If
			Return outLabel
		End Get
	End Property

	Public ReadOnly Property [CloseDate_Visible]() As Boolean
		Get
			Dim uiVisible As Boolean
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CloseDate")

			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					uiVisible = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					uiVisible = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Hidden under Notspecified only for the default Date value.
					If CloseDate = Date.MinValue Then
						uiVisible = False
					Else
						uiVisible = True
					End If
				Case Else ' NotImplemented
					uiVisible = False
			End Select
			Return uiVisible
		End Get
	End Property

	' RequestSubject
	Public ReadOnly Property RequestSubject() As Boolean Implements ILKExamSessionViewModel.RequestSubject
		Get

			' Boolean fields fall back to False in design mode or without a model.
			If Bootstrapper.IsDesignMode OrElse LKExamSessionModel Is Nothing Then
				Return False
			Else

				Return LKExamSessionModel.RequestSubject
			End If
		End Get
	End Property

	Public ReadOnly Property [RequestSubject_Label]() As String
		Get
			Dim outLabel As String = ""
			If UserGetLabelDsc("RequestSubject", outLabel) = False Then
				outLabel = XperiosLanguage.GetLanguageString("RequestSubject", "Request Subject")
			End If
			Return outLabel
		End Get
	End Property

	''' <summary>
	''' Notspecified shows a Boolean field whether it is True or False; only the hook can hide it.
	''' </summary>
	Public ReadOnly Property [RequestSubject_Visible]() As Boolean
		Get
			Dim uiVisible As Boolean
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("RequestSubject")

			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					uiVisible = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					uiVisible = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					uiVisible = True
				Case Else ' NotImplemented
					uiVisible = False
			End Select
			Return uiVisible
		End Get
	End Property

	' RequestGrade
	Public ReadOnly Property RequestGrade() As Boolean Implements ILKExamSessionViewModel.RequestGrade
		Get

			' Same Boolean fallback of False.
			If Bootstrapper.IsDesignMode OrElse LKExamSessionModel Is Nothing Then
				Return False
			Else

				Return LKExamSessionModel.RequestGrade
			End If
		End Get
	End Property

	Public ReadOnly Property [RequestGrade_Label]() As String
		Get
			Dim outLabel As String = ""
			If UserGetLabelDsc("RequestGrade", outLabel) = False Then
				outLabel = XperiosLanguage.GetLanguageString("RequestGrade", "Request Grade")
			End If
			Return outLabel
		End Get
	End Property

	''' <summary>
	''' Shown under Notspecified regardless of the flag's value.
	''' </summary>
	Public ReadOnly Property [RequestGrade_Visible]() As Boolean
		Get
			Dim uiVisible As Boolean
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("RequestGrade")

			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					uiVisible = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					uiVisible = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					uiVisible = True
				Case Else ' NotImplemented
					uiVisible = False
			End Select
			Return uiVisible
		End Get
	End Property

	' RequestTimeSlot
	Public ReadOnly Property RequestTimeSlot() As Boolean Implements ILKExamSessionViewModel.RequestTimeSlot
		Get

			' Same Boolean fallback of False.
			If Bootstrapper.IsDesignMode OrElse LKExamSessionModel Is Nothing Then
				Return False
			Else

				Return LKExamSessionModel.RequestTimeSlot
			End If
		End Get
	End Property

	Public ReadOnly Property [RequestTimeSlot_Label]() As String
		Get
			Dim outLabel As String = ""
			If UserGetLabelDsc("RequestTimeSlot", outLabel) = False Then
				outLabel = XperiosLanguage.GetLanguageString("RequestTimeSlot", "Request Time Slot")
			End If
			Return outLabel
		End Get
	End Property

	''' <summary>
	''' Shown under Notspecified regardless of the flag's value.
	''' </summary>
	Public ReadOnly Property [RequestTimeSlot_Visible]() As Boolean
		Get
			Dim uiVisible As Boolean
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("RequestTimeSlot")

			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					uiVisible = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					uiVisible = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					uiVisible = True
				Case Else ' NotImplemented
					uiVisible = False
			End Select
			Return uiVisible
		End Get
	End Property

	' RequestUnavailableDates
	Public ReadOnly Property RequestUnavailableDates() As Boolean Implements ILKExamSessionViewModel.RequestUnavailableDates
		Get

			' Same Boolean fallback of False.
			If Bootstrapper.IsDesignMode OrElse LKExamSessionModel Is Nothing Then
				Return False
			Else

				Return LKExamSessionModel.RequestUnavailableDates
			End If
		End Get
	End Property

	Public ReadOnly Property [RequestUnavailableDates_Label]() As String
		Get
			Dim outLabel As String = ""
			If UserGetLabelDsc("RequestUnavailableDates", outLabel) = False Then
				outLabel = XperiosLanguage.GetLanguageString("RequestUnavailableDates", "Request Unavailable Dates")
			End If
			Return outLabel
		End Get
	End Property

	''' <summary>
	''' Shown under Notspecified regardless of the flag's value.
	''' </summary>
	Public ReadOnly Property [RequestUnavailableDates_Visible]() As Boolean
		Get
			Dim uiVisible As Boolean
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("RequestUnavailableDates")

			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					uiVisible = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					uiVisible = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					uiVisible = True
				Case Else ' NotImplemented
					uiVisible = False
			End Select
			Return uiVisible
		End Get
	End Property

	' RequestTeacherPermission
	Public ReadOnly Property RequestTeacherPermission() As Boolean Implements ILKExamSessionViewModel.RequestTeacherPermission
		Get

			' Same Boolean fallback of False.
			If Bootstrapper.IsDesignMode OrElse LKExamSessionModel Is Nothing Then
				Return False
			Else

				Return LKExamSessionModel.RequestTeacherPermission
			End If
		End Get
	End Property

	Public ReadOnly Property [RequestTeacherPermission_Label]() As String
		Get
			Dim outLabel As String = ""
			If UserGetLabelDsc("RequestTeacherPermission", outLabel) = False Then
				outLabel = XperiosLanguage.GetLanguageString("RequestTeacherPermission", "Request Teacher Permission")
			End If
			Return outLabel
		End Get
	End Property

	''' <summary>
	''' Shown under Notspecified regardless of the flag's value.
	''' </summary>
	Public ReadOnly Property [RequestTeacherPermission_Visible]() As Boolean
		Get
			Dim uiVisible As Boolean
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("RequestTeacherPermission")

			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					uiVisible = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					uiVisible = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					uiVisible = True
				Case Else ' NotImplemented
					uiVisible = False
			End Select
			Return uiVisible
		End Get
	End Property

	' RequestPrerequisite
	Public ReadOnly Property RequestPrerequisite() As Boolean Implements ILKExamSessionViewModel.RequestPrerequisite
		Get

			' Same Boolean fallback of False.
			If Bootstrapper.IsDesignMode OrElse LKExamSessionModel Is Nothing Then
				Return False
			Else

				Return LKExamSessionModel.RequestPrerequisite
			End If
		End Get
	End Property

	Public ReadOnly Property [RequestPrerequisite_Label]() As String
		Get
			Dim outLabel As String = ""
			If UserGetLabelDsc("RequestPrerequisite", outLabel) = False Then
				outLabel = XperiosLanguage.GetLanguageString("RequestPrerequisite", "Request Prerequisite")
			End If
			Return outLabel
		End Get
	End Property

	''' <summary>
	''' Shown under Notspecified regardless of the flag's value; PrerequisiteQuestion's visibility
	''' is decided separately and does not consult this flag.
	''' </summary>
	Public ReadOnly Property [RequestPrerequisite_Visible]() As Boolean
		Get
			Dim uiVisible As Boolean
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("RequestPrerequisite")

			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					uiVisible = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					uiVisible = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					uiVisible = True
				Case Else ' NotImplemented
					uiVisible = False
			End Select
			Return uiVisible
		End Get
	End Property

	' PrerequisiteQuestion
	Public ReadOnly Property PrerequisiteQuestion() As String Implements ILKExamSessionViewModel.PrerequisiteQuestion
		Get

			' PrerequisiteQuestion follows the standard string pattern with a non-empty literal
			' fallback.
			If Bootstrapper.IsDesignMode OrElse LKExamSessionModel Is Nothing Then
				Return "(PrerequisiteQuestion Value)"
			Else

				Return LKExamSessionModel.PrerequisiteQuestion
			End If
		End Get
	End Property

	Public ReadOnly Property [PrerequisiteQuestion_Label]() As String
		Get
			Dim outLabel As String = ""
			If UserGetLabelDsc("PrerequisiteQuestion", outLabel) = False Then
				outLabel = XperiosLanguage.GetLanguageString("PrerequisiteQuestion", "Prerequisite Question")
			End If
			Return outLabel
		End Get
	End Property

	Public ReadOnly Property [PrerequisiteQuestion_Visible]() As Boolean
		Get
			Dim uiVisible As Boolean
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PrerequisiteQuestion")

			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					uiVisible = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					uiVisible = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Depends only on the text being present, not on RequestPrerequisite, so a
					' question can show while the request flag is False.
					If PrerequisiteQuestion = "" Then
						uiVisible = False
					Else
						uiVisible = True
					End If
				Case Else ' NotImplemented
					uiVisible = False
			End Select
			Return uiVisible
		End Get
	End Property

	' RequestPrerequisiteDate
	Public ReadOnly Property RequestPrerequisiteDate() As Boolean Implements ILKExamSessionViewModel.RequestPrerequisiteDate
		Get

			' Same Boolean fallback of False.
			If Bootstrapper.IsDesignMode OrElse LKExamSessionModel Is Nothing Then
				Return False
			Else

				Return LKExamSessionModel.RequestPrerequisiteDate
			End If
		End Get
	End Property

	Public ReadOnly Property [RequestPrerequisiteDate_Label]() As String
		Get
			Dim outLabel As String = ""
			If UserGetLabelDsc("RequestPrerequisiteDate", outLabel) = False Then
				outLabel = XperiosLanguage.GetLanguageString("RequestPrerequisiteDate", "Request Prerequisite Date")
			End If
			Return outLabel
		End Get
	End Property

	Public ReadOnly Property [RequestPrerequisiteDate_Visible]() As Boolean
		Get
			Dim uiVisible As Boolean
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("RequestPrerequisiteDate")

			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					uiVisible = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					uiVisible = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					uiVisible = True
				Case Else ' NotImplemented
					uiVisible = False
			End Select
			Return uiVisible
		End Get
	End Property

	' ImageExists
	Public ReadOnly Property ImageExists() As Boolean Implements ILKExamSessionViewModel.ImageExists
		Get

			' Same Boolean fallback of False; no image is checked here, only the model's flag is
			' read.
			If Bootstrapper.IsDesignMode OrElse LKExamSessionModel Is Nothing Then
				Return False
			Else

				Return LKExamSessionModel.ImageExists
			End If
		End Get
	End Property

	Public ReadOnly Property [ImageExists_Label]() As String
		Get
			Dim outLabel As String = ""
			If UserGetLabelDsc("ImageExists", outLabel) = False Then
				outLabel = XperiosLanguage.GetLanguageString("ImageExists", "Image Exists")
			End If
			Return outLabel
		End Get
	End Property

	''' <summary>
	''' Shown under Notspecified regardless of the flag's value.
	''' </summary>
	Public ReadOnly Property [ImageExists_Visible]() As Boolean
		Get
			Dim uiVisible As Boolean
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ImageExists")

			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					uiVisible = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					uiVisible = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					uiVisible = True
				Case Else ' NotImplemented
					uiVisible = False
			End Select
			Return uiVisible
		End Get
	End Property

	' Tags
	Public ReadOnly Property Tags() As String Implements ILKExamSessionViewModel.Tags
		Get

			' Tags is returned as a single string exactly as the model holds it; no splitting
			' happens here.
			If Bootstrapper.IsDesignMode OrElse LKExamSessionModel Is Nothing Then
				Return "(Tags Value)"
			Else

				Return LKExamSessionModel.Tags
			End If
		End Get
	End Property

	Public ReadOnly Property [Tags_Label]() As String
		Get
			Dim outLabel As String = ""
			If UserGetLabelDsc("Tags", outLabel) = False Then
				outLabel = XperiosLanguage.GetLanguageString("Tags", "Tags")
			End If
			Return outLabel
		End Get
	End Property

	Public ReadOnly Property [Tags_Visible]() As Boolean
		Get
			Dim uiVisible As Boolean
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Tags")

			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					uiVisible = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					uiVisible = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Empty or Nothing tags hide the field when the hook does not decide.
					If Tags = "" Then
						uiVisible = False
					Else
						uiVisible = True
					End If
				Case Else ' NotImplemented
					uiVisible = False
			End Select
			Return uiVisible
		End Get
	End Property

	' RequestTeacherText
	Public ReadOnly Property RequestTeacherText() As String Implements ILKExamSessionViewModel.RequestTeacherText
		Get

			' RequestTeacherText follows the standard string pattern.
			If Bootstrapper.IsDesignMode OrElse LKExamSessionModel Is Nothing Then
				Return "(RequestTeacherText Value)"
			Else

				Return LKExamSessionModel.RequestTeacherText
			End If
		End Get
	End Property

	Public ReadOnly Property [RequestTeacherText_Label]() As String
		Get
			Dim outLabel As String = ""
			If UserGetLabelDsc("RequestTeacherText", outLabel) = False Then
				outLabel = XperiosLanguage.GetLanguageString("RequestTeacherText", "Request Teacher Text")
			End If
			Return outLabel
		End Get
	End Property

	Public ReadOnly Property [RequestTeacherText_Visible]() As Boolean
		Get
			Dim uiVisible As Boolean
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("RequestTeacherText")

			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					uiVisible = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					uiVisible = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Shown under Notspecified only when text is present, independent of
					' RequestTeacherPermission.
					If RequestTeacherText = "" Then
						uiVisible = False
					Else
						uiVisible = True
					End If
				Case Else ' NotImplemented
					uiVisible = False
			End Select
			Return uiVisible
		End Get
	End Property

	' CertificateOffered
	Public ReadOnly Property CertificateOffered() As Boolean Implements ILKExamSessionViewModel.CertificateOffered
		Get

			' Same Boolean fallback of False.
			If Bootstrapper.IsDesignMode OrElse LKExamSessionModel Is Nothing Then
				Return False
			Else

				Return LKExamSessionModel.CertificateOffered
			End If
		End Get
	End Property

	Public ReadOnly Property [CertificateOffered_Label]() As String
		Get
			Dim outLabel As String = ""
			If UserGetLabelDsc("CertificateOffered", outLabel) = False Then
				outLabel = XperiosLanguage.GetLanguageString("CertificateOffered", "Certificate Offered")
			End If
			Return outLabel
		End Get
	End Property

	''' <summary>
	''' Shown under Notspecified regardless of the flag's value.
	''' </summary>
	Public ReadOnly Property [CertificateOffered_Visible]() As Boolean
		Get
			Dim uiVisible As Boolean
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CertificateOffered")

			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					uiVisible = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					uiVisible = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					uiVisible = True
				Case Else ' NotImplemented
					uiVisible = False
			End Select
			Return uiVisible
		End Get
	End Property

	' CertificateCost
	Public ReadOnly Property CertificateCost() As Decimal Implements ILKExamSessionViewModel.CertificateCost
		Get

			If Bootstrapper.IsDesignMode OrElse LKExamSessionModel Is Nothing Then
				' The design-mode and missing-model fallback is 1, not 0, so
				' CertificateCost_Visible shows the field in that state.
				Return 1
			Else

				Return LKExamSessionModel.CertificateCost
			End If
		End Get
	End Property

	Public ReadOnly Property [CertificateCost_Formatted]() As String
		Get
			Dim outFormatted As String = ""
			If UserGetFormattedValue("CertificateCost", outFormatted) = False Then
				' Unlike the dates, no provider is passed, so the currency format follows the
				' thread's current culture rather than the UI culture; for example 1 under an
				' English (UK) culture becomes "£1.00".
				outFormatted = String.Format("{0:c}", CertificateCost)
			End If

			Return outFormatted
		End Get
	End Property

	Public ReadOnly Property [CertificateCost_Label]() As String
		Get
			Dim outLabel As String = ""
			If UserGetLabelDsc("CertificateCost", outLabel) = False Then
				outLabel = XperiosLanguage.GetLanguageString("CertificateCost", "Certificate Cost")
			End If
			Return outLabel
		End Get
	End Property

	Public ReadOnly Property [CertificateCost_Visible]() As Boolean
		Get
			Dim uiVisible As Boolean
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CertificateCost")

			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					uiVisible = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					uiVisible = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' A zero cost hides the field under Notspecified; any non-zero amount,
					' negative included, shows it.
					If CertificateCost = 0 Then
						uiVisible = False
					Else
						uiVisible = True
					End If
				Case Else ' NotImplemented
					uiVisible = False
			End Select
			Return uiVisible
		End Get
	End Property

	' Archive
	Public Overrides ReadOnly Property Archive() As Boolean
		Get

			' Overrides the base Archive so it follows the current model, with False as the
			' fallback.
			If Bootstrapper.IsDesignMode OrElse LKExamSessionModel Is Nothing Then
				Return False
			Else

				Return LKExamSessionModel.Archive
			End If
		End Get
	End Property

	Public ReadOnly Property [Archive_Label]() As String
		Get
			Dim outLabel As String = ""
			If UserGetLabelDsc("Archive", outLabel) = False Then
				outLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
			End If
			Return outLabel
		End Get
	End Property

	''' <summary>
	''' Shown under Notspecified regardless of the flag's value.
	''' </summary>
	Public ReadOnly Property [Archive_Visible]() As Boolean
		Get
			Dim uiVisible As Boolean
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Archive")

			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					uiVisible = False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					uiVisible = True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					uiVisible = True
				Case Else ' NotImplemented
					uiVisible = False
			End Select
			Return uiVisible
		End Get
	End Property

	''' <summary>
	''' Prefers the base class's display name and falls back to the session description.
	''' </summary>
	Public Overrides ReadOnly Property DisplayName() As String
		Get
			Dim dispname As String = GetDisplayName()

			' Because VB treats Nothing as equal to "", a Nothing result from GetDisplayName also
			' falls back; if ExamSessionDsc is empty too, the display name is empty.
			If dispname = "" Then dispname = ExamSessionDsc

			Return dispname
		End Get
	End Property

	''' <summary>
	''' Loads the record only once; callers can invoke it repeatedly and the fetch happens only
	''' while no model is set.
	''' </summary>
	Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)

		' When a model already exists it is kept even if its ID differs from the requested one,
		' and no proxy call is made.
		If LKExamSessionModel Is Nothing Then
			' A new proxy is created for each fetch, and the caller's ID is passed straight
			' through to the lookup.
			Dim ReplyContext As ServerLKModelReplyContext(Of LKExamSessionModel) = Await New ExamSessionProxy().ExamSessionLookupItemAsync(ID)

			' On failure the proxy's reply is converted and returned, and the model stays Nothing
			' so a later call will try again.
			If ReplyContext.Success = False Then
				Return ReplyContext.ToServerReplyContext
			End If

			' Assigning through the property rather than LKBaseModel directly raises the
			' "LKExamSessionModel" change notification for bound views.
			LKExamSessionModel = ReplyContext.Model
		End If

		' Both the already-loaded path and the successful fetch end here, returning a newly built
		' context rather than the proxy's reply.
		Return New ServerReplyContext

	End Function


End Class
