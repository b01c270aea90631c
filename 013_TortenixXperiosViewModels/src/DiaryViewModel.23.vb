' Exposes read-only fields from three records related to a diary entry: a group member, a register
' key and a school. These are reached through GroupMemberID_GroupMemberLK,
' RegisterKey_RegisterKeyLK and SchoolID_SchoolLK. Each field follows the same pattern: a value
' getter that returns a fixed value in design mode and otherwise copies one member of the related
' view model, keeping the type's default when that view model is Nothing; a _Label getter that
' asks UserGetLabelDsc first and otherwise falls back to the language-string lookup; and a
' _Visible getter that lets UserCodeCheckVisibility decide before any default rule applies.
' Nothing is cached, so every get re-reads the related view model and each _Visible getter that
' checks a value re-runs its value getter. The billing method also gets a _Formatted getter that
' turns its code into display text.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DiaryViewModel



#Region "Virtual Properties"


#End Region

#Region "Concrete Properties"
	''' <summary>
	''' The user-code hook decides first: Hide gives False and Show gives True whatever the data
	''' holds. ViewMode is consulted only for Notspecified, and any other enum value hides the
	''' field.
	''' </summary>
	Public ReadOnly Property GroupMemberID_LedgerCodeDsc_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("GroupMemberID_LedgerCodeDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case DataEditFormViewMode.Edit
							' In Edit mode the field is shown only when
							' GroupMemberID_LedgerCodeDsc has a value. Every other view mode shows
							' it regardless of content.
							If GroupMemberID_LedgerCodeDsc = Nothing Then Return False Else Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' The attribute ties the property to the LedgerCodeRef column of tblLedgerCode with a
	''' MaxLength of 50. The getter itself never checks or trims the length of what it returns.
	''' </summary>
	<VSEditor("tblLedgerCode", "LedgerCodeRef", MaxLength:=50)>
	Public ReadOnly Property GroupMemberID_LedgerCodeRef As String
		Get
			Dim result As String
			result = Nothing
			' Design mode returns a fixed string before GroupMemberID_GroupMemberLK is read, so no
			' related record has to exist for the property to yield text.
			If Bootstrapper.IsDesignMode Then
				Return "(LedgerCodeRef Value)"
			Else
				Dim dv As LKGroupMemberViewModel = Me.GroupMemberID_GroupMemberLK
				' With no group member loaded, result keeps the Nothing assigned above, and
				' GroupMemberID_LedgerCodeRef_Visible then treats the field as empty.
				If dv IsNot Nothing Then result = dv.LedgerCodeRef
			End If

			Return result
		End Get
	End Property

	Public ReadOnly Property GroupMemberID_LedgerCodeRef_Label As String
		Get
			Dim result As String = ""
			' UserGetLabelDsc gets the first chance to supply the label. If it returns True,
			' result is returned as the call left it; only on False is the language lookup used,
			' with "Ledger Code Ref" as its fallback text.
			If UserGetLabelDsc("GroupMemberID_LedgerCodeRef", result) = False Then
				result = XperiosLanguage.GetLanguageString("LedgerCodeRef", "Ledger Code Ref")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property GroupMemberID_LedgerCodeRef_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("GroupMemberID_LedgerCodeRef")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case DataEditFormViewMode.Edit
							' For a String, Visual Basic's = comparison treats Nothing and ""
							' alike. So in Edit mode, a code ref of "" hides the field just as a
							' missing group member does, while "A1" shows it.
							If GroupMemberID_LedgerCodeRef = Nothing Then Return False Else Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Same pattern as the ledger code ref, but the value is a nullable Guid, so the
	''' no-group-member case yields Nothing rather than an empty string.
	''' </summary>
	<VSEditor("tblCentre", "Area")>
	Public ReadOnly Property GroupMemberID_Area As Guid?
		Get
			Dim result As Guid?
			result = Nothing
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Dim dv As LKGroupMemberViewModel = Me.GroupMemberID_GroupMemberLK
				' If dv.Area is itself Nothing, the result is Nothing too, which looks the same to
				' callers as having no group member loaded.
				If dv IsNot Nothing Then result = dv.Area
			End If

			Return result
		End Get
	End Property

	Public ReadOnly Property GroupMemberID_Area_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("GroupMemberID_Area", result) = False Then
				' The language key and fallback text are both "Area", the same pair
				' SchoolID_Area_Label uses. Only the name passed to UserGetLabelDsc lets user code
				' label the two fields differently.
				result = XperiosLanguage.GetLanguageString("Area", "Area")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property GroupMemberID_Area_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("GroupMemberID_Area")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case DataEditFormViewMode.Edit
							' Is Nothing is needed for the nullable Guid. Only a missing value
							' hides the field in Edit mode; any Guid that is present shows it.
							If GroupMemberID_Area Is Nothing Then Return False Else Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' This and every following RegisterKey_ value getter read from RegisterKey_RegisterKeyLK
	''' afresh on each get. A change to the register key is reflected the next time the property is
	''' read, with no stored copy to refresh.
	''' </summary>
	<VSEditor("tblRegisterKey", "RegisterKeyDsc", MaxLength:=50)>
	Public ReadOnly Property RegisterKey_RegisterKeyDsc As String
		Get
			Dim result As String
			result = Nothing
			If Bootstrapper.IsDesignMode Then
				Return "(RegisterKeyDsc Value)"
			Else
				Dim dv As LKRegisterKeyViewModel = Me.RegisterKey_RegisterKeyLK
				' dv.RegisterKeyDsc is returned unchanged. An empty description and a missing
				' register key both end up hidden in Edit mode by the getter below.
				If dv IsNot Nothing Then result = dv.RegisterKeyDsc
			End If

			Return result
		End Get
	End Property

	Public ReadOnly Property RegisterKey_RegisterKeyDsc_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("RegisterKey_RegisterKeyDsc", result) = False Then
				' The fallback text "Register Key" differs from the language key, so a missing
				' translation still shows a readable label.
				result = XperiosLanguage.GetLanguageString("RegisterKeyDsc", "Register Key")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property RegisterKey_RegisterKeyDsc_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("RegisterKey_RegisterKeyDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case DataEditFormViewMode.Edit
							' Example in Edit mode: a register key whose description is "" gives
							' "" = Nothing as True, so the field is hidden. With no register key
							' loaded, the value is Nothing and the result is the same.
							If RegisterKey_RegisterKeyDsc = Nothing Then Return False Else Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' MaxLength 10 comes from the attribute only. The getter passes on whatever the register key
	''' holds.
	''' </summary>
	<VSEditor("tblRegisterKey", "RegisterKeyChar", MaxLength:=10)>
	Public ReadOnly Property RegisterKey_RegisterKeyChar As String
		Get
			Dim result As String
			result = Nothing
			If Bootstrapper.IsDesignMode Then
				Return "(RegisterKeyChar Value)"
			Else
				Dim dv As LKRegisterKeyViewModel = Me.RegisterKey_RegisterKeyLK
				' A missing register key leaves result as Nothing, so Edit mode hides this field
				' through the = Nothing test below.
				If dv IsNot Nothing Then result = dv.RegisterKeyChar
			End If

			Return result
		End Get
	End Property

	Public ReadOnly Property RegisterKey_RegisterKeyChar_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("RegisterKey_RegisterKeyChar", result) = False Then
				result = XperiosLanguage.GetLanguageString("RegisterKeyChar", "Register Key Char")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property RegisterKey_RegisterKeyChar_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("RegisterKey_RegisterKeyChar")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case DataEditFormViewMode.Edit
							' The Edit-mode check calls RegisterKey_RegisterKeyChar, which
							' re-reads RegisterKey_RegisterKeyLK. Each visibility read therefore
							' costs one lookup access.
							If RegisterKey_RegisterKeyChar = Nothing Then Return False Else Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' For a Boolean, assigning Nothing gives False. Design mode, a missing register key and a key
	''' whose Present flag is False therefore all report False.
	''' </summary>
	<VSEditor("tblRegisterKey", "Present")>
	Public ReadOnly Property RegisterKey_Present As Boolean
		Get
			Dim result As Boolean
			result = Nothing
			If Bootstrapper.IsDesignMode Then
				Return False
			Else
				Dim dv As LKRegisterKeyViewModel = Me.RegisterKey_RegisterKeyLK
				If dv IsNot Nothing Then result = dv.Present
			End If

			Return result
		End Get
	End Property

	Public ReadOnly Property RegisterKey_Present_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("RegisterKey_Present", result) = False Then
				result = XperiosLanguage.GetLanguageString("Present", "Present")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property RegisterKey_Present_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("RegisterKey_Present")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' A Boolean always holds a value, so Notspecified shows the field in every
					' view mode, Edit included. The inner Select keeps only its Case Else.
					Select Case ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Read the same way as Present. The result is False in design mode, when no register key is
	''' loaded, or when the key's own flag is False, and True only from a loaded key whose
	''' Chargeable is True.
	''' </summary>
	<VSEditor("tblRegisterKey", "Chargeable")>
	Public ReadOnly Property RegisterKey_Chargeable As Boolean
		Get
			Dim result As Boolean
			result = Nothing
			If Bootstrapper.IsDesignMode Then
				Return False
			Else
				Dim dv As LKRegisterKeyViewModel = Me.RegisterKey_RegisterKeyLK
				If dv IsNot Nothing Then result = dv.Chargeable
			End If

			Return result
		End Get
	End Property

	Public ReadOnly Property RegisterKey_Chargeable_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("RegisterKey_Chargeable", result) = False Then
				result = XperiosLanguage.GetLanguageString("Chargeable", "Chargeable")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property RegisterKey_Chargeable_Visible As Boolean
		Get
			' No value check appears here, so a False Chargeable stays visible unless the
			' user-code hook returns Hide.
			Select Case Me.UserCodeCheckVisibility("RegisterKey_Chargeable")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' The attribute records MaxLength 9. The getter does not inspect the string's format, so
	''' whatever text the register key holds is returned as is.
	''' </summary>
	<VSEditor("tblRegisterKey", "ColourHex", MaxLength:=9)>
	Public ReadOnly Property RegisterKey_ColourHex As String
		Get
			Dim result As String
			result = Nothing
			If Bootstrapper.IsDesignMode Then
				Return "(ColourHex Value)"
			Else
				Dim dv As LKRegisterKeyViewModel = Me.RegisterKey_RegisterKeyLK
				If dv IsNot Nothing Then result = dv.ColourHex
			End If

			Return result
		End Get
	End Property

	Public ReadOnly Property RegisterKey_ColourHex_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("RegisterKey_ColourHex", result) = False Then
				result = XperiosLanguage.GetLanguageString("ColourHex", "Colour Hex")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property RegisterKey_ColourHex_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("RegisterKey_ColourHex")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case DataEditFormViewMode.Edit
							' Example in Edit mode: a ColourHex of "" or Nothing hides the field,
							' while any non-empty string, even one that is not a colour, shows it.
							If RegisterKey_ColourHex = Nothing Then Return False Else Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Another Boolean copied from the register key. A missing key reads as False, which callers
	''' cannot tell apart from a key that disallows it.
	''' </summary>
	<VSEditor("tblRegisterKey", "ParentCanSelect")>
	Public ReadOnly Property RegisterKey_ParentCanSelect As Boolean
		Get
			Dim result As Boolean
			result = Nothing
			If Bootstrapper.IsDesignMode Then
				Return False
			Else
				Dim dv As LKRegisterKeyViewModel = Me.RegisterKey_RegisterKeyLK
				If dv IsNot Nothing Then result = dv.ParentCanSelect
			End If

			Return result
		End Get
	End Property

	Public ReadOnly Property RegisterKey_ParentCanSelect_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("RegisterKey_ParentCanSelect", result) = False Then
				result = XperiosLanguage.GetLanguageString("ParentCanSelect", "Parent Can Select")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property RegisterKey_ParentCanSelect_Visible As Boolean
		Get
			' As with the other Boolean fields, Notspecified shows this field in every view mode.
			Select Case Me.UserCodeCheckVisibility("RegisterKey_ParentCanSelect")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' The label getters never read the register key. This one returns the same text whether or not
	''' RegisterKey_RegisterKeyLK is loaded.
	''' </summary>
	Public ReadOnly Property RegisterKey_Archive_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("RegisterKey_Archive", result) = False Then
				result = XperiosLanguage.GetLanguageString("Archive", "Archive")
			End If
			Return result
		End Get
	End Property
	''' <summary>
	''' Visibility here depends only on the user-code hook. Notspecified always shows the field,
	''' with no Edit-mode check on any value.
	''' </summary>
	Public ReadOnly Property RegisterKey_Archive_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("RegisterKey_Archive")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' A missing register key gives False here, the same as a key with AbsentReasonProvided set to
	''' False.
	''' </summary>
	<VSEditor("tblRegisterKey", "AbsentReasonProvided")>
	Public ReadOnly Property RegisterKey_AbsentReasonProvided As Boolean
		Get
			Dim result As Boolean
			result = Nothing
			If Bootstrapper.IsDesignMode Then
				Return False
			Else
				Dim dv As LKRegisterKeyViewModel = Me.RegisterKey_RegisterKeyLK
				If dv IsNot Nothing Then result = dv.AbsentReasonProvided
			End If

			Return result
		End Get
	End Property

	Public ReadOnly Property RegisterKey_AbsentReasonProvided_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("RegisterKey_AbsentReasonProvided", result) = False Then
				result = XperiosLanguage.GetLanguageString("AbsentReasonProvided", "Absent Reason Provided")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property RegisterKey_AbsentReasonProvided_Visible As Boolean
		Get
			' Like the other Boolean fields, this one is shown in Edit mode even when its value is
			' False.
			Select Case Me.UserCodeCheckVisibility("RegisterKey_AbsentReasonProvided")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' The SchoolID_ properties read from SchoolID_SchoolLK. This attribute names tblContact with
	''' MaxLength 100, while the later school fields name tblSchool, yet all of them read the same
	''' school view model.
	''' </summary>
	<VSEditor("tblContact", "ContactName", MaxLength:=100)>
	Public ReadOnly Property SchoolID_ContactName As String
		Get
			Dim result As String
			result = Nothing
			If Bootstrapper.IsDesignMode Then
				Return "(ContactName Value)"
			Else
				Dim dv As LKSchoolViewModel = Me.SchoolID_SchoolLK
				' dv.ContactName is passed through untouched. With no school loaded, result stays
				' Nothing.
				If dv IsNot Nothing Then result = dv.ContactName
			End If

			Return result
		End Get
	End Property

	Public ReadOnly Property SchoolID_ContactName_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("SchoolID_ContactName", result) = False Then
				result = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property SchoolID_ContactName_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("SchoolID_ContactName")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case DataEditFormViewMode.Edit
							' Example in Edit mode: a school with ContactName "" hides the field,
							' and a school with a non-empty name shows it.
							If SchoolID_ContactName = Nothing Then Return False Else Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property


	<VSEditor("tblSchool", "DFENumber", MaxLength:=20)>
	Public ReadOnly Property SchoolID_DFENumber As String
		Get
			Dim result As String
			result = Nothing
			If Bootstrapper.IsDesignMode Then
				Return "(DFENumber Value)"
			Else
				Dim dv As LKSchoolViewModel = Me.SchoolID_SchoolLK
				' The number is returned as a string exactly as the school view model holds it,
				' with no formatting or padding applied.
				If dv IsNot Nothing Then result = dv.DFENumber
			End If

			Return result
		End Get
	End Property

	Public ReadOnly Property SchoolID_DFENumber_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("SchoolID_DFENumber", result) = False Then
				' The key and the fallback text are the same, "DFENumber", so without a
				' translation the label shows that key unchanged.
				result = XperiosLanguage.GetLanguageString("DFENumber", "DFENumber")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property SchoolID_DFENumber_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("SchoolID_DFENumber")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case DataEditFormViewMode.Edit
							If SchoolID_DFENumber = Nothing Then Return False Else Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' The attribute gives MaxLength 1. In design mode the getter returns "E", which
	''' SchoolID_BillingMethod_Formatted turns into "Invoiced".
	''' </summary>
	<VSEditor("tblSchool", "BillingMethod", MaxLength:=1)>
	Public ReadOnly Property SchoolID_BillingMethod As String
		Get
			Dim result As String
			result = Nothing
			If Bootstrapper.IsDesignMode Then
				Return "E"
			Else
				Dim dv As LKSchoolViewModel = Me.SchoolID_SchoolLK
				If dv IsNot Nothing Then result = dv.BillingMethod
			End If

			Return result
		End Get
	End Property
	''' <summary>
	''' UserGetFormattedValue is asked first. Only when it returns False is the built-in mapping of
	''' the stored code applied.
	''' </summary>
	Public ReadOnly Property SchoolID_BillingMethod_Formatted As String
		Get
			Dim result As String = ""
			If UserGetFormattedValue("SchoolID_BillingMethod", result) = False Then
				' A missing code, whether from no school or from a school without a billing
				' method, formats as an empty string.
				If SchoolID_BillingMethod Is Nothing Then
					result = ""
				Else
					' Example: "I" gives "Internal" and "E" gives "Invoiced". Any other code, such
					' as "X", gives "", so the formatted text carries no error for unknown codes.
					Select Case SchoolID_BillingMethod
						Case "E"
							result = "Invoiced"
						Case "I"
							result = "Internal"
						Case Else
							result = ""
					End Select
				End If
			End If

			Return result
		End Get
	End Property

	Public ReadOnly Property SchoolID_BillingMethod_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("SchoolID_BillingMethod", result) = False Then
				result = XperiosLanguage.GetLanguageString("BillingMethod", "Billing Method")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property SchoolID_BillingMethod_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("SchoolID_BillingMethod")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case DataEditFormViewMode.Edit
							' The test uses the raw code, not the formatted text. An unknown code
							' such as "X" is therefore visible in Edit mode even though its
							' formatted text is empty.
							If SchoolID_BillingMethod = Nothing Then Return False Else Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' No ViewMode or value check is made. Notspecified returns True even when the stored billing
	''' method is "I", because this getter never reads SchoolID_BillingMethod.
	''' </summary>
	Public ReadOnly Property SchoolID_BillingMethod_Invoiced_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("SchoolID_BillingMethod_Invoiced")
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
	''' Mirrors the Invoiced getter. Both options can be visible at once unless the user-code hook
	''' hides one of them.
	''' </summary>
	Public ReadOnly Property SchoolID_BillingMethod_Internal_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("SchoolID_BillingMethod_Internal")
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
	''' The school's own Area, separate from GroupMemberID_Area, even though both share the "Area"
	''' language key.
	''' </summary>
	<VSEditor("tblSchool", "Area")>
	Public ReadOnly Property SchoolID_Area As Guid?
		Get
			Dim result As Guid?
			result = Nothing
			If Bootstrapper.IsDesignMode Then
				' Design mode returns a fixed parsed Guid without reading SchoolID_SchoolLK.
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Dim dv As LKSchoolViewModel = Me.SchoolID_SchoolLK
				If dv IsNot Nothing Then result = dv.Area
			End If

			Return result
		End Get
	End Property

	Public ReadOnly Property SchoolID_Area_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("SchoolID_Area", result) = False Then
				result = XperiosLanguage.GetLanguageString("Area", "Area")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property SchoolID_Area_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("SchoolID_Area")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case DataEditFormViewMode.Edit
							' Only a Nothing area hides the field in Edit mode. A school with any
							' area value shows it.
							If SchoolID_Area Is Nothing Then Return False Else Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Unlike the other school Guids, this one is not nullable. With no school loaded it returns
	''' the Guid type's default instead of Nothing.
	''' </summary>
	<VSEditor("tblSchool", "SchoolType")>
	Public ReadOnly Property SchoolID_SchoolType As Guid
		Get
			Dim result As Guid
			result = Nothing
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Dim dv As LKSchoolViewModel = Me.SchoolID_SchoolLK
				If dv IsNot Nothing Then result = dv.SchoolType
			End If

			Return result
		End Get
	End Property

	Public ReadOnly Property SchoolID_SchoolType_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("SchoolID_SchoolType", result) = False Then
				result = XperiosLanguage.GetLanguageString("SchoolType", "School Type")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property SchoolID_SchoolType_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("SchoolID_SchoolType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' A plain Guid can never be Nothing, so Notspecified shows the school type in
					' every view mode, with no Edit-mode check.
					Select Case ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' A nullable Guid. Nothing results both when no school is loaded and when the school's Funding
	''' is Nothing.
	''' </summary>
	<VSEditor("tblSchool", "Funding")>
	Public ReadOnly Property SchoolID_Funding As Guid?
		Get
			Dim result As Guid?
			result = Nothing
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Dim dv As LKSchoolViewModel = Me.SchoolID_SchoolLK
				If dv IsNot Nothing Then result = dv.Funding
			End If

			Return result
		End Get
	End Property

	Public ReadOnly Property SchoolID_Funding_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("SchoolID_Funding", result) = False Then
				result = XperiosLanguage.GetLanguageString("Funding", "Funding")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property SchoolID_Funding_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("SchoolID_Funding")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case DataEditFormViewMode.Edit
							' In Edit mode a school without funding hides the field, and a present
							' Funding value shows it.
							If SchoolID_Funding Is Nothing Then Return False Else Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Read the same way as Funding. Each get re-reads SchoolID_SchoolLK.
	''' </summary>
	<VSEditor("tblSchool", "LocalAuthority")>
	Public ReadOnly Property SchoolID_LocalAuthority As Guid?
		Get
			Dim result As Guid?
			result = Nothing
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Dim dv As LKSchoolViewModel = Me.SchoolID_SchoolLK
				If dv IsNot Nothing Then result = dv.LocalAuthority
			End If

			Return result
		End Get
	End Property

	Public ReadOnly Property SchoolID_LocalAuthority_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("SchoolID_LocalAuthority", result) = False Then
				result = XperiosLanguage.GetLanguageString("LocalAuthority", "Local Authority")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property SchoolID_LocalAuthority_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("SchoolID_LocalAuthority")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case DataEditFormViewMode.Edit
							' In Edit mode a Nothing local authority hides the field; other view
							' modes show it whatever the value.
							If SchoolID_LocalAuthority Is Nothing Then Return False Else Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' A nullable Guid copied from the school. Missing school and missing ward give the same
	''' Nothing.
	''' </summary>
	<VSEditor("tblSchool", "Ward")>
	Public ReadOnly Property SchoolID_Ward As Guid?
		Get
			Dim result As Guid?
			result = Nothing
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Dim dv As LKSchoolViewModel = Me.SchoolID_SchoolLK
				If dv IsNot Nothing Then result = dv.Ward
			End If

			Return result
		End Get
	End Property

	Public ReadOnly Property SchoolID_Ward_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("SchoolID_Ward", result) = False Then
				result = XperiosLanguage.GetLanguageString("Ward", "Ward")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property SchoolID_Ward_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("SchoolID_Ward")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case DataEditFormViewMode.Edit
							If SchoolID_Ward Is Nothing Then Return False Else Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' A nullable Guid from the school view model, handled like Ward and Funding.
	''' </summary>
	<VSEditor("tblSchool", "SchoolCategory")>
	Public ReadOnly Property SchoolID_SchoolCategory As Guid?
		Get
			Dim result As Guid?
			result = Nothing
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Dim dv As LKSchoolViewModel = Me.SchoolID_SchoolLK
				If dv IsNot Nothing Then result = dv.SchoolCategory
			End If

			Return result
		End Get
	End Property

	Public ReadOnly Property SchoolID_SchoolCategory_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("SchoolID_SchoolCategory", result) = False Then
				result = XperiosLanguage.GetLanguageString("SchoolCategory", "School Category")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property SchoolID_SchoolCategory_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("SchoolID_SchoolCategory")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case DataEditFormViewMode.Edit
							' Only a Nothing category hides this field in Edit mode. Is Nothing is
							' the null test used for nullable Guids.
							If SchoolID_SchoolCategory Is Nothing Then Return False Else Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Assigning Nothing to a Byte gives 0. Design mode, a missing school and a stored 0 therefore
	''' all return 0, and callers cannot tell these cases apart.
	''' </summary>
	<VSEditor("tblSchool", "AlternativeTermBreak")>
	Public ReadOnly Property SchoolID_AlternativeTermBreak As Byte
		Get
			Dim result As Byte
			result = Nothing
			If Bootstrapper.IsDesignMode Then
				Return 0
			Else
				Dim dv As LKSchoolViewModel = Me.SchoolID_SchoolLK
				If dv IsNot Nothing Then result = dv.AlternativeTermBreak
			End If

			Return result
		End Get
	End Property

#End Region


End Class
