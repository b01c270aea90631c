' Exposes the exam session linked to a discount code as read-only display properties built on
' ExamSession_ExamSessionLK, compiled only when EXCLUDE_ADDITIONAL_MODULES is not defined. Each
' session field has a value property, a Label, and usually a Visible property; date and status
' fields also have a Formatted text. Value getters return fixed sample data in design mode and a
' Nothing or default value when no session is linked. Label and Formatted getters let
' UserGetLabelDsc or UserGetFormattedValue supply the text first and fall back to built-in text.
' Visible getters let UserCodeCheckVisibility decide, and when it returns Notspecified, some of
' them hide empty values in RecordCard view mode.
#If Not EXCLUDE_ADDITIONAL_MODULES Then
Partial Public Class DiscountCodeViewModel

	#Region "LK_ExamSession"

		#Region "ExamSessionLK Properties"
		
		''' <summary>
		''' Guid? lets a missing linked session come back as Nothing rather than a default Guid, and
		''' the RecordCard check in ExamSession_ActivityLevel_Visible depends on that to hide the
		''' field.
		''' </summary>
		<VSEditor ("tblExamSession", "ActivityLevel")>
		Public ReadOnly Property ExamSession_ActivityLevel As Guid? 
			Get
				' In design mode a fixed parsed Guid is returned before ExamSession_ExamSessionLK
				' is read, so the designer never needs a loaded session.
				If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
				' CType(Nothing, Nullable(Of Guid)) gives both branches of If the type Guid?, so a
				' missing session yields Nothing instead of being converted to a default Guid.
				Return If (ExamSession_ExamSessionLK Is Nothing, CType(Nothing, Nullable(Of Guid)), ExamSession_ExamSessionLK.ActivityLevel)
			End Get
		End Property
		''' <summary>
		''' UserGetLabelDsc is tried first with the prefixed key "ExamSession_ActivityLevel". Only
		''' when it returns False is the language string looked up by the unprefixed key, with the
		''' English text as the fallback. Every Label property in this file follows this order.
		''' </summary>
		Public ReadOnly Property ExamSession_ActivityLevel_Label As String
			Get
				' Starts empty so a defined string is returned even if neither lookup changes it.
				Dim lsLabel As String = ""
				If Not UserGetLabelDsc("ExamSession_ActivityLevel", lsLabel) Then
					lsLabel = XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
				End If
				Return lsLabel
			End Get
		End Property
		''' <summary>
		''' Hide and Show from UserCodeCheckVisibility always win. On Notspecified the field is
		''' shown, except in RecordCard mode, where it is shown only when ExamSession_ActivityLevel
		''' has a value.
		''' </summary>
		Public ReadOnly Property ExamSession_ActivityLevel_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("ExamSession_ActivityLevel")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True

					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Dim lvViewMode As ViewModeEnum = Me.ViewMode
						If lvViewMode = ViewModeEnum.RecordCard Then
							' Example: with no linked session ExamSession_ActivityLevel is
							' Nothing, so this returns False in RecordCard mode. In any other view
							' mode the Return True below shows the field anyway.
							Return If(Me.ExamSession_ActivityLevel Is Nothing, False, True)
						End If
						Return True

				End Select
				' Reached only for a CheckVisibilityEnum value not matched by any Case above, and
				' such a value hides the field.
				Return False
			End Get
		End Property
		''' <summary>
		''' Uses the same nullable pattern as ActivityLevel: Nothing when no session is linked, and
		''' a fixed Guid in design mode.
		''' </summary>
		<VSEditor ("tblExamSession", "ActivitySection")>
		Public ReadOnly Property ExamSession_ActivitySection As Guid? 
			Get
				If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
				Return If (ExamSession_ExamSessionLK Is Nothing, CType(Nothing, Nullable(Of Guid)), ExamSession_ExamSessionLK.ActivitySection)
			End Get
		End Property
		Public ReadOnly Property ExamSession_ActivitySection_Label As String
			Get
				Dim lsLabel As String = ""
				If Not UserGetLabelDsc("ExamSession_ActivitySection", lsLabel) Then
					lsLabel = XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
				End If
				Return lsLabel
			End Get
		End Property
		''' <summary>
		''' Uses the same rule as ExamSession_ActivityLevel_Visible, applied to
		''' ExamSession_ActivitySection.
		''' </summary>
		Public ReadOnly Property ExamSession_ActivitySection_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("ExamSession_ActivitySection")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True

					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Dim lvViewMode As ViewModeEnum = Me.ViewMode
						If lvViewMode = ViewModeEnum.RecordCard Then
							' A Nothing section hides the field on a record card but not in other
							' view modes.
							Return If(Me.ExamSession_ActivitySection Is Nothing, False, True)
						End If
						Return True

				End Select
				Return False
			End Get
		End Property
		''' <summary>
		''' Nullable like the other optional Guid links, so an unset form and a missing session both
		''' read as Nothing.
		''' </summary>
		<VSEditor ("tblExamSession", "AdditionalInformationForm")>
		Public ReadOnly Property ExamSession_AdditionalInformationForm As Guid? 
			Get
				If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
				Return If (ExamSession_ExamSessionLK Is Nothing, CType(Nothing, Nullable(Of Guid)), ExamSession_ExamSessionLK.AdditionalInformationForm)
			End Get
		End Property
		Public ReadOnly Property ExamSession_AdditionalInformationForm_Label As String
			Get
				Dim lsLabel As String = ""
				If Not UserGetLabelDsc("ExamSession_AdditionalInformationForm", lsLabel) Then
					lsLabel = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
				End If
				Return lsLabel
			End Get
		End Property
		''' <summary>
		''' Notspecified hides the field only on a record card with no form value, and shows it
		''' otherwise.
		''' </summary>
		Public ReadOnly Property ExamSession_AdditionalInformationForm_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("ExamSession_AdditionalInformationForm")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True

					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Dim lvViewMode As ViewModeEnum = Me.ViewMode
						If lvViewMode = ViewModeEnum.RecordCard Then
							Return If(Me.ExamSession_AdditionalInformationForm Is Nothing, False, True)
						End If
						Return True

				End Select
				Return False
			End Get
		End Property
		''' <summary>
		''' String value with MaxLength 30 given to the editor attribute. A missing session gives
		''' Nothing, not "".
		''' </summary>
		<VSEditor ("tblExamSession", "ExamSessionCode", MaxLength:=30)>
		Public ReadOnly Property ExamSession_ExamSessionCode As String
			Get
				' Placeholder text shown only in design mode, so a form preview displays a
				' readable code.
				If Bootstrapper.IsDesignMode Then Return "(ExamSessionCode Value)"
				' CType(Nothing, String) keeps both branches typed String, so the result is
				' Nothing when no session is linked.
				Return If (ExamSession_ExamSessionLK Is Nothing, CType(Nothing, String), ExamSession_ExamSessionLK.ExamSessionCode)
			End Get
		End Property
		Public ReadOnly Property ExamSession_ExamSessionCode_Label As String
			Get
				Dim lsLabel As String = ""
				If Not UserGetLabelDsc("ExamSession_ExamSessionCode", lsLabel) Then
					lsLabel = XperiosLanguage.GetLanguageString("ExamSessionCode", "Exam Session Code")
				End If
				Return lsLabel
			End Get
		End Property
		Public ReadOnly Property ExamSession_ExamSessionCode_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("ExamSession_ExamSessionCode")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True

					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Dim lvViewMode As ViewModeEnum = Me.ViewMode
						If lvViewMode = ViewModeEnum.RecordCard Then
							' In VB, = "" treats Nothing and an empty string as equal, so a
							' missing session and a blank code both hide the field on a record
							' card.
							Return If(Me.ExamSession_ExamSessionCode = "", False, True)
						End If
						Return True

				End Select
				Return False
			End Get
		End Property
		''' <summary>
		''' The key is "ExamSessionDsc" and the fallback English text is "Exam Session". The value
		''' itself is read through Me.ExamSession_ExamSessionDsc.
		''' </summary>
		Public ReadOnly Property ExamSession_ExamSessionDsc_Label As String
			Get
				Dim lsLabel As String = ""
				If Not UserGetLabelDsc("ExamSession_ExamSessionDsc", lsLabel) Then
					lsLabel = XperiosLanguage.GetLanguageString("ExamSessionDsc", "Exam Session")
				End If
				Return lsLabel
			End Get
		End Property
		''' <summary>
		''' The same Hide/Show/Notspecified rule as the other text fields, applied to the
		''' description value.
		''' </summary>
		Public ReadOnly Property ExamSession_ExamSessionDsc_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("ExamSession_ExamSessionDsc")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True

					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Dim lvViewMode As ViewModeEnum = Me.ViewMode
						If lvViewMode = ViewModeEnum.RecordCard Then
							' Nothing or "" both count as empty here, for the same reason as the
							' code check above.
							Return If(Me.ExamSession_ExamSessionDsc = "", False, True)
						End If
						Return True

				End Select
				Return False
			End Get
		End Property
		''' <summary>
		''' A one-character status code with MaxLength 1. The Formatted property below knows only
		''' the codes "L" and "P".
		''' </summary>
		<VSEditor ("tblExamSession", "ExamSessionStatus", MaxLength:=1)>
		Public ReadOnly Property ExamSession_ExamSessionStatus As String
			Get
				' Design mode returns "L", which ExamSession_ExamSessionStatus_Formatted turns
				' into "Live" in a preview.
				If Bootstrapper.IsDesignMode Then Return "L"
				Return If (ExamSession_ExamSessionLK Is Nothing, CType(Nothing, String), ExamSession_ExamSessionLK.ExamSessionStatus)
			End Get
		End Property
		''' <summary>
		''' UserGetFormattedValue may supply the display text. Only when it returns False is the
		''' code mapped here.
		''' </summary>
		Public ReadOnly Property ExamSession_ExamSessionStatus_Formatted As String
			Get
				Dim lvValue As String = ""
				If UserGetFormattedValue("ExamSession_ExamSessionStatus", lvValue) = False Then
					' The mapping is "L" to "Live" and "P" to "Pending". Nothing or any other
					' code, such as "X", gives "". These texts are returned as written and are not
					' passed through XperiosLanguage, unlike the labels.
					lvValue = If (Me.ExamSession_ExamSessionStatus Is Nothing, "", If(Me.ExamSession_ExamSessionStatus = "L", "Live", If(Me.ExamSession_ExamSessionStatus = "P", "Pending", "")))
				End If
				Return lvValue
			End Get
		End Property
		Public ReadOnly Property ExamSession_ExamSessionStatus_Label As String
			Get
				Dim lsLabel As String = ""
				If Not UserGetLabelDsc("ExamSession_ExamSessionStatus", lsLabel) Then
					lsLabel = XperiosLanguage.GetLanguageString("ExamSessionStatus", "Exam Session Status")
				End If
				Return lsLabel
			End Get
		End Property
		Public ReadOnly Property ExamSession_ExamSessionStatus_Visible As Boolean
			Get
				' Visibility of the raw status field. The per-option Live and Pending properties
				' below are checked separately.
				Select Case UserCodeCheckVisibility("ExamSession_ExamSessionStatus")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True

					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Dim lvViewMode As ViewModeEnum = Me.ViewMode
						If lvViewMode = ViewModeEnum.RecordCard Then
							' A missing session gives a Nothing status, which = "" treats as
							' empty, so the field is hidden on a record card.
							Return If(Me.ExamSession_ExamSessionStatus = "", False, True)
						End If
						Return True

				End Select
				Return False
			End Get
		End Property
		''' <summary>
		''' Controls the "Live" option on its own key, "ExamSession_ExamSessionStatus_Live". There
		''' is no view-mode or value check, so Notspecified always shows the option.
		''' </summary>
		Public ReadOnly Property ExamSession_ExamSessionStatus_Live_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("ExamSession_ExamSessionStatus_Live")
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
		''' <summary>
		''' Same as the Live option, using the "ExamSession_ExamSessionStatus_Pending" key.
		''' </summary>
		Public ReadOnly Property ExamSession_ExamSessionStatus_Pending_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("ExamSession_ExamSessionStatus_Pending")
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
		''' <summary>
		''' Non-nullable Guid, so a missing session cannot be told apart from an unset value here.
		''' Both read as the default Guid.
		''' </summary>
		<VSEditor ("tblExamSession", "ServiceType")>
		Public ReadOnly Property ExamSession_ServiceType As Guid 
			Get
				If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
				' CType(Nothing, Guid) produces the default Guid value rather than Nothing,
				' because Guid is a value type.
				Return If (ExamSession_ExamSessionLK Is Nothing, CType(Nothing, Guid), ExamSession_ExamSessionLK.ServiceType)
			End Get
		End Property
		Public ReadOnly Property ExamSession_ServiceType_Label As String
			Get
				Dim lsLabel As String = ""
				If Not UserGetLabelDsc("ExamSession_ServiceType", lsLabel) Then
					lsLabel = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
				End If
				Return lsLabel
			End Get
		End Property
		''' <summary>
		''' Unlike the nullable fields, Notspecified shows this field in every view mode, including
		''' RecordCard, whatever the value.
		''' </summary>
		Public ReadOnly Property ExamSession_ServiceType_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("ExamSession_ServiceType")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True

					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Dim lvViewMode As ViewModeEnum = Me.ViewMode
						Return True

				End Select
				Return False
			End Get
		End Property
		''' <summary>
		''' Non-nullable DateTime. A missing session gives the default DateTime, not Nothing.
		''' </summary>
		<VSEditor ("tblExamSession", "StartDate")>
		Public ReadOnly Property ExamSession_StartDate As DateTime 
			Get
				' Fixed sample date used only in design mode.
				If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
				Return If (ExamSession_ExamSessionLK Is Nothing, CType(Nothing, DateTime), ExamSession_ExamSessionLK.StartDate)
			End Get
		End Property
		''' <summary>
		''' UserGetFormattedValue may supply the text. Otherwise the date is formatted as dd-MMM-yy
		''' with the current UI culture, so the month abbreviation follows the user's language.
		''' Under an English UI culture, the design-mode sample renders as "01-Jan-00".
		''' </summary>
		Public ReadOnly Property ExamSession_StartDate_Formatted As String
			Get
				Dim lvValue As String = ""
				If UserGetFormattedValue("ExamSession_StartDate", lvValue) = False Then
					' With no linked session this still formats the default DateTime rather than
					' returning "", so callers get a date-shaped string.
					lvValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ExamSession_StartDate)
				End If
				Return lvValue
			End Get
		End Property
		Public ReadOnly Property ExamSession_StartDate_Label As String
			Get
				Dim lsLabel As String = ""
				If Not UserGetLabelDsc("ExamSession_StartDate", lsLabel) Then
					lsLabel = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
				End If
				Return lsLabel
			End Get
		End Property
		''' <summary>
		''' On Notspecified in RecordCard mode, the start date must differ from the default DateTime
		''' for the field to show.
		''' </summary>
		Public ReadOnly Property ExamSession_StartDate_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("ExamSession_StartDate")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True

					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Dim lvViewMode As ViewModeEnum = Me.ViewMode
						If lvViewMode = ViewModeEnum.RecordCard Then
							' Comparing a DateTime with Nothing compares it with the default
							' DateTime, so a missing session hides the field on a record card.
							Return If(Me.ExamSession_StartDate = Nothing, False, True)
						End If
						Return True

				End Select
				Return False
			End Get
		End Property
		''' <summary>
		''' Follows the same non-nullable DateTime pattern as StartDate.
		''' </summary>
		<VSEditor ("tblExamSession", "EndDate")>
		Public ReadOnly Property ExamSession_EndDate As DateTime 
			Get
				If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
				Return If (ExamSession_ExamSessionLK Is Nothing, CType(Nothing, DateTime), ExamSession_ExamSessionLK.EndDate)
			End Get
		End Property
		Public ReadOnly Property ExamSession_EndDate_Formatted As String
			Get
				Dim lvValue As String = ""
				If UserGetFormattedValue("ExamSession_EndDate", lvValue) = False Then
					' Same dd-MMM-yy formatting with the current UI culture as StartDate. The
					' default DateTime is formatted when no session is linked.
					lvValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ExamSession_EndDate)
				End If
				Return lvValue
			End Get
		End Property
		Public ReadOnly Property ExamSession_EndDate_Label As String
			Get
				Dim lsLabel As String = ""
				If Not UserGetLabelDsc("ExamSession_EndDate", lsLabel) Then
					lsLabel = XperiosLanguage.GetLanguageString("EndDate", "End Date")
				End If
				Return lsLabel
			End Get
		End Property
		Public ReadOnly Property ExamSession_EndDate_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("ExamSession_EndDate")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True

					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Dim lvViewMode As ViewModeEnum = Me.ViewMode
						If lvViewMode = ViewModeEnum.RecordCard Then
							' A default end date, including one from a missing session, hides the
							' field on a record card only.
							Return If(Me.ExamSession_EndDate = Nothing, False, True)
						End If
						Return True

				End Select
				Return False
			End Get
		End Property
		''' <summary>
		''' Non-nullable Guid like ServiceType. A missing session yields the default Guid.
		''' </summary>
		<VSEditor ("tblExamSession", "AcademicYear")>
		Public ReadOnly Property ExamSession_AcademicYear As Guid 
			Get
				If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
				Return If (ExamSession_ExamSessionLK Is Nothing, CType(Nothing, Guid), ExamSession_ExamSessionLK.AcademicYear)
			End Get
		End Property
		Public ReadOnly Property ExamSession_AcademicYear_Label As String
			Get
				Dim lsLabel As String = ""
				If Not UserGetLabelDsc("ExamSession_AcademicYear", lsLabel) Then
					lsLabel = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
				End If
				Return lsLabel
			End Get
		End Property
		''' <summary>
		''' Notspecified always shows this field. RecordCard mode does not hide an unset academic
		''' year.
		''' </summary>
		Public ReadOnly Property ExamSession_AcademicYear_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("ExamSession_AcademicYear")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True

					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Dim lvViewMode As ViewModeEnum = Me.ViewMode
						Return True

				End Select
				Return False
			End Get
		End Property
		''' <summary>
		''' Long free text with MaxLength 10000. A missing session gives Nothing.
		''' </summary>
		<VSEditor ("tblExamSession", "FullDsc", MaxLength:=10000)>
		Public ReadOnly Property ExamSession_FullDsc As String
			Get
				If Bootstrapper.IsDesignMode Then Return "(FullDsc Value)"
				Return If (ExamSession_ExamSessionLK Is Nothing, CType(Nothing, String), ExamSession_ExamSessionLK.FullDsc)
			End Get
		End Property
		Public ReadOnly Property ExamSession_FullDsc_Label As String
			Get
				Dim lsLabel As String = ""
				If Not UserGetLabelDsc("ExamSession_FullDsc", lsLabel) Then
					' The fallback English label is "Full" under the key "FullDsc".
					lsLabel = XperiosLanguage.GetLanguageString("FullDsc", "Full")
				End If
				Return lsLabel
			End Get
		End Property
		Public ReadOnly Property ExamSession_FullDsc_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("ExamSession_FullDsc")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True

					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Dim lvViewMode As ViewModeEnum = Me.ViewMode
						If lvViewMode = ViewModeEnum.RecordCard Then
							' Nothing and "" are both treated as empty, so the field is hidden on
							' a record card when no text is present.
							Return If(Me.ExamSession_FullDsc = "", False, True)
						End If
						Return True

				End Select
				Return False
			End Get
		End Property
		''' <summary>
		''' Long free text with MaxLength 10000. It follows the same Nothing-when-missing pattern as
		''' FullDsc.
		''' </summary>
		<VSEditor ("tblExamSession", "Audience", MaxLength:=10000)>
		Public ReadOnly Property ExamSession_Audience As String
			Get
				If Bootstrapper.IsDesignMode Then Return "(Audience Value)"
				Return If (ExamSession_ExamSessionLK Is Nothing, CType(Nothing, String), ExamSession_ExamSessionLK.Audience)
			End Get
		End Property
		Public ReadOnly Property ExamSession_Audience_Label As String
			Get
				Dim lsLabel As String = ""
				If Not UserGetLabelDsc("ExamSession_Audience", lsLabel) Then
					lsLabel = XperiosLanguage.GetLanguageString("Audience", "Audience")
				End If
				Return lsLabel
			End Get
		End Property
		Public ReadOnly Property ExamSession_Audience_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("ExamSession_Audience")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True

					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Dim lvViewMode As ViewModeEnum = Me.ViewMode
						If lvViewMode = ViewModeEnum.RecordCard Then
							' Hidden on a record card when the audience text is Nothing or empty,
							' and shown in other modes.
							Return If(Me.ExamSession_Audience = "", False, True)
						End If
						Return True

				End Select
				Return False
			End Get
		End Property
		''' <summary>
		''' Long free text with MaxLength 10000, read from the linked session.
		''' </summary>
		<VSEditor ("tblExamSession", "MinimumRequirements", MaxLength:=10000)>
		Public ReadOnly Property ExamSession_MinimumRequirements As String
			Get
				If Bootstrapper.IsDesignMode Then Return "(MinimumRequirements Value)"
				Return If (ExamSession_ExamSessionLK Is Nothing, CType(Nothing, String), ExamSession_ExamSessionLK.MinimumRequirements)
			End Get
		End Property
		Public ReadOnly Property ExamSession_MinimumRequirements_Label As String
			Get
				Dim lsLabel As String = ""
				If Not UserGetLabelDsc("ExamSession_MinimumRequirements", lsLabel) Then
					lsLabel = XperiosLanguage.GetLanguageString("MinimumRequirements", "Minimum Requirements")
				End If
				Return lsLabel
			End Get
		End Property
		Public ReadOnly Property ExamSession_MinimumRequirements_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("ExamSession_MinimumRequirements")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True

					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Dim lvViewMode As ViewModeEnum = Me.ViewMode
						If lvViewMode = ViewModeEnum.RecordCard Then
							' An empty or missing requirements text hides the field only in
							' RecordCard mode.
							Return If(Me.ExamSession_MinimumRequirements = "", False, True)
						End If
						Return True

				End Select
				Return False
			End Get
		End Property
		''' <summary>
		''' Long free text with MaxLength 10000. Design mode returns a placeholder string.
		''' </summary>
		<VSEditor ("tblExamSession", "Instructions", MaxLength:=10000)>
		Public ReadOnly Property ExamSession_Instructions As String
			Get
				If Bootstrapper.IsDesignMode Then Return "(Instructions Value)"
				Return If (ExamSession_ExamSessionLK Is Nothing, CType(Nothing, String), ExamSession_ExamSessionLK.Instructions)
			End Get
		End Property
		Public ReadOnly Property ExamSession_Instructions_Label As String
			Get
				Dim lsLabel As String = ""
				If Not UserGetLabelDsc("ExamSession_Instructions", lsLabel) Then
					lsLabel = XperiosLanguage.GetLanguageString("Instructions", "Instructions")
				End If
				Return lsLabel
			End Get
		End Property
		Public ReadOnly Property ExamSession_Instructions_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("ExamSession_Instructions")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True

					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Dim lvViewMode As ViewModeEnum = Me.ViewMode
						If lvViewMode = ViewModeEnum.RecordCard Then
							' Same empty-text rule as the other long text fields.
							Return If(Me.ExamSession_Instructions = "", False, True)
						End If
						Return True

				End Select
				Return False
			End Get
		End Property
		''' <summary>
		''' Non-nullable DateTime. Design mode returns the fixed sample date and a missing session
		''' returns the default DateTime.
		''' </summary>
		<VSEditor ("tblExamSession", "OpenDate")>
		Public ReadOnly Property ExamSession_OpenDate As DateTime 
			Get
				If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
				Return If (ExamSession_ExamSessionLK Is Nothing, CType(Nothing, DateTime), ExamSession_ExamSessionLK.OpenDate)
			End Get
		End Property
		Public ReadOnly Property ExamSession_OpenDate_Formatted As String
			Get
				Dim lvValue As String = ""
				If UserGetFormattedValue("ExamSession_OpenDate", lvValue) = False Then
					' Uses the same UI-culture dd-MMM-yy formatting as the other dates, unless
					' user code supplies the text first.
					lvValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ExamSession_OpenDate)
				End If
				Return lvValue
			End Get
		End Property
		Public ReadOnly Property ExamSession_OpenDate_Label As String
			Get
				Dim lsLabel As String = ""
				If Not UserGetLabelDsc("ExamSession_OpenDate", lsLabel) Then
					lsLabel = XperiosLanguage.GetLanguageString("OpenDate", "Open Date")
				End If
				Return lsLabel
			End Get
		End Property
		Public ReadOnly Property ExamSession_OpenDate_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("ExamSession_OpenDate")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True

					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Dim lvViewMode As ViewModeEnum = Me.ViewMode
						If lvViewMode = ViewModeEnum.RecordCard Then
							' An open date equal to the default DateTime hides the field on a
							' record card.
							Return If(Me.ExamSession_OpenDate = Nothing, False, True)
						End If
						Return True

				End Select
				Return False
			End Get
		End Property
		''' <summary>
		''' Follows the same DateTime pattern as OpenDate, with the default DateTime when no session
		''' is linked.
		''' </summary>
		<VSEditor ("tblExamSession", "CloseDate")>
		Public ReadOnly Property ExamSession_CloseDate As DateTime 
			Get
				If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
				Return If (ExamSession_ExamSessionLK Is Nothing, CType(Nothing, DateTime), ExamSession_ExamSessionLK.CloseDate)
			End Get
		End Property
		Public ReadOnly Property ExamSession_CloseDate_Formatted As String
			Get
				Dim lvValue As String = ""
				If UserGetFormattedValue("ExamSession_CloseDate", lvValue) = False Then
					' User code may override the text; otherwise the date is formatted as
					' dd-MMM-yy with the current UI culture.
					lvValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ExamSession_CloseDate)
				End If
				Return lvValue
			End Get
		End Property
		''' <summary>
		''' Follows the same label lookup order as the others, using the key "ExamSession_CloseDate"
		''' and the fallback "Close Date".
		''' </summary>
		Public ReadOnly Property ExamSession_CloseDate_Label As String
			Get
				Dim lsLabel As String = ""
				If Not UserGetLabelDsc("ExamSession_CloseDate", lsLabel) Then
					lsLabel = XperiosLanguage.GetLanguageString("CloseDate", "Close Date")
				End If
				Return lsLabel
			End Get
		End Property
		''' <summary>
		''' Non-nullable Guid. The default Guid is returned both for a missing session and for an
		''' unset value.
		''' </summary>
		<VSEditor ("tblExamSession", "LedgerCode")>
		Public ReadOnly Property ExamSession_LedgerCode As Guid 
			Get
				If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
				Return If (ExamSession_ExamSessionLK Is Nothing, CType(Nothing, Guid), ExamSession_ExamSessionLK.LedgerCode)
			End Get
		End Property
		Public ReadOnly Property ExamSession_LedgerCode_Label As String
			Get
				Dim lsLabel As String = ""
				If Not UserGetLabelDsc("ExamSession_LedgerCode", lsLabel) Then
					lsLabel = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
				End If
				Return lsLabel
			End Get
		End Property
		''' <summary>
		''' Notspecified shows the field in every view mode, so an unset ledger code stays visible
		''' on a record card.
		''' </summary>
		Public ReadOnly Property ExamSession_LedgerCode_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("ExamSession_LedgerCode")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True

					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Dim lvViewMode As ViewModeEnum = Me.ViewMode
						Return True

				End Select
				Return False
			End Get
		End Property
		''' <summary>
		''' Non-nullable Guid read from the linked session, with the default Guid when none is
		''' linked.
		''' </summary>
		<VSEditor ("tblExamSession", "ExamBoard")>
		Public ReadOnly Property ExamSession_ExamBoard As Guid 
			Get
				If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
				Return If (ExamSession_ExamSessionLK Is Nothing, CType(Nothing, Guid), ExamSession_ExamSessionLK.ExamBoard)
			End Get
		End Property
		Public ReadOnly Property ExamSession_ExamBoard_Label As String
			Get
				Dim lsLabel As String = ""
				If Not UserGetLabelDsc("ExamSession_ExamBoard", lsLabel) Then
					lsLabel = XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
				End If
				Return lsLabel
			End Get
		End Property
		''' <summary>
		''' As with the other non-nullable Guid fields, Notspecified always shows the field.
		''' </summary>
		Public ReadOnly Property ExamSession_ExamBoard_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("ExamSession_ExamBoard")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True

					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Dim lvViewMode As ViewModeEnum = Me.ViewMode
						Return True

				End Select
				Return False
			End Get
		End Property
		''' <summary>
		''' Non-nullable Guid read from the linked session. Design mode returns a fixed parsed Guid.
		''' </summary>
		<VSEditor ("tblExamSession", "VATCode")>
		Public ReadOnly Property ExamSession_VATCode As Guid 
			Get
				If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
				Return If (ExamSession_ExamSessionLK Is Nothing, CType(Nothing, Guid), ExamSession_ExamSessionLK.VATCode)
			End Get
		End Property
		Public ReadOnly Property ExamSession_VATCode_Label As String
			Get
				Dim lsLabel As String = ""
				If Not UserGetLabelDsc("ExamSession_VATCode", lsLabel) Then
					' The fallback label text is the key itself, "VATCode", which is used when no
					' user label or language string is found.
					lsLabel = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
				End If
				Return lsLabel
			End Get
		End Property
		''' <summary>
		''' Notspecified always shows the field. Only an explicit Hide from user code, or an
		''' unmatched enum value, hides it.
		''' </summary>
		Public ReadOnly Property ExamSession_VATCode_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("ExamSession_VATCode")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True

					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						Dim lvViewMode As ViewModeEnum = Me.ViewMode
						Return True

				End Select
				Return False
			End Get
		End Property
		#End Region

	#End Region

End Class
#End If
