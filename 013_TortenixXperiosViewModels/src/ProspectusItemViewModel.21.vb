' Extends the prospectus item view model with read-only display properties for fields of the
' teacher record reached through TeacherID_TeacherLK. Each field follows one pattern: a value
' property reads the looked-up record, or returns a sample value when Bootstrapper reports design
' mode; beside it sit an optional _Formatted string, a _Label string and a _Visible flag. The
' _Formatted, _Label and _Visible getters first let the overridable hooks UserGetFormattedValue,
' UserGetLabelDsc and UserCodeCheckVisibility decide. Only when a hook declines do they fall back
' to built-in formatting, a language-table lookup or a rule based on the value. Nothing shown here
' writes to the record, and every getter recomputes its result on each read, so a binding sees the
' current lookup whenever it re-reads.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports System.Threading
Imports Tortenix.Xperios.Client
Imports System.Runtime.CompilerServices
Imports VelneNor.SDK
Imports VelneNor.SDKCore
Imports Tortenix.Xperios.Models
Imports SkiaSharp
Imports System.Net.Http

Imports System.ComponentModel.DataAnnotations

Public Partial Class ProspectusItemViewModel
	Inherits ListModifyItemBaseViewModel
	Implements IDragAndDropCollectionViewModel

#Region "properties"
#Region "Teacher(JCC)"

       'START TeacherID_DBSCheckRef vmprop
	Public ReadOnly Property TeacherID_DBSCheckRef_Visible As Boolean
		Get
			' Visibility is decided in three layers. A Hide or Show answer from the user-code hook
			' wins outright. With Notspecified, any view mode other than Normal shows the field so
			' it can be filled in, while Normal mode shows it only when it is not the empty
			' string. Any other enum value hides it.
			Select Case UserCodeCheckVisibility("TeacherID_DBSCheckRef")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode <> XperiosModuleMode.Normal Then Return True
					If TeacherID_DBSCheckRef = "" Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
       'END TeacherID_DBSCheckRef vmprop

       'START TeacherID_DBSFormSentToContactDate vmprop
       <VSEditor("tblTeacher", "DBSFormSentToContactDate")>
	Public ReadOnly Property TeacherID_DBSFormSentToContactDate As Date?
		Get
			' In design mode the string literal is turned into a Date by Visual Basic's implicit
			' conversion. This gives the designer a non-empty sample, so the date formatting and
			' visibility can be previewed without a loaded teacher.
			If (Bootstrapper.IsDesignMode) Then Return "01-Jan-2000" 
			' The null-conditional access yields Nothing instead of throwing when no teacher
			' record is looked up. The _Formatted and _Visible getters therefore test HasValue or
			' Is Nothing before using the value.
			Return TeacherID_TeacherLK?.DBSFormSentToContactDate
		End Get
	End Property
	Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Formatted() As String
		Get
			Dim formattedValue As String = ""
			' UserGetFormattedValue fills formattedValue by reference and returns True when it has
			' supplied the text. The built-in format is used only on False, so a hook that returns
			' True with an empty string produces empty text.
			If Not UserGetFormattedValue("TeacherID_DBSFormSentToContactDate", formattedValue) Then
				' A missing date leaves the result as the empty string. Otherwise the dd-MMM-yy
				' pattern renders a two-digit day, the abbreviated month name and a two-digit
				' year, and the month name follows the current UI culture.
				If TeacherID_DBSFormSentToContactDate.HasValue Then
					formattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSFormSentToContactDate)
				End If
			End If
			Return formattedValue
		End Get
	End Property
	Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Label() As String
		Get
			Dim formattedValue As String = ""
			' The label hook works the same way as the format hook. On fallback the language table
			' is queried with the bare column name as the key, while the hook is asked with the
			' TeacherID_ prefixed name.
			If Not UserGetLabelDsc("TeacherID_DBSFormSentToContactDate", formattedValue) Then
				formattedValue = XperiosLanguage.GetLanguageString("DBSFormSentToContactDate", "DBSForm Sent To Contact Date")
			End If
			Return formattedValue
		End Get
	End Property
	Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TeacherID_DBSFormSentToContactDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode <> XperiosModuleMode.Normal Then Return True
					' In Normal mode a date field with no value is hidden, which also covers the
					' case where no teacher is loaded, because the value property then returns
					' Nothing.
					If TeacherID_DBSFormSentToContactDate Is Nothing Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
       'END TeacherID_DBSFormSentToContactDate vmprop

       'START TeacherID_DBSFormReturnedFromContactDate vmprop
       <VSEditor("tblTeacher", "DBSFormReturnedFromContactDate")>
	Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate As Date?
		Get
			' Same design-mode sample as the other date fields, converted implicitly from the
			' literal.
			If (Bootstrapper.IsDesignMode) Then Return "01-Jan-2000" 
			Return TeacherID_TeacherLK?.DBSFormReturnedFromContactDate
		End Get
	End Property
	Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Formatted() As String
		Get
			Dim formattedValue As String = ""
			' The hook gets the first chance. The culture-aware dd-MMM-yy fallback applies only
			' when it returns False and a date is present.
			If Not UserGetFormattedValue("TeacherID_DBSFormReturnedFromContactDate", formattedValue) Then
				If TeacherID_DBSFormReturnedFromContactDate.HasValue Then
					formattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSFormReturnedFromContactDate)
				End If
			End If
			Return formattedValue
		End Get
	End Property
	Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Label() As String
		Get
			Dim formattedValue As String = ""
			If Not UserGetLabelDsc("TeacherID_DBSFormReturnedFromContactDate", formattedValue) Then
				formattedValue = XperiosLanguage.GetLanguageString("DBSFormReturnedFromContactDate", "DBSForm Returned From Contact Date")
			End If
			Return formattedValue
		End Get
	End Property
	Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TeacherID_DBSFormReturnedFromContactDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode <> XperiosModuleMode.Normal Then Return True
					' A returned-from-contact date that is Nothing hides the field in Normal mode
					' only. Other view modes still show it through the check just above.
					If TeacherID_DBSFormReturnedFromContactDate Is Nothing Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
       'END TeacherID_DBSFormReturnedFromContactDate vmprop

       'START TeacherID_DBSCheckNotes vmprop
       <VSEditor("tblTeacher", "DBSCheckNotes", MaxLength:=255)>
	Public ReadOnly Property TeacherID_DBSCheckNotes As String
		Get
			' Design mode returns a bracketed placeholder text instead of a real note, so the
			' bound control has something to display.
			If (Bootstrapper.IsDesignMode) Then Return "(DBSCheckNotes Value)" 
			' Nothing comes back when there is no teacher lookup. No _Formatted property exists
			' for this text field, so bindings use the raw string.
			Return TeacherID_TeacherLK?.DBSCheckNotes
		End Get
	End Property
	Public ReadOnly Property TeacherID_DBSCheckNotes_Label() As String
		Get
			Dim formattedValue As String = ""
			If Not UserGetLabelDsc("TeacherID_DBSCheckNotes", formattedValue) Then
				formattedValue = XperiosLanguage.GetLanguageString("DBSCheckNotes", "DBSCheck Notes")
			End If
			Return formattedValue
		End Get
	End Property
	Public ReadOnly Property TeacherID_DBSCheckNotes_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TeacherID_DBSCheckNotes")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode <> XperiosModuleMode.Normal Then Return True
					' Visual Basic string equality treats Nothing and "" alike. The notes are
					' therefore hidden in Normal mode both when the note is blank and when no
					' teacher is loaded.
					If TeacherID_DBSCheckNotes = "" Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
       'END TeacherID_DBSCheckNotes vmprop

       'START TeacherID_EWCRegistrationExpires vmprop
       <VSEditor("tblTeacher", "EWCRegistrationExpires")>
	Public ReadOnly Property TeacherID_EWCRegistrationExpires As Date?
		Get
			' Design-mode sample date, converted implicitly, so the expiry field can be previewed.
			If (Bootstrapper.IsDesignMode) Then Return "01-Jan-2000" 
			Return TeacherID_TeacherLK?.EWCRegistrationExpires
		End Get
	End Property
	Public ReadOnly Property TeacherID_EWCRegistrationExpires_Formatted() As String
		Get
			Dim formattedValue As String = ""
			If Not UserGetFormattedValue("TeacherID_EWCRegistrationExpires", formattedValue) Then
				' Without an override, only a present expiry date is formatted, using the UI
				' culture's abbreviated month name.
				If TeacherID_EWCRegistrationExpires.HasValue Then
					formattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_EWCRegistrationExpires)
				End If
			End If
			Return formattedValue
		End Get
	End Property
	Public ReadOnly Property TeacherID_EWCRegistrationExpires_Label() As String
		Get
			Dim formattedValue As String = ""
			If Not UserGetLabelDsc("TeacherID_EWCRegistrationExpires", formattedValue) Then
				formattedValue = XperiosLanguage.GetLanguageString("EWCRegistrationExpires", "EWCRegistration Expires")
			End If
			Return formattedValue
		End Get
	End Property
	Public ReadOnly Property TeacherID_EWCRegistrationExpires_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationExpires")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode <> XperiosModuleMode.Normal Then Return True
					' An absent expiry date hides the field in Normal mode, the same as the other
					' date fields.
					If TeacherID_EWCRegistrationExpires Is Nothing Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
       'END TeacherID_EWCRegistrationExpires vmprop

       'START TeacherID_EWCRegistrationCategory vmprop
       <VSEditor("tblTeacher", "EWCRegistrationCategory")>
	Public ReadOnly Property TeacherID_EWCRegistrationCategory As Integer
		Get
			' Design mode shows category 0, which has no flags set.
			If (Bootstrapper.IsDesignMode) Then Return 0 
			' The category is coalesced to 0 when the lookup is absent. The bit tests below and
			' the zero check in the _Visible getter then need no null handling.
			Return If(TeacherID_TeacherLK?.EWCRegistrationCategory, 0)
		End Get
	End Property
	Public ReadOnly Property TeacherID_EWCRegistrationCategory_Formatted() As String
		Get
			Dim formattedValue As String = ""
			' Without a hook override, the category is read as a set of bit flags. Each If tests
			' one mask with And and, when the bit is set, appends that option's label.
			If Not UserGetFormattedValue("TeacherID_EWCRegistrationCategory", formattedValue) Then
				If (TeacherID_EWCRegistrationCategory And 0) <> 0 Then
					' The " And " separator is added only once something is already in the string,
					' so a single flag produces just its label.
					If formattedValue <> "" Then formattedValue &= " And "
					formattedValue &= "None"
				End If
				' The tests run in the order written, not in numeric order. A value of 130 (128 +
				' 2) gives "Youth Worker And IndependantSchoolTeacher" because the 128 test comes
				' before the 2 test. A value of 3 gives "SchoolTeacher And
				' IndependantSchoolTeacher".
				If (TeacherID_EWCRegistrationCategory And 1) <> 0 Then
					If formattedValue <> "" Then formattedValue &= " And "
					formattedValue &= "SchoolTeacher"
				End If
				If (TeacherID_EWCRegistrationCategory And 1024) <> 0 Then
					If formattedValue <> "" Then formattedValue &= " And "
					formattedValue &= "Independent Special Post-16 Institution Learning Support Worker"
				End If
				If (TeacherID_EWCRegistrationCategory And 128) <> 0 Then
					If formattedValue <> "" Then formattedValue &= " And "
					formattedValue &= "Youth Worker"
				End If
				If (TeacherID_EWCRegistrationCategory And 16) <> 0 Then
					If formattedValue <> "" Then formattedValue &= " And "
					formattedValue &= "Principals and senior leaders in further education"
				End If
				' Bit 2 is checked after 1024, 128 and 16, so its label lands after theirs in the
				' joined text whenever several flags are set.
				If (TeacherID_EWCRegistrationCategory And 2) <> 0 Then
					If formattedValue <> "" Then formattedValue &= " And "
					formattedValue &= "IndependantSchoolTeacher"
				End If
				If (TeacherID_EWCRegistrationCategory And 2048) <> 0 Then
					If formattedValue <> "" Then formattedValue &= " And "
					formattedValue &= "FE Learning Support Worker"
				End If
				If (TeacherID_EWCRegistrationCategory And 256) <> 0 Then
					If formattedValue <> "" Then formattedValue &= " And "
					formattedValue &= "School Learning Support Worker"
				End If
				If (TeacherID_EWCRegistrationCategory And 32) <> 0 Then
					If formattedValue <> "" Then formattedValue &= " And "
					formattedValue &= "Adult learning practitioners"
				End If
				If (TeacherID_EWCRegistrationCategory And 4) <> 0 Then
					If formattedValue <> "" Then formattedValue &= " And "
					formattedValue &= "Independent Special Post-16 Institution Teacher"
				End If
				' The masks tested are 1, 2, 4 and so on up to 4096. Any bit outside them, for
				' example 8192, matches no test and adds no text.
				If (TeacherID_EWCRegistrationCategory And 4096) <> 0 Then
					If formattedValue <> "" Then formattedValue &= " And "
					formattedValue &= "Youth Support Worker"
				End If
				If (TeacherID_EWCRegistrationCategory And 512) <> 0 Then
					If formattedValue <> "" Then formattedValue &= " And "
					formattedValue &= "Independent School Learning Support Worker"
				End If
				If (TeacherID_EWCRegistrationCategory And 64) <> 0 Then
					If formattedValue <> "" Then formattedValue &= " And "
					formattedValue &= "Work Based Learning Practitioner"
				End If
				If (TeacherID_EWCRegistrationCategory And 8) <> 0 Then
					If formattedValue <> "" Then formattedValue &= " And "
					formattedValue &= "FE Teacher"
				End If
			End If
			' A category of 0 passes none of the tests and returns the empty string. A hook that
			' returned True returns its own text unchanged.
			Return formattedValue
		End Get
	End Property
	Public ReadOnly Property TeacherID_EWCRegistrationCategory_Label() As String
		Get
			Dim formattedValue As String = ""
			If Not UserGetLabelDsc("TeacherID_EWCRegistrationCategory", formattedValue) Then
				' The fallback label comes from the language table under the bare key
				' EWCRegistrationCategory.
				formattedValue = XperiosLanguage.GetLanguageString("EWCRegistrationCategory", "EWCRegistration Category")
			End If
			Return formattedValue
		End Get
	End Property
	Public ReadOnly Property TeacherID_EWCRegistrationCategory_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode <> XperiosModuleMode.Normal Then Return True
					' A category of 0 counts as empty. In Normal mode the field is hidden when no
					' flag is set or when no teacher is loaded, because the value property then
					' coalesces to 0.
					If TeacherID_EWCRegistrationCategory = 0 Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
       ''' <summary>
       ''' Each per-option _Visible getter asks the hook under the field name plus an option suffix.
       ''' Unlike the field-level getters, Notspecified always shows the option, whatever the view
       ''' mode and whether or not its bit is set, so only a user-code override can hide a single
       ''' choice.
       ''' </summary>
       Public ReadOnly Property TeacherID_EWCRegistrationCategory_None_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_None")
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
	''' Hook key for bit 1. Returning Hide from the hook removes just this option.
	''' </summary>
	Public ReadOnly Property TeacherID_EWCRegistrationCategory_SchoolTeacher_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_SchoolTeacher")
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
	''' The hook key suffix is the label text with spaces and the hyphen removed. An override must
	''' use this exact string to match.
	''' </summary>
	Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionLearningSupportWorker_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionLearningSupportWorker")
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
	Public ReadOnly Property TeacherID_EWCRegistrationCategory_YouthWorker_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_YouthWorker")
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
	''' This suffix is a shortened form of the option's label text rather than the label with spaces
	''' removed, so an override keyed on the full wording would not match.
	''' </summary>
	Public ReadOnly Property TeacherID_EWCRegistrationCategory_PrincipalsAndSeniorLeadersInFE_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_PrincipalsAndSeniorLeadersInFE")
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
	''' The key keeps the spelling used by the bit 2 label in the formatter, so an override must
	''' spell it the same way.
	''' </summary>
	Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependantSchoolTeacher_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_IndependantSchoolTeacher")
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
	Public ReadOnly Property TeacherID_EWCRegistrationCategory_FELearningSupportWorker_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_FELearningSupportWorker")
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
	Public ReadOnly Property TeacherID_EWCRegistrationCategory_SchoolLearningSupportWorker_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_SchoolLearningSupportWorker")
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
	''' Shows by default, the same as every other option getter; the value and the view mode play no
	''' part.
	''' </summary>
	Public ReadOnly Property TeacherID_EWCRegistrationCategory_AdultLearningPractitioners_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_AdultLearningPractitioners")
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
	Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionTeacher_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionTeacher")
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
	''' Hook key for the 4096 bit, the highest mask the formatter tests.
	''' </summary>
	Public ReadOnly Property TeacherID_EWCRegistrationCategory_YouthSupportWorker_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_YouthSupportWorker")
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
	Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependentSchoolLearningSupportWorker_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_IndependentSchoolLearningSupportWorker")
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
	Public ReadOnly Property TeacherID_EWCRegistrationCategory_WorkBasedLearningPractitioner_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_WorkBasedLearningPractitioner")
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
	''' Last option getter. Like the others it returns False only for Hide or for an enum value
	''' outside the three handled cases.
	''' </summary>
	Public ReadOnly Property TeacherID_EWCRegistrationCategory_FETeacher_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_FETeacher")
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
       'END TeacherID_EWCRegistrationCategory vmprop

       'START TeacherID_SafeguardingTraining vmprop
       <VSEditor("tblTeacher", "SafeguardingTraining")>
	Public ReadOnly Property TeacherID_SafeguardingTraining As Date?
		Get
			' Design-mode sample for the training date, converted implicitly from the literal.
			If (Bootstrapper.IsDesignMode) Then Return "01-Jan-2000" 
			' Nothing when the teacher lookup is absent or the training date is unset.
			Return TeacherID_TeacherLK?.SafeguardingTraining
		End Get
	End Property
	Public ReadOnly Property TeacherID_SafeguardingTraining_Formatted() As String
		Get
			Dim formattedValue As String = ""
			If Not UserGetFormattedValue("TeacherID_SafeguardingTraining", formattedValue) Then
				If TeacherID_SafeguardingTraining.HasValue Then
					' The date is formatted only when present and the hook declined. The format is
					' String.Format with the CurrentUICulture of the current thread.
					formattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_SafeguardingTraining)
				End If
			End If
			Return formattedValue
		End Get
	End Property
	Public ReadOnly Property TeacherID_SafeguardingTraining_Label() As String
		Get
			Dim formattedValue As String = ""
			If Not UserGetLabelDsc("TeacherID_SafeguardingTraining", formattedValue) Then
				formattedValue = XperiosLanguage.GetLanguageString("SafeguardingTraining", "Safeguarding Training")
			End If
			Return formattedValue
		End Get
	End Property
	Public ReadOnly Property TeacherID_SafeguardingTraining_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TeacherID_SafeguardingTraining")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode <> XperiosModuleMode.Normal Then Return True
					' Hidden in Normal mode when no training date is recorded.
					If TeacherID_SafeguardingTraining Is Nothing Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
       'END TeacherID_SafeguardingTraining vmprop

       'START TeacherID_LastObservation vmprop
       <VSEditor("tblTeacher", "LastObservation")>
	Public ReadOnly Property TeacherID_LastObservation As Date?
		Get
			If (Bootstrapper.IsDesignMode) Then Return "01-Jan-2000" 
			' Reads the last observation date straight from the looked-up teacher, or Nothing when
			' there is none.
			Return TeacherID_TeacherLK?.LastObservation
		End Get
	End Property
	Public ReadOnly Property TeacherID_LastObservation_Formatted() As String
		Get
			Dim formattedValue As String = ""
			If Not UserGetFormattedValue("TeacherID_LastObservation", formattedValue) Then
				If TeacherID_LastObservation.HasValue Then
					' The same dd-MMM-yy fallback as the other dates, so all teacher dates in this
					' view render consistently unless the hook overrides one.
					formattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_LastObservation)
				End If
			End If
			Return formattedValue
		End Get
	End Property
	Public ReadOnly Property TeacherID_LastObservation_Label() As String
		Get
			Dim formattedValue As String = ""
			If Not UserGetLabelDsc("TeacherID_LastObservation", formattedValue) Then
				formattedValue = XperiosLanguage.GetLanguageString("LastObservation", "Last Observation")
			End If
			Return formattedValue
		End Get
	End Property
	Public ReadOnly Property TeacherID_LastObservation_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TeacherID_LastObservation")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode <> XperiosModuleMode.Normal Then Return True
					' A missing observation date hides the field in Normal mode; other view modes
					' always show it.
					If TeacherID_LastObservation Is Nothing Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
       'END TeacherID_LastObservation vmprop

       'START TeacherID_NINumber vmprop
       <VSEditor("tblTeacher", "NINumber", MaxLength:=20)>
	Public ReadOnly Property TeacherID_NINumber As String
		Get
			' Design mode returns a bracketed placeholder so the field shows text in the designer.
			If (Bootstrapper.IsDesignMode) Then Return "(NINumber Value)" 
			Return TeacherID_TeacherLK?.NINumber
		End Get
	End Property
	Public ReadOnly Property TeacherID_NINumber_Label() As String
		Get
			Dim formattedValue As String = ""
			If Not UserGetLabelDsc("TeacherID_NINumber", formattedValue) Then
				' The language key and the second argument are the same string here.
				formattedValue = XperiosLanguage.GetLanguageString("NINumber", "NINumber")
			End If
			Return formattedValue
		End Get
	End Property
	Public ReadOnly Property TeacherID_NINumber_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TeacherID_NINumber")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode <> XperiosModuleMode.Normal Then Return True
					' A blank or missing number hides the field in Normal mode, because ""
					' comparison treats Nothing as empty.
					If TeacherID_NINumber = "" Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
       'END TeacherID_NINumber vmprop

       'START TeacherID_JobRole vmprop
       <VSEditor("tblTeacher", "JobRole")>
	Public ReadOnly Property TeacherID_JobRole As Guid?
		Get
			' Design mode returns a fixed parsed Guid. This gives the designer a non-Nothing
			' value, so the job role field passes the visibility check.
			If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			' The role is held as a nullable Guid, and no _Formatted property turns it into text.
			Return TeacherID_TeacherLK?.JobRole
		End Get
	End Property
	Public ReadOnly Property TeacherID_JobRole_Label() As String
		Get
			Dim formattedValue As String = ""
			If Not UserGetLabelDsc("TeacherID_JobRole", formattedValue) Then
				formattedValue = XperiosLanguage.GetLanguageString("JobRole", "Job Role")
			End If
			Return formattedValue
		End Get
	End Property
	Public ReadOnly Property TeacherID_JobRole_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TeacherID_JobRole")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode <> XperiosModuleMode.Normal Then Return True
					' A Guid? with no value is Nothing, so an unset job role hides the field in
					' Normal mode.
					If TeacherID_JobRole Is Nothing Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
       'END TeacherID_JobRole vmprop

       'START TeacherID_LastObservation1 vmprop
       <VSEditor("tblTeacher", "LastObservation1")>
	Public ReadOnly Property TeacherID_LastObservation1 As Date?
		Get
			' Design-mode sample date for the second observation field, converted implicitly from
			' the literal.
			If (Bootstrapper.IsDesignMode) Then Return "01-Jan-2000" 
			' Returns the LastObservation1 column of the looked-up teacher, or Nothing without a
			' lookup. No _Formatted, _Label or _Visible property sits beside it.
			Return TeacherID_TeacherLK?.LastObservation1
		End Get
	End Property
       'END TeacherID_LastObservation1 vmprop

#End Region
#End Region

End Class
