' Exposes read-only display properties for a booking line that mirror fields of a linked tuition
' applicant record, reached through TransferedFrom_TuitionApplicantLK. Most value properties come
' with Label and Visible companions, and a few also have Formatted companions. In design mode,
' value getters return fixed sample values; otherwise they read through the lookup with
' null-conditional access, so a missing lookup gives Nothing or the coalesced default. Label and
' Formatted getters first ask the user hooks UserGetLabelDsc or UserGetFormattedValue, and use
' built-in text only when the hook returns False. Visible getters first ask
' UserCodeCheckVisibility, and apply ViewMode rules only when it returns Notspecified.
Imports Tortenix.Xperios.Core
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Text.Json.Serialization
Imports PX.DTO
Imports PX.Enums

Partial Public Class BookingLineViewModel

#Region "Properties"

       ''' <summary>
       ''' Hide gives False, and Show or Notspecified give True, so ViewMode never changes the
       ''' result of this property.
       ''' </summary>
       Public ReadOnly Property Subject_Archive_Visible As Boolean
		Get
			' Visibility is looked up by the string key "Subject_Archive", so renaming the
			' property does not rename the key the user hook receives.
			Select Case UserCodeCheckVisibility("Subject_Archive")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Every branch of this inner Select is empty, so control always falls through
					' to Return True whatever the mode.
					Select Case ViewMode
						Case ViewModeEnum.View
						Case ViewModeEnum.Create
						Case ViewModeEnum.Edit
					End Select
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
			End Select
			' Reached only when the hook returns a value other than Hide, Notspecified or Show.
			Return False
		End Get
	End Property


	<VSEditor("tblTuitionApplicant", "PupilID")>
	Public ReadOnly Property TransferedFrom_PupilID As Guid?
		Get
			' The design-mode sample lets a designer render a value without a loaded lookup; at
			' run time this branch is skipped.
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If
			' If the lookup is Nothing, the ?. operator short-circuits and the nullable result is
			' Nothing instead of throwing.
			Return TransferedFrom_TuitionApplicantLK?.PupilID
		End Get
	End Property
	Public ReadOnly Property TransferedFrom_PupilID_Label As String
		Get
			Dim result As String = ""
			' UserGetLabelDsc fills result and returns True when it supplies a label. Otherwise
			' the language string is used. Its key "PupilID" drops the TransferedFrom_ prefix, so
			' the text is shared with any other field using that key.
			If UserGetLabelDsc("TransferedFrom_PupilID", result) = False Then
				result = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
			End If
			Return result
		End Get
	End Property
	''' <summary>
	''' The user hook wins outright. Only Notspecified falls to the mode rule, which hides an empty
	''' value in View mode but always shows it in Create and Edit.
	''' </summary>
	Public ReadOnly Property TransferedFrom_PupilID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TransferedFrom_PupilID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.View
							' A missing lookup also makes the value Nothing, so in View mode the
							' field hides both when the applicant has no pupil and when no
							' applicant is linked.
							If TransferedFrom_PupilID Is Nothing Then Return False
						Case ViewModeEnum.Create

						Case ViewModeEnum.Edit

					End Select
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
			End Select
			Return False
		End Get
	End Property


	<VSEditor("tblTuitionApplicant", "Booker")>
	Public ReadOnly Property TransferedFrom_Booker As Guid?
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If
			' Nullable like PupilID, so a missing lookup yields Nothing and the View-mode check
			' below can hide it.
			Return TransferedFrom_TuitionApplicantLK?.Booker
		End Get
	End Property
	Public ReadOnly Property TransferedFrom_Booker_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("TransferedFrom_Booker", result) = False Then
				result = XperiosLanguage.GetLanguageString("Booker", "Booker")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property TransferedFrom_Booker_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TransferedFrom_Booker")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.View
							' Same rule as PupilID: in View mode, hide when the lookup or its
							' Booker is Nothing.
							If TransferedFrom_Booker Is Nothing Then Return False
						Case ViewModeEnum.Create

						Case ViewModeEnum.Edit

					End Select
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
			End Select
			Return False
		End Get
	End Property


	<VSEditor("tblTuitionApplicant", "ServiceType")>
	Public ReadOnly Property TransferedFrom_ServiceType As Guid
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If
			' ServiceType is a non-nullable Guid, so If coalesces a missing lookup to Guid.Empty.
			' A Nothing result cannot reach callers.
			Return If(TransferedFrom_TuitionApplicantLK?.ServiceType, Guid.Empty)
		End Get
	End Property
	Public ReadOnly Property TransferedFrom_ServiceType_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("TransferedFrom_ServiceType", result) = False Then
				result = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property TransferedFrom_ServiceType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TransferedFrom_ServiceType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' There is no emptiness test for this non-nullable value, so under
					' Notspecified the field shows in every mode, even when the lookup is missing
					' and the value is Guid.Empty.
					Select Case ViewMode
						Case ViewModeEnum.View
						Case ViewModeEnum.Create
						Case ViewModeEnum.Edit
					End Select
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
			End Select
			Return False
		End Get
	End Property


	<VSEditor("tblTuitionApplicant", "VenueContactID")>
	Public ReadOnly Property TransferedFrom_VenueContactID As Guid
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If
			' Coalesced to Guid.Empty like ServiceType, so the Visible getter below also has no
			' emptiness test.
			Return If(TransferedFrom_TuitionApplicantLK?.VenueContactID, Guid.Empty)
		End Get
	End Property
	Public ReadOnly Property TransferedFrom_VenueContactID_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("TransferedFrom_VenueContactID", result) = False Then
				result = XperiosLanguage.GetLanguageString("VenueContactID", "Venue Contact ID")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property TransferedFrom_VenueContactID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TransferedFrom_VenueContactID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.View
						Case ViewModeEnum.Create
						Case ViewModeEnum.Edit
					End Select
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
			End Select
			Return False
		End Get
	End Property


	<VSEditor("tblTuitionApplicant", "Debtor")>
	Public ReadOnly Property TransferedFrom_Debtor As Guid?
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If
			' Nullable, so a missing lookup or an unset debtor both give Nothing.
			Return TransferedFrom_TuitionApplicantLK?.Debtor
		End Get
	End Property
	Public ReadOnly Property TransferedFrom_Debtor_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("TransferedFrom_Debtor", result) = False Then
				result = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property TransferedFrom_Debtor_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TransferedFrom_Debtor")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.View
							' In View mode, Nothing hides the debtor field; Create and Edit always
							' show it under Notspecified.
							If TransferedFrom_Debtor Is Nothing Then Return False
						Case ViewModeEnum.Create

						Case ViewModeEnum.Edit

					End Select
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
			End Select
			Return False
		End Get
	End Property


	<VSEditor("tblTuitionApplicant", "ActivityPlan")>
	Public ReadOnly Property TransferedFrom_ActivityPlan As Guid?
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If
			' Nullable; a missing lookup gives Nothing, which the View-mode rule below uses to
			' hide the field.
			Return TransferedFrom_TuitionApplicantLK?.ActivityPlan
		End Get
	End Property
	Public ReadOnly Property TransferedFrom_ActivityPlan_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("TransferedFrom_ActivityPlan", result) = False Then
				result = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property TransferedFrom_ActivityPlan_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TransferedFrom_ActivityPlan")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.View
							If TransferedFrom_ActivityPlan Is Nothing Then Return False
						Case ViewModeEnum.Create

						Case ViewModeEnum.Edit

					End Select
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
			End Select
			Return False
		End Get
	End Property


	<VSEditor("tblTuitionApplicant", "ApplicationDateTime")>
	Public ReadOnly Property TransferedFrom_ApplicationDateTime As Date
		Get
			If Bootstrapper.IsDesignMode Then
				' The string literal is converted to Date by Visual Basic's implicit conversion
				' before it is returned.
				Return "01-Jan-2000"
			End If
			' A missing lookup coalesces to Date.MinValue, because the property type is a
			' non-nullable Date.
			Return If(TransferedFrom_TuitionApplicantLK?.ApplicationDateTime, Date.MinValue)
		End Get
	End Property
	Public ReadOnly Property TransferedFrom_ApplicationDateTime_Formatted As String
		Get
			Dim s As String = ""
			If UserGetFormattedValue("TransferedFrom_ApplicationDateTime", s) = False Then
				' Formats as a two-digit day, the month abbreviation of the current UI culture,
				' and a two-digit year, separated by hyphens. There is no Nothing test, so a
				' missing lookup formats Date.MinValue rather than returning an empty string.
				s = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransferedFrom_ApplicationDateTime)
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property TransferedFrom_ApplicationDateTime_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("TransferedFrom_ApplicationDateTime", result) = False Then
				result = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property TransferedFrom_ApplicationDateTime_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TransferedFrom_ApplicationDateTime")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.View
							' Comparing a Date with = Nothing tests against the default Date,
							' which is Date.MinValue. The coalesced value from a missing lookup
							' therefore hides the field in View mode.
							If TransferedFrom_ApplicationDateTime = Nothing Then Return False
						Case ViewModeEnum.Create

						Case ViewModeEnum.Edit

					End Select
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
			End Select
			Return False
		End Get
	End Property


       <VSEditor("tblTuitionApplicant", "ApplicationRef", MaxLength:=20)>
	Public ReadOnly Property TransferedFrom_ApplicationRef As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(ApplicationRef Value)"
			End If
			' Returns Nothing when the lookup is missing; the attribute carries MaxLength 20 for
			' this column.
			Return TransferedFrom_TuitionApplicantLK?.ApplicationRef
		End Get
	End Property
	Public ReadOnly Property TransferedFrom_ApplicationRef_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("TransferedFrom_ApplicationRef", result) = False Then
				result = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property TransferedFrom_ApplicationRef_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TransferedFrom_ApplicationRef")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.View
							' In Visual Basic, string = "" is True for Nothing as well as for an
							' empty string, so both hide the reference in View mode.
							If TransferedFrom_ApplicationRef = "" Then Return False
						Case ViewModeEnum.Create

						Case ViewModeEnum.Edit

					End Select
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
			End Select
			Return False
		End Get
	End Property


       <VSEditor("tblTuitionApplicant", "Status", MaxLength:=1)>
	Public ReadOnly Property TransferedFrom_Status As String
		Get
			If Bootstrapper.IsDesignMode Then
				' The design-mode sample "A" is one of the codes listed in the Formatted getter,
				' so designers show "Active".
				Return "A"
			End If
			' A single-character code, Nothing when the lookup is missing.
			Return TransferedFrom_TuitionApplicantLK?.Status
		End Get
	End Property
	Public ReadOnly Property TransferedFrom_Status_Formatted As String
		Get
			Dim s As String = ""
			If UserGetFormattedValue("TransferedFrom_Status", s) = False Then
				' Nothing gives an empty string before the Select, so the code list is only
				' matched against a real value.
				If TransferedFrom_Status Is Nothing Then
					s = ""
				Else
					' Maps each code to fixed English text without going through XperiosLanguage.
					' For example, "W" gives "Waiting List" and "Q" gives "Waiting Schedule". Any
					' unlisted code gives an empty string, and a custom text can come only from
					' UserGetFormattedValue.
					Select Case TransferedFrom_Status
						Case "A"
							s = "Active"
						Case "C"
							s = "Cancelled Application"
						Case "D"
							s = "Offer Declined"
						Case "E"
							s = "Evaluating"
						Case "L"
							s = "Considering"
						Case "M"
							s = "Modification Requested"
						Case "O"
							s = "Offered"
						Case "Q"
							s = "Waiting Schedule"
						Case "R"
							s = "Requested Cancellation"
						Case "T"
							s = "Teacher Accepted"
						Case "V"
							s = "Validation Required"
						Case "W"
							s = "Waiting List"
						Case "Z"
							s = "Progressing"
						Case Else
							s = ""
					End Select
				End If
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property TransferedFrom_Status_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("TransferedFrom_Status", result) = False Then
				result = XperiosLanguage.GetLanguageString("Status", "Status")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property TransferedFrom_Status_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TransferedFrom_Status")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.View
							' Uses the same Nothing-or-empty test as ApplicationRef, so an unset
							' status hides in View mode.
							If TransferedFrom_Status = "" Then Return False
						Case ViewModeEnum.Create

						Case ViewModeEnum.Edit

					End Select
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>
	''' Each per-status Visible property reads only its own hook key. Hide gives False, and Show or
	''' Notspecified give True. Neither ViewMode nor the current status value is consulted.
	''' </summary>
	Public ReadOnly Property TransferedFrom_Status_Active_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TransferedFrom_Status_Active")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			' Only a hook result outside the three listed values reaches this False.
			Return False
		End Get
	End Property
	''' <summary>
	''' Same pattern as the Active flag; only the key string differs.
	''' </summary>
	Public ReadOnly Property TransferedFrom_Status_Cancelled_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TransferedFrom_Status_Cancelled")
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
	Public ReadOnly Property TransferedFrom_Status_OfferDeclined_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TransferedFrom_Status_OfferDeclined")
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
	Public ReadOnly Property TransferedFrom_Status_Evaluating_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TransferedFrom_Status_Evaluating")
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
	Public ReadOnly Property TransferedFrom_Status_Considering_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TransferedFrom_Status_Considering")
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
	Public ReadOnly Property TransferedFrom_Status_ModificationRequested_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TransferedFrom_Status_ModificationRequested")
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
	''' The key is "TransferedFrom_Status_OfferPlaced". A hook must use this exact string to hide
	''' it.
	''' </summary>
	Public ReadOnly Property TransferedFrom_Status_OfferPlaced_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TransferedFrom_Status_OfferPlaced")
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
	''' The key is "TransferedFrom_Status_QueuedToSchedule"; the hook decides alone and Notspecified
	''' shows it.
	''' </summary>
	Public ReadOnly Property TransferedFrom_Status_QueuedToSchedule_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TransferedFrom_Status_QueuedToSchedule")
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
	Public ReadOnly Property TransferedFrom_Status_RequestedCancellation_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TransferedFrom_Status_RequestedCancellation")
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
	Public ReadOnly Property TransferedFrom_Status_TeacherAccepted_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TransferedFrom_Status_TeacherAccepted")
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
	''' The key is "TransferedFrom_Status_ValidationRequired"; the getter behaves like every other
	''' status flag here.
	''' </summary>
	Public ReadOnly Property TransferedFrom_Status_ValidationRequired_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TransferedFrom_Status_ValidationRequired")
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
	''' The key is "TransferedFrom_Status_Waiting"; the result does not depend on the current Status
	''' value.
	''' </summary>
	Public ReadOnly Property TransferedFrom_Status_Waiting_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TransferedFrom_Status_Waiting")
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
	''' The last status flag, keyed "TransferedFrom_Status_Progressing"; it follows the same Hide,
	''' Show and Notspecified rule.
	''' </summary>
	Public ReadOnly Property TransferedFrom_Status_Progressing_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TransferedFrom_Status_Progressing")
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


	<VSEditor("tblTuitionApplicant", "InterestSource")>
	Public ReadOnly Property TransferedFrom_InterestSource As Guid?
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If
			' Nullable, so a missing lookup gives Nothing instead of a coalesced default.
			Return TransferedFrom_TuitionApplicantLK?.InterestSource
		End Get
	End Property
	Public ReadOnly Property TransferedFrom_InterestSource_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("TransferedFrom_InterestSource", result) = False Then
				result = XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property TransferedFrom_InterestSource_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TransferedFrom_InterestSource")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.View
							' In View mode, Nothing hides the field; Create and Edit show it under
							' Notspecified.
							If TransferedFrom_InterestSource Is Nothing Then Return False
						Case ViewModeEnum.Create

						Case ViewModeEnum.Edit

					End Select
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
			End Select
			Return False
		End Get
	End Property


	<VSEditor("tblTuitionApplicant", "StartDate")>
	Public ReadOnly Property TransferedFrom_StartDate As Date?
		Get
			If Bootstrapper.IsDesignMode Then
				' The literal is implicitly converted to Date and then wrapped in the nullable
				' return type.
				Return "01-Jan-2000"
			End If
			' Kept nullable with no coalescing, so a missing lookup or an unset start date gives
			' Nothing.
			Return TransferedFrom_TuitionApplicantLK?.StartDate
		End Get
	End Property
	Public ReadOnly Property TransferedFrom_StartDate_Formatted As String
		Get
			Dim s As String = ""
			If UserGetFormattedValue("TransferedFrom_StartDate", s) = False Then
				' Unlike ApplicationDateTime, a Nothing start date leaves s empty instead of
				' formatting a default date. The format pattern is the same dd-MMM-yy.
				If TransferedFrom_StartDate IsNot Nothing Then
					s = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransferedFrom_StartDate)
				End If
			End If
			Return s
		End Get
	End Property
	Public ReadOnly Property TransferedFrom_StartDate_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("TransferedFrom_StartDate", result) = False Then
				result = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property TransferedFrom_StartDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TransferedFrom_StartDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.View
							' A Nothing start date, from either an unset value or a missing
							' lookup, hides the field in View mode.
							If TransferedFrom_StartDate Is Nothing Then Return False
						Case ViewModeEnum.Create

						Case ViewModeEnum.Edit

					End Select
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
			End Select
			Return False
		End Get
	End Property


       <VSEditor("tblTuitionApplicant", "Notes", MaxLength:=1000)>
	Public ReadOnly Property TransferedFrom_Notes As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(Notes Value)"
			End If
			' Returns Nothing when the lookup is missing; the attribute carries MaxLength 1000 for
			' this column.
			Return TransferedFrom_TuitionApplicantLK?.Notes
		End Get
	End Property


#End Region

   End Class
