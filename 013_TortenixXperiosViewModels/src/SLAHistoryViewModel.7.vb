' Exposes read-only, display-ready views of fields on the hire record reached through
' HireID_HireLK, each normally paired with a caption property and a visibility property. Value
' getters return a fixed placeholder when Bootstrapper.IsDesignMode is set; otherwise they read
' through the null-conditional operator, so they yield Nothing or a default when no hire is
' linked. Caption getters ask UserGetLabelDsc first and fall back to a XperiosLanguage string.
' Visibility getters ask UserCodeCheckVisibility first and consult ViewMode only when that answer
' is Notspecified. Because every getter recomputes from the lookup and the hooks, nothing is
' cached and the getters can be read in any order.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Models


Partial Public Class SLAHistoryViewModel
	Inherits ListModifyItemBaseViewModel

#Region " SLAHistory, Properties "

#Region "Tags"
	' ***
	' *** Tags
	' ***

	Public ReadOnly Property HireID_Status_Formatted As String
		Get
			' Buffer the user hook fills in; it is read only when the hook returns True.
			Dim v As String = ""
			' The user hook runs before the built-in mapping, so custom text for a status code
			' wins over the fixed names below.
			If UserGetFormattedValue("HireID_Status", v) = True Then Return v

			' Maps the stored one-letter status code to display text, for example "O" gives
			' "Offered" and "W" gives "Waiting List", unless the hook above already supplied text.
			Select Case HireID_Status
				' VB string equality treats Nothing and "" as equal, so this case catches both a
				' missing status and an empty one and returns "".
				Case Nothing
					Return ""
				Case "A"
					Return "Active"
				Case "C"
					Return "Cancelled Application"
				Case "D"
					Return "Offer Declined"
				Case "E"
					Return "Evaluating"
				Case "L"
					Return "Considering"
				Case "M"
					Return "Modification Requested"
				Case "O"
					Return "Offered"
				Case "R"
					Return "RequestedCancellation"
				Case "V"
					Return "Validation Required"
				Case "W"
					Return "Waiting List"
			End Select

			' Reached for any code not listed above, so an unrecognised letter displays as empty
			' text rather than raising an error.
			Return ""
		End Get
	End Property
	''' <summary>
	''' The caption follows the same order as the value: per-field user text first, then the
	''' language lookup keyed "Status" with "Status" as its default.
	''' </summary>
	Public ReadOnly Property HireID_Status_Label As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("HireID_Status",  LabelDsc) = True Then Return LabelDsc
			Return XperiosLanguage.GetLanguageString("Status", "Status")
		End Get
	End Property
	''' <summary>
	''' Show and Hide from the user hook are final. Only Notspecified falls through to the view-mode
	''' rule below.
	''' </summary>
	Public ReadOnly Property HireID_Status_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireID_Status")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.View
							' In read-only view mode an empty status is hidden. Because Nothing =
							' "" is True in VB, a Nothing status is hidden too. In every other
							' mode the field is shown, even when empty, so it can be filled in.
							Return Not (HireID_Status = "")
						Case Else
							Return True
					End Select
			End Select
			' Reached only if the hook returns a value outside the three handled members, and in
			' that case the field is hidden.
			Return False
		End Get
	End Property

	''' <summary>
	''' This and the following per-status flags are keyed by the status name, for example
	''' "HireID_Status_Active". They default to visible in every view mode and do not look at the
	''' current HireID_Status value.
	''' </summary>
	Public ReadOnly Property HireID_Status_Active_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireID_Status_Active")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property
	
	''' <summary>
	''' The hook key uses "Cancelled" while the formatted text for code "C" is "Cancelled
	''' Application". The two are linked only by convention, not by code.
	''' </summary>
	Public ReadOnly Property HireID_Status_Cancelled_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireID_Status_Cancelled")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property
	
	Public ReadOnly Property HireID_Status_OfferDeclined_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireID_Status_OfferDeclined")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property
	
	Public ReadOnly Property HireID_Status_Evaluating_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireID_Status_Evaluating")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property
	
	Public ReadOnly Property HireID_Status_Considering_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireID_Status_Considering")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property
	
	''' <summary>
	''' Same Show/Hide/Notspecified shape as the other status flags. Notspecified means visible
	''' whatever the view mode is.
	''' </summary>
	Public ReadOnly Property HireID_Status_ModificationRequested_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireID_Status_ModificationRequested")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property
	
	Public ReadOnly Property HireID_Status_Offered_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireID_Status_Offered")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property
	
	''' <summary>
	''' Keyed "HireID_Status_RequestedCancellation", which matches the text returned for code "R" in
	''' HireID_Status_Formatted.
	''' </summary>
	Public ReadOnly Property HireID_Status_RequestedCancellation_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireID_Status_RequestedCancellation")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property
	
	Public ReadOnly Property HireID_Status_ValidationRequired_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireID_Status_ValidationRequired")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property
	
	''' <summary>
	''' The key ends in "Waiting", not "WaitingList", so user code that targets this flag must use
	''' exactly "HireID_Status_Waiting".
	''' </summary>
	Public ReadOnly Property HireID_Status_Waiting_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireID_Status_Waiting")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property
	
	''' <summary>
	''' Binds the property to column "Tags" of "tblHire" for the editor attribute, with a MaxLength
	''' of 4000 characters.
	''' </summary>
	<VSEditor("tblHire", "Tags", MaxLength:=4000)>
	Public ReadOnly Property HireID_Tags As String
		Get
			' Design mode returns readable placeholder text, so a visual designer can lay the
			' field out without a loaded hire.
			If Bootstrapper.IsDesignMode = True Then Return "(Tags Value)"
			' Returns Nothing when no hire is loaded, because ?. stops before reading Tags.
			Return HireID_HireLK?.Tags
		End Get
	End Property
	Public ReadOnly Property HireID_Tags_Label As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("HireID_Tags",  LabelDsc) = True Then Return LabelDsc
			Return XperiosLanguage.GetLanguageString("Tags", "Tags")
		End Get
	End Property
	Public ReadOnly Property HireID_Tags_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireID_Tags")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.View
							' In view mode, hides the tags when they are Nothing or empty. As with
							' the status, VB string equality treats both the same.
							Return Not (HireID_Tags = "")
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property
	
	<VSEditor("tblHire", "PupilID")>
	Public ReadOnly Property HireID_PupilID As System.Guid?
		Get
			' Design mode returns a fixed parsed Guid, so the nullable field has a value to render
			' without a loaded hire.
			If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			' Nothing when either the lookup or its PupilID is Nothing. The visibility getter
			' below relies on this through HasValue.
			Return HireID_HireLK?.PupilID
		End Get
	End Property
	Public ReadOnly Property HireID_PupilID_Label As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("HireID_PupilID",  LabelDsc) = True Then Return LabelDsc
			Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
		End Get
	End Property
	Public ReadOnly Property HireID_PupilID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireID_PupilID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.View
							' In view mode the pupil field appears only when a Guid is present.
							' Add and edit modes always show it, so a value can be entered.
							Return HireID_PupilID.HasValue
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property
	
	<VSEditor("tblHire", "LinkedHire")>
	Public ReadOnly Property HireID_LinkedHire As Boolean
		Get
			' Design mode shows the checkbox unticked.
			If Bootstrapper.IsDesignMode = True Then Return False
			' The ?. access yields a nullable Boolean, and If(...) turns the no-hire case into
			' False. The property therefore never returns Nothing.
			Return If(HireID_HireLK?.LinkedHire, False)
		End Get
	End Property
	Public ReadOnly Property HireID_LinkedHire_Label As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("HireID_LinkedHire",  LabelDsc) = True Then Return LabelDsc
			Return XperiosLanguage.GetLanguageString("LinkedHire", "Linked Hire")
		End Get
	End Property
	Public ReadOnly Property HireID_LinkedHire_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireID_LinkedHire")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Every branch returns True, so under Notspecified the flag is visible in Add,
					' View and all other modes. A Boolean has no empty state to test, unlike the
					' nullable fields.
					Select Case ViewMode
						Case ViewModeEnum.Add
							Return True
						Case ViewModeEnum.View
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property
	
	''' <summary>
	''' Same pattern as LinkedHire: a placeholder in design mode, and False when no hire is linked.
	''' </summary>
	<VSEditor("tblHire", "ResourcesAssigned")>
	Public ReadOnly Property HireID_ResourcesAssigned As Boolean
		Get
			If Bootstrapper.IsDesignMode = True Then Return False
			Return If(HireID_HireLK?.ResourcesAssigned, False)
		End Get
	End Property
	Public ReadOnly Property HireID_ResourcesAssigned_Label As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("HireID_ResourcesAssigned",  LabelDsc) = True Then Return LabelDsc
			Return XperiosLanguage.GetLanguageString("ResourcesAssigned", "Resources Assigned")
		End Get
	End Property
	Public ReadOnly Property HireID_ResourcesAssigned_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireID_ResourcesAssigned")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' As with LinkedHire, the mode switch returns True in every case. Only the
					' user hook can hide this checkbox.
					Select Case ViewMode
						Case ViewModeEnum.Add
							Return True
						Case ViewModeEnum.View
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property
	
	<VSEditor("tblHire", "AcademicYear")>
	Public ReadOnly Property HireID_AcademicYear As System.Guid?
		Get
			' Design-time placeholder, matching the other Guid fields in this region.
			If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return HireID_HireLK?.AcademicYear
		End Get
	End Property
	Public ReadOnly Property HireID_AcademicYear_Label As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("HireID_AcademicYear",  LabelDsc) = True Then Return LabelDsc
			Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
		End Get
	End Property
	Public ReadOnly Property HireID_AcademicYear_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireID_AcademicYear")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.View
							' An unset academic year hides the field in view mode. For example, a
							' hire with AcademicYear = Nothing in View mode gives HasValue False,
							' so the field is hidden. In Add mode the same hire gives True.
							Return HireID_AcademicYear.HasValue
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property
	
	''' <summary>
	''' The six term invoice-line properties share one shape. Each reads its own Term column from
	''' the lookup and returns Nothing when either the hire or that column is unset.
	''' </summary>
	<VSEditor("tblHire", "Term1InvoiceLineID")>
	Public ReadOnly Property HireID_Term1InvoiceLineID As System.Guid?
		Get
			If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return HireID_HireLK?.Term1InvoiceLineID
		End Get
	End Property
	Public ReadOnly Property HireID_Term1InvoiceLineID_Label As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("HireID_Term1InvoiceLineID",  LabelDsc) = True Then Return LabelDsc
			Return XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1 Invoice Line ID")
		End Get
	End Property
	Public ReadOnly Property HireID_Term1InvoiceLineID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireID_Term1InvoiceLineID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.View
							' Each term's visibility depends only on its own value. A hire
							' invoiced for terms 1 and 2 alone shows just those two lines in view
							' mode, while the other four are hidden.
							Return HireID_Term1InvoiceLineID.HasValue
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property
	
	<VSEditor("tblHire", "Term2InvoiceLineID")>
	Public ReadOnly Property HireID_Term2InvoiceLineID As System.Guid?
		Get
			If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return HireID_HireLK?.Term2InvoiceLineID
		End Get
	End Property
	Public ReadOnly Property HireID_Term2InvoiceLineID_Label As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("HireID_Term2InvoiceLineID",  LabelDsc) = True Then Return LabelDsc
			Return XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2 Invoice Line ID")
		End Get
	End Property
	Public ReadOnly Property HireID_Term2InvoiceLineID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireID_Term2InvoiceLineID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.View
							' Same rule as term 1, applied to Term2InvoiceLineID.
							Return HireID_Term2InvoiceLineID.HasValue
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property
	
	<VSEditor("tblHire", "Term3InvoiceLineID")>
	Public ReadOnly Property HireID_Term3InvoiceLineID As System.Guid?
		Get
			If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return HireID_HireLK?.Term3InvoiceLineID
		End Get
	End Property
	Public ReadOnly Property HireID_Term3InvoiceLineID_Label As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("HireID_Term3InvoiceLineID",  LabelDsc) = True Then Return LabelDsc
			Return XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3 Invoice Line ID")
		End Get
	End Property
	Public ReadOnly Property HireID_Term3InvoiceLineID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireID_Term3InvoiceLineID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.View
							' Same rule, applied to Term3InvoiceLineID. Being empty only matters
							' in View mode.
							Return HireID_Term3InvoiceLineID.HasValue
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property
	
	<VSEditor("tblHire", "Term4InvoiceLineID")>
	Public ReadOnly Property HireID_Term4InvoiceLineID As System.Guid?
		Get
			If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return HireID_HireLK?.Term4InvoiceLineID
		End Get
	End Property
	Public ReadOnly Property HireID_Term4InvoiceLineID_Label As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("HireID_Term4InvoiceLineID",  LabelDsc) = True Then Return LabelDsc
			Return XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4 Invoice Line ID")
		End Get
	End Property
	Public ReadOnly Property HireID_Term4InvoiceLineID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireID_Term4InvoiceLineID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.View
							' Same rule, applied to Term4InvoiceLineID.
							Return HireID_Term4InvoiceLineID.HasValue
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property
	
	<VSEditor("tblHire", "Term5InvoiceLineID")>
	Public ReadOnly Property HireID_Term5InvoiceLineID As System.Guid?
		Get
			If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return HireID_HireLK?.Term5InvoiceLineID
		End Get
	End Property
	Public ReadOnly Property HireID_Term5InvoiceLineID_Label As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("HireID_Term5InvoiceLineID",  LabelDsc) = True Then Return LabelDsc
			Return XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5 Invoice Line ID")
		End Get
	End Property
	Public ReadOnly Property HireID_Term5InvoiceLineID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireID_Term5InvoiceLineID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.View
							' Same rule, applied to Term5InvoiceLineID.
							Return HireID_Term5InvoiceLineID.HasValue
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property
	
	<VSEditor("tblHire", "Term6InvoiceLineID")>
	Public ReadOnly Property HireID_Term6InvoiceLineID As System.Guid?
		Get
			If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return HireID_HireLK?.Term6InvoiceLineID
		End Get
	End Property
	Public ReadOnly Property HireID_Term6InvoiceLineID_Label As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("HireID_Term6InvoiceLineID",  LabelDsc) = True Then Return LabelDsc
			Return XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6 Invoice Line ID")
		End Get
	End Property
	Public ReadOnly Property HireID_Term6InvoiceLineID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireID_Term6InvoiceLineID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.View
							' Same rule, applied to Term6InvoiceLineID. It is the last term field
							' in this region.
							Return HireID_Term6InvoiceLineID.HasValue
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property
	
	<VSEditor("tblHire", "DeliveryOffered")>
	Public ReadOnly Property HireID_DeliveryOffered As Boolean
		Get
			If Bootstrapper.IsDesignMode = True Then Return False
			' Returns False both when no hire is linked and when delivery was not offered. Callers
			' cannot tell these two cases apart through this property.
			Return If(HireID_HireLK?.DeliveryOffered, False)
		End Get
	End Property
	Public ReadOnly Property HireID_DeliveryOffered_Label As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("HireID_DeliveryOffered",  LabelDsc) = True Then Return LabelDsc
			Return XperiosLanguage.GetLanguageString("DeliveryOffered", "Delivery Offered")
		End Get
	End Property
	Public ReadOnly Property HireID_DeliveryOffered_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireID_DeliveryOffered")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' The view-mode switch returns True in every branch, so only the user hook
					' decides whether this checkbox can be hidden.
					Select Case ViewMode
						Case ViewModeEnum.Add
							Return True
						Case ViewModeEnum.View
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property
	
	<VSEditor("tblHire", "DeliveryRequired")>
	Public ReadOnly Property HireID_DeliveryRequired As Boolean
		Get
			If Bootstrapper.IsDesignMode = True Then Return False
			' Same coalescing as DeliveryOffered: no linked hire reads as False.
			Return If(HireID_HireLK?.DeliveryRequired, False)
		End Get
	End Property
	Public ReadOnly Property HireID_DeliveryRequired_Label As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("HireID_DeliveryRequired",  LabelDsc) = True Then Return LabelDsc
			Return XperiosLanguage.GetLanguageString("DeliveryRequired", "Delivery Required")
		End Get
	End Property
	Public ReadOnly Property HireID_DeliveryRequired_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireID_DeliveryRequired")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.Add
							Return True
						Case ViewModeEnum.View
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property
	
	<VSEditor("tblHire", "DepositRequired")>
	Public ReadOnly Property HireID_DepositRequired As Boolean
		Get
			If Bootstrapper.IsDesignMode = True Then Return False
			' No linked hire reads as False, the same as an explicit "not required".
			Return If(HireID_HireLK?.DepositRequired, False)
		End Get
	End Property
	Public ReadOnly Property HireID_DepositRequired_Label As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("HireID_DepositRequired",  LabelDsc) = True Then Return LabelDsc
			Return XperiosLanguage.GetLanguageString("DepositRequired", "Deposit Required")
		End Get
	End Property
	Public ReadOnly Property HireID_DepositRequired_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireID_DepositRequired")
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' As with the other Boolean flags here, Notspecified leaves the checkbox
					' visible in every mode.
					Select Case ViewMode
						Case ViewModeEnum.Add
							Return True
						Case ViewModeEnum.View
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property
	
	''' <summary>
	''' Unlike the other Guid fields, VATCode is declared as a non-nullable Guid, while the
	''' value is read through ?. from the hire lookup; with no hire linked it reads Guid.Empty.
	''' </summary>
	<VSEditor("tblHire", "VATCode")>
	Public ReadOnly Property HireID_VATCode As System.Guid
		Get
			' Design mode returns the same fixed placeholder used by the nullable Guid fields.
			If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return If(HireID_HireLK?.VATCode, System.Guid.Empty)
		End Get
	End Property
	
#End Region


#End Region

End Class
