' Exposes read-only, display-ready fields of a linked tuition applicant record, reached through
' TransferedFrom_TuitionApplicantLK, for binding in a UI. Each field follows the same chain: a raw
' value property reads the linked record, or a fixed value in design mode; where present, a
' _Formatted property turns it into text; a _Label property supplies the caption; and a _Visible
' property decides whether to show it. Every text and visibility getter first asks an override
' hook (UserGetFormattedValue, UserGetLabelDsc or UserCodeCheckVisibility) and uses the built-in
' rule only when the hook does not decide. Default visibility depends on both ViewMode and whether
' the raw value is present.
Imports Tortenix.Xperios.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels.TortenixCoreAttributes
Imports Tortenix.Xperios.Shared.ViewModels
Imports System.ComponentModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.ClientServices

Partial Public Class TuitionApplicantViewModel
	Inherits PupilActivityViewModel

#Region "Visible"

#Region "Source = TransferedFrom"


	''' <summary>
	''' Shows or hides the offer date. The hook result decides: Never hides it and Always shows it.
	''' Under Default, it is hidden only when the record is selected but not being edited and the
	''' date has no value. For example, viewing with no date gives False, while editing with no date
	''' gives True, so an editor can still fill an empty field. A hook result outside these three
	''' cases leaves the Select without a Return, so the getter yields the Boolean default, False.
	''' </summary>
	Public ReadOnly Property TransferedFrom_OfferDate_Visible As Boolean
		Get
			    Select Case UserCodeCheckVisibility("TransferedFrom_OfferDate")
			        Case CheckVisibilityEnum.Never
			            Return False
			        Case CheckVisibilityEnum.Always
			            Return True
			        Case CheckVisibilityEnum.Default
			            If Me.ViewMode = ViewModeEnum.Selected_Not_Editing Then
			                If (Not TransferedFrom_OfferDate.HasValue) Then
			                    Return False
			                End If
			            End If
			            Return True
			    End Select
		End Get
	End Property

#End Region

#Region "Source = TransferedFrom_TuitionApplicantLK"


	''' <summary>
	''' The attribute binds this value to the ActivityPlanType column of tblTuitionApplicant;
	''' MaxLength 1 fits the single-letter codes that the _Formatted property maps.
	''' </summary>
	<VSEditor("tblTuitionApplicant", "ActivityPlanType", MaxLength:=1)>
	Public ReadOnly Property TransferedFrom_ActivityPlanType As String
		Get
			' In design mode the getter returns a fixed code and does not touch the lookup record,
			' so designers render without loaded data.
			If Bootstrapper.IsDesignMode Then
				Return "G"
			Else
				' The null-conditional access returns Nothing when no linked record is loaded,
				' instead of throwing.
				Return TransferedFrom_TuitionApplicantLK?.ActivityPlanType
			End If
		End Get
	End Property
	''' <summary>
	''' Turns the stored one-letter code into display text, unless the formatting hook supplies its
	''' own.
	''' </summary>
	Public ReadOnly Property TransferedFrom_ActivityPlanType_Formatted As String
		Get
			Dim _FvalueStr As String = ""
			' When the hook reports True, the text it placed in _FvalueStr is returned unchanged
			' and the code mapping below is skipped.
			If UserGetFormattedValue("TransferedFrom_ActivityPlanType", _FvalueStr) = True Then
				Return _FvalueStr
			End If

			Select Case Me.TransferedFrom_ActivityPlanType
				' For a String Select, VB compares Nothing as equal to "", so this case catches
				' both a missing record and an empty code.
				Case Nothing
					Return ""
				' Each known code maps to fixed English text; for example, "I" returns "Individual
				' Lesson" and "S" returns "Shared Lesson".
				Case "G"
					Return "Group Lesson"
				Case "I"
					Return "Individual Lesson"
				Case "S"
					Return "Shared Lesson"
				Case "U"
					Return "Undefined"
				' The match is exact and case-sensitive under the default text comparison, so "g"
				' or any unlisted code shows as blank text.
				Case Else
					Return ""
			End Select
		End Get
	End Property
	''' <summary>
	''' Caption for the plan type; a label hook result wins, otherwise the language lookup is asked
	''' for the column key.
	''' </summary>
	Public ReadOnly Property TransferedFrom_ActivityPlanType_Label As String
		Get
			Dim _FlabelStr As String = ""
			If UserGetLabelDsc("TransferedFrom_ActivityPlanType", _FlabelStr) = True Then
				Return _FlabelStr
			End If
			' The second argument is the English caption given alongside the key ActivityPlanType.
			Return XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
		End Get
	End Property


	''' <summary>
	''' Same Never/Always/Default rule as the other _Visible properties, but emptiness is tested on
	''' the string value.
	''' </summary>
	Public ReadOnly Property TransferedFrom_ActivityPlanType_Visible As Boolean
		Get
			    Select Case UserCodeCheckVisibility("TransferedFrom_ActivityPlanType")
			        Case CheckVisibilityEnum.Never
			            Return False
			        Case CheckVisibilityEnum.Always
			            Return True
			        Case CheckVisibilityEnum.Default
			            If Me.ViewMode = ViewModeEnum.Selected_Not_Editing Then
			                ' In VB, Nothing = "" is True, so a missing linked record also hides
			                ' the field while only viewing.
			                If TransferedFrom_ActivityPlanType = "" Then
			                    Return False
			                End If
			            End If
			            Return True
			    End Select
		End Get
	End Property


		''' <summary>
		''' The per-option visibility flags for the plan type ignore ViewMode and the current value;
		''' under Default they always return True, so only the hook can hide an option.
		''' </summary>
		Public ReadOnly Property TransferedFrom_ActivityPlanType_GroupLesson_Visible As Boolean
			Get
			    Select Case UserCodeCheckVisibility("TransferedFrom_ActivityPlanType_GroupLesson")
			        Case CheckVisibilityEnum.Never
			            Return False
			        Case CheckVisibilityEnum.Always
			            Return True
			        Case CheckVisibilityEnum.Default
			                    Return True
			    End Select
			End Get
		End Property


		''' <summary>
		''' Option flag for the "I" code; under Default it returns True in every view mode.
		''' </summary>
		Public ReadOnly Property TransferedFrom_ActivityPlanType_IndividualLesson_Visible As Boolean
			Get
			    Select Case UserCodeCheckVisibility("TransferedFrom_ActivityPlanType_IndividualLesson")
			        Case CheckVisibilityEnum.Never
			            Return False
			        Case CheckVisibilityEnum.Always
			            Return True
			        Case CheckVisibilityEnum.Default
			                    Return True
			    End Select
			End Get
		End Property


		''' <summary>
		''' Option flag for the "S" code; under Default it returns True in every view mode.
		''' </summary>
		Public ReadOnly Property TransferedFrom_ActivityPlanType_SharedLesson_Visible As Boolean
			Get
			    Select Case UserCodeCheckVisibility("TransferedFrom_ActivityPlanType_SharedLesson")
			        Case CheckVisibilityEnum.Never
			            Return False
			        Case CheckVisibilityEnum.Always
			            Return True
			        Case CheckVisibilityEnum.Default
			                    Return True
			    End Select
			End Get
		End Property


		''' <summary>
		''' Option flag for the "U" code; under Default it returns True in every view mode.
		''' </summary>
		Public ReadOnly Property TransferedFrom_ActivityPlanType_Undefined_Visible As Boolean
			Get
			    Select Case UserCodeCheckVisibility("TransferedFrom_ActivityPlanType_Undefined")
			        Case CheckVisibilityEnum.Never
			            Return False
			        Case CheckVisibilityEnum.Always
			            Return True
			        Case CheckVisibilityEnum.Default
			                    Return True
			    End Select
			End Get
		End Property

	''' <summary>
	''' Nullable date read from the linked record; Nothing when there is no record or no stored
	''' date.
	''' </summary>
	<VSEditor("tblTuitionApplicant", "ChangeRequestDate")>
	Public ReadOnly Property TransferedFrom_ChangeRequestDate As Date?
		Get
			' CDate parses the literal using the current culture's date rules; this path runs only
			' in design mode.
			If Bootstrapper.IsDesignMode Then
				Return CDate("01-Jan-2000")
			Else
				Return TransferedFrom_TuitionApplicantLK?.ChangeRequestDate
			End If
		End Get
	End Property
	''' <summary>
	''' Date text for display, or "" when there is no date, unless the formatting hook overrides it.
	''' </summary>
	Public ReadOnly Property TransferedFrom_ChangeRequestDate_Formatted As String
		Get
			Dim _FvalueStr As String = ""
			If UserGetFormattedValue("TransferedFrom_ChangeRequestDate", _FvalueStr) = True Then
				Return _FvalueStr
			End If

			' Checking HasValue first keeps an absent date as blank text rather than passing
			' Nothing to the formatter.
			If Me.TransferedFrom_ChangeRequestDate.HasValue = False Then
				Return ""
			Else
				' The pattern produces a two-digit day, the month abbreviation in the current UI
				' culture, and a two-digit year, joined by hyphens, so the month text varies with
				' the user's UI language.
				Return String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Me.TransferedFrom_ChangeRequestDate)
			End If
		End Get
	End Property
	Public ReadOnly Property TransferedFrom_ChangeRequestDate_Label As String
		Get
			Dim _FlabelStr As String = ""
			If UserGetLabelDsc("TransferedFrom_ChangeRequestDate", _FlabelStr) = True Then
				Return _FlabelStr
			End If
			Return XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
		End Get
	End Property


	''' <summary>
	''' Hidden while viewing a selected record when the request date is empty; shown in every other
	''' mode under Default.
	''' </summary>
	Public ReadOnly Property TransferedFrom_ChangeRequestDate_Visible As Boolean
		Get
			    Select Case UserCodeCheckVisibility("TransferedFrom_ChangeRequestDate")
			        Case CheckVisibilityEnum.Never
			            Return False
			        Case CheckVisibilityEnum.Always
			            Return True
			        Case CheckVisibilityEnum.Default
			            If Me.ViewMode = ViewModeEnum.Selected_Not_Editing Then
			                If (Not TransferedFrom_ChangeRequestDate.HasValue) Then
			                    Return False
			                End If
			            End If
			            Return True
			    End Select
		End Get
	End Property

	''' <summary>
	''' Free-text field capped at 1000 characters by the editor attribute; it is shown raw, with no
	''' _Formatted conversion in this part of the class.
	''' </summary>
	<VSEditor("tblTuitionApplicant", "ChangeRequestInfo", MaxLength:=1000)>
	Public ReadOnly Property TransferedFrom_ChangeRequestInfo As String
		Get
			' Design mode returns descriptive sample text and does not read the linked record.
			If Bootstrapper.IsDesignMode Then
				Return "(ChangeRequestInfo Value)"
			Else
				Return TransferedFrom_TuitionApplicantLK?.ChangeRequestInfo
			End If
		End Get
	End Property
	Public ReadOnly Property TransferedFrom_ChangeRequestInfo_Label As String
		Get
			Dim _FlabelStr As String = ""
			If UserGetLabelDsc("TransferedFrom_ChangeRequestInfo", _FlabelStr) = True Then
				Return _FlabelStr
			End If
			Return XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
		End Get
	End Property


	''' <summary>
	''' Same visibility rule, applied to the request text.
	''' </summary>
	Public ReadOnly Property TransferedFrom_ChangeRequestInfo_Visible As Boolean
	Get
	    Select Case UserCodeCheckVisibility("TransferedFrom_ChangeRequestInfo")
	        Case CheckVisibilityEnum.Never
	            Return False
	        Case CheckVisibilityEnum.Always
	            Return True
	        Case CheckVisibilityEnum.Default
	            If Me.ViewMode = ViewModeEnum.Selected_Not_Editing Then
				' A Nothing string compares equal to "" here, so both an empty value and a missing
				' record hide it while viewing.
				If TransferedFrom_ChangeRequestInfo = "" Then
					Return False
				End If
	            End If
	            Return True
	    End Select
	End Get
	End Property

	''' <summary>
	''' Nullable GUID key taken from the linked record; there is no formatting step, so a UI must
	''' resolve it to readable text itself.
	''' </summary>
	<VSEditor("tblTuitionApplicant", "TransferedTo")>
	Public ReadOnly Property TransferedFrom_TransferedTo As Guid?
		Get
			' Design mode returns a fixed parsed GUID, so the linked record is never read at
			' design time.
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				' Yields Nothing when TransferedFrom_TuitionApplicantLK is Nothing or its
				' TransferedTo is empty.
				Return TransferedFrom_TuitionApplicantLK?.TransferedTo
			End If
		End Get
	End Property
	Public ReadOnly Property TransferedFrom_TransferedTo_Label As String
		Get
			Dim _FlabelStr As String = ""
			If UserGetLabelDsc("TransferedFrom_TransferedTo", _FlabelStr) = True Then
				Return _FlabelStr
			End If
			Return XperiosLanguage.GetLanguageString("TransferedTo", "Transfered To")
		End Get
	End Property


	''' <summary>
	''' Hidden while viewing when the key has no value, which covers both an unset key and a missing
	''' linked record.
	''' </summary>
	Public ReadOnly Property TransferedFrom_TransferedTo_Visible As Boolean
		Get
			    Select Case UserCodeCheckVisibility("TransferedFrom_TransferedTo")
			        Case CheckVisibilityEnum.Never
			            Return False
			        Case CheckVisibilityEnum.Always
			            Return True
			        Case CheckVisibilityEnum.Default
			            If Me.ViewMode = ViewModeEnum.Selected_Not_Editing Then
			                If (Not TransferedFrom_TransferedTo.HasValue) Then
			                    Return False
			                End If
			            End If
			            Return True
			    End Select
		End Get
	End Property

	''' <summary>
	''' The linked record's own TransferedFrom key, exposed under the TransferedFrom_ prefix like
	''' every other field of this region.
	''' </summary>
	<VSEditor("tblTuitionApplicant", "TransferedFrom")>
	Public ReadOnly Property TransferedFrom_TransferedFrom As Guid?
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return TransferedFrom_TuitionApplicantLK?.TransferedFrom
			End If
		End Get
	End Property
	Public ReadOnly Property TransferedFrom_TransferedFrom_Label As String
		Get
			Dim _FlabelStr As String = ""
			If UserGetLabelDsc("TransferedFrom_TransferedFrom", _FlabelStr) = True Then
				Return _FlabelStr
			End If
			Return XperiosLanguage.GetLanguageString("TransferedFrom", "Transfered From")
		End Get
	End Property


	''' <summary>
	''' Default rule: hidden only in Selected_Not_Editing with no key value.
	''' </summary>
	Public ReadOnly Property TransferedFrom_TransferedFrom_Visible As Boolean
		Get
			    Select Case UserCodeCheckVisibility("TransferedFrom_TransferedFrom")
			        Case CheckVisibilityEnum.Never
			            Return False
			        Case CheckVisibilityEnum.Always
			            Return True
			        Case CheckVisibilityEnum.Default
			            If Me.ViewMode = ViewModeEnum.Selected_Not_Editing Then
			                If (Not TransferedFrom_TransferedFrom.HasValue) Then
			                    Return False
			                End If
			            End If
			            Return True
			    End Select
		End Get
	End Property

	''' <summary>
	''' Academic year key of the linked record, as a nullable GUID.
	''' </summary>
	<VSEditor("tblTuitionApplicant", "AcademicYear")>
	Public ReadOnly Property TransferedFrom_AcademicYear As Guid?
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return TransferedFrom_TuitionApplicantLK?.AcademicYear
			End If
		End Get
	End Property
	Public ReadOnly Property TransferedFrom_AcademicYear_Label As String
		Get
			Dim _FlabelStr As String = ""
			If UserGetLabelDsc("TransferedFrom_AcademicYear", _FlabelStr) = True Then
				Return _FlabelStr
			End If
			Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
		End Get
	End Property


	''' <summary>
	''' Same Never/Always/Default rule as the other key fields; an absent key hides it only while
	''' viewing.
	''' </summary>
	Public ReadOnly Property TransferedFrom_AcademicYear_Visible As Boolean
	Get
	    Select Case UserCodeCheckVisibility("TransferedFrom_AcademicYear")
	        Case CheckVisibilityEnum.Never
	            Return False
	        Case CheckVisibilityEnum.Always
	            Return True
	        Case CheckVisibilityEnum.Default
	            If Me.ViewMode = ViewModeEnum.Selected_Not_Editing Then
			If (Not TransferedFrom_AcademicYear.HasValue) Then
				Return False
			End If
	            End If
	            Return True
	    End Select
	End Get
	End Property

	''' <summary>
	''' Accepted date of the linked record, nullable, with the same design-mode handling as the
	''' other dates.
	''' </summary>
	<VSEditor("tblTuitionApplicant", "AcceptedDate")>
	Public ReadOnly Property TransferedFrom_AcceptedDate As Date?
		Get
			If Bootstrapper.IsDesignMode Then
				Return CDate("01-Jan-2000")
			Else
				Return TransferedFrom_TuitionApplicantLK?.AcceptedDate
			End If
		End Get
	End Property
	''' <summary>
	''' Formatted exactly like the change request date: a hook override first, then blank for no
	''' value, else the day-month-year pattern.
	''' </summary>
	Public ReadOnly Property TransferedFrom_AcceptedDate_Formatted As String
		Get
			Dim _FvalueStr As String = ""
			If UserGetFormattedValue("TransferedFrom_AcceptedDate", _FvalueStr) = True Then
				Return _FvalueStr
			End If

			If Me.TransferedFrom_AcceptedDate.HasValue = False Then
				Return ""
			Else
				' The nullable date is boxed to its Date value, so the custom format specifier
				' applies to it.
				Return String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Me.TransferedFrom_AcceptedDate)
			End If
		End Get
	End Property
	Public ReadOnly Property TransferedFrom_AcceptedDate_Label As String
		Get
			Dim _FlabelStr As String = ""
			If UserGetLabelDsc("TransferedFrom_AcceptedDate", _FlabelStr) = True Then
				Return _FlabelStr
			End If
			Return XperiosLanguage.GetLanguageString("AcceptedDate", "Accepted Date")
		End Get
	End Property


	''' <summary>
	''' Hidden while viewing a selected record with no accepted date.
	''' </summary>
	Public ReadOnly Property TransferedFrom_AcceptedDate_Visible As Boolean
		Get
			    Select Case UserCodeCheckVisibility("TransferedFrom_AcceptedDate")
			        Case CheckVisibilityEnum.Never
			            Return False
			        Case CheckVisibilityEnum.Always
			            Return True
			        Case CheckVisibilityEnum.Default
			            If Me.ViewMode = ViewModeEnum.Selected_Not_Editing Then
			                If (Not TransferedFrom_AcceptedDate.HasValue) Then
			                    Return False
			                End If
			            End If
			            Return True
			    End Select
		End Get
	End Property

	''' <summary>
	''' Key of the record this one progressed to, read through the same null-conditional path.
	''' </summary>
	<VSEditor("tblTuitionApplicant", "ProgressedTo")>
	Public ReadOnly Property TransferedFrom_ProgressedTo As Guid?
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return TransferedFrom_TuitionApplicantLK?.ProgressedTo
			End If
		End Get
	End Property
	Public ReadOnly Property TransferedFrom_ProgressedTo_Label As String
		Get
			Dim _FlabelStr As String = ""
			If UserGetLabelDsc("TransferedFrom_ProgressedTo", _FlabelStr) = True Then
				Return _FlabelStr
			End If
			Return XperiosLanguage.GetLanguageString("ProgressedTo", "Progressed To")
		End Get
	End Property


	''' <summary>
	''' Same rule: Never, Always, or Default with the empty-while-viewing check.
	''' </summary>
	Public ReadOnly Property TransferedFrom_ProgressedTo_Visible As Boolean
		Get
			    Select Case UserCodeCheckVisibility("TransferedFrom_ProgressedTo")
			        Case CheckVisibilityEnum.Never
			            Return False
			        Case CheckVisibilityEnum.Always
			            Return True
			        Case CheckVisibilityEnum.Default
			            If Me.ViewMode = ViewModeEnum.Selected_Not_Editing Then
			                If (Not TransferedFrom_ProgressedTo.HasValue) Then
			                    Return False
			                End If
			            End If
			            Return True
			    End Select
		End Get
	End Property

	''' <summary>
	''' Key of the record this one progressed from, read from the linked record.
	''' </summary>
	<VSEditor("tblTuitionApplicant", "ProgressedFrom")>
	Public ReadOnly Property TransferedFrom_ProgressedFrom As Guid?
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return TransferedFrom_TuitionApplicantLK?.ProgressedFrom
			End If
		End Get
	End Property
	Public ReadOnly Property TransferedFrom_ProgressedFrom_Label As String
		Get
			Dim _FlabelStr As String = ""
			If UserGetLabelDsc("TransferedFrom_ProgressedFrom", _FlabelStr) = True Then
				Return _FlabelStr
			End If
			Return XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
		End Get
	End Property


	''' <summary>
	''' Hidden while viewing when the progressed-from key is absent.
	''' </summary>
	Public ReadOnly Property TransferedFrom_ProgressedFrom_Visible As Boolean
		Get
			    Select Case UserCodeCheckVisibility("TransferedFrom_ProgressedFrom")
			        Case CheckVisibilityEnum.Never
			            Return False
			        Case CheckVisibilityEnum.Always
			            Return True
			        Case CheckVisibilityEnum.Default
			            If Me.ViewMode = ViewModeEnum.Selected_Not_Editing Then
			                If (Not TransferedFrom_ProgressedFrom.HasValue) Then
			                    Return False
			                End If
			            End If
			            Return True
			    End Select
		End Get
	End Property

	''' <summary>
	''' Progression notification date, nullable; a missing linked record gives Nothing.
	''' </summary>
	<VSEditor("tblTuitionApplicant", "ProgressedNotification")>
	Public ReadOnly Property TransferedFrom_ProgressedNotification As Date?
		Get
			If Bootstrapper.IsDesignMode Then
				Return CDate("01-Jan-2000")
			Else
				Return TransferedFrom_TuitionApplicantLK?.ProgressedNotification
			End If
		End Get
	End Property
	''' <summary>
	''' Blank when there is no date, else formatted with the same culture-dependent pattern as the
	''' other dates.
	''' </summary>
	Public ReadOnly Property TransferedFrom_ProgressedNotification_Formatted As String
		Get
			Dim _FvalueStr As String = ""
			If UserGetFormattedValue("TransferedFrom_ProgressedNotification", _FvalueStr) = True Then
				Return _FvalueStr
			End If

			If Me.TransferedFrom_ProgressedNotification.HasValue = False Then
				Return ""
			Else
				Return String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Me.TransferedFrom_ProgressedNotification)
			End If
		End Get
	End Property
	Public ReadOnly Property TransferedFrom_ProgressedNotification_Label As String
		Get
			Dim _FlabelStr As String = ""
			If UserGetLabelDsc("TransferedFrom_ProgressedNotification", _FlabelStr) = True Then
				Return _FlabelStr
			End If
			Return XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
		End Get
	End Property


	''' <summary>
	''' Default visibility: hidden only while viewing a selected record without a notification date.
	''' </summary>
	Public ReadOnly Property TransferedFrom_ProgressedNotification_Visible As Boolean
		Get
			    Select Case UserCodeCheckVisibility("TransferedFrom_ProgressedNotification")
			        Case CheckVisibilityEnum.Never
			            Return False
			        Case CheckVisibilityEnum.Always
			            Return True
			        Case CheckVisibilityEnum.Default
			            If Me.ViewMode = ViewModeEnum.Selected_Not_Editing Then
			                If (Not TransferedFrom_ProgressedNotification.HasValue) Then
			                    Return False
			                End If
			            End If
			            Return True
			    End Select
		End Get
	End Property

	''' <summary>
	''' First of three per-term invoice line keys read from the linked record; all three follow the
	''' same pattern.
	''' </summary>
	<VSEditor("tblTuitionApplicant", "Term1InvoiceLineID")>
	Public ReadOnly Property TransferedFrom_Term1InvoiceLineID As Guid?
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return TransferedFrom_TuitionApplicantLK?.Term1InvoiceLineID
			End If
		End Get
	End Property
	''' <summary>
	''' The label text passed as the default is used as given when the language lookup has no entry.
	''' </summary>
	Public ReadOnly Property TransferedFrom_Term1InvoiceLineID_Label As String
		Get
			Dim _FlabelStr As String = ""
			If UserGetLabelDsc("TransferedFrom_Term1InvoiceLineID", _FlabelStr) = True Then
				Return _FlabelStr
			End If
			Return XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1Invoice Line ID")
		End Get
	End Property


	''' <summary>
	''' Hidden while viewing when no first-term invoice line is linked.
	''' </summary>
	Public ReadOnly Property TransferedFrom_Term1InvoiceLineID_Visible As Boolean
		Get
			    Select Case UserCodeCheckVisibility("TransferedFrom_Term1InvoiceLineID")
			        Case CheckVisibilityEnum.Never
			            Return False
			        Case CheckVisibilityEnum.Always
			            Return True
			        Case CheckVisibilityEnum.Default
			            If Me.ViewMode = ViewModeEnum.Selected_Not_Editing Then
			                If (Not TransferedFrom_Term1InvoiceLineID.HasValue) Then
			                    Return False
			                End If
			            End If
			            Return True
			    End Select
		End Get
	End Property

	''' <summary>
	''' Second-term invoice line key, with the same design-mode and null handling.
	''' </summary>
	<VSEditor("tblTuitionApplicant", "Term2InvoiceLineID")>
	Public ReadOnly Property TransferedFrom_Term2InvoiceLineID As Guid?
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return TransferedFrom_TuitionApplicantLK?.Term2InvoiceLineID
			End If
		End Get
	End Property
	Public ReadOnly Property TransferedFrom_Term2InvoiceLineID_Label As String
		Get
			Dim _FlabelStr As String = ""
			If UserGetLabelDsc("TransferedFrom_Term2InvoiceLineID", _FlabelStr) = True Then
				Return _FlabelStr
			End If
			Return XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2Invoice Line ID")
		End Get
	End Property


	''' <summary>
	''' Same Default rule for the second-term key.
	''' </summary>
	Public ReadOnly Property TransferedFrom_Term2InvoiceLineID_Visible As Boolean
		Get
			    Select Case UserCodeCheckVisibility("TransferedFrom_Term2InvoiceLineID")
			        Case CheckVisibilityEnum.Never
			            Return False
			        Case CheckVisibilityEnum.Always
			            Return True
			        Case CheckVisibilityEnum.Default
			            If Me.ViewMode = ViewModeEnum.Selected_Not_Editing Then
			                If (Not TransferedFrom_Term2InvoiceLineID.HasValue) Then
			                    Return False
			                End If
			            End If
			            Return True
			    End Select
		End Get
	End Property

	''' <summary>
	''' Third-term invoice line key; it has a raw value and a label but no _Visible property of its
	''' own here.
	''' </summary>
	<VSEditor("tblTuitionApplicant", "Term3InvoiceLineID")>
	Public ReadOnly Property TransferedFrom_Term3InvoiceLineID As Guid?
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				' Nothing when there is no linked record, so any binding must accept an empty key.
				Return TransferedFrom_TuitionApplicantLK?.Term3InvoiceLineID
			End If
		End Get
	End Property
	Public ReadOnly Property TransferedFrom_Term3InvoiceLineID_Label As String
		Get
			Dim _FlabelStr As String = ""
			If UserGetLabelDsc("TransferedFrom_Term3InvoiceLineID", _FlabelStr) = True Then
				Return _FlabelStr
			End If
			Return XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3Invoice Line ID")
		End Get
	End Property


#End Region

#End Region

End Class
