' Exposes the fields of the exam session's linked service type record, ServiceType_ServiceTypeLK,
' as read-only properties a view can bind to. Each field has a _Label and a _Visible property, and
' the category also has a _Formatted text. Value getters return fixed placeholders while
' Bootstrapper.IsDesignMode is set; otherwise they read through the lookup with the
' null-conditional operator, so a missing lookup gives Nothing for the string and nullable fields.
' Labels and visibility first ask the user hooks UserGetLabelDsc and UserCodeCheckVisibility, and
' fall back to built-in rules only when a hook gives no answer. In Standard view mode that
' fallback hides empty text and unset nullable Guids, and every other mode shows them.
Imports Tortenix.Xperios.Core

Partial Public Class ExamSessionViewModel
	Implements IPupilActivityParentViewModel
	Implements IActivityServiceViewModel

#Region "Ledger Code (ServiceType)"

#Region ".ServiceType_ServiceTypeSubTitle"

	''' <summary>
	''' Label resolution has two steps. The user hook is asked under the full key
	''' "ServiceType_ServiceTypeSubTitle". Only when it returns False is the text taken from
	''' XperiosLanguage under the shorter key "ServiceTypeSubTitle", with the English wording passed
	''' as the second argument.
	''' </summary>
	Public ReadOnly Property ServiceType_ServiceTypeSubTitle_Label As String
		Get
			' S starts empty. When the hook answers True, whatever S holds after the call is
			' returned, so an override that writes nothing gives an empty label and no translated
			' one.
			Dim S As String = ""
			' Any True reply skips the language lookup, even when S is still empty.
			If UserGetLabelDsc("ServiceType_ServiceTypeSubTitle", S) = False Then
				S = XperiosLanguage.GetLanguageString("ServiceTypeSubTitle", "Service Type Sub Title")
			End If

			Return S
		End Get
	End Property

	''' <summary>
	''' Visibility is decided in two tiers. An explicit Hide or Show from UserCodeCheckVisibility
	''' wins outright. Notspecified hands the choice to ViewMode, and any other reply hides the
	''' field.
	''' </summary>
	Public ReadOnly Property ServiceType_ServiceTypeSubTitle_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeSubTitle")
				Case CheckVisibilityEnum.Hide
					Return False

				Case CheckVisibilityEnum.Show
					Return True

				Case CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.Standard
							' VB string equality treats Nothing and "" as equal. A sub title that
							' is missing, or a lookup that is absent, therefore hides the field in
							' Standard mode. For example, "" gives False and "Main" gives True.
							Return If(ServiceType_ServiceTypeSubTitle = "", False, True)

						' Modes other than Standard show the field whether or not it holds text,
						' so an empty value still gets its place.
						Case Else
							Return True

					End Select

				' Reached for any enum value other than the three handled above. The field is
				' hidden, so a further visibility value never shows a field until a case is added
				' for it.
				Case Else
					Return False

			End Select
		End Get
	End Property
#End Region

#Region ".ServiceType_ServiceTypeCategory"

	''' <summary>
	''' The attribute ties this property to the ServiceTypeCategory column of tblServiceType. The
	''' getter itself only reads the lookup.
	''' </summary>
	<VSEditor("tblServiceType", "ServiceTypeCategory")>
	Public ReadOnly Property ServiceType_ServiceTypeCategory As Byte
		Get
			If Bootstrapper.IsDesignMode Then
				' A sample value lets a designer surface show the field without reading any
				' lookup.
				Return 1
			Else
				' The category is read from the linked record on every call, and this getter
				' stores nothing. The _Formatted property below calls it once per list element.
				Return ServiceType_ServiceTypeLK?.ServiceTypeCategory
			End If
		End Get
	End Property

	''' <summary>
	''' Display text for the category. A user override comes first; otherwise the stored byte is
	''' matched against the names of ServiceTypeCategoryEnum.
	''' </summary>
	Public ReadOnly Property ServiceType_ServiceTypeCategory_Formatted As String
		Get
			Dim s As String = ""
			' When the hook answers True, its text in s is returned and the enum list is never
			' built.
			If UserGetFormattedValue("ServiceType_ServiceTypeCategory", s) = False Then
				' GetEnumList pairs each ServiceTypeCategoryEnum member with a display string. The
				' list is built again on every read of this property.
				Dim List As List(Of KeyValuePair(Of Models.ServiceTypeModel.ServiceTypeCategoryEnum, String)) = CoreFunctions.GetEnumList(Of Models.ServiceTypeModel.ServiceTypeCategoryEnum)()
				' Keys are compared numerically with the byte. For example, a category of 2 picks
				' the pair whose member has underlying value 2. Sorting by text first means that
				' if two pairs shared a key, the alphabetically first text would win. With no
				' match, FirstOrDefault yields a default KeyValuePair structure, so .Value is
				' Nothing and no exception is thrown.
				Return List.OrderBy(Function(x) x.Value).Where(Function(x) x.Key = ServiceType_ServiceTypeCategory).FirstOrDefault.Value
			Else
				Return s
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_ServiceTypeCategory_Label As String
		Get
			Dim S As String = ""
			If UserGetLabelDsc("ServiceType_ServiceTypeCategory", S) = False Then
				' The language key drops the "ServiceType_" prefix that the hook key carries. The
				' same split of keys holds for every label in this class.
				S = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
			End If

			Return S
		End Get
	End Property

	''' <summary>
	''' A Byte always holds a number, so unlike the text fields there is no emptiness test. Both
	''' ViewMode branches return True, and only a Hide from the hook, or an unknown reply, hides the
	''' category.
	''' </summary>
	Public ReadOnly Property ServiceType_ServiceTypeCategory_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeCategory")
				Case CheckVisibilityEnum.Hide
					Return False

				Case CheckVisibilityEnum.Show
					Return True

				Case CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.Standard
							Return True

						Case Else
							Return True

					End Select

				Case Else
					Return False

			End Select
		End Get
	End Property
#End Region

#Region ".ServiceType_ServiceTypeFullDsc"

	''' <summary>
	''' MaxLength 10000 is declared on the attribute only. Nothing in this getter shortens the text
	''' it returns.
	''' </summary>
	<VSEditor("tblServiceType", "ServiceTypeFullDsc", MaxLength:=10000)>
	Public ReadOnly Property ServiceType_ServiceTypeFullDsc As String
		Get
			If Bootstrapper.IsDesignMode Then
				' Placeholder text in parentheses marks designer output as sample data and not as
				' a real record.
				Return "(ServiceTypeFullDsc Value)"
			Else
				' Gives Nothing when no lookup is loaded. The Standard-mode check below treats
				' that the same as empty text.
				Return ServiceType_ServiceTypeLK?.ServiceTypeFullDsc
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Label As String
		Get
			Dim S As String = ""
			If UserGetLabelDsc("ServiceType_ServiceTypeFullDsc", S) = False Then
				' The English default drops "Dsc", so the fallback label reads "Service Type
				' Full".
				S = XperiosLanguage.GetLanguageString("ServiceTypeFullDsc", "Service Type Full")
			End If

			Return S
		End Get
	End Property

	Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeFullDsc")
				Case CheckVisibilityEnum.Hide
					Return False

				Case CheckVisibilityEnum.Show
					Return True

				Case CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.Standard
							' Empty or Nothing text hides the full description in Standard mode;
							' any other mode keeps it.
							Return If(ServiceType_ServiceTypeFullDsc = "", False, True)

						Case Else
							Return True

					End Select

				Case Else
					Return False

			End Select
		End Get
	End Property
#End Region

#Region ".ServiceType_LedgerCode"

	''' <summary>
	''' Unlike Department, Manager and AssistantManager, the ledger code is a non-nullable Guid. Its
	''' visibility therefore never depends on the value.
	''' </summary>
	<VSEditor("tblServiceType", "LedgerCode")>
	Public ReadOnly Property ServiceType_LedgerCode As Guid
		Get
			If Bootstrapper.IsDesignMode Then
				' Design mode parses a fixed literal on each call instead of touching the lookup.
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return ServiceType_ServiceTypeLK?.LedgerCode
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_LedgerCode_Label As String
		Get
			Dim S As String = ""
			If UserGetLabelDsc("ServiceType_LedgerCode", S) = False Then
				S = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
			End If

			Return S
		End Get
	End Property

	Public ReadOnly Property ServiceType_LedgerCode_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ServiceType_LedgerCode")
				Case CheckVisibilityEnum.Hide
					Return False

				Case CheckVisibilityEnum.Show
					Return True

				Case CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.Standard
							' No emptiness test applies to the ledger code. It shows in every mode
							' unless the hook hides it.
							Return True
						Case Else
							Return True

					End Select

				Case Else
					Return False

			End Select
		End Get
	End Property
#End Region

#Region ".ServiceType_Department"

	''' <summary>
	''' Department is Guid?, so an unset department on the record, or a missing lookup, passes
	''' through as Nothing.
	''' </summary>
	<VSEditor("tblServiceType", "Department")>
	Public ReadOnly Property ServiceType_Department As Guid?
		Get
			If Bootstrapper.IsDesignMode Then
				' The design-mode value is a non-null Guid?, so the Standard-mode test below shows
				' the department in the designer.
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return ServiceType_ServiceTypeLK?.Department
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_Department_Label As String
		Get
			Dim S As String = ""
			If UserGetLabelDsc("ServiceType_Department", S) = False Then
				S = XperiosLanguage.GetLanguageString("Department", "Department")
			End If

			Return S
		End Get
	End Property

	Public ReadOnly Property ServiceType_Department_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ServiceType_Department")
				Case CheckVisibilityEnum.Hide
					Return False

				Case CheckVisibilityEnum.Show
					Return True

				Case CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.Standard
							' Is Nothing on a Guid? checks for a missing value. An unset
							' department hides the field in Standard mode, and a set one shows it.
							Return If(ServiceType_Department Is Nothing, False, True)

						Case Else
							Return True

					End Select

				Case Else
					Return False

			End Select
		End Get
	End Property
#End Region

#Region ".ServiceType_TermsAndConditionsURL"

	''' <summary>
	''' The attribute declares a MaxLength of 200 for the URL column. The getter returns the stored
	''' text unchanged.
	''' </summary>
	<VSEditor("tblServiceType", "TermsAndConditionsURL", MaxLength:=200)>
	Public ReadOnly Property ServiceType_TermsAndConditionsURL As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(TermsAndConditionsURL Value)"
			Else
				' No URL checking or formatting happens here; the stored string is passed through
				' as is.
				Return ServiceType_ServiceTypeLK?.TermsAndConditionsURL
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_TermsAndConditionsURL_Label As String
		Get
			Dim S As String = ""
			If UserGetLabelDsc("ServiceType_TermsAndConditionsURL", S) = False Then
				S = XperiosLanguage.GetLanguageString("TermsAndConditionsURL", "Terms And Conditions URL")
			End If

			Return S
		End Get
	End Property

	Public ReadOnly Property ServiceType_TermsAndConditionsURL_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditionsURL")
				Case CheckVisibilityEnum.Hide
					Return False

				Case CheckVisibilityEnum.Show
					Return True

				Case CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.Standard
							' An empty URL hides the field in Standard mode, so no empty link row
							' is offered.
							Return If(ServiceType_TermsAndConditionsURL = "", False, True)

						Case Else
							Return True

					End Select

				Case Else
					Return False

			End Select
		End Get
	End Property
#End Region

#Region ".ServiceType_TermsAndConditions"

	''' <summary>
	''' Shares the 10000-character attribute limit with ServiceTypeFullDsc. The value is read the
	''' same way, through the lookup.
	''' </summary>
	<VSEditor("tblServiceType", "TermsAndConditions", MaxLength:=10000)>
	Public ReadOnly Property ServiceType_TermsAndConditions As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(TermsAndConditions Value)"
			Else
				Return ServiceType_ServiceTypeLK?.TermsAndConditions
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_TermsAndConditions_Label As String
		Get
			Dim S As String = ""
			If UserGetLabelDsc("ServiceType_TermsAndConditions", S) = False Then
				S = XperiosLanguage.GetLanguageString("TermsAndConditions", "Terms And Conditions")
			End If

			Return S
		End Get
	End Property

	Public ReadOnly Property ServiceType_TermsAndConditions_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditions")
				Case CheckVisibilityEnum.Hide
					Return False

				Case CheckVisibilityEnum.Show
					Return True

				Case CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.Standard
							' The terms text follows the same Standard-mode rule as the URL. Each
							' field is tested on its own, so the URL can show while this text is
							' hidden.
							Return If(ServiceType_TermsAndConditions = "", False, True)

						Case Else
							Return True

					End Select

				Case Else
					Return False

			End Select
		End Get
	End Property
#End Region

#Region ".ServiceType_FromEmail"

	''' <summary>
	''' The sender address is limited to 128 characters by the attribute. No address format is
	''' checked in this getter.
	''' </summary>
	<VSEditor("tblServiceType", "FromEmail", MaxLength:=128)>
	Public ReadOnly Property ServiceType_FromEmail As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(FromEmail Value)"
			Else
				Return ServiceType_ServiceTypeLK?.FromEmail
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_FromEmail_Label As String
		Get
			Dim S As String = ""
			If UserGetLabelDsc("ServiceType_FromEmail", S) = False Then
				S = XperiosLanguage.GetLanguageString("FromEmail", "From Email")
			End If

			Return S
		End Get
	End Property

	Public ReadOnly Property ServiceType_FromEmail_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ServiceType_FromEmail")
				Case CheckVisibilityEnum.Hide
					Return False

				Case CheckVisibilityEnum.Show
					Return True

				Case CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.Standard
							' Standard mode hides a blank sender address.
							Return If(ServiceType_FromEmail = "", False, True)

						Case Else
							Return True

					End Select

				Case Else
					Return False

			End Select
		End Get
	End Property
#End Region

#Region ".ServiceType_ReplyEmail"

	''' <summary>
	''' Mirrors FromEmail: same 128-character attribute limit and same read through the lookup.
	''' </summary>
	<VSEditor("tblServiceType", "ReplyEmail", MaxLength:=128)>
	Public ReadOnly Property ServiceType_ReplyEmail As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(ReplyEmail Value)"
			Else
				Return ServiceType_ServiceTypeLK?.ReplyEmail
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_ReplyEmail_Label As String
		Get
			Dim S As String = ""
			If UserGetLabelDsc("ServiceType_ReplyEmail", S) = False Then
				S = XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
			End If

			Return S
		End Get
	End Property

	Public ReadOnly Property ServiceType_ReplyEmail_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ServiceType_ReplyEmail")
				Case CheckVisibilityEnum.Hide
					Return False

				Case CheckVisibilityEnum.Show
					Return True

				Case CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.Standard
							' A blank reply address is hidden in Standard mode independently of
							' FromEmail.
							Return If(ServiceType_ReplyEmail = "", False, True)

						Case Else
							Return True

					End Select

				Case Else
					Return False

			End Select
		End Get
	End Property
#End Region

#Region ".ServiceType_EnquiryTelNo"

	''' <summary>
	''' The attribute declares at most 30 characters for the telephone number, which is kept as text
	''' and not as a number.
	''' </summary>
	<VSEditor("tblServiceType", "EnquiryTelNo", MaxLength:=30)>
	Public ReadOnly Property ServiceType_EnquiryTelNo As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(EnquiryTelNo Value)"
			Else
				Return ServiceType_ServiceTypeLK?.EnquiryTelNo
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_EnquiryTelNo_Label As String
		Get
			Dim S As String = ""
			If UserGetLabelDsc("ServiceType_EnquiryTelNo", S) = False Then
				S = XperiosLanguage.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
			End If

			Return S
		End Get
	End Property

	Public ReadOnly Property ServiceType_EnquiryTelNo_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ServiceType_EnquiryTelNo")
				Case CheckVisibilityEnum.Hide
					Return False

				Case CheckVisibilityEnum.Show
					Return True

				Case CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.Standard
							' Standard mode hides the number when it is empty or the lookup is
							' missing.
							Return If(ServiceType_EnquiryTelNo = "", False, True)

						Case Else
							Return True

					End Select

				Case Else
					Return False

			End Select
		End Get
	End Property
#End Region

#Region ".ServiceType_OfferDiscountCodes"

	''' <summary>
	''' A Boolean flag read from the linked record.
	''' </summary>
	<VSEditor("tblServiceType", "OfferDiscountCodes")>
	Public ReadOnly Property ServiceType_OfferDiscountCodes As Boolean
		Get
			If Bootstrapper.IsDesignMode Then
				' The designer shows the flag as off.
				Return False
			Else
				Return ServiceType_ServiceTypeLK?.OfferDiscountCodes
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_OfferDiscountCodes_Label As String
		Get
			Dim S As String = ""
			If UserGetLabelDsc("ServiceType_OfferDiscountCodes", S) = False Then
				S = XperiosLanguage.GetLanguageString("OfferDiscountCodes", "Offer Discount Codes")
			End If

			Return S
		End Get
	End Property

	Public ReadOnly Property ServiceType_OfferDiscountCodes_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ServiceType_OfferDiscountCodes")
				Case CheckVisibilityEnum.Hide
					Return False

				Case CheckVisibilityEnum.Show
					Return True

				Case CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.Standard
							' Both branches show the flag. A False flag counts as a value, not as
							' empty, so it stays visible when switched off.
							Return True
						Case Else
							Return True

					End Select

				Case Else
					Return False

			End Select
		End Get
	End Property
#End Region

#Region ".ServiceType_DaysOffersOpen"

	''' <summary>
	''' Stored as a Byte, so the day count ranges from 0 to 255.
	''' </summary>
	<VSEditor("tblServiceType", "DaysOffersOpen")>
	Public ReadOnly Property ServiceType_DaysOffersOpen As Byte
		Get
			If Bootstrapper.IsDesignMode Then
				' 1 is a sample count for the designer only.
				Return 1
			Else
				Return ServiceType_ServiceTypeLK?.DaysOffersOpen
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_DaysOffersOpen_Label As String
		Get
			Dim S As String = ""
			If UserGetLabelDsc("ServiceType_DaysOffersOpen", S) = False Then
				S = XperiosLanguage.GetLanguageString("DaysOffersOpen", "Days Offers Open")
			End If

			Return S
		End Get
	End Property

	Public ReadOnly Property ServiceType_DaysOffersOpen_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ServiceType_DaysOffersOpen")
				Case CheckVisibilityEnum.Hide
					Return False

				Case CheckVisibilityEnum.Show
					Return True

				Case CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.Standard
							' A count of 0 is still shown in Standard mode, because there is no
							' emptiness test for numbers.
							Return True

						Case Else
							Return True

					End Select

				Case Else
					Return False

			End Select
		End Get
	End Property
#End Region

#Region ".ServiceType_OfferOpenPeriodText"

	''' <summary>
	''' The attribute declares a limit of 4000 characters for this period text.
	''' </summary>
	<VSEditor("tblServiceType", "OfferOpenPeriodText", MaxLength:=4000)>
	Public ReadOnly Property ServiceType_OfferOpenPeriodText As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(OfferOpenPeriodText Value)"
			Else
				Return ServiceType_ServiceTypeLK?.OfferOpenPeriodText
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_OfferOpenPeriodText_Label As String
		Get
			Dim S As String = ""
			If UserGetLabelDsc("ServiceType_OfferOpenPeriodText", S) = False Then
				S = XperiosLanguage.GetLanguageString("OfferOpenPeriodText", "Offer Open Period Text")
			End If

			Return S
		End Get
	End Property

	Public ReadOnly Property ServiceType_OfferOpenPeriodText_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ServiceType_OfferOpenPeriodText")
				Case CheckVisibilityEnum.Hide
					Return False

				Case CheckVisibilityEnum.Show
					Return True

				Case CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.Standard
							' The period text is hidden in Standard mode when it is blank, even
							' though the related day count is always shown.
							Return If(ServiceType_OfferOpenPeriodText = "", False, True)

						Case Else
							Return True

					End Select

				Case Else
					Return False

			End Select
		End Get
	End Property
#End Region

#Region ".ServiceType_OfferNotificationFrequency"

	''' <summary>
	''' The frequency is a Byte read straight from the record. It is not mapped to any text in this
	''' class.
	''' </summary>
	<VSEditor("tblServiceType", "OfferNotificationFrequency")>
	Public ReadOnly Property ServiceType_OfferNotificationFrequency As Byte
		Get
			If Bootstrapper.IsDesignMode Then
				Return 1
			Else
				Return ServiceType_ServiceTypeLK?.OfferNotificationFrequency
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_OfferNotificationFrequency_Label As String
		Get
			Dim S As String = ""
			If UserGetLabelDsc("ServiceType_OfferNotificationFrequency", S) = False Then
				S = XperiosLanguage.GetLanguageString("OfferNotificationFrequency", "Offer Notification Frequency")
			End If

			Return S
		End Get
	End Property

	Public ReadOnly Property ServiceType_OfferNotificationFrequency_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ServiceType_OfferNotificationFrequency")
				Case CheckVisibilityEnum.Hide
					Return False

				Case CheckVisibilityEnum.Show
					Return True

				Case CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.Standard
							' Numeric fields such as this frequency show in every mode unless the
							' hook hides them.
							Return True

						Case Else
							Return True

					End Select

				Case Else
					Return False

			End Select
		End Get
	End Property
#End Region

#Region ".ServiceType_DaysInvitesOpen"

	''' <summary>
	''' The same Byte pattern as DaysOffersOpen, applied to invites.
	''' </summary>
	<VSEditor("tblServiceType", "DaysInvitesOpen")>
	Public ReadOnly Property ServiceType_DaysInvitesOpen As Byte
		Get
			If Bootstrapper.IsDesignMode Then
				Return 1
			Else
				Return ServiceType_ServiceTypeLK?.DaysInvitesOpen
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_DaysInvitesOpen_Label As String
		Get
			Dim S As String = ""
			If UserGetLabelDsc("ServiceType_DaysInvitesOpen", S) = False Then
				S = XperiosLanguage.GetLanguageString("DaysInvitesOpen", "Days Invites Open")
			End If

			Return S
		End Get
	End Property

	Public ReadOnly Property ServiceType_DaysInvitesOpen_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ServiceType_DaysInvitesOpen")
				Case CheckVisibilityEnum.Hide
					Return False

				Case CheckVisibilityEnum.Show
					Return True

				Case CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.Standard
							' Shown in both modes; a value of 0 is not treated as missing.
							Return True

						Case Else
							Return True

					End Select

				Case Else
					Return False

			End Select
		End Get
	End Property
#End Region

#Region ".ServiceType_InviteOpenPeriodText"

	''' <summary>
	''' Uses the same 4000-character attribute limit and design placeholder style as
	''' OfferOpenPeriodText.
	''' </summary>
	<VSEditor("tblServiceType", "InviteOpenPeriodText", MaxLength:=4000)>
	Public ReadOnly Property ServiceType_InviteOpenPeriodText As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(InviteOpenPeriodText Value)"
			Else
				Return ServiceType_ServiceTypeLK?.InviteOpenPeriodText
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_InviteOpenPeriodText_Label As String
		Get
			Dim S As String = ""
			If UserGetLabelDsc("ServiceType_InviteOpenPeriodText", S) = False Then
				S = XperiosLanguage.GetLanguageString("InviteOpenPeriodText", "Invite Open Period Text")
			End If

			Return S
		End Get
	End Property

	Public ReadOnly Property ServiceType_InviteOpenPeriodText_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ServiceType_InviteOpenPeriodText")
				Case CheckVisibilityEnum.Hide
					Return False

				Case CheckVisibilityEnum.Show
					Return True

				Case CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.Standard
							' Blank invite period text is hidden in Standard mode.
							Return If(ServiceType_InviteOpenPeriodText = "", False, True)

						Case Else
							Return True

					End Select

				Case Else
					Return False

			End Select
		End Get
	End Property
#End Region

#Region ".ServiceType_InviteNotificationFrequency"

	''' <summary>
	''' A Byte like OfferNotificationFrequency, read through the lookup on each call.
	''' </summary>
	<VSEditor("tblServiceType", "InviteNotificationFrequency")>
	Public ReadOnly Property ServiceType_InviteNotificationFrequency As Byte
		Get
			If Bootstrapper.IsDesignMode Then
				Return 1
			Else
				Return ServiceType_ServiceTypeLK?.InviteNotificationFrequency
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_InviteNotificationFrequency_Label As String
		Get
			Dim S As String = ""
			If UserGetLabelDsc("ServiceType_InviteNotificationFrequency", S) = False Then
				S = XperiosLanguage.GetLanguageString("InviteNotificationFrequency", "Invite Notification Frequency")
			End If

			Return S
		End Get
	End Property

	Public ReadOnly Property ServiceType_InviteNotificationFrequency_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ServiceType_InviteNotificationFrequency")
				Case CheckVisibilityEnum.Hide
					Return False

				Case CheckVisibilityEnum.Show
					Return True

				Case CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.Standard
							' No emptiness rule applies, so the invite frequency is always shown
							' unless the hook says Hide.
							Return True

						Case Else
							Return True

					End Select

				Case Else
					Return False

			End Select
		End Get
	End Property
#End Region

#Region ".ServiceType_Manager"

	''' <summary>
	''' Manager is Guid?; a record with no manager, or no lookup, yields Nothing.
	''' </summary>
	<VSEditor("tblServiceType", "Manager")>
	Public ReadOnly Property ServiceType_Manager As Guid?
		Get
			If Bootstrapper.IsDesignMode Then
				' The non-null design value keeps the manager field visible in the designer.
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return ServiceType_ServiceTypeLK?.Manager
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_Manager_Label As String
		Get
			Dim S As String = ""
			If UserGetLabelDsc("ServiceType_Manager", S) = False Then
				S = XperiosLanguage.GetLanguageString("Manager", "Manager")
			End If

			Return S
		End Get
	End Property

	Public ReadOnly Property ServiceType_Manager_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ServiceType_Manager")
				Case CheckVisibilityEnum.Hide
					Return False

				Case CheckVisibilityEnum.Show
					Return True

				Case CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.Standard
							' An unset manager hides the field in Standard mode; other modes show
							' it so it can still be seen.
							Return If(ServiceType_Manager Is Nothing, False, True)

						Case Else
							Return True

					End Select

				Case Else
					Return False

			End Select
		End Get
	End Property
#End Region

#Region ".ServiceType_AssistantManager"

	''' <summary>
	''' The assistant manager follows the Manager pattern exactly, with a separate Guid? read from
	''' the same lookup.
	''' </summary>
	<VSEditor("tblServiceType", "AssistantManager")>
	Public ReadOnly Property ServiceType_AssistantManager As Guid?
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return ServiceType_ServiceTypeLK?.AssistantManager
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_AssistantManager_Label As String
		Get
			Dim S As String = ""
			If UserGetLabelDsc("ServiceType_AssistantManager", S) = False Then
				S = XperiosLanguage.GetLanguageString("AssistantManager", "Assistant Manager")
			End If

			Return S
		End Get
	End Property

	Public ReadOnly Property ServiceType_AssistantManager_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ServiceType_AssistantManager")
				Case CheckVisibilityEnum.Hide
					Return False

				Case CheckVisibilityEnum.Show
					Return True

				Case CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.Standard
							' Tested on its own: an assistant manager can be hidden while the
							' manager is shown, or the other way round.
							Return If(ServiceType_AssistantManager Is Nothing, False, True)

						Case Else
							Return True

					End Select

				Case Else
					' Unknown hook replies hide the field, as for every other field in this class.
					Return False

			End Select
		End Get
	End Property
#End Region

#End Region

End Class
