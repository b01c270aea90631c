' Compiled only when the ExamRecordActive symbol is defined, this part of the view model exposes
' read-only fields taken from three lookup objects: the exam session applicant, the exam session
' subject and the group member. Each field follows the same scheme: a value getter that returns a
' fixed placeholder in design mode and otherwise reads the lookup, a Label getter that lets a user
' hook override a language-table caption, a Visible getter that asks a user hook first and then
' falls back to a check based on ViewMode, and, for money values, a Formatted getter. Nothing is
' cached, so every getter recomputes from the current lookup on each read. A Visible getter calls
' its own value getter again, so it always reflects the lookup as it stands at that moment.
#If ExamRecordActive Then
Imports Tortenix.Xperios.Core
Partial Public Class ExamRecordViewModel
	Inherits ListModifyItemBaseViewModel

	''' <summary>
	''' Applicant discount description, passed through from the applicant lookup. The attribute
	''' records the source table, the column and a 255-character limit for the editor; the property
	''' has no setter, so this view model never writes it.
	''' </summary>
	<VSEditor("tblExamSessionApplicant", "DiscountDsc", MaxLength:=255)>
	Public ReadOnly Property ExamSessionApplicant_DiscountDsc As String
		Get
			' In design mode a fixed placeholder is returned instead of touching the lookup, so a
			' designer surface can show the field with no live data behind it.
			If Bootstrapper.IsDesignMode Then
				Return "(DiscountDsc Value)"
			Else
				' When the applicant lookup is not loaded the result is Nothing, not an exception;
				' callers and the matching Visible getter have to handle that case.
				Return If(ExamSessionApplicant_ExamSessionApplicantLK Is Nothing, Nothing, ExamSessionApplicant_ExamSessionApplicantLK.DiscountDsc)
			End If
		End Get
	End Property

	''' <summary>
	''' Caption for the discount description, resolved at each read so that a user-level override
	''' takes effect without rebuilding the view model.
	''' </summary>
	Public ReadOnly Property ExamSessionApplicant_DiscountDsc_Label As String
		Get
			Dim UseString As String = ""
			' The override hook is keyed by the full property name, while the language table is
			' keyed by the bare column name with English fallback text; the hook's False result is
			' what sends the lookup to the language table. When the hook returns True, UseString
			' is returned as it stands after the call.
			If (UserGetLabelDsc("ExamSessionApplicant_DiscountDsc", UseString) = False) Then UseString = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
			Return UseString
		End Get
	End Property

	''' <summary>
	''' Three-level decision: an explicit Hide or Show from the user hook wins; only Notspecified
	''' falls through to the automatic rule.
	''' </summary>
	Public ReadOnly Property ExamSessionApplicant_DiscountDsc_Visible As Boolean
		Get
			' UserCodeCheckVisibility receives the same full property name used for the label
			' hook, so one key controls both caption and visibility for this field.
			Select Case UserCodeCheckVisibility("ExamSessionApplicant_DiscountDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					'Automatic Check
					Select Case ViewMode
						Case ViewModelBase.ModeEnum.EditMode
							' In edit mode an empty description is hidden; VB string equality
							' treats Nothing the same as a zero-length string, so a missing lookup
							' also hides the field here, while every other mode shows it.
							If ExamSessionApplicant_DiscountDsc = "" Then Return False
							Return True
						Case Else
							Return True
					End Select
			End Select
			' Reached only when the hook returns an enum value other than the three handled above;
			' such a field is treated as hidden.
			Return False
		End Get
	End Property

	''' <summary>
	''' Applicant discount amount; its design-mode placeholder is 1 so that a formatted preview
	''' shows a non-zero currency value.
	''' </summary>
	<VSEditor("tblExamSessionApplicant", "Discount")>
	Public ReadOnly Property ExamSessionApplicant_Discount As Decimal
		Get
			If Bootstrapper.IsDesignMode Then
				Return 1
			Else
				' The If operator types its result as Decimal here, so Nothing becomes 0 when the
				' lookup is missing; a missing lookup cannot be told apart from a real zero
				' discount.
				Return If(ExamSessionApplicant_ExamSessionApplicantLK Is Nothing, Nothing, ExamSessionApplicant_ExamSessionApplicantLK.Discount)
			End If
		End Get
	End Property
	''' <summary>
	''' Display text for the discount. A user formatting hook takes priority; otherwise the standard
	''' currency format is applied.
	''' </summary>
	Public ReadOnly Property ExamSessionApplicant_Discount_Formatted As String
		Get
			Dim UseString As String = ""
			If (UserGetFormattedValue("ExamSessionApplicant_Discount", UseString) = False) Then
				' "{0:c}" uses the current culture's currency rules, for example a discount of
				' 12.5 renders as "$12.50" under en-US and "£12.50" under en-GB, so output changes
				' with the thread culture.
				Return String.Format("{0:c}", ExamSessionApplicant_Discount)
			End If
			Return UseString
		End Get
	End Property

	''' <summary>
	''' Caption for the discount amount, with the user hook first and the language table as
	''' fallback.
	''' </summary>
	Public ReadOnly Property ExamSessionApplicant_Discount_Label As String
		Get
			Dim UseString As String = ""
			If (UserGetLabelDsc("ExamSessionApplicant_Discount", UseString) = False) Then UseString = XperiosLanguage.GetLanguageString("Discount", "Discount")
			Return UseString
		End Get
	End Property

	''' <summary>
	''' Visibility for the discount amount, using the same hook-then-automatic scheme as the
	''' description.
	''' </summary>
	Public ReadOnly Property ExamSessionApplicant_Discount_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ExamSessionApplicant_Discount")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					'Automatic Check
					Select Case ViewMode
						Case ViewModelBase.ModeEnum.EditMode
							' The numeric counterpart of the empty-string test: in edit mode a
							' zero discount is hidden, and because a missing lookup yields 0 it is
							' hidden too.
							If ExamSessionApplicant_Discount = 0 Then Return False
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Free-text narrative from the applicant row, limited to 255 characters by the editor
	''' attribute.
	''' </summary>
	<VSEditor("tblExamSessionApplicant", "Narrative", MaxLength:=255)>
	Public ReadOnly Property ExamSessionApplicant_Narrative As String
		Get
			' Design mode returns a fixed placeholder text, not lookup data.
			If Bootstrapper.IsDesignMode Then
				Return "(Narrative Value)"
			Else
				Return If(ExamSessionApplicant_ExamSessionApplicantLK Is Nothing, Nothing, ExamSessionApplicant_ExamSessionApplicantLK.Narrative)
			End If
		End Get
	End Property

	''' <summary>
	''' Caption for the narrative; the language key and the fallback text are both "Narrative".
	''' </summary>
	Public ReadOnly Property ExamSessionApplicant_Narrative_Label As String
		Get
			Dim UseString As String = ""
			If (UserGetLabelDsc("ExamSessionApplicant_Narrative", UseString) = False) Then UseString = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
			Return UseString
		End Get
	End Property

	''' <summary>
	''' Visibility for the narrative, following the same rules as the discount description.
	''' </summary>
	Public ReadOnly Property ExamSessionApplicant_Narrative_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ExamSessionApplicant_Narrative")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					'Automatic Check
					Select Case ViewMode
						Case ViewModelBase.ModeEnum.EditMode
							' An empty or missing narrative is hidden in edit mode only.
							If ExamSessionApplicant_Narrative = "" Then Return False
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' VAT code identifier from the applicant lookup.
	''' </summary>
	<VSEditor("tblExamSessionApplicant", "VATCode")>
	Public ReadOnly Property ExamSessionApplicant_VATCode As Guid
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				' Guid is a value type, so when the lookup is missing Nothing converts to the Guid
				' default instead of a null reference.
				Return If(ExamSessionApplicant_ExamSessionApplicantLK Is Nothing, Nothing, ExamSessionApplicant_ExamSessionApplicantLK.VATCode)
			End If
		End Get
	End Property

	''' <summary>
	''' Caption for the VAT code; the fallback text is the raw column name, with no spaces added.
	''' </summary>
	Public ReadOnly Property ExamSessionApplicant_VATCode_Label As String
		Get
			Dim UseString As String = ""
			If (UserGetLabelDsc("ExamSessionApplicant_VATCode", UseString) = False) Then UseString = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
			Return UseString
		End Get
	End Property

	''' <summary>
	''' Visibility for the VAT code identifier.
	''' </summary>
	Public ReadOnly Property ExamSessionApplicant_VATCode_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ExamSessionApplicant_VATCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					'Automatic Check
					Select Case ViewMode
						' Unlike the text and money fields, identifier fields have no emptiness
						' test, so when the hook returns Notspecified they show in every mode.
						Case ViewModelBase.ModeEnum.EditMode
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Session description; the attribute points at the exam session table, yet the value is still
	''' read through the applicant lookup, which carries the joined column.
	''' </summary>
	<VSEditor("tblExamSession", "ExamSessionDsc", MaxLength:=100)>
	Public ReadOnly Property ExamSessionApplicant_ExamSessionDsc As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(ExamSessionDsc Value)"
			Else
				' As with the other text fields, a missing lookup yields Nothing.
				Return If(ExamSessionApplicant_ExamSessionApplicantLK Is Nothing, Nothing, ExamSessionApplicant_ExamSessionApplicantLK.ExamSessionDsc)
			End If
		End Get
	End Property

	''' <summary>
	''' Caption for the session description.
	''' </summary>
	Public ReadOnly Property ExamSessionApplicant_ExamSessionDsc_Label As String
		Get
			Dim UseString As String = ""
			' Falls back to "Exam Session", the same default text used by the
			' ExamBoardSubject_ExamSession caption further down, so two different fields can share
			' one caption unless a hook overrides one of them.
			If (UserGetLabelDsc("ExamSessionApplicant_ExamSessionDsc", UseString) = False) Then UseString = XperiosLanguage.GetLanguageString("ExamSessionDsc", "Exam Session")
			Return UseString
		End Get
	End Property

	''' <summary>
	''' Visibility for the session description.
	''' </summary>
	Public ReadOnly Property ExamSessionApplicant_ExamSessionDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ExamSessionApplicant_ExamSessionDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					'Automatic Check
					Select Case ViewMode
						Case ViewModelBase.ModeEnum.EditMode
							' A blank or missing description is hidden in edit mode.
							If ExamSessionApplicant_ExamSessionDsc = "" Then Return False
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Service type identifier of the session, read through the applicant lookup.
	''' </summary>
	<VSEditor("tblExamSession", "ServiceType")>
	Public ReadOnly Property ExamSessionApplicant_ServiceType As Guid
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				' A missing lookup gives the Guid default value.
				Return If(ExamSessionApplicant_ExamSessionApplicantLK Is Nothing, Nothing, ExamSessionApplicant_ExamSessionApplicantLK.ServiceType)
			End If
		End Get
	End Property

	''' <summary>
	''' Caption for the service type identifier.
	''' </summary>
	Public ReadOnly Property ExamSessionApplicant_ServiceType_Label As String
		Get
			Dim UseString As String = ""
			If (UserGetLabelDsc("ExamSessionApplicant_ServiceType", UseString) = False) Then UseString = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
			Return UseString
		End Get
	End Property

	''' <summary>
	''' Visibility for the service type identifier; with no hook decision it is visible in every
	''' mode.
	''' </summary>
	Public ReadOnly Property ExamSessionApplicant_ServiceType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ExamSessionApplicant_ServiceType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					'Automatic Check
					Select Case ViewMode
						Case ViewModelBase.ModeEnum.EditMode
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Service type description, sourced from the service type table through the same applicant
	''' lookup.
	''' </summary>
	<VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
	Public ReadOnly Property ExamSessionApplicant_ServiceTypeDsc As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(ServiceTypeDsc Value)"
			Else
				' Returns Nothing when the applicant lookup is absent.
				Return If(ExamSessionApplicant_ExamSessionApplicantLK Is Nothing, Nothing, ExamSessionApplicant_ExamSessionApplicantLK.ServiceTypeDsc)
			End If
		End Get
	End Property

	''' <summary>
	''' Caption for the service type description.
	''' </summary>
	Public ReadOnly Property ExamSessionApplicant_ServiceTypeDsc_Label As String
		Get
			Dim UseString As String = ""
			' Uses the same "Service Type" fallback as the identifier above, so the two captions
			' look the same unless a hook or the language table sets them apart.
			If (UserGetLabelDsc("ExamSessionApplicant_ServiceTypeDsc", UseString) = False) Then UseString = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
			Return UseString
		End Get
	End Property

	''' <summary>
	''' Visibility for the service type description.
	''' </summary>
	Public ReadOnly Property ExamSessionApplicant_ServiceTypeDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ExamSessionApplicant_ServiceTypeDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					'Automatic Check
					Select Case ViewMode
						Case ViewModelBase.ModeEnum.EditMode
							' Hidden in edit mode when the description is blank or the lookup is
							' missing.
							If ExamSessionApplicant_ServiceTypeDsc = "" Then Return False
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Service type category held as a Byte; the design-mode placeholder is 1.
	''' </summary>
	<VSEditor("tblServiceType", "ServiceTypeCategory")>
	Public ReadOnly Property ExamSessionApplicant_ServiceTypeCategory As Byte
		Get
			If Bootstrapper.IsDesignMode Then
				Return 1
			Else
				' With a missing lookup, Nothing converts to 0 for Byte; the Visible getter below
				' does not test for that value.
				Return If(ExamSessionApplicant_ExamSessionApplicantLK Is Nothing, Nothing, ExamSessionApplicant_ExamSessionApplicantLK.ServiceTypeCategory)
			End If
		End Get
	End Property

	''' <summary>
	''' Caption for the service type category.
	''' </summary>
	Public ReadOnly Property ExamSessionApplicant_ServiceTypeCategory_Label As String
		Get
			Dim UseString As String = ""
			If (UserGetLabelDsc("ExamSessionApplicant_ServiceTypeCategory", UseString) = False) Then UseString = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
			Return UseString
		End Get
	End Property

	''' <summary>
	''' Visibility for the category.
	''' </summary>
	Public ReadOnly Property ExamSessionApplicant_ServiceTypeCategory_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ExamSessionApplicant_ServiceTypeCategory")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					'Automatic Check
					Select Case ViewMode
						Case ViewModelBase.ModeEnum.EditMode
							' Edit mode and every other mode give the same answer, so only the
							' user hook can hide this field.
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Academic year identifier of the session, taken from the applicant lookup.
	''' </summary>
	<VSEditor("tblExamSession", "AcademicYear")>
	Public ReadOnly Property ExamSessionApplicant_AcademicYear As Guid
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				' A missing lookup yields the Guid default, as with the other identifiers.
				Return If(ExamSessionApplicant_ExamSessionApplicantLK Is Nothing, Nothing, ExamSessionApplicant_ExamSessionApplicantLK.AcademicYear)
			End If
		End Get
	End Property

	''' <summary>
	''' Caption for the academic year.
	''' </summary>
	Public ReadOnly Property ExamSessionApplicant_AcademicYear_Label As String
		Get
			Dim UseString As String = ""
			If (UserGetLabelDsc("ExamSessionApplicant_AcademicYear", UseString) = False) Then UseString = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
			Return UseString
		End Get
	End Property

	''' <summary>
	''' Visibility for the academic year; with no hook decision it is visible in every mode.
	''' </summary>
	Public ReadOnly Property ExamSessionApplicant_AcademicYear_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ExamSessionApplicant_AcademicYear")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					'Automatic Check
					Select Case ViewMode
						Case ViewModelBase.ModeEnum.EditMode
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Applicant first name from the contact table, limited to 30 characters by the editor
	''' attribute.
	''' </summary>
	<VSEditor("tblContact", "FirstName", MaxLength:=30)>
	Public ReadOnly Property ExamSessionApplicant_FirstName As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(FirstName Value)"
			Else
				' Returns Nothing when the applicant lookup is absent.
				Return If(ExamSessionApplicant_ExamSessionApplicantLK Is Nothing, Nothing, ExamSessionApplicant_ExamSessionApplicantLK.FirstName)
			End If
		End Get
	End Property

	''' <summary>
	''' Caption for the first name.
	''' </summary>
	Public ReadOnly Property ExamSessionApplicant_FirstName_Label As String
		Get
			Dim UseString As String = ""
			If (UserGetLabelDsc("ExamSessionApplicant_FirstName", UseString) = False) Then UseString = XperiosLanguage.GetLanguageString("FirstName", "First Name")
			Return UseString
		End Get
	End Property

	''' <summary>
	''' Visibility for the first name.
	''' </summary>
	Public ReadOnly Property ExamSessionApplicant_FirstName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ExamSessionApplicant_FirstName")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					'Automatic Check
					Select Case ViewMode
						Case ViewModelBase.ModeEnum.EditMode
							' A blank or missing first name is hidden in edit mode.
							If ExamSessionApplicant_FirstName = "" Then Return False
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Applicant last name from the contact table, also limited to 30 characters.
	''' </summary>
	<VSEditor("tblContact", "LastName", MaxLength:=30)>
	Public ReadOnly Property ExamSessionApplicant_LastName As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(LastName Value)"
			Else
				' Returns Nothing when the applicant lookup is absent.
				Return If(ExamSessionApplicant_ExamSessionApplicantLK Is Nothing, Nothing, ExamSessionApplicant_ExamSessionApplicantLK.LastName)
			End If
		End Get
	End Property

	''' <summary>
	''' Caption for the last name.
	''' </summary>
	Public ReadOnly Property ExamSessionApplicant_LastName_Label As String
		Get
			Dim UseString As String = ""
			If (UserGetLabelDsc("ExamSessionApplicant_LastName", UseString) = False) Then UseString = XperiosLanguage.GetLanguageString("LastName", "Last Name")
			Return UseString
		End Get
	End Property

	''' <summary>
	''' Visibility for the last name.
	''' </summary>
	Public ReadOnly Property ExamSessionApplicant_LastName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ExamSessionApplicant_LastName")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					'Automatic Check
					Select Case ViewMode
						Case ViewModelBase.ModeEnum.EditMode
							' A blank or missing last name is hidden in edit mode.
							If ExamSessionApplicant_LastName = "" Then Return False
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Contact's communication-block flag; design mode returns False.
	''' </summary>
	<VSEditor("tblContact", "BlockAllCommunication")>
	Public ReadOnly Property ExamSessionApplicant_BlockAllCommunication As Boolean
		Get
			If Bootstrapper.IsDesignMode Then
				Return False
			Else
				' For Boolean, Nothing converts to False, so a missing lookup reads the same as an
				' unblocked contact.
				Return If(ExamSessionApplicant_ExamSessionApplicantLK Is Nothing, Nothing, ExamSessionApplicant_ExamSessionApplicantLK.BlockAllCommunication)
			End If
		End Get
	End Property

	''' <summary>
	''' Caption for the communication-block flag.
	''' </summary>
	Public ReadOnly Property ExamSessionApplicant_BlockAllCommunication_Label As String
		Get
			Dim UseString As String = ""
			If (UserGetLabelDsc("ExamSessionApplicant_BlockAllCommunication", UseString) = False) Then UseString = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
			Return UseString
		End Get
	End Property

	''' <summary>
	''' Visibility for the communication-block flag.
	''' </summary>
	Public ReadOnly Property ExamSessionApplicant_BlockAllCommunication_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ExamSessionApplicant_BlockAllCommunication")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					'Automatic Check
					Select Case ViewMode
						Case ViewModelBase.ModeEnum.EditMode
							' No value test is applied, so a False flag is still shown in edit
							' mode.
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Transaction value; the attribute names no table, unlike the other fields in this file, and
	''' the value comes from the applicant lookup.
	''' </summary>
	<VSEditor("", "TransValue")>
	Public ReadOnly Property ExamSessionApplicant_TransValue As Decimal
		Get
			If Bootstrapper.IsDesignMode Then
				Return 1
			Else
				' A missing lookup gives 0.
				Return If(ExamSessionApplicant_ExamSessionApplicantLK Is Nothing, Nothing, ExamSessionApplicant_ExamSessionApplicantLK.TransValue)
			End If
		End Get
	End Property
	''' <summary>
	''' Display text for the transaction value, formatted in the same way as the discount.
	''' </summary>
	Public ReadOnly Property ExamSessionApplicant_TransValue_Formatted As String
		Get
			Dim UseString As String = ""
			If (UserGetFormattedValue("ExamSessionApplicant_TransValue", UseString) = False) Then
				' Standard currency format in the current culture, used unless the user hook
				' supplies text.
				Return String.Format("{0:c}", ExamSessionApplicant_TransValue)
			End If
			Return UseString
		End Get
	End Property

	''' <summary>
	''' Caption for the transaction value.
	''' </summary>
	Public ReadOnly Property ExamSessionApplicant_TransValue_Label As String
		Get
			Dim UseString As String = ""
			If (UserGetLabelDsc("ExamSessionApplicant_TransValue", UseString) = False) Then UseString = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
			Return UseString
		End Get
	End Property

	''' <summary>
	''' Visibility for the transaction value.
	''' </summary>
	Public ReadOnly Property ExamSessionApplicant_TransValue_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ExamSessionApplicant_TransValue")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					'Automatic Check
					Select Case ViewMode
						Case ViewModelBase.ModeEnum.EditMode
							' A zero or missing transaction value is hidden in edit mode.
							If ExamSessionApplicant_TransValue = 0 Then Return False
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Paid value from the applicant lookup; like the transaction value, it names no source table.
	''' </summary>
	<VSEditor("", "PaidValue")>
	Public ReadOnly Property ExamSessionApplicant_PaidValue As Decimal
		Get
			If Bootstrapper.IsDesignMode Then
				Return 1
			Else
				' A missing lookup gives 0.
				Return If(ExamSessionApplicant_ExamSessionApplicantLK Is Nothing, Nothing, ExamSessionApplicant_ExamSessionApplicantLK.PaidValue)
			End If
		End Get
	End Property
	''' <summary>
	''' Display text for the paid value; the hook wins, otherwise the current-culture currency
	''' format applies.
	''' </summary>
	Public ReadOnly Property ExamSessionApplicant_PaidValue_Formatted As String
		Get
			Dim UseString As String = ""
			If (UserGetFormattedValue("ExamSessionApplicant_PaidValue", UseString) = False) Then
				Return String.Format("{0:c}", ExamSessionApplicant_PaidValue)
			End If
			Return UseString
		End Get
	End Property

	''' <summary>
	''' Caption for the paid value.
	''' </summary>
	Public ReadOnly Property ExamSessionApplicant_PaidValue_Label As String
		Get
			Dim UseString As String = ""
			If (UserGetLabelDsc("ExamSessionApplicant_PaidValue", UseString) = False) Then UseString = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
			Return UseString
		End Get
	End Property

	''' <summary>
	''' Visibility for the paid value.
	''' </summary>
	Public ReadOnly Property ExamSessionApplicant_PaidValue_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ExamSessionApplicant_PaidValue")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					'Automatic Check
					Select Case ViewMode
						Case ViewModelBase.ModeEnum.EditMode
							' A zero or missing paid amount is hidden in edit mode, so an unpaid
							' row shows no paid field.
							If ExamSessionApplicant_PaidValue = 0 Then Return False
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' From here on, values come from a second lookup, the exam session subject; when it is
	''' missing, these fields fall back to defaults on their own, whatever the applicant lookup
	''' holds.
	''' </summary>
	<VSEditor("tblExamSessionSubject", "ExamSession")>
	Public ReadOnly Property ExamBoardSubject_ExamSession As Guid
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				' A missing subject lookup gives the Guid default value.
				Return If(ExamBoardSubject_ExamSessionSubjectLK Is Nothing, Nothing, ExamBoardSubject_ExamSessionSubjectLK.ExamSession)
			End If
		End Get
	End Property

	''' <summary>
	''' Caption for the subject row's session; its fallback text matches the session description
	''' caption above.
	''' </summary>
	Public ReadOnly Property ExamBoardSubject_ExamSession_Label As String
		Get
			Dim UseString As String = ""
			If (UserGetLabelDsc("ExamBoardSubject_ExamSession", UseString) = False) Then UseString = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
			Return UseString
		End Get
	End Property

	''' <summary>
	''' Visibility for the subject row's session; with no hook decision it is visible in every mode.
	''' </summary>
	Public ReadOnly Property ExamBoardSubject_ExamSession_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ExamBoardSubject_ExamSession")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					'Automatic Check
					Select Case ViewMode
						Case ViewModelBase.ModeEnum.EditMode
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Subject identifier from the exam session subject lookup.
	''' </summary>
	<VSEditor("tblExamSessionSubject", "Subject")>
	Public ReadOnly Property ExamBoardSubject_Subject As Guid
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				' Returns the Guid default when the subject lookup is missing.
				Return If(ExamBoardSubject_ExamSessionSubjectLK Is Nothing, Nothing, ExamBoardSubject_ExamSessionSubjectLK.Subject)
			End If
		End Get
	End Property

	''' <summary>
	''' Caption for the subject.
	''' </summary>
	Public ReadOnly Property ExamBoardSubject_Subject_Label As String
		Get
			Dim UseString As String = ""
			If (UserGetLabelDsc("ExamBoardSubject_Subject", UseString) = False) Then UseString = XperiosLanguage.GetLanguageString("Subject", "Subject")
			Return UseString
		End Get
	End Property

	''' <summary>
	''' Visibility for the subject; with no hook decision it is visible in every mode.
	''' </summary>
	Public ReadOnly Property ExamBoardSubject_Subject_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ExamBoardSubject_Subject")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					'Automatic Check
					Select Case ViewMode
						Case ViewModelBase.ModeEnum.EditMode
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Third source: the group member lookup, independent of the two lookups above.
	''' </summary>
	<VSEditor("tblGroupMember", "GroupID")>
	Public ReadOnly Property GroupMemberID_GroupID As Guid
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				' A missing group member lookup gives the Guid default value.
				Return If(GroupMemberID_GroupMemberLK Is Nothing, Nothing, GroupMemberID_GroupMemberLK.GroupID)
			End If
		End Get
	End Property

	''' <summary>
	''' Caption for the group identifier.
	''' </summary>
	Public ReadOnly Property GroupMemberID_GroupID_Label As String
		Get
			Dim UseString As String = ""
			If (UserGetLabelDsc("GroupMemberID_GroupID", UseString) = False) Then UseString = XperiosLanguage.GetLanguageString("GroupID", "Group ID")
			Return UseString
		End Get
	End Property

	''' <summary>
	''' Visibility for the group identifier; with no hook decision it is visible in every mode.
	''' </summary>
	Public ReadOnly Property GroupMemberID_GroupID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("GroupMemberID_GroupID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					'Automatic Check
					Select Case ViewMode
						Case ViewModelBase.ModeEnum.EditMode
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Pupil identifier, the only nullable identifier in this file, so absence can be represented
	''' directly as a value with no content.
	''' </summary>
	<VSEditor("tblGroupMember", "PupilID")>
	Public ReadOnly Property GroupMemberID_PupilID As Guid?
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				' Returns an empty nullable when the group member lookup is missing.
				Return If(GroupMemberID_GroupMemberLK Is Nothing, Nothing, GroupMemberID_GroupMemberLK.PupilID)
			End If
		End Get
	End Property

	''' <summary>
	''' Caption for the pupil identifier.
	''' </summary>
	Public ReadOnly Property GroupMemberID_PupilID_Label As String
		Get
			Dim UseString As String = ""
			If (UserGetLabelDsc("GroupMemberID_PupilID", UseString) = False) Then UseString = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
			Return UseString
		End Get
	End Property

	''' <summary>
	''' Visibility for the pupil identifier.
	''' </summary>
	Public ReadOnly Property GroupMemberID_PupilID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("GroupMemberID_PupilID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					'Automatic Check
					Select Case ViewMode
						Case ViewModelBase.ModeEnum.EditMode
							' The nullable version of the emptiness rule: in edit mode the field
							' is hidden when it has no value.
							If Not GroupMemberID_PupilID.HasValue Then Return False
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Single-character membership status from the group member lookup; design mode returns "A",
	''' and this file defines no caption or visibility getter for it.
	''' </summary>
	<VSEditor("tblGroupMember", "Status", MaxLength:=1)>
	Public ReadOnly Property GroupMemberID_Status As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "A"
			Else
				Return If(GroupMemberID_GroupMemberLK Is Nothing, Nothing, GroupMemberID_GroupMemberLK.Status)
			End If
		End Get
	End Property

End Class
#End If
