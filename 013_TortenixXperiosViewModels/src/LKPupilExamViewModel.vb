' Exposes one pupil exam record to a data-bound view, reading every value from an LKPupilExamModel
' held in the base class's LKBaseModel slot. Each field appears as a group of read-only
' properties: the raw value, a _Label text, a _Visible flag, and a _Formatted string for fees and
' dates. Labels and visibility first ask the base class's user-level hooks, keyed by the field
' name, and fall back to language strings or to a check on the value. When the designer is running
' or no model is loaded, the value getters return fixed values instead of touching the model.
' EnsureItemLoadedAsync fills the model from PupilExamProxy once, and later calls return without
' fetching.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Keeps no fields of its own; all record state lives in LKBaseModel on LKBaseViewModel, so this
''' class only reads and casts it.
''' </summary>
Public Class LKPupilExamViewModel
	Inherits LKBaseViewModel
	Implements ILKPupilExamViewModel

	''' <summary>
	''' Typed view of the base model slot, and the only member here that writes it.
	''' </summary>
	Public Property LKPupilExamModel As LKPupilExamModel Implements ILKPupilExamViewModel.LKPupilExamModel
		Get
			' DirectCast throws InvalidCastException if LKBaseModel holds some other model type;
			' Nothing passes through as Nothing, which the value getters test for.
			Return DirectCast(Me.LKBaseModel, LKPupilExamModel)
		End Get
		Set(value As LKPupilExamModel)
			Me.LKBaseModel = value
			' Only this one property name is raised here, even though every value, _Formatted and
			' _Visible property reads from the model that was just replaced.
			Me.RaisePropertyChanged("LKPupilExamModel")
		End Set
	End Property	' LKPupilExamModel

	Public Overrides ReadOnly Property ID As Guid
		Get
			' The design-mode and no-model check comes first, so ID never dereferences a missing
			' model.
			If Bootstrapper.IsDesignMode OrElse Me.LKPupilExamModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return Me.LKPupilExamModel.ID
			End If
		End Get
	End Property	' ID

	Public ReadOnly Property PupilExam_Label As String
		Get
			Dim label_lng As String = ""
			' Label pattern used for every field: if UserGetLabelDsc reports success, label_lng is
			' returned as it stands after the call; otherwise the text comes from XperiosLanguage
			' under the field-name key, with the English text as the default.
			If Me.UserGetLabelDsc("PupilExam", label_lng) = False Then
				label_lng = XperiosLanguage.GetLanguageString(
					"PupilExam",
					"Pupil Exam")
			End If
			Return label_lng
		End Get
	End Property	' PupilExam_Label

	Public ReadOnly Property PupilExam_Visible As Boolean
		Get
			' Visibility pattern used for every field: an explicit Hide or Show from
			' UserCodeCheckVisibility wins, Notspecified falls back to a rule for that field, and
			' any other enum value hides the field.
			Select Case Me.UserCodeCheckVisibility("PupilExam")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' This field has no value to test, so when nothing is specified it is always
					' shown.
					Return True

				Case Else

					Return False

			End Select
		End Get
	End Property	' PupilExam_Visible

	Public ReadOnly Property ExamCode As String Implements ILKPupilExamViewModel.ExamCode
		Get
			' Design mode returns a literal text so a layout shows something readable; a loaded
			' model's ExamCode is passed through unchanged, including Nothing.
			If Bootstrapper.IsDesignMode OrElse Me.LKPupilExamModel Is Nothing Then
				Return "(ExamCode Value)"
			Else
				Return Me.LKPupilExamModel.ExamCode
			End If
		End Get
	End Property	' ExamCode

	Public ReadOnly Property ExamCode_Label As String
		Get
			Dim label_lng As String = ""
			If Me.UserGetLabelDsc("ExamCode", label_lng) = False Then
				label_lng = XperiosLanguage.GetLanguageString(
					"ExamCode",
					"Exam Code")
			End If
			Return label_lng
		End Get
	End Property	' ExamCode_Label

	Public ReadOnly Property ExamCode_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("ExamCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' In VB, comparing a String to "" with = also treats Nothing as equal, so a
					' missing code hides the field just as an empty one does.
					If Me.ExamCode = "" Then
						Return False
					Else
						Return True
					End If

				Case Else

					Return False

			End Select
		End Get
	End Property	' ExamCode_Visible

	Public ReadOnly Property RetakeNo As Integer Implements ILKPupilExamViewModel.RetakeNo
		Get
			' Design mode and the no-model case give 1, so with Notspecified the RetakeNo_Visible
			' rule shows the field in the designer.
			If Bootstrapper.IsDesignMode OrElse Me.LKPupilExamModel Is Nothing Then
				Return 1
			Else
				Return Me.LKPupilExamModel.RetakeNo
			End If
		End Get
	End Property	' RetakeNo

	Public ReadOnly Property RetakeNo_Label As String
		Get
			Dim label_lng As String = ""
			If Me.UserGetLabelDsc("RetakeNo", label_lng) = False Then
				label_lng = XperiosLanguage.GetLanguageString(
					"RetakeNo",
					"Retake No")
			End If
			Return label_lng
		End Get
	End Property	' RetakeNo_Label

	Public ReadOnly Property RetakeNo_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("RetakeNo")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Only exactly 0 hides the field; any other number, negative ones included,
					' shows it.
					If Me.RetakeNo = 0 Then
						Return False
					Else
						Return True
					End If

				Case Else

					Return False

			End Select
		End Get
	End Property	' RetakeNo_Visible

	Public ReadOnly Property ExamFee As Decimal Implements ILKPupilExamViewModel.ExamFee
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKPupilExamModel Is Nothing Then
				Return 1
			Else
				Return Me.LKPupilExamModel.ExamFee
			End If
		End Get
	End Property	' ExamFee

	Public ReadOnly Property ExamFee_Formatted As String
		Get
			Dim value_fmt As String = ""
			' Formatted pattern: a user-supplied format for the field wins; otherwise the value is
			' formatted here.
			If Me.UserGetFormattedValue("ExamFee", value_fmt) = False Then
				' String.Format without a provider uses the thread's current culture, not the UI
				' culture used for the dates below; for example, 12.5 under en-US gives $12.50.
				value_fmt = String.Format("{0:c}", Me.ExamFee)
			End If
			Return value_fmt
		End Get
	End Property	' ExamFee_Formatted

	Public ReadOnly Property ExamFee_Label As String
		Get
			Dim label_lng As String = ""
			If Me.UserGetLabelDsc("ExamFee", label_lng) = False Then
				label_lng = XperiosLanguage.GetLanguageString(
					"ExamFee",
					"Exam Fee")
			End If
			Return label_lng
		End Get
	End Property	' ExamFee_Label

	Public ReadOnly Property ExamFee_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("ExamFee")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' A fee of exactly 0 hides the field when visibility is Notspecified, so an
					' unset fee and a free exam look the same here; nonzero values, negatives
					' included, show it.
					If Me.ExamFee = 0 Then
						Return False
					Else
						Return True
					End If

				Case Else

					Return False

			End Select
		End Get
	End Property	' ExamFee_Visible

	Public ReadOnly Property AccompanistFee As Decimal Implements ILKPupilExamViewModel.AccompanistFee
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKPupilExamModel Is Nothing Then
				Return 1
			Else
				Return Me.LKPupilExamModel.AccompanistFee
			End If
		End Get
	End Property	' AccompanistFee

	Public ReadOnly Property AccompanistFee_Formatted As String
		Get
			Dim value_fmt As String = ""
			If Me.UserGetFormattedValue("AccompanistFee", value_fmt) = False Then
				' Same fallback as ExamFee_Formatted: the current-culture currency format applied
				' to AccompanistFee.
				value_fmt = String.Format("{0:c}", Me.AccompanistFee)
			End If
			Return value_fmt
		End Get
	End Property	' AccompanistFee_Formatted

	Public ReadOnly Property AccompanistFee_Label As String
		Get
			Dim label_lng As String = ""
			If Me.UserGetLabelDsc("AccompanistFee", label_lng) = False Then
				label_lng = XperiosLanguage.GetLanguageString(
					"AccompanistFee",
					"Accompanist Fee")
			End If
			Return label_lng
		End Get
	End Property	' AccompanistFee_Label

	Public ReadOnly Property AccompanistFee_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("AccompanistFee")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Same zero rule as ExamFee: a zero accompanist fee hides the field unless a
					' user rule says Show.
					If Me.AccompanistFee = 0 Then
						Return False
					Else
						Return True
					End If

				Case Else

					Return False

			End Select
		End Get
	End Property	' AccompanistFee_Visible

	Public ReadOnly Property VenueFee As Decimal Implements ILKPupilExamViewModel.VenueFee
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKPupilExamModel Is Nothing Then
				Return 1
			Else
				Return Me.LKPupilExamModel.VenueFee
			End If
		End Get
	End Property	' VenueFee

	Public ReadOnly Property VenueFee_Formatted As String
		Get
			Dim value_fmt As String = ""
			If Me.UserGetFormattedValue("VenueFee", value_fmt) = False Then
				' Currency fallback as for the other fees, applied to VenueFee.
				value_fmt = String.Format("{0:c}", Me.VenueFee)
			End If
			Return value_fmt
		End Get
	End Property	' VenueFee_Formatted

	Public ReadOnly Property VenueFee_Label As String
		Get
			Dim label_lng As String = ""
			If Me.UserGetLabelDsc("VenueFee", label_lng) = False Then
				label_lng = XperiosLanguage.GetLanguageString(
					"VenueFee",
					"Venue Fee")
			End If
			Return label_lng
		End Get
	End Property	' VenueFee_Label

	Public ReadOnly Property VenueFee_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("VenueFee")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' A zero venue fee hides the field under Notspecified.
					If Me.VenueFee = 0 Then
						Return False
					Else
						Return True
					End If

				Case Else

					Return False

			End Select
		End Get
	End Property	' VenueFee_Visible

	Public ReadOnly Property DateOfExam As Date? Implements ILKPupilExamViewModel.DateOfExam
		Get
			' Design mode returns a fixed date so the date templates have a value to render.
			If Bootstrapper.IsDesignMode OrElse Me.LKPupilExamModel Is Nothing Then
				Return CDate("01-Jan-2000")
			Else
				' The model check repeats the outer guard; the effect is that a model with no date
				' yields Nothing through the final Return.
				If Me.LKPupilExamModel IsNot Nothing AndAlso Me.LKPupilExamModel.DateOfExam IsNot Nothing Then
					Return Me.LKPupilExamModel.DateOfExam
				End If
			End If
			Return Nothing
		End Get
	End Property	' DateOfExam

	Public ReadOnly Property DateOfExam_Formatted As String
		Get
			Dim value_fmt As String = ""
			If Me.UserGetFormattedValue("DateOfExam", value_fmt) = False Then
				' An empty If branch leaves value_fmt as "", so a missing date formats to an empty
				' string rather than throwing.
				If Me.DateOfExam Is Nothing Then
				Else
					' Uses CurrentUICulture, so month abbreviations follow the UI language, while
					' the fee formats use CurrentCulture.
					value_fmt = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DateOfExam)
				End If
			End If
			Return value_fmt
		End Get
	End Property	' DateOfExam_Formatted

	Public ReadOnly Property DateOfExam_Label As String
		Get
			Dim label_lng As String = ""
			If Me.UserGetLabelDsc("DateOfExam", label_lng) = False Then
				label_lng = XperiosLanguage.GetLanguageString(
					"DateOfExam",
					"Date Of Exam")
			End If
			Return label_lng
		End Get
	End Property	' DateOfExam_Label

	Public ReadOnly Property DateOfExam_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("DateOfExam")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' A date that is Nothing hides the field under Notspecified; any actual date
					' shows it.
					If Me.DateOfExam Is Nothing Then
						Return False
					Else
						Return True
					End If

				Case Else

					Return False

			End Select
		End Get
	End Property	' DateOfExam_Visible

	Public ReadOnly Property TimeOfExam As Date? Implements ILKPupilExamViewModel.TimeOfExam
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKPupilExamModel Is Nothing Then
				' TimeOfExam is a nullable Date like DateOfExam and uses the same design-time
				' value, so only its formatting differs.
				Return CDate("01-Jan-2000")
			Else
				If Me.LKPupilExamModel IsNot Nothing AndAlso Me.LKPupilExamModel.TimeOfExam IsNot Nothing Then
					Return Me.LKPupilExamModel.TimeOfExam
				End If
			End If
			Return Nothing
		End Get
	End Property	' TimeOfExam

	Public ReadOnly Property TimeOfExam_Formatted As String
		Get
			Dim value_fmt As String = ""
			If Me.UserGetFormattedValue("TimeOfExam", value_fmt) = False Then
				' When there is no time, value_fmt stays "".
				If Me.TimeOfExam Is Nothing Then
				Else
					' This uses the short time pattern of the UI culture, so the time of day
					' appears in this text.
					value_fmt = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:t}", Me.TimeOfExam)
				End If
			End If
			Return value_fmt
		End Get
	End Property	' TimeOfExam_Formatted

	Public ReadOnly Property TimeOfExam_Label As String
		Get
			Dim label_lng As String = ""
			If Me.UserGetLabelDsc("TimeOfExam", label_lng) = False Then
				label_lng = XperiosLanguage.GetLanguageString(
					"TimeOfExam",
					"Time Of Exam")
			End If
			Return label_lng
		End Get
	End Property	' TimeOfExam_Label

	Public ReadOnly Property TimeOfExam_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("TimeOfExam")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Same rule as DateOfExam_Visible: only Nothing hides the field.
					If Me.TimeOfExam Is Nothing Then
						Return False
					Else
						Return True
					End If

				Case Else

					Return False

			End Select
		End Get
	End Property	' TimeOfExam_Visible

	Public ReadOnly Property Length As Integer Implements ILKPupilExamViewModel.Length
		Get
			' Returns 1 in design mode or with no model; the model's own Length is passed through
			' otherwise.
			If Bootstrapper.IsDesignMode OrElse Me.LKPupilExamModel Is Nothing Then
				Return 1
			Else
				Return Me.LKPupilExamModel.Length
			End If
		End Get
	End Property	' Length

	Public ReadOnly Property Length_Label As String
		Get
			Dim label_lng As String = ""
			If Me.UserGetLabelDsc("Length", label_lng) = False Then
				label_lng = XperiosLanguage.GetLanguageString(
					"Length",
					"Length")
			End If
			Return label_lng
		End Get
	End Property	' Length_Label

	Public ReadOnly Property Length_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("Length")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' A Length of 0 hides the field when visibility is Notspecified.
					If Me.Length = 0 Then
						Return False
					Else
						Return True
					End If

				Case Else

					Return False

			End Select
		End Get
	End Property	' Length_Visible

	Public ReadOnly Property Notes As String Implements ILKPupilExamViewModel.Notes
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKPupilExamModel Is Nothing Then
				' Literal design-time text; with a loaded model the stored Notes are returned as
				' they are.
				Return "(Notes Value)"
			Else
				Return Me.LKPupilExamModel.Notes
			End If
		End Get
	End Property	' Notes

	Public ReadOnly Property Notes_Label As String
		Get
			Dim label_lng As String = ""
			If Me.UserGetLabelDsc("Notes", label_lng) = False Then
				label_lng = XperiosLanguage.GetLanguageString(
					"Notes",
					"Notes")
			End If
			Return label_lng
		End Get
	End Property	' Notes_Label

	Public ReadOnly Property Notes_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("Notes")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Nothing and "" both hide Notes here, because VB's = comparison treats a
					' Nothing string as empty.
					If Me.Notes = "" Then
						Return False
					Else
						Return True
					End If

				Case Else

					Return False

			End Select
		End Get
	End Property	' Notes_Visible

	Public ReadOnly Property Accepted As Boolean Implements ILKPupilExamViewModel.Accepted
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKPupilExamModel Is Nothing Then
				' False in design mode or with no model, which is also a valid stored value, so
				' callers cannot tell the two apart from this property.
				Return False
			Else
				Return Me.LKPupilExamModel.Accepted
			End If
		End Get
	End Property	' Accepted

	Public ReadOnly Property Accepted_Label As String
		Get
			Dim label_lng As String = ""
			If Me.UserGetLabelDsc("Accepted", label_lng) = False Then
				label_lng = XperiosLanguage.GetLanguageString(
					"Accepted",
					"Accepted")
			End If
			Return label_lng
		End Get
	End Property	' Accepted_Label

	Public ReadOnly Property Accepted_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("Accepted")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Accepted is always shown when Notspecified, whether its value is True or
					' False, because a False value still means something.
					Return True

				Case Else

					Return False

			End Select
		End Get
	End Property	' Accepted_Visible

	Public ReadOnly Property LevelAchieved As String Implements ILKPupilExamViewModel.LevelAchieved
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKPupilExamModel Is Nothing Then
				Return "(LevelAchieved Value)"
			Else
				Return Me.LKPupilExamModel.LevelAchieved
			End If
		End Get
	End Property	' LevelAchieved

	Public ReadOnly Property LevelAchieved_Label As String
		Get
			Dim label_lng As String = ""
			If Me.UserGetLabelDsc("LevelAchieved", label_lng) = False Then
				label_lng = XperiosLanguage.GetLanguageString(
					"LevelAchieved",
					"Level Achieved")
			End If
			Return label_lng
		End Get
	End Property	' LevelAchieved_Label

	Public ReadOnly Property LevelAchieved_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("LevelAchieved")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' An empty or Nothing LevelAchieved hides the field, by the same VB string
					' rule as Notes.
					If Me.LevelAchieved = "" Then
						Return False
					Else
						Return True
					End If

				Case Else

					Return False

			End Select
		End Get
	End Property	' LevelAchieved_Visible

	Public ReadOnly Property LastLetter As Integer Implements ILKPupilExamViewModel.LastLetter
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKPupilExamModel Is Nothing Then
				' Returns 1 in design mode or with no model, so the field is visible in the
				' designer.
				Return 1
			Else
				Return Me.LKPupilExamModel.LastLetter
			End If
		End Get
	End Property	' LastLetter

	Public ReadOnly Property LastLetter_Label As String
		Get
			Dim label_lng As String = ""
			If Me.UserGetLabelDsc("LastLetter", label_lng) = False Then
				label_lng = XperiosLanguage.GetLanguageString(
					"LastLetter",
					"Last Letter")
			End If
			Return label_lng
		End Get
	End Property	' LastLetter_Label

	Public ReadOnly Property LastLetter_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("LastLetter")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' A LastLetter of 0 hides the field under Notspecified.
					If Me.LastLetter = 0 Then
						Return False
					Else
						Return True
					End If

				Case Else

					Return False

			End Select
		End Get
	End Property	' LastLetter_Visible

	Public ReadOnly Property PupilID As Guid Implements ILKPupilExamViewModel.PupilID
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKPupilExamModel Is Nothing Then
				' A fixed Guid is returned when there is no model; PupilID is not nullable, so
				' there is no Nothing case.
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return Me.LKPupilExamModel.PupilID
			End If
		End Get
	End Property	' PupilID

	Public ReadOnly Property PupilID_Label As String
		Get
			Dim label_lng As String = ""
			If Me.UserGetLabelDsc("PupilID", label_lng) = False Then
				label_lng = XperiosLanguage.GetLanguageString(
					"PupilID",
					"Pupil ID")
			End If
			Return label_lng
		End Get
	End Property	' PupilID_Label

	Public ReadOnly Property PupilID_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' A non-nullable identifier has no empty state tested here, so the field shows
					' unless a user rule hides it.
					Return True

				Case Else

					Return False

			End Select
		End Get
	End Property	' PupilID_Visible

	Public ReadOnly Property ExamBoard As Guid Implements ILKPupilExamViewModel.ExamBoard
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKPupilExamModel Is Nothing Then
				' Same fixed-Guid fallback as PupilID.
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return Me.LKPupilExamModel.ExamBoard
			End If
		End Get
	End Property	' ExamBoard

	Public ReadOnly Property ExamBoard_Label As String
		Get
			Dim label_lng As String = ""
			If Me.UserGetLabelDsc("ExamBoard", label_lng) = False Then
				label_lng = XperiosLanguage.GetLanguageString(
					"ExamBoard",
					"Exam Board")
			End If
			Return label_lng
		End Get
	End Property	' ExamBoard_Label

	Public ReadOnly Property ExamBoard_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("ExamBoard")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' As with PupilID, the field is always shown when Notspecified.
					Return True

				Case Else

					Return False

			End Select
		End Get
	End Property	' ExamBoard_Visible

	Public ReadOnly Property TeacherID As Guid? Implements ILKPupilExamViewModel.TeacherID
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKPupilExamModel Is Nothing Then
				' The design-time branch returns a non-Nothing Guid, so TeacherID_Visible shows
				' the field in the designer.
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				' A loaded model with no teacher reaches the final Return Nothing.
				If Me.LKPupilExamModel IsNot Nothing AndAlso Me.LKPupilExamModel.TeacherID IsNot Nothing Then
					Return Me.LKPupilExamModel.TeacherID
				End If
			End If
			Return Nothing
		End Get
	End Property	' TeacherID

	Public ReadOnly Property TeacherID_Label As String
		Get
			Dim label_lng As String = ""
			If Me.UserGetLabelDsc("TeacherID", label_lng) = False Then
				label_lng = XperiosLanguage.GetLanguageString(
					"TeacherID",
					"Teacher ID")
			End If
			Return label_lng
		End Get
	End Property	' TeacherID_Label

	Public ReadOnly Property TeacherID_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("TeacherID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Only a Nothing TeacherID hides the field; any Guid value counts as present.
					If Me.TeacherID Is Nothing Then
						Return False
					Else
						Return True
					End If

				Case Else

					Return False

			End Select
		End Get
	End Property	' TeacherID_Visible

	Public ReadOnly Property Grade As String Implements ILKPupilExamViewModel.Grade
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKPupilExamModel Is Nothing Then
				Return "(Grade Value)"
			Else
				Return Me.LKPupilExamModel.Grade
			End If
		End Get
	End Property	' Grade

	Public ReadOnly Property Grade_Label As String
		Get
			Dim label_lng As String = ""
			If Me.UserGetLabelDsc("Grade", label_lng) = False Then
				label_lng = XperiosLanguage.GetLanguageString(
					"Grade",
					"Grade")
			End If
			Return label_lng
		End Get
	End Property	' Grade_Label

	Public ReadOnly Property Grade_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("Grade")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' An empty or Nothing Grade hides the field under Notspecified.
					If Me.Grade = "" Then
						Return False
					Else
						Return True
					End If

				Case Else

					Return False

			End Select
		End Get
	End Property	' Grade_Visible


	Public Overrides ReadOnly Property DisplayName As String
		Get
			' The base GetDisplayName result is used first; "" or Nothing (equal to "" under VB's
			' = rule) makes ExamCode the fallback.
			Dim result As String = Me.GetDisplayName()
			If result = "" Then
				' In design mode or with no model this gives ExamCode's literal text, and with a
				' model whose code is Nothing the result is Nothing.
				result = Me.ExamCode
			End If
			Return result
		End Get
	End Property

	''' <summary>
	''' Loads the record once: if any model is already set, success is returned at once and the ID
	''' argument is not looked at, so a different ID does not trigger a reload.
	''' </summary>
	Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
		If Me.LKPupilExamModel IsNot Nothing Then
			' A new, default ServerReplyContext is treated as success by the caller, the same
			' value the final Return gives after a load.
			Return New ServerReplyContext()
		End If

		' Get the data
		Dim rc As ServerLKModelReplyContext(Of LKPupilExamModel) = Await (New PupilExamProxy()).PupilExamLookupItemAsync(ID)

		' Fail?
		If Not rc.Success Then Return rc.ToServerReplyContext()

		' Update the model
		Me.LKPupilExamModel = rc.Model

		' Success is reported with a new context rather than rc itself, so any extra data in the
		' proxy reply is not passed back to the caller.
		Return New ServerReplyContext()
	End Function

End Class
