' Exposes, for binding, read-only values read from two looked-up invoice line records on the
' purchase, one through the Term3 lookup and one through the Term4 lookup. Each value has
' companion properties giving its caption and its visibility, and some also give display text.
' Every value getter follows one path: it returns a placeholder in design mode, an empty result
' when the lookup object is Nothing, and otherwise the lookup's field. The caption, visibility and
' formatting getters first call a hook keyed by a name string (UserGetLabelDsc,
' UserCodeCheckVisibility, UserGetFormattedValue) and use the built-in rule only when the hook
' does not answer. Nothing is cached, so each read reflects the current lookup objects and view
' mode.
Imports System.ComponentModel
Imports System.Diagnostics.CodeAnalysis
Imports System.Runtime
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class PurchaseViewModel

	''' <summary>
	''' A Hide or Show answer from the hook decides visibility outright. With Notspecified, both
	''' view-mode branches return True, so this field shows in Data mode even when it is empty. A
	''' hook value outside the three listed cases reaches End Get and yields False, the Boolean
	''' default.
	''' </summary>
	Public ReadOnly Property Term3InvoiceLineID_ServiceType_Visible As Boolean
		Get
			' The key is a string literal, so renaming the property does not change the key the
			' hook receives; change both together.
			Dim checkVisibilty As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Term3InvoiceLineID_ServiceType")
			Select Case checkVisibilty
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.Data : Return True
						Case Else : Return True
					End Select
			End Select
		End Get
	End Property
	''' <summary>Inherited from Invoice Line</summary>
	<VSEditor("tblDLInvoiceLine", "SourceType")>
	Public ReadOnly Property Term3InvoiceLineID_SourceType As Byte
		Get
			' Design mode is tested before the lookup is touched, so a designer gets the sample
			' value 0 with no loaded invoice line.
			If Bootstrapper.IsDesignMode() Then
				Return 0
			End If
			' In a Byte property, Return Nothing yields 0, so a missing invoice line reads the
			' same as a real code 0.
			If Me.Term3InvoiceLineID_DLInvoiceLineLK Is Nothing Then
				Return Nothing
			End If

			Return Me.Term3InvoiceLineID_DLInvoiceLineLK.SourceType
		End Get
	End Property
	''' <summary>
	''' The hook can fill result and return True to replace the built-in mapping entirely; otherwise
	''' the numeric code is turned into English text.
	''' </summary>
	Public ReadOnly Property Term3InvoiceLineID_SourceType_Formatted As String
		Get
			Dim result As String = ""
			If UserGetFormattedValue("Term3InvoiceLineID_SourceType", result) = True Then
				Return result
			End If
			' Select Case matches by value, so the case order, sorted as text rather than
			' numerically, has no effect. Example: a missing invoice line gives SourceType 0 and
			' shows Manual, and codes 7 to 10 or 14 have no case and show an empty string.
			Select Case Me.Term3InvoiceLineID_SourceType
				Case 0 : Return "Manual"
				Case 1 : Return "Tuition Charge"
				Case 11 : Return "Audition"
				Case 12 : Return "Event Charge"
				Case 13 : Return "Study Charge"
				Case 15 : Return "Exam Session Charge"
				Case 16 : Return "Group Membership Extra"
				Case 17 : Return "Event Extra"
				Case 18 : Return "Exam Session Accompanist"
				Case 19 : Return "Delivery Charge"
				Case 2 : Return "Group Membership"
				Case 20 : Return "Exam Certificate Cost"
				Case 21 : Return "Resource Purchase"
				Case 3 : Return "Hire Charge"
				Case 4 : Return "School Contract"
				Case 5 : Return "Tuition Subsidy"
				Case 6 : Return "Hire Subsidy"
				Case Else : Return ""
			End Select
		End Get
	End Property
	''' <summary>
	''' The caption comes from the hook when it returns True. Otherwise the language lookup is
	''' called with key SourceType and the English text Source Type. The key drops the
	''' Term3InvoiceLineID_ prefix, so any property for the same column name uses the same key.
	''' </summary>
	Public ReadOnly Property Term3InvoiceLineID_SourceType_Label As String
		Get
			Dim ControlLabel As String = ""
			If UserGetLabelDsc("Term3InvoiceLineID_SourceType", ControlLabel) = True Then
				Return ControlLabel
			End If
			Return XperiosLanguage.GetLanguageString("SourceType", "Source Type")
		End Get
	End Property
	''' <summary>
	''' No zero test is made in Data mode, so code 0, shown as Manual, stays visible; this differs
	''' from the numeric Term4 fields further down.
	''' </summary>
	Public ReadOnly Property Term3InvoiceLineID_SourceType_Visible As Boolean
		Get
			Dim checkVisibilty As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Term3InvoiceLineID_SourceType")
			Select Case checkVisibilty
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.Data : Return True
						Case Else : Return True
					End Select
			End Select
		End Get
	End Property
	''' <summary>
	''' This is the first of one visibility property per source type code. Each key is the field
	''' name plus the code's text without spaces. Each returns True unless the hook answers Hide and
	''' makes no view-mode check. As in the field-level getters, an unlisted hook value falls
	''' through to False.
	''' </summary>
	Public ReadOnly Property Term3InvoiceLineID_SourceType_Manual_Visible As Boolean
		Get
			Dim checkVisibilty As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_Manual")
			Select Case checkVisibilty
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
		End Get
	End Property
	''' <summary>
	''' Corresponds to code 1 in the Formatted mapping.
	''' </summary>
	Public ReadOnly Property Term3InvoiceLineID_SourceType_TuitionCharge_Visible As Boolean
		Get
			Dim checkVisibilty As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_TuitionCharge")
			Select Case checkVisibilty
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
		End Get
	End Property
	''' <summary>
	''' Corresponds to code 11 in the Formatted mapping.
	''' </summary>
	Public ReadOnly Property Term3InvoiceLineID_SourceType_Audition_Visible As Boolean
		Get
			Dim checkVisibilty As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_Audition")
			Select Case checkVisibilty
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
		End Get
	End Property
	''' <summary>
	''' Corresponds to code 12.
	''' </summary>
	Public ReadOnly Property Term3InvoiceLineID_SourceType_EventCharge_Visible As Boolean
		Get
			Dim checkVisibilty As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_EventCharge")
			Select Case checkVisibilty
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
		End Get
	End Property
	''' <summary>
	''' Corresponds to code 13.
	''' </summary>
	Public ReadOnly Property Term3InvoiceLineID_SourceType_StudyCharge_Visible As Boolean
		Get
			Dim checkVisibilty As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_StudyCharge")
			Select Case checkVisibilty
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
		End Get
	End Property
	''' <summary>
	''' Corresponds to code 15.
	''' </summary>
	Public ReadOnly Property Term3InvoiceLineID_SourceType_ExamSessionCharge_Visible As Boolean
		Get
			Dim checkVisibilty As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_ExamSessionCharge")
			Select Case checkVisibilty
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
		End Get
	End Property
	''' <summary>
	''' Corresponds to code 16; its key is distinct from the GroupMembership key further down,
	''' although one name is a prefix of the other.
	''' </summary>
	Public ReadOnly Property Term3InvoiceLineID_SourceType_GroupMembershipExtra_Visible As Boolean
		Get
			Dim checkVisibilty As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_GroupMembershipExtra")
			Select Case checkVisibilty
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
		End Get
	End Property
	''' <summary>
	''' Corresponds to code 17.
	''' </summary>
	Public ReadOnly Property Term3InvoiceLineID_SourceType_EventExtra_Visible As Boolean
		Get
			Dim checkVisibilty As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_EventExtra")
			Select Case checkVisibilty
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
		End Get
	End Property
	''' <summary>
	''' Corresponds to code 18.
	''' </summary>
	Public ReadOnly Property Term3InvoiceLineID_SourceType_ExamSessionAccompanist_Visible As Boolean
		Get
			Dim checkVisibilty As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_ExamSessionAccompanist")
			Select Case checkVisibilty
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
		End Get
	End Property
	''' <summary>
	''' Corresponds to code 19.
	''' </summary>
	Public ReadOnly Property Term3InvoiceLineID_SourceType_DeliveryCharge_Visible As Boolean
		Get
			Dim checkVisibilty As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_DeliveryCharge")
			Select Case checkVisibilty
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
		End Get
	End Property
	''' <summary>
	''' Corresponds to code 2.
	''' </summary>
	Public ReadOnly Property Term3InvoiceLineID_SourceType_GroupMembership_Visible As Boolean
		Get
			Dim checkVisibilty As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_GroupMembership")
			Select Case checkVisibilty
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
		End Get
	End Property
	''' <summary>
	''' Corresponds to code 20.
	''' </summary>
	Public ReadOnly Property Term3InvoiceLineID_SourceType_ExamCertificateCost_Visible As Boolean
		Get
			Dim checkVisibilty As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_ExamCertificateCost")
			Select Case checkVisibilty
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
		End Get
	End Property
	''' <summary>
	''' Corresponds to code 21.
	''' </summary>
	Public ReadOnly Property Term3InvoiceLineID_SourceType_ResourcePurchase_Visible As Boolean
		Get
			Dim checkVisibilty As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_ResourcePurchase")
			Select Case checkVisibilty
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
		End Get
	End Property
	''' <summary>
	''' Corresponds to code 3.
	''' </summary>
	Public ReadOnly Property Term3InvoiceLineID_SourceType_HireCharge_Visible As Boolean
		Get
			Dim checkVisibilty As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_HireCharge")
			Select Case checkVisibilty
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
		End Get
	End Property
	''' <summary>
	''' Corresponds to code 4.
	''' </summary>
	Public ReadOnly Property Term3InvoiceLineID_SourceType_SchoolContract_Visible As Boolean
		Get
			Dim checkVisibilty As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_SchoolContract")
			Select Case checkVisibilty
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
		End Get
	End Property
	''' <summary>
	''' Corresponds to code 5.
	''' </summary>
	Public ReadOnly Property Term3InvoiceLineID_SourceType_TuitionSubsidy_Visible As Boolean
		Get
			Dim checkVisibilty As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_TuitionSubsidy")
			Select Case checkVisibilty
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
		End Get
	End Property
	''' <summary>
	''' Corresponds to code 6, the last entry in the Formatted mapping.
	''' </summary>
	Public ReadOnly Property Term3InvoiceLineID_SourceType_HireSubsidy_Visible As Boolean
		Get
			Dim checkVisibilty As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_HireSubsidy")
			Select Case checkVisibilty
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
		End Get
	End Property
	''' <summary>Inherited from Invoice Line</summary>
	<VSEditor("tblDLInvoiceLine", "SourceID")>
	Public ReadOnly Property Term3InvoiceLineID_SourceID As System.Nullable(Of System.Guid)
		Get
			' In design mode a fixed Guid parsed from a literal is returned, so the designer never
			' reads the lookup.
			If Bootstrapper.IsDesignMode() Then
				Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If
			' For this Nullable property, Nothing means no value, which is what the Visible getter
			' tests for.
			If Me.Term3InvoiceLineID_DLInvoiceLineLK Is Nothing Then
				Return Nothing
			End If

			Return Me.Term3InvoiceLineID_DLInvoiceLineLK.SourceID
		End Get
	End Property
	Public ReadOnly Property Term3InvoiceLineID_SourceID_Label As String
		Get
			Dim ControlLabel As String = ""
			If UserGetLabelDsc("Term3InvoiceLineID_SourceID", ControlLabel) = True Then
				Return ControlLabel
			End If
			Return XperiosLanguage.GetLanguageString("SourceID", "Source ID")
		End Get
	End Property
	''' <summary>
	''' A Hide or Show answer from the hook wins. Otherwise this field is hidden only in Data mode
	''' and only when SourceID has no value; other view modes always show it.
	''' </summary>
	Public ReadOnly Property Term3InvoiceLineID_SourceID_Visible As Boolean
		Get
			Dim checkVisibilty As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Term3InvoiceLineID_SourceID")
			Select Case checkVisibilty
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.Data
							' This also hides the field when the invoice line lookup itself is
							' missing, because the value getter then returns Nothing.
							If Me.Term3InvoiceLineID_SourceID Is Nothing Then Return False
							Return True
						Case Else : Return True
					End Select
			End Select
		End Get
	End Property
	''' <summary>Inherited from Invoice Line</summary>
	<VSEditor("tblDLInvoiceLine", "ActivityRate")>
	Public ReadOnly Property Term3InvoiceLineID_ActivityRate As System.Nullable(Of System.Guid)
		Get
			' This follows the same design-mode and missing-lookup handling as SourceID.
			If Bootstrapper.IsDesignMode() Then
				Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If
			If Me.Term3InvoiceLineID_DLInvoiceLineLK Is Nothing Then
				Return Nothing
			End If

			Return Me.Term3InvoiceLineID_DLInvoiceLineLK.ActivityRate
		End Get
	End Property
	Public ReadOnly Property Term3InvoiceLineID_ActivityRate_Label As String
		Get
			Dim ControlLabel As String = ""
			If UserGetLabelDsc("Term3InvoiceLineID_ActivityRate", ControlLabel) = True Then
				Return ControlLabel
			End If
			Return XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
		End Get
	End Property
	''' <summary>
	''' In Data mode the field is hidden when ActivityRate has no value, which includes a missing
	''' lookup.
	''' </summary>
	Public ReadOnly Property Term3InvoiceLineID_ActivityRate_Visible As Boolean
		Get
			Dim checkVisibilty As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Term3InvoiceLineID_ActivityRate")
			Select Case checkVisibilty
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.Data
							If Me.Term3InvoiceLineID_ActivityRate Is Nothing Then Return False
							Return True
						Case Else : Return True
					End Select
			End Select
		End Get
	End Property
	''' <summary>Inherited from Invoice Line</summary>
	<VSEditor("tblDLInvoiceLine", "PupilID")>
	Public ReadOnly Property Term3InvoiceLineID_PupilID As System.Nullable(Of System.Guid)
		Get
			' This follows the same design-mode and missing-lookup handling as SourceID.
			If Bootstrapper.IsDesignMode() Then
				Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If
			If Me.Term3InvoiceLineID_DLInvoiceLineLK Is Nothing Then
				Return Nothing
			End If

			Return Me.Term3InvoiceLineID_DLInvoiceLineLK.PupilID
		End Get
	End Property
	Public ReadOnly Property Term3InvoiceLineID_PupilID_Label As String
		Get
			Dim ControlLabel As String = ""
			If UserGetLabelDsc("Term3InvoiceLineID_PupilID", ControlLabel) = True Then
				Return ControlLabel
			End If
			Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
		End Get
	End Property
	''' <summary>
	''' In Data mode the field is hidden when PupilID has no value, which includes a missing lookup.
	''' </summary>
	Public ReadOnly Property Term3InvoiceLineID_PupilID_Visible As Boolean
		Get
			Dim checkVisibilty As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Term3InvoiceLineID_PupilID")
			Select Case checkVisibilty
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.Data
							If Me.Term3InvoiceLineID_PupilID Is Nothing Then Return False
							Return True
						Case Else : Return True
					End Select
			End Select
		End Get
	End Property
	''' <summary>Inherited from Invoice Line</summary>
	<VSEditor("tblDLInvoiceLine", "Reference", MaxLength:=100)>
	Public ReadOnly Property Term3InvoiceLineID_Reference As String
		Get
			' In design mode a readable sample text is returned instead of an empty string, so the
			' field is visible in the designer.
			If Bootstrapper.IsDesignMode() Then
				Return "(Reference Value)"
			End If
			' For a String, Return Nothing gives a null reference rather than an empty string.
			If Me.Term3InvoiceLineID_DLInvoiceLineLK Is Nothing Then
				Return Nothing
			End If

			Return Me.Term3InvoiceLineID_DLInvoiceLineLK.Reference
		End Get
	End Property
	Public ReadOnly Property Term3InvoiceLineID_Reference_Label As String
		Get
			Dim ControlLabel As String = ""
			If UserGetLabelDsc("Term3InvoiceLineID_Reference", ControlLabel) = True Then
				Return ControlLabel
			End If
			Return XperiosLanguage.GetLanguageString("Reference", "Reference")
		End Get
	End Property
	''' <summary>
	''' A Hide or Show answer from the hook wins. Otherwise the field is hidden only in Data mode
	''' when there is no Reference text.
	''' </summary>
	Public ReadOnly Property Term3InvoiceLineID_Reference_Visible As Boolean
		Get
			Dim checkVisibilty As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Term3InvoiceLineID_Reference")
			Select Case checkVisibilty
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.Data
							' In Visual Basic, = treats a Nothing string as equal to "". So a
							' missing lookup, a null Reference and an empty Reference all hide the
							' field.
							If Me.Term3InvoiceLineID_Reference = "" Then Return False
							Return True
						Case Else : Return True
					End Select
			End Select
		End Get
	End Property
	''' <summary>Inherited from Invoice Line</summary>
	<VSEditor("tblDLInvoiceLine", "CalculationDsc", MaxLength:=10000)>
	Public ReadOnly Property Term3InvoiceLineID_CalculationDsc As String
		Get
			' In design mode a sample text is returned, as for Reference.
			If Bootstrapper.IsDesignMode() Then
				Return "(CalculationDsc Value)"
			End If
			If Me.Term3InvoiceLineID_DLInvoiceLineLK Is Nothing Then
				Return Nothing
			End If

			Return Me.Term3InvoiceLineID_DLInvoiceLineLK.CalculationDsc
		End Get
	End Property
	''' <summary>
	''' The language key CalculationDsc is paired with the English text Calculation, so the caption
	''' text differs from the column name.
	''' </summary>
	Public ReadOnly Property Term3InvoiceLineID_CalculationDsc_Label As String
		Get
			Dim ControlLabel As String = ""
			If UserGetLabelDsc("Term3InvoiceLineID_CalculationDsc", ControlLabel) = True Then
				Return ControlLabel
			End If
			Return XperiosLanguage.GetLanguageString("CalculationDsc", "Calculation")
		End Get
	End Property
	Public ReadOnly Property Term3InvoiceLineID_CalculationDsc_Visible As Boolean
		Get
			Dim checkVisibilty As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Term3InvoiceLineID_CalculationDsc")
			Select Case checkVisibilty
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.Data
							' As with Reference, = treats a Nothing string as "", so this test
							' hides the field both for a missing lookup and for empty text.
							If Me.Term3InvoiceLineID_CalculationDsc = "" Then Return False
							Return True
						Case Else : Return True
					End Select
			End Select
		End Get
	End Property
	''' <summary>Inherited from Invoice Line</summary>
	<VSEditor("tblDLInvoiceLine", "TransID")>
	Public ReadOnly Property Term4InvoiceLineID_TransID As System.Guid
		Get
			' The Term4 properties read a second lookup, Term4InvoiceLineID_DLInvoiceLineLK,
			' separately from the Term3 one, and so can show a different invoice line.
			If Bootstrapper.IsDesignMode() Then
				Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If
			' TransID is a non-nullable Guid, so Return Nothing gives the Guid default value
			' rather than no value.
			If Me.Term4InvoiceLineID_DLInvoiceLineLK Is Nothing Then
				Return Nothing
			End If

			Return Me.Term4InvoiceLineID_DLInvoiceLineLK.TransID
		End Get
	End Property
	Public ReadOnly Property Term4InvoiceLineID_TransID_Label As String
		Get
			Dim ControlLabel As String = ""
			If UserGetLabelDsc("Term4InvoiceLineID_TransID", ControlLabel) = True Then
				Return ControlLabel
			End If
			Return XperiosLanguage.GetLanguageString("TransID", "Trans ID")
		End Get
	End Property
	''' <summary>
	''' Both Notspecified branches return True, so TransID stays visible in Data mode even when the
	''' Term4 lookup is missing.
	''' </summary>
	Public ReadOnly Property Term4InvoiceLineID_TransID_Visible As Boolean
		Get
			Dim checkVisibilty As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Term4InvoiceLineID_TransID")
			Select Case checkVisibilty
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.Data : Return True
						Case Else : Return True
					End Select
			End Select
		End Get
	End Property
	''' <summary>Inherited from Invoice Line</summary>
	<VSEditor("tblDLInvoiceLine", "TransLineNo")>
	Public ReadOnly Property Term4InvoiceLineID_TransLineNo As Integer
		Get
			' The design-mode value is 1 rather than 0, so the sample passes the zero test in
			' TransLineNo_Visible.
			If Bootstrapper.IsDesignMode() Then
				Return 1
			End If
			' In an Integer property, Return Nothing yields 0, so a missing lookup looks like line
			' number 0.
			If Me.Term4InvoiceLineID_DLInvoiceLineLK Is Nothing Then
				Return Nothing
			End If

			Return Me.Term4InvoiceLineID_DLInvoiceLineLK.TransLineNo
		End Get
	End Property
	Public ReadOnly Property Term4InvoiceLineID_TransLineNo_Label As String
		Get
			Dim ControlLabel As String = ""
			If UserGetLabelDsc("Term4InvoiceLineID_TransLineNo", ControlLabel) = True Then
				Return ControlLabel
			End If
			Return XperiosLanguage.GetLanguageString("TransLineNo", "Trans Line No")
		End Get
	End Property
	''' <summary>
	''' A Hide or Show answer from the hook wins. Otherwise, in Data mode, a zero line number hides
	''' the field.
	''' </summary>
	Public ReadOnly Property Term4InvoiceLineID_TransLineNo_Visible As Boolean
		Get
			Dim checkVisibilty As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Term4InvoiceLineID_TransLineNo")
			Select Case checkVisibilty
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.Data
							' With no Term4 lookup, TransLineNo reads 0 and the field is hidden in
							' Data mode. A line number of 3 keeps it shown.
							If Me.Term4InvoiceLineID_TransLineNo = 0 Then Return False
							Return True
						Case Else : Return True
					End Select
			End Select
		End Get
	End Property
	''' <summary>Inherited from Invoice Line</summary>
	<VSEditor("tblDLInvoiceLine", "VATCode")>
	Public ReadOnly Property Term4InvoiceLineID_VATCode As System.Guid
		Get
			' Same design-mode and missing-lookup handling as TransID, and Nothing again becomes
			' the Guid default.
			If Bootstrapper.IsDesignMode() Then
				Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If
			If Me.Term4InvoiceLineID_DLInvoiceLineLK Is Nothing Then
				Return Nothing
			End If

			Return Me.Term4InvoiceLineID_DLInvoiceLineLK.VATCode
		End Get
	End Property
	Public ReadOnly Property Term4InvoiceLineID_VATCode_Label As String
		Get
			Dim ControlLabel As String = ""
			If UserGetLabelDsc("Term4InvoiceLineID_VATCode", ControlLabel) = True Then
				Return ControlLabel
			End If
			' The English text is VATCode with no space, unlike most of the other captions.
			Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
		End Get
	End Property
	''' <summary>
	''' As with TransID, the field is never hidden for an empty value when the hook gives no answer.
	''' </summary>
	Public ReadOnly Property Term4InvoiceLineID_VATCode_Visible As Boolean
		Get
			Dim checkVisibilty As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Term4InvoiceLineID_VATCode")
			Select Case checkVisibilty
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.Data : Return True
						Case Else : Return True
					End Select
			End Select
		End Get
	End Property
	''' <summary>Inherited from Invoice Line</summary>
	<VSEditor("tblDLInvoiceLine", "VATRate")>
	Public ReadOnly Property Term4InvoiceLineID_VATRate As Decimal
		Get
			' The design-mode value 1D is nonzero, so the sample passes the zero test in
			' VATRate_Visible.
			If Bootstrapper.IsDesignMode() Then
				Return 1D
			End If
			' In a Decimal property, Return Nothing yields 0D, so a missing lookup reads as a zero
			' rate.
			If Me.Term4InvoiceLineID_DLInvoiceLineLK Is Nothing Then
				Return Nothing
			End If

			Return Me.Term4InvoiceLineID_DLInvoiceLineLK.VATRate
		End Get
	End Property
	Public ReadOnly Property Term4InvoiceLineID_VATRate_Formatted As String
		Get
			Dim result As String = ""
			If UserGetFormattedValue("Term4InvoiceLineID_VATRate", result) = True Then
				Return result
			End If
			' The {0} format uses the current culture's default Decimal text and adds no percent
			' sign. For example, 20.5 shows as 20.5 or 20,5 depending on the culture's decimal
			' separator.
			Return String.Format("{0}", Me.Term4InvoiceLineID_VATRate)
		End Get
	End Property
	Public ReadOnly Property Term4InvoiceLineID_VATRate_Label As String
		Get
			Dim ControlLabel As String = ""
			If UserGetLabelDsc("Term4InvoiceLineID_VATRate", ControlLabel) = True Then
				Return ControlLabel
			End If
			Return XperiosLanguage.GetLanguageString("VATRate", "VATRate")
		End Get
	End Property
	Public ReadOnly Property Term4InvoiceLineID_VATRate_Visible As Boolean
		Get
			Dim checkVisibilty As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Term4InvoiceLineID_VATRate")
			Select Case checkVisibilty
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.Data
							' A zero rate hides the field in Data mode. This also covers a missing
							' lookup, because the value getter then returns 0D.
							If Me.Term4InvoiceLineID_VATRate = 0 Then Return False
							Return True
						Case Else : Return True
					End Select
			End Select
		End Get
	End Property
	''' <summary>Inherited from Invoice Line</summary>
	<VSEditor("tblDLInvoiceLine", "Cost")>
	Public ReadOnly Property Term4InvoiceLineID_Cost As Decimal
		Get
			' The design-mode value 1D is nonzero, so the sample passes the zero test in
			' Cost_Visible.
			If Bootstrapper.IsDesignMode() Then
				Return 1D
			End If
			' As with VATRate, a missing lookup yields 0D, which cannot be told apart from a real
			' zero cost.
			If Me.Term4InvoiceLineID_DLInvoiceLineLK Is Nothing Then
				Return Nothing
			End If

			Return Me.Term4InvoiceLineID_DLInvoiceLineLK.Cost
		End Get
	End Property
	''' <summary>
	''' The hook can replace the text when it returns True; otherwise the value is formatted as
	''' currency.
	''' </summary>
	Public ReadOnly Property Term4InvoiceLineID_Cost_Formatted As String
		Get
			Dim result As String = ""
			If UserGetFormattedValue("Term4InvoiceLineID_Cost", result) = True Then
				Return result
			End If
			' The format {0:c} uses the current culture's currency symbol and decimal places. For
			' example, 12.5 gives £12.50 under en-GB.
			Return String.Format("{0:c}", Me.Term4InvoiceLineID_Cost)
		End Get
	End Property
	Public ReadOnly Property Term4InvoiceLineID_Cost_Label As String
		Get
			Dim ControlLabel As String = ""
			If UserGetLabelDsc("Term4InvoiceLineID_Cost", ControlLabel) = True Then
				Return ControlLabel
			End If
			Return XperiosLanguage.GetLanguageString("Cost", "Cost")
		End Get
	End Property
	Public ReadOnly Property Term4InvoiceLineID_Cost_Visible As Boolean
		Get
			Dim checkVisibilty As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Term4InvoiceLineID_Cost")
			Select Case checkVisibilty
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ViewModeEnum.Data
							' A zero cost hides the field in Data mode, whether the line really
							' costs nothing or the lookup is missing.
							If Me.Term4InvoiceLineID_Cost = 0 Then Return False
							Return True
						Case Else : Return True
					End Select
			End Select
		End Get
	End Property
	''' <summary>Inherited from Invoice Line</summary>
	<VSEditor("tblDLInvoiceLine", "Subsidy")>
	Public ReadOnly Property Term4InvoiceLineID_Subsidy As System.Nullable(Of System.Guid)
		Get
			' Subsidy is a Nullable Guid, so, unlike TransID and VATCode, a missing lookup gives
			' no value rather than the Guid default.
			If Bootstrapper.IsDesignMode() Then
				Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If
			If Me.Term4InvoiceLineID_DLInvoiceLineLK Is Nothing Then
				Return Nothing
			End If

			Return Me.Term4InvoiceLineID_DLInvoiceLineLK.Subsidy
		End Get
	End Property
	''' <summary>
	''' The caption comes from the hook when it returns True; otherwise the language lookup is
	''' called with key Subsidy and the same English text.
	''' </summary>
	Public ReadOnly Property Term4InvoiceLineID_Subsidy_Label As String
		Get
			Dim ControlLabel As String = ""
			If UserGetLabelDsc("Term4InvoiceLineID_Subsidy", ControlLabel) = True Then
				Return ControlLabel
			End If
			Return XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
		End Get
	End Property
End Class
