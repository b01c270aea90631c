' Exposes debtor, venue and contact fields of the linked activity plan and contact records as
' read-only values for binding, each paired with a caption and a visibility flag. Value getters
' read through the lookup objects ActivityPlan_ActivityPlanLK and ContactID_ContactLK with
' null-conditional access, so an unloaded lookup yields Nothing instead of throwing, and in design
' mode they return fixed placeholder text. Caption getters first ask UserGetLabelDsc for a
' user-defined text under the prefixed property name and otherwise fall back to XperiosLanguage
' keyed by the bare column name. Visibility getters ask UserCodeCheckVisibility first and, when it
' leaves the choice open, read the matching value getter so that empty fields disappear only in
' View mode. No state is kept here; every read recomputes from the lookups, ViewMode and the user
' settings.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class SLARequestChangeViewModel

	''' <summary>
	''' Visibility is decided in two stages: an explicit per-user setting wins outright, and only
	''' when none exists does the field's own content matter. The result is recomputed on every
	''' read, so bindings must be refreshed after ViewMode or the lookup changes.
	''' </summary>
	Public ReadOnly Property ActivityPlan_DebtorAddressLine1_Visible As Boolean
		Get
			' The key is the property name without the "_Visible" suffix, which is how the user
			' settings address this field.
			Dim campos As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityPlan_DebtorAddressLine1")
			Select Case campos
				' An explicit Hide ignores mode and content, so a filled-in address line stays
				' hidden.
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				' An explicit Show forces the field on even when its value is empty or the lookup
				' is missing.
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				' No user decision: fall back to the mode and content rule below.
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Only the read-only View mode hides empty fields; any other ViewMode value
					' keeps the field on screen so it can be filled.
					If ViewMode = ListModifyItemViewModelEnum.View Then
						' VB string equality treats Nothing as equal to "", so both an empty
						' address and an unloaded lookup hide the field. A value of a single space
						' is not equal to "" and keeps the field visible.
						If ActivityPlan_DebtorAddressLine1 = "" Then
							Return False
						Else
							Return True
						End If
					Else
						' Outside View mode the field is shown even when empty.
						Return True
					End If
				' Any enum value other than the three handled above hides the field.
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' The attribute names the table and column this property maps to, with MaxLength 50 for this
	''' address line.
	''' </summary>
	<VSEditor("tblContact", "DebtorAddressLin2", MaxLength:=50)>
	Public ReadOnly Property ActivityPlan_DebtorAddressLin2 As String
		Get
			' In design mode a fixed placeholder is returned so a designer sees text instead of an
			' empty box; because it is non-empty, the visibility rule also treats the field as
			' filled.
			If Bootstrapper.IsDesignMode Then
				Return "(AddressLine2 Value)"
			End If
			' The null-conditional read yields Nothing when no activity plan lookup is loaded,
			' rather than raising an exception.
			Return ActivityPlan_ActivityPlanLK?.DebtorAddressLin2
		End Get
	End Property

	''' <summary>
	''' Captions follow one rule: a user-defined text under the prefixed name, else the language
	''' text under the bare column name.
	''' </summary>
	Public ReadOnly Property ActivityPlan_DebtorAddressLin2_Label As String
		Get
			' The variable starts as "" because UserGetLabelDsc receives it by reference and may
			' fill it in.
			Dim res As String = ""
			' When UserGetLabelDsc returns True, whatever it left in res is returned untouched.
			If Not UserGetLabelDsc("ActivityPlan_DebtorAddressLin2", res) Then
				' The language key drops the "ActivityPlan_" prefix, so any other property whose
				' language key is also "DebtorAddressLin2" shares this translation, while user
				' overrides stay separate per property.
				res = XperiosLanguage.GetLanguageString("DebtorAddressLin2", "Debtor Address Lin 2")
			End If
			Return res
		End Get
	End Property

	''' <summary>
	''' Same two-stage rule as the first address line, applied to the second line's own value and
	''' settings key.
	''' </summary>
	Public ReadOnly Property ActivityPlan_DebtorAddressLin2_Visible As Boolean
		Get
			Dim campos As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityPlan_DebtorAddressLin2")
			Select Case campos
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ListModifyItemViewModelEnum.View Then
						' Example: View mode, no user setting, and an activity plan whose second
						' address line is empty gives False; the same record in any other mode
						' gives True.
						If ActivityPlan_DebtorAddressLin2 = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' MaxLength 50 is declared for the town column.
	''' </summary>
	<VSEditor("tblContact", "DebtorTown", MaxLength:=50)>
	Public ReadOnly Property ActivityPlan_DebtorTown As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(Town Value)"
			End If
			' Nothing when the activity plan lookup is absent; the visibility check below then
			' sees it as empty.
			Return ActivityPlan_ActivityPlanLK?.DebtorTown
		End Get
	End Property

	''' <summary>
	''' User override is looked up as "ActivityPlan_DebtorTown"; translation falls back to key
	''' "DebtorTown".
	''' </summary>
	Public ReadOnly Property ActivityPlan_DebtorTown_Label As String
		Get
			Dim res As String = ""
			If Not UserGetLabelDsc("ActivityPlan_DebtorTown", res) Then
				' The second argument is the readable text that goes with the key.
				res = XperiosLanguage.GetLanguageString("DebtorTown", "Debtor Town")
			End If
			Return res
		End Get
	End Property

	''' <summary>
	''' Town visibility follows the shared rule, reading ActivityPlan_DebtorTown for the emptiness
	''' test.
	''' </summary>
	Public ReadOnly Property ActivityPlan_DebtorTown_Visible As Boolean
		Get
			Dim campos As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityPlan_DebtorTown")
			Select Case campos
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ListModifyItemViewModelEnum.View Then
						' Reads the value getter again, so a design-mode placeholder counts as
						' non-empty here.
						If ActivityPlan_DebtorTown = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' The post code column is the shortest debtor text field here, with MaxLength 10.
	''' </summary>
	<VSEditor("tblContact", "DebtorPostCode", MaxLength:=10)>
	Public ReadOnly Property ActivityPlan_DebtorPostCode As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(PostCode Value)"
			End If
			' Returns Nothing, not "", when ActivityPlan_ActivityPlanLK is not set.
			Return ActivityPlan_ActivityPlanLK?.DebtorPostCode
		End Get
	End Property

	''' <summary>
	''' User text first, then the language entry "DebtorPostCode".
	''' </summary>
	Public ReadOnly Property ActivityPlan_DebtorPostCode_Label As String
		Get
			Dim res As String = ""
			If Not UserGetLabelDsc("ActivityPlan_DebtorPostCode", res) Then
				res = XperiosLanguage.GetLanguageString("DebtorPostCode", "Debtor Post Code")
			End If
			Return res
		End Get
	End Property

	''' <summary>
	''' Post code visibility; a user Show setting keeps it on screen even with no post code.
	''' </summary>
	Public ReadOnly Property ActivityPlan_DebtorPostCode_Visible As Boolean
		Get
			Dim campos As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityPlan_DebtorPostCode")
			Select Case campos
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ListModifyItemViewModelEnum.View Then
						' Example: View mode, no setting, post code Nothing because no lookup is
						' loaded; Nothing = "" is True, so the field is hidden.
						If ActivityPlan_DebtorPostCode = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Phone-type columns here are declared with MaxLength 20.
	''' </summary>
	<VSEditor("tblContact", "DebtorLandLine1", MaxLength:=20)>
	Public ReadOnly Property ActivityPlan_DebtorLandLine1 As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(LandLine1 Value)"
			End If
			' Read live from the lookup on every access; nothing is cached.
			Return ActivityPlan_ActivityPlanLK?.DebtorLandLine1
		End Get
	End Property

	''' <summary>
	''' The caption falls back to language key "DebtorLandLine1".
	''' </summary>
	Public ReadOnly Property ActivityPlan_DebtorLandLine1_Label As String
		Get
			Dim res As String = ""
			If Not UserGetLabelDsc("ActivityPlan_DebtorLandLine1", res) Then
				res = XperiosLanguage.GetLanguageString("DebtorLandLine1", "Debtor Land Line 1")
			End If
			Return res
		End Get
	End Property

	''' <summary>
	''' Landline visibility: explicit Hide or Show wins, otherwise empty values hide only in View
	''' mode.
	''' </summary>
	Public ReadOnly Property ActivityPlan_DebtorLandLine1_Visible As Boolean
		Get
			Dim campos As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityPlan_DebtorLandLine1")
			Select Case campos
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ListModifyItemViewModelEnum.View Then
						' Comparison is against "" only; a number made of spaces still counts as
						' present.
						If ActivityPlan_DebtorLandLine1 = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Debtor mobile number, MaxLength 20 like the landline.
	''' </summary>
	<VSEditor("tblContact", "DebtorMobile1", MaxLength:=20)>
	Public ReadOnly Property ActivityPlan_DebtorMobile1 As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(Mobile1 Value)"
			End If
			' Nothing when no activity plan lookup is present.
			Return ActivityPlan_ActivityPlanLK?.DebtorMobile1
		End Get
	End Property

	''' <summary>
	''' User caption key "ActivityPlan_DebtorMobile1"; language key "DebtorMobile1".
	''' </summary>
	Public ReadOnly Property ActivityPlan_DebtorMobile1_Label As String
		Get
			Dim res As String = ""
			If Not UserGetLabelDsc("ActivityPlan_DebtorMobile1", res) Then
				res = XperiosLanguage.GetLanguageString("DebtorMobile1", "Debtor Mobile 1")
			End If
			Return res
		End Get
	End Property

	''' <summary>
	''' Mobile visibility uses the shared two-stage rule.
	''' </summary>
	Public ReadOnly Property ActivityPlan_DebtorMobile1_Visible As Boolean
		Get
			Dim campos As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityPlan_DebtorMobile1")
			Select Case campos
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ListModifyItemViewModelEnum.View Then
						' An empty or missing mobile number hides the field in View mode only.
						If ActivityPlan_DebtorMobile1 = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Email columns are declared with MaxLength 100.
	''' </summary>
	<VSEditor("tblContact", "DebtorEmail", MaxLength:=100)>
	Public ReadOnly Property ActivityPlan_DebtorEmail As String
		Get
			If Bootstrapper.IsDesignMode Then
				' The placeholder text is the same one ContactID_Email uses in design mode.
				Return "(Email Value)"
			End If
			' Read from the activity plan lookup, not from the contact lookup used by
			' ContactID_Email.
			Return ActivityPlan_ActivityPlanLK?.DebtorEmail
		End Get
	End Property

	''' <summary>
	''' Language key "DebtorEmail" keeps this caption separate from the contact's "Email" caption.
	''' </summary>
	Public ReadOnly Property ActivityPlan_DebtorEmail_Label As String
		Get
			Dim res As String = ""
			If Not UserGetLabelDsc("ActivityPlan_DebtorEmail", res) Then
				res = XperiosLanguage.GetLanguageString("DebtorEmail", "Debtor Email")
			End If
			Return res
		End Get
	End Property

	''' <summary>
	''' Debtor email visibility follows the same rule as the other debtor fields.
	''' </summary>
	Public ReadOnly Property ActivityPlan_DebtorEmail_Visible As Boolean
		Get
			Dim campos As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityPlan_DebtorEmail")
			Select Case campos
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ListModifyItemViewModelEnum.View Then
						' An empty debtor email hides the field in View mode even when
						' ContactID_Email has a value, since each field tests only its own value.
						If ActivityPlan_DebtorEmail = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Venue name column, MaxLength 100.
	''' </summary>
	<VSEditor("tblContact", "VenueName", MaxLength:=100)>
	Public ReadOnly Property ActivityPlan_VenueName As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(ContactName Value)"
			End If
			' Last field here read through ActivityPlan_ActivityPlanLK; the rest come from
			' ContactID_ContactLK.
			Return ActivityPlan_ActivityPlanLK?.VenueName
		End Get
	End Property

	''' <summary>
	''' Caption key "ActivityPlan_VenueName" for user overrides, "VenueName" for the language
	''' fallback.
	''' </summary>
	Public ReadOnly Property ActivityPlan_VenueName_Label As String
		Get
			Dim res As String = ""
			If Not UserGetLabelDsc("ActivityPlan_VenueName", res) Then
				res = XperiosLanguage.GetLanguageString("VenueName", "Venue Name")
			End If
			Return res
		End Get
	End Property

	''' <summary>
	''' Venue visibility; in View mode a venue-less plan simply drops the row.
	''' </summary>
	Public ReadOnly Property ActivityPlan_VenueName_Visible As Boolean
		Get
			Dim campos As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityPlan_VenueName")
			Select Case campos
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ListModifyItemViewModelEnum.View Then
						' True only when the venue name is non-empty; Nothing from an absent
						' lookup counts as empty.
						If ActivityPlan_VenueName = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' From here on values come from the contact lookup, and property names carry the "ContactID_"
	''' prefix.
	''' </summary>
	<VSEditor("tblContact", "ContactName", MaxLength:=100)>
	Public ReadOnly Property ContactID_ContactName As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(ContactName Value)"
			End If
			' Nothing when ContactID_ContactLK has not been loaded.
			Return ContactID_ContactLK?.ContactName
		End Get
	End Property

	''' <summary>
	''' User override under "ContactID_ContactName", otherwise language key "ContactName".
	''' </summary>
	Public ReadOnly Property ContactID_ContactName_Label As String
		Get
			Dim res As String = ""
			If Not UserGetLabelDsc("ContactID_ContactName", res) Then
				res = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
			End If
			Return res
		End Get
	End Property

	''' <summary>
	''' Contact name visibility uses the shared rule against ContactID_ContactName.
	''' </summary>
	Public ReadOnly Property ContactID_ContactName_Visible As Boolean
		Get
			Dim campos As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ContactID_ContactName")
			Select Case campos
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ListModifyItemViewModelEnum.View Then
						' Empty or missing contact name hides the field in View mode.
						If ContactID_ContactName = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' A Boolean column, so no MaxLength is passed to the attribute.
	''' </summary>
	<VSEditor("tblContact", "Individual")>
	Public ReadOnly Property ContactID_Individual As Boolean
		Get
			' Design mode shows False rather than placeholder text, since the property is Boolean.
			If Bootstrapper.IsDesignMode Then
				Return False
			End If
			' The null-conditional read produces a Nullable Boolean; If(..., False) turns a
			' missing lookup or missing value into False.
			Return If(ContactID_ContactLK?.Individual, False)
		End Get
	End Property

	''' <summary>
	''' Caption falls back to language key "Individual" with the same readable text.
	''' </summary>
	Public ReadOnly Property ContactID_Individual_Label As String
		Get
			Dim res As String = ""
			If Not UserGetLabelDsc("ContactID_Individual", res) Then
				res = XperiosLanguage.GetLanguageString("Individual", "Individual")
			End If
			Return res
		End Get
	End Property

	''' <summary>
	''' A Boolean always has a value, so no emptiness test applies: with no user setting the field
	''' is shown in every mode.
	''' </summary>
	Public ReadOnly Property ContactID_Individual_Visible As Boolean
		Get
			Dim campos As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ContactID_Individual")
			Select Case campos
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Both branches return True; only an explicit Hide or an unhandled enum value
					' hides this field.
					If ViewMode = ListModifyItemViewModelEnum.View Then
						Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Title column, MaxLength 10.
	''' </summary>
	<VSEditor("tblContact", "Title", MaxLength:=10)>
	Public ReadOnly Property ContactID_Title As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(Title Value)"
			End If
			' Nothing when no contact lookup is set.
			Return ContactID_ContactLK?.Title
		End Get
	End Property

	''' <summary>
	''' Language fallback key "Title".
	''' </summary>
	Public ReadOnly Property ContactID_Title_Label As String
		Get
			Dim res As String = ""
			If Not UserGetLabelDsc("ContactID_Title", res) Then
				res = XperiosLanguage.GetLanguageString("Title", "Title")
			End If
			Return res
		End Get
	End Property

	''' <summary>
	''' Title visibility: explicit setting first, then emptiness in View mode.
	''' </summary>
	Public ReadOnly Property ContactID_Title_Visible As Boolean
		Get
			Dim campos As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ContactID_Title")
			Select Case campos
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ListModifyItemViewModelEnum.View Then
						' Example: a contact with no title in View mode and no user setting gives
						' False.
						If ContactID_Title = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' First name column, MaxLength 30, as for the middle and last names.
	''' </summary>
	<VSEditor("tblContact", "FirstName", MaxLength:=30)>
	Public ReadOnly Property ContactID_FirstName As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(FirstName Value)"
			End If
			' Read straight from the contact lookup; no trimming or formatting is applied.
			Return ContactID_ContactLK?.FirstName
		End Get
	End Property

	''' <summary>
	''' Caption via user key "ContactID_FirstName" or language key "FirstName".
	''' </summary>
	Public ReadOnly Property ContactID_FirstName_Label As String
		Get
			Dim res As String = ""
			If Not UserGetLabelDsc("ContactID_FirstName", res) Then
				res = XperiosLanguage.GetLanguageString("FirstName", "First Name")
			End If
			Return res
		End Get
	End Property

	''' <summary>
	''' First name visibility uses the shared two-stage rule.
	''' </summary>
	Public ReadOnly Property ContactID_FirstName_Visible As Boolean
		Get
			Dim campos As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ContactID_FirstName")
			Select Case campos
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ListModifyItemViewModelEnum.View Then
						' Empty or Nothing hides the field only when ViewMode is View.
						If ContactID_FirstName = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Middle name, MaxLength 30.
	''' </summary>
	<VSEditor("tblContact", "MiddleName", MaxLength:=30)>
	Public ReadOnly Property ContactID_MiddleName As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(MiddleName Value)"
			End If
			' Often empty, in which case View mode hides it through the check below.
			Return ContactID_ContactLK?.MiddleName
		End Get
	End Property

	''' <summary>
	''' Language fallback key "MiddleName".
	''' </summary>
	Public ReadOnly Property ContactID_MiddleName_Label As String
		Get
			Dim res As String = ""
			If Not UserGetLabelDsc("ContactID_MiddleName", res) Then
				res = XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
			End If
			Return res
		End Get
	End Property

	''' <summary>
	''' Middle name visibility; an explicit Show keeps an empty middle name on screen.
	''' </summary>
	Public ReadOnly Property ContactID_MiddleName_Visible As Boolean
		Get
			Dim campos As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ContactID_MiddleName")
			Select Case campos
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ListModifyItemViewModelEnum.View Then
						' Nothing from a missing contact lookup counts as empty here.
						If ContactID_MiddleName = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Last name, MaxLength 30.
	''' </summary>
	<VSEditor("tblContact", "LastName", MaxLength:=30)>
	Public ReadOnly Property ContactID_LastName As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(LastName Value)"
			End If
			' Nothing when the contact lookup is absent.
			Return ContactID_ContactLK?.LastName
		End Get
	End Property

	''' <summary>
	''' Language fallback key "LastName".
	''' </summary>
	Public ReadOnly Property ContactID_LastName_Label As String
		Get
			Dim res As String = ""
			If Not UserGetLabelDsc("ContactID_LastName", res) Then
				res = XperiosLanguage.GetLanguageString("LastName", "Last Name")
			End If
			Return res
		End Get
	End Property

	''' <summary>
	''' Last name visibility follows the shared rule.
	''' </summary>
	Public ReadOnly Property ContactID_LastName_Visible As Boolean
		Get
			Dim campos As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ContactID_LastName")
			Select Case campos
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ListModifyItemViewModelEnum.View Then
						' In edit modes the field stays visible even when empty so it can be
						' entered.
						If ContactID_LastName = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Known-as column, MaxLength 100.
	''' </summary>
	<VSEditor("tblContact", "KnownAs", MaxLength:=100)>
	Public ReadOnly Property ContactID_KnownAs As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(KnownAs Value)"
			End If
			' Read from the contact lookup on every access.
			Return ContactID_ContactLK?.KnownAs
		End Get
	End Property

	''' <summary>
	''' Language fallback key "KnownAs".
	''' </summary>
	Public ReadOnly Property ContactID_KnownAs_Label As String
		Get
			Dim res As String = ""
			If Not UserGetLabelDsc("ContactID_KnownAs", res) Then
				res = XperiosLanguage.GetLanguageString("KnownAs", "Known As")
			End If
			Return res
		End Get
	End Property

	''' <summary>
	''' Known-as visibility uses the shared two-stage rule.
	''' </summary>
	Public ReadOnly Property ContactID_KnownAs_Visible As Boolean
		Get
			Dim campos As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ContactID_KnownAs")
			Select Case campos
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ListModifyItemViewModelEnum.View Then
						' An empty alias hides the row in View mode only.
						If ContactID_KnownAs = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Contact email, MaxLength 100.
	''' </summary>
	<VSEditor("tblContact", "Email", MaxLength:=100)>
	Public ReadOnly Property ContactID_Email As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(Email Value)"
			End If
			' Nothing when ContactID_ContactLK is not set.
			Return ContactID_ContactLK?.Email
		End Get
	End Property

	''' <summary>
	''' User key "ContactID_Email" and language key "Email"; a user override here leaves the debtor
	''' email caption untouched.
	''' </summary>
	Public ReadOnly Property ContactID_Email_Label As String
		Get
			Dim res As String = ""
			If Not UserGetLabelDsc("ContactID_Email", res) Then
				res = XperiosLanguage.GetLanguageString("Email", "Email")
			End If
			Return res
		End Get
	End Property

	''' <summary>
	''' Email visibility follows the shared rule.
	''' </summary>
	Public ReadOnly Property ContactID_Email_Visible As Boolean
		Get
			Dim campos As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ContactID_Email")
			Select Case campos
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ListModifyItemViewModelEnum.View Then
						' Only this contact's own email is tested; WorkEmail does not affect it.
						If ContactID_Email = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Work email, MaxLength 100.
	''' </summary>
	<VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
	Public ReadOnly Property ContactID_WorkEmail As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(WorkEmail Value)"
			End If
			' Read from the same contact lookup as the personal email.
			Return ContactID_ContactLK?.WorkEmail
		End Get
	End Property

	''' <summary>
	''' Language fallback key "WorkEmail".
	''' </summary>
	Public ReadOnly Property ContactID_WorkEmail_Label As String
		Get
			Dim res As String = ""
			If Not UserGetLabelDsc("ContactID_WorkEmail", res) Then
				res = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
			End If
			Return res
		End Get
	End Property

	''' <summary>
	''' Work email visibility uses the shared two-stage rule.
	''' </summary>
	Public ReadOnly Property ContactID_WorkEmail_Visible As Boolean
		Get
			Dim campos As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ContactID_WorkEmail")
			Select Case campos
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ListModifyItemViewModelEnum.View Then
						' Empty or Nothing hides the field in View mode.
						If ContactID_WorkEmail = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Web site column, the longest text field here with MaxLength 256.
	''' </summary>
	<VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
	Public ReadOnly Property ContactID_WebSiteURL As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(WebSiteURL Value)"
			End If
			' Returned as stored; no URL validation happens in this getter.
			Return ContactID_ContactLK?.WebSiteURL
		End Get
	End Property

	''' <summary>
	''' Language fallback key "WebSiteURL".
	''' </summary>
	Public ReadOnly Property ContactID_WebSiteURL_Label As String
		Get
			Dim res As String = ""
			If Not UserGetLabelDsc("ContactID_WebSiteURL", res) Then
				res = XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
			End If
			Return res
		End Get
	End Property

	''' <summary>
	''' Web site visibility follows the shared rule.
	''' </summary>
	Public ReadOnly Property ContactID_WebSiteURL_Visible As Boolean
		Get
			Dim campos As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ContactID_WebSiteURL")
			Select Case campos
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ListModifyItemViewModelEnum.View Then
						' An empty address hides the field in View mode.
						If ContactID_WebSiteURL = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Contact landline 1, MaxLength 20.
	''' </summary>
	<VSEditor("tblContact", "LandLine1", MaxLength:=20)>
	Public ReadOnly Property ContactID_LandLine1 As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(LandLine1 Value)"
			End If
			' Nothing when the contact lookup is missing.
			Return ContactID_ContactLK?.LandLine1
		End Get
	End Property

	''' <summary>
	''' Language key "LandLine1" is separate from the debtor's "DebtorLandLine1".
	''' </summary>
	Public ReadOnly Property ContactID_LandLine1_Label As String
		Get
			Dim res As String = ""
			If Not UserGetLabelDsc("ContactID_LandLine1", res) Then
				res = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
			End If
			Return res
		End Get
	End Property

	''' <summary>
	''' Landline 1 visibility uses the shared two-stage rule.
	''' </summary>
	Public ReadOnly Property ContactID_LandLine1_Visible As Boolean
		Get
			Dim campos As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ContactID_LandLine1")
			Select Case campos
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ListModifyItemViewModelEnum.View Then
						' Empty in View mode gives False; any other mode gives True.
						If ContactID_LandLine1 = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Contact landline 2, MaxLength 20.
	''' </summary>
	<VSEditor("tblContact", "LandLine2", MaxLength:=20)>
	Public ReadOnly Property ContactID_LandLine2 As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(LandLine2 Value)"
			End If
			' Read from the contact lookup; Nothing when it is absent.
			Return ContactID_ContactLK?.LandLine2
		End Get
	End Property

	''' <summary>
	''' Language fallback key "LandLine2".
	''' </summary>
	Public ReadOnly Property ContactID_LandLine2_Label As String
		Get
			Dim res As String = ""
			If Not UserGetLabelDsc("ContactID_LandLine2", res) Then
				res = XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
			End If
			Return res
		End Get
	End Property

	''' <summary>
	''' Landline 2 visibility follows the shared rule.
	''' </summary>
	Public ReadOnly Property ContactID_LandLine2_Visible As Boolean
		Get
			Dim campos As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ContactID_LandLine2")
			Select Case campos
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ListModifyItemViewModelEnum.View Then
						' A second landline is often blank and is then hidden in View mode.
						If ContactID_LandLine2 = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Contact mobile 1, MaxLength 20.
	''' </summary>
	<VSEditor("tblContact", "Mobile1", MaxLength:=20)>
	Public ReadOnly Property ContactID_Mobile1 As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(Mobile1 Value)"
			End If
			' Nothing when ContactID_ContactLK is not set.
			Return ContactID_ContactLK?.Mobile1
		End Get
	End Property

	''' <summary>
	''' Language key "Mobile1", distinct from the debtor's "DebtorMobile1".
	''' </summary>
	Public ReadOnly Property ContactID_Mobile1_Label As String
		Get
			Dim res As String = ""
			If Not UserGetLabelDsc("ContactID_Mobile1", res) Then
				res = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
			End If
			Return res
		End Get
	End Property

	''' <summary>
	''' Mobile 1 visibility uses the shared two-stage rule.
	''' </summary>
	Public ReadOnly Property ContactID_Mobile1_Visible As Boolean
		Get
			Dim campos As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ContactID_Mobile1")
			Select Case campos
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ListModifyItemViewModelEnum.View Then
						' Empty or Nothing hides the field only in View mode.
						If ContactID_Mobile1 = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Contact mobile 2, MaxLength 20.
	''' </summary>
	<VSEditor("tblContact", "Mobile2", MaxLength:=20)>
	Public ReadOnly Property ContactID_Mobile2 As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(Mobile2 Value)"
			End If
			' Nothing when the contact lookup has not been loaded.
			Return ContactID_ContactLK?.Mobile2
		End Get
	End Property

End Class
