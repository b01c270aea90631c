' Surfaces the fields of the related service type record, reached through
' ServiceType_ServiceTypeLK, as read-only view-model properties, each paired with a label getter
' and, for most fields, a visibility getter, plus display text for two coded fields. Every value
' getter checks Bootstrapper.IsDesignMode first and returns a fixed placeholder there, so the
' lookup is read only at run time. Label getters ask UserGetLabelDsc first and otherwise call
' XperiosLanguage with a key and English text. Visibility getters ask UserCodeCheckVisibility
' first; only when it answers Notspecified does ViewMode decide, and in EditReadOnly mode text and
' nullable Guid fields with no value are hidden.
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.TortenixCoreEnums
Partial Public Class MessageContentTemplateViewModel


	''' <summary>
	''' Byte category code read from the lookup; the attribute ties the property to the
	''' ServiceTypeCategory column of tblServiceType, and design mode yields 1 so a value is shown
	''' without a loaded record.
	''' </summary>
	<VSEditor("tblServiceType", "ServiceTypeCategory")>
	Public ReadOnly Property ServiceType_ServiceTypeCategory As Byte
		Get
			If Bootstrapper.IsDesignMode Then
				Return 1
			Else
				Return ServiceType_ServiceTypeLK?.ServiceTypeCategory
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_ServiceTypeCategory_Formatted As String
		Get
			' Starts as "" and is handed to the user hook; when UserGetFormattedValue returns
			' True, whatever formattedValue then holds is returned, which stays "" unless that
			' call changed it.
			Dim formattedValue As String = ""
			If UserGetFormattedValue(NameOf(ServiceType_ServiceTypeCategory), formattedValue) = False Then
				' GetEnumList gives one KeyValuePair per ServiceTypeCategoryEnum entry, keyed by
				' the enum member with a String value; the query below picks the text for the
				' stored Byte.
				Dim items As List(Of KeyValuePair(Of ServiceTypeModel.ServiceTypeCategoryEnum, String)) = Tortenix.Xperios.Core.CoreFunctions.GetEnumList(Of ServiceTypeModel.ServiceTypeCategoryEnum)
				' Sorts by text, keeps only the pairs whose key equals the stored Byte, and takes
				' the first; with no match FirstOrDefault returns a default KeyValuePair, a
				' structure, so .Value reads as Nothing rather than throwing, and if two pairs
				' shared a key the alphabetically lowest text would win.
				formattedValue = (From x In items
				 Order By x.Value
				 Where x.Key = ServiceType_ServiceTypeCategory).FirstOrDefault.Value
			End If

			Return formattedValue
		End Get
	End Property

	Public ReadOnly Property ServiceType_ServiceTypeCategory_Label As String
		Get
			Dim label As String = ""
			' The user hook wins when it returns True; otherwise the language lookup is called
			' with key ServiceTypeCategory and the English text "Service Type Category".
			If UserGetLabelDsc(NameOf(ServiceType_ServiceTypeCategory), label) = False Then
				label = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property ServiceType_ServiceTypeCategory_Visible As Boolean
		Get
			' Three-way answer from the user hook: Hide and Show are final, Notspecified hands the
			' choice to ViewMode, and any other value of the enum hides the field.
			Select Case UserCodeCheckVisibility(NameOf(ServiceType_ServiceTypeCategory))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					' Only a Case Else branch exists, so every ViewMode shows this field; a Byte
					' has no empty state for an EditReadOnly rule to test.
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
	''' Long text field; MaxLength 10000 on the attribute is metadata only, and this getter returns
	''' the stored text without checking its length.
	''' </summary>
	<VSEditor("tblServiceType", "ServiceTypeFullDsc",
		MaxLength:=10000)>
	Public ReadOnly Property ServiceType_ServiceTypeFullDsc As String
		Get
			' Design mode returns a marker text built from the column name instead of reading the
			' lookup.
			If Bootstrapper.IsDesignMode Then
				Return "(ServiceTypeFullDsc Value)"
			Else
				' With no lookup loaded the null-conditional yields Nothing, which the visibility
				' getter below treats the same as an empty description.
				Return ServiceType_ServiceTypeLK?.ServiceTypeFullDsc
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc(NameOf(ServiceType_ServiceTypeFullDsc), label) = False Then
				label = XperiosLanguage.GetLanguageString("ServiceTypeFullDsc", "Service Type Full")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ServiceType_ServiceTypeFullDsc))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					' In VB a Nothing string compares equal to "", so in EditReadOnly mode both a
					' missing lookup and an empty description hide the field; every other ViewMode
					' shows it even when empty.
					Select Case ViewMode
						Case ViewModeEnum.EditReadOnly
							If ServiceType_ServiceTypeFullDsc = "" Then
								Return False
							Else
								Return True
							End If

						Case Else
							Return True
					End Select

				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Non-nullable Guid, so its visibility getter has no emptiness test and an unset code cannot
	''' hide the field by value.
	''' </summary>
	<VSEditor("tblServiceType", "LedgerCode")>
	Public ReadOnly Property ServiceType_LedgerCode As Guid
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return ServiceType_ServiceTypeLK?.LedgerCode
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_LedgerCode_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc(NameOf(ServiceType_LedgerCode), label) = False Then
				label = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property ServiceType_LedgerCode_Visible As Boolean
		Get
			' Same three-way hook answer as above; with Notspecified the field is shown in every
			' ViewMode.
			Select Case UserCodeCheckVisibility(NameOf(ServiceType_LedgerCode))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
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
	''' Nullable Guid: a missing lookup surfaces as Nothing, and that Nothing drives the
	''' EditReadOnly hide rule below.
	''' </summary>
	<VSEditor("tblServiceType", "Department")>
	Public ReadOnly Property ServiceType_Department As Guid?
		Get
			' Design mode returns a parsed Guid, not Nothing, so in the designer the field counts
			' as filled and stays visible even in EditReadOnly mode.
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return ServiceType_ServiceTypeLK?.Department
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_Department_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc(NameOf(ServiceType_Department), label) = False Then
				label = XperiosLanguage.GetLanguageString("Department", "Department")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property ServiceType_Department_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ServiceType_Department))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.EditReadOnly
							' Is Nothing tests only whether the nullable holds a value; any Guid
							' that is present, whatever its content, counts as filled and shows.
							If ServiceType_Department Is Nothing Then
								Return False
							Else
								Return True
							End If

						Case Else
							Return True
					End Select

				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Limited to 200 by the attribute; the getter returns the stored text unchanged, with no
	''' length or format check.
	''' </summary>
	<VSEditor("tblServiceType", "TermsAndConditionsURL",
		MaxLength:=200)>
	Public ReadOnly Property ServiceType_TermsAndConditionsURL As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(TermsAndConditionsURL Value)"
			Else
				Return ServiceType_ServiceTypeLK?.TermsAndConditionsURL
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_TermsAndConditionsURL_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc(NameOf(ServiceType_TermsAndConditionsURL), label) = False Then
				label = XperiosLanguage.GetLanguageString("TermsAndConditionsURL", "Terms And Conditions URL")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property ServiceType_TermsAndConditionsURL_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ServiceType_TermsAndConditionsURL))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					' Same EditReadOnly rule as the other text fields: a URL that is Nothing or ""
					' is hidden only in that mode.
					Select Case ViewMode
						Case ViewModeEnum.EditReadOnly
							If ServiceType_TermsAndConditionsURL = "" Then
								Return False
							Else
								Return True
							End If

						Case Else
							Return True
					End Select

				Case Else
					Return False
			End Select

		End Get
	End Property

	<VSEditor("tblServiceType", "TermsAndConditions",
		MaxLength:=10000)>
	Public ReadOnly Property ServiceType_TermsAndConditions As String
		Get
			' Design mode returns a marker text, so in the designer this field is never empty and
			' stays visible in EditReadOnly mode.
			If Bootstrapper.IsDesignMode Then
				Return "(TermsAndConditions Value)"
			Else
				Return ServiceType_ServiceTypeLK?.TermsAndConditions
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_TermsAndConditions_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc(NameOf(ServiceType_TermsAndConditions), label) = False Then
				label = XperiosLanguage.GetLanguageString("TermsAndConditions", "Terms And Conditions")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property ServiceType_TermsAndConditions_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ServiceType_TermsAndConditions))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.EditReadOnly
							' A text made only of spaces is not equal to "" and so stays visible
							' in EditReadOnly mode.
							If ServiceType_TermsAndConditions = "" Then
								Return False
							Else
								Return True
							End If

						Case Else
							Return True
					End Select

				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Address returned exactly as stored; this getter neither trims nor validates it, and the
	''' attribute caps it at 128.
	''' </summary>
	<VSEditor("tblServiceType", "FromEmail",
		MaxLength:=128)>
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
			Dim label As String = ""
			' Each read calls the hook and the language lookup again and this getter keeps no
			' copy, so a changed hook answer appears on the next read.
			If UserGetLabelDsc(NameOf(ServiceType_FromEmail), label) = False Then
				label = XperiosLanguage.GetLanguageString("FromEmail", "From Email")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property ServiceType_FromEmail_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ServiceType_FromEmail))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.EditReadOnly
							If ServiceType_FromEmail = "" Then
								Return False
							Else
								Return True
							End If

						Case Else
							Return True
					End Select

				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Read independently of FromEmail; either address can be empty while the other is set, and
	''' each has its own visibility rule.
	''' </summary>
	<VSEditor("tblServiceType", "ReplyEmail",
		MaxLength:=128)>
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
			Dim label As String = ""
			If UserGetLabelDsc(NameOf(ServiceType_ReplyEmail), label) = False Then
				label = XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property ServiceType_ReplyEmail_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ServiceType_ReplyEmail))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.EditReadOnly
							If ServiceType_ReplyEmail = "" Then
								Return False
							Else
								Return True
							End If

						Case Else
							Return True
					End Select

				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Held as a String with a limit of 30, so any leading zeros, spaces or separators in the
	''' stored number are kept as they are.
	''' </summary>
	<VSEditor("tblServiceType", "EnquiryTelNo",
		MaxLength:=30)>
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
			Dim label As String = ""
			If UserGetLabelDsc(NameOf(ServiceType_EnquiryTelNo), label) = False Then
				label = XperiosLanguage.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property ServiceType_EnquiryTelNo_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ServiceType_EnquiryTelNo))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.EditReadOnly
							' Nothing or "" hides the number only in EditReadOnly mode; other view
							' modes show an empty field.
							If ServiceType_EnquiryTelNo = "" Then
								Return False
							Else
								Return True
							End If

						Case Else
							Return True
					End Select

				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Design mode returns False; in every ViewMode the field is shown unless the hook hides it,
	''' since a Boolean here has no empty state.
	''' </summary>
	<VSEditor("tblServiceType", "OfferDiscountCodes")>
	Public ReadOnly Property ServiceType_OfferDiscountCodes As Boolean
		Get
			If Bootstrapper.IsDesignMode Then
				Return False
			Else
				' A missing lookup makes the null-conditional produce a Boolean? with no value
				' before it is returned as Boolean.
				Return ServiceType_ServiceTypeLK?.OfferDiscountCodes
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_OfferDiscountCodes_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc(NameOf(ServiceType_OfferDiscountCodes), label) = False Then
				label = XperiosLanguage.GetLanguageString("OfferDiscountCodes", "Offer Discount Codes")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property ServiceType_OfferDiscountCodes_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ServiceType_OfferDiscountCodes))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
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
	''' As a Byte the number of days can only range from 0 to 255; design mode shows 1.
	''' </summary>
	<VSEditor("tblServiceType", "DaysOffersOpen")>
	Public ReadOnly Property ServiceType_DaysOffersOpen As Byte
		Get
			If Bootstrapper.IsDesignMode Then
				Return 1
			Else
				Return ServiceType_ServiceTypeLK?.DaysOffersOpen
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_DaysOffersOpen_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc(NameOf(ServiceType_DaysOffersOpen), label) = False Then
				label = XperiosLanguage.GetLanguageString("DaysOffersOpen", "Days Offers Open")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property ServiceType_DaysOffersOpen_Visible As Boolean
		Get
			' Shown in every ViewMode when the hook gives no answer, including a day count of 0.
			Select Case UserCodeCheckVisibility(NameOf(ServiceType_DaysOffersOpen))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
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
	''' Up to 4000 characters by the attribute; returned as stored, with no check here.
	''' </summary>
	<VSEditor("tblServiceType", "OfferOpenPeriodText",
		MaxLength:=4000)>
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
			Dim label As String = ""
			If UserGetLabelDsc(NameOf(ServiceType_OfferOpenPeriodText), label) = False Then
				label = XperiosLanguage.GetLanguageString("OfferOpenPeriodText", "Offer Open Period Text")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property ServiceType_OfferOpenPeriodText_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ServiceType_OfferOpenPeriodText))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.EditReadOnly
							' Hidden in EditReadOnly when Nothing or ""; any other text, even a
							' single space, keeps it visible.
							If ServiceType_OfferOpenPeriodText = "" Then
								Return False
							Else
								Return True
							End If

						Case Else
							Return True
					End Select

				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Byte value from the lookup, range 0 to 255; design mode shows 1, and the getter attaches no
	''' unit or meaning to the number.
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
			Dim label As String = ""
			If UserGetLabelDsc(NameOf(ServiceType_OfferNotificationFrequency), label) = False Then
				label = XperiosLanguage.GetLanguageString("OfferNotificationFrequency", "Offer Notification Frequency")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property ServiceType_OfferNotificationFrequency_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ServiceType_OfferNotificationFrequency))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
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
	''' Byte day count read like DaysOffersOpen, but from its own column; the two values are not
	''' linked in this code.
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
			Dim label As String = ""
			If UserGetLabelDsc(NameOf(ServiceType_DaysInvitesOpen), label) = False Then
				label = XperiosLanguage.GetLanguageString("DaysInvitesOpen", "Days Invites Open")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property ServiceType_DaysInvitesOpen_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ServiceType_DaysInvitesOpen))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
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
	''' Text counterpart of DaysInvitesOpen, 4000 characters by the attribute; the number and the
	''' text are read separately and nothing here keeps them consistent.
	''' </summary>
	<VSEditor("tblServiceType", "InviteOpenPeriodText",
		MaxLength:=4000)>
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
			Dim label As String = ""
			If UserGetLabelDsc(NameOf(ServiceType_InviteOpenPeriodText), label) = False Then
				label = XperiosLanguage.GetLanguageString("InviteOpenPeriodText", "Invite Open Period Text")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property ServiceType_InviteOpenPeriodText_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ServiceType_InviteOpenPeriodText))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.EditReadOnly
							' Same EditReadOnly rule: Nothing or "" hides the text only in that
							' mode.
							If ServiceType_InviteOpenPeriodText = "" Then
								Return False
							Else
								Return True
							End If

						Case Else
							Return True
					End Select

				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Byte from the lookup with design placeholder 1; its visibility has no ViewMode rule.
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
			Dim label As String = ""
			If UserGetLabelDsc(NameOf(ServiceType_InviteNotificationFrequency), label) = False Then
				label = XperiosLanguage.GetLanguageString("InviteNotificationFrequency", "Invite Notification Frequency")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property ServiceType_InviteNotificationFrequency_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ServiceType_InviteNotificationFrequency))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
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
	''' Nullable Guid; a missing lookup gives Nothing, and design mode gives a parsed Guid so the
	''' designer shows the field.
	''' </summary>
	<VSEditor("tblServiceType", "Manager")>
	Public ReadOnly Property ServiceType_Manager As Guid?
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return ServiceType_ServiceTypeLK?.Manager
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_Manager_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc(NameOf(ServiceType_Manager), label) = False Then
				label = XperiosLanguage.GetLanguageString("Manager", "Manager")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property ServiceType_Manager_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ServiceType_Manager))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.EditReadOnly
							' In EditReadOnly mode a Manager with no value is hidden; any present
							' Guid is shown.
							If ServiceType_Manager Is Nothing Then
								Return False
							Else
								Return True
							End If

						Case Else
							Return True
					End Select

				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Checked independently of Manager, so either one can be visible while the other is hidden.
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
			Dim label As String = ""
			If UserGetLabelDsc(NameOf(ServiceType_AssistantManager), label) = False Then
				label = XperiosLanguage.GetLanguageString("AssistantManager", "Assistant Manager")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property ServiceType_AssistantManager_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ServiceType_AssistantManager))
				Case CheckVisibilityEnum.Hide
					Return False
				Case CheckVisibilityEnum.Show
					Return True
				Case CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ViewModeEnum.EditReadOnly
							If ServiceType_AssistantManager Is Nothing Then
								Return False
							Else
								Return True
							End If

						Case Else
							Return True
					End Select

				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Stored as Integer but compared with BookingTypeEnum members; design mode returns the
	''' Individual member as its Integer value.
	''' </summary>
	<VSEditor("tblServiceType", "BookingType")>
	Public ReadOnly Property ServiceType_BookingType As Integer
		Get
			If Bootstrapper.IsDesignMode Then
				Return ServiceTypeModel.BookingTypeEnum.Individual
			Else
				Return ServiceType_ServiceTypeLK?.BookingType
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_BookingType_Formatted As String
		Get
			Dim formattedValue As String = ""
			If UserGetFormattedValue(NameOf(ServiceType_BookingType), formattedValue) = False Then
				' Maps the three known members to fixed English words rather than through
				' XperiosLanguage, so these texts do not follow the language setting.
				Select Case ServiceType_BookingType
					Case ServiceTypeModel.BookingTypeEnum.Individual
						formattedValue = "Individual"
					Case ServiceTypeModel.BookingTypeEnum.Groups
						formattedValue = "Groups"
					Case ServiceTypeModel.BookingTypeEnum.List
						formattedValue = "List"
					' Any number that matches none of the three members yields "" rather than an
					' error.
					Case Else
						formattedValue = ""
				End Select
			End If

			Return formattedValue
		End Get
	End Property

	Public ReadOnly Property ServiceType_BookingType_Label As String
		Get
			Dim label As String = ""
			' Same fallback order as the other labels: the user hook first, then the language
			' lookup with key BookingType.
			If UserGetLabelDsc(NameOf(ServiceType_BookingType), label) = False Then
				label = XperiosLanguage.GetLanguageString("BookingType", "Booking Type")
			End If
			Return label
		End Get
	End Property

End Class
