' Exposes the linked service type record's columns as read-only properties of
' ApplicationLineViewModel, all read through ServiceType_ServiceTypeLK. Each column gets a value
' property and a label property, and most also get a visibility property. Booking type also gets a
' formatted text property and a visibility property for each of its three options. Values use
' null-conditional access on the lookup and return fixed sample values in design mode. Labels,
' visibility and formatting first ask the overridable hooks UserGetLabelDsc,
' UserCodeCheckVisibility and UserGetFormattedValue, and fall back to built-in rules when a hook
' reports False; no getter here writes any state.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ApplicationLineViewModel

#Region " tblServiceType Properties "

#Region " tblServiceType::EnquiryTelNo "

	''' <summary>
	''' The attribute names the source table and column and carries a maximum length of 30, but the
	''' getter itself neither trims nor checks the length.
	''' </summary>
	<VSEditor("tblServiceType", "EnquiryTelNo", MaxLength:=30)>
	Public ReadOnly Property ServiceType_EnquiryTelNo As String
		Get
			' In design mode this returns a sample string, so the designer shows filled-in text
			' without a loaded service type record.
			If Bootstrapper.IsDesignMode Then Return "(EnquiryTelNo Value)"
			' The null-conditional read yields Nothing when no service type record is linked; the
			' visibility check below treats that as empty, because Visual Basic string equality
			' counts Nothing and "" as equal.
			Return ServiceType_ServiceTypeLK?.EnquiryTelNo
		End Get
	End Property

	''' <summary>
	''' Every _Label property follows the same two-step path: a user-code override first, then a
	''' language string.
	''' </summary>
	Public ReadOnly Property ServiceType_EnquiryTelNo_Label As String
		Get
			Dim labelDsc As String = ""
			' When the hook returns True, labelDsc is returned exactly as the hook left it, even
			' if that is "".
			If UserGetLabelDsc("ServiceType_EnquiryTelNo", labelDsc) = False Then
				' The fallback key is the bare column name, while the hook above is asked with the
				' ServiceType_-prefixed name, so the two lookups use different keys.
				labelDsc = XperiosLanguage.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
			End If
			Return labelDsc
		End Get
	End Property

	''' <summary>
	''' Combines the user-code visibility decision with the current ViewMode and the field's value,
	''' and recomputes on every read.
	''' </summary>
	Public ReadOnly Property ServiceType_EnquiryTelNo_Visible As Boolean
		Get
			' The hook is asked with the same prefixed name as the label hook, so one name
			' controls both overrides for this field.
			Dim displayState As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_EnquiryTelNo")
			Select Case displayState
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				' Empty-allowed mode hides the field only when a blank value would be displayed
				' read-only. For example, ViewMode Display with EnquiryTelNo as "" or Nothing
				' gives False, while any other ViewMode gives True, so the field stays available
				' for input.
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAllowEmptyValue
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display AndAlso ServiceType_EnquiryTelNo = "" Then
						Return False
					Else
						Return True
					End If
			End Select
			' Reached for any enum value not matched above, which hides the field.
			Return False
		End Get
	End Property

#End Region


#Region " tblServiceType::OfferDiscountCodes "

	''' <summary>
	''' This is a Boolean column with no length limit, so the attribute carries only the table and
	''' column names.
	''' </summary>
	<VSEditor("tblServiceType", "OfferDiscountCodes")>
	Public ReadOnly Property ServiceType_OfferDiscountCodes As Boolean
		Get
			' Design mode shows the flag as unchecked.
			If Bootstrapper.IsDesignMode Then Return False
			' The ?. access produces a nullable Boolean, which is returned through the
			' non-nullable Boolean result type.
			Return ServiceType_ServiceTypeLK?.OfferDiscountCodes
		End Get
	End Property

	Public ReadOnly Property ServiceType_OfferDiscountCodes_Label As String
		Get
			Dim labelDsc As String = ""
			If UserGetLabelDsc("ServiceType_OfferDiscountCodes", labelDsc) = False Then
				labelDsc = XperiosLanguage.GetLanguageString("OfferDiscountCodes", "Offer Discount Codes")
			End If
			Return labelDsc
		End Get
	End Property

	Public ReadOnly Property ServiceType_OfferDiscountCodes_Visible As Boolean
		Get
			Dim displayState As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_OfferDiscountCodes")
			Select Case displayState
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				' A Boolean has no empty state in this rule, so this branch returns True in every
				' ViewMode; the ViewMode read into the local does not affect the result.
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAllowEmptyValue
					Dim viewModeLocal = Me.ViewMode
					Return True
			End Select
			Return False
		End Get
	End Property

#End Region


#Region " tblServiceType::DaysOffersOpen "

	''' <summary>
	''' This is a Byte column, so its values range from 0 to 255.
	''' </summary>
	<VSEditor("tblServiceType", "DaysOffersOpen")>
	Public ReadOnly Property ServiceType_DaysOffersOpen As Byte
		Get
			' The design-mode sample is 1 rather than 0, so the designer shows a non-default
			' number.
			If Bootstrapper.IsDesignMode Then Return 1
			' The lookup's Byte arrives as a nullable value through ?. and is returned as a plain
			' Byte.
			Return ServiceType_ServiceTypeLK?.DaysOffersOpen
		End Get
	End Property

	Public ReadOnly Property ServiceType_DaysOffersOpen_Label As String
		Get
			Dim labelDsc As String = ""
			If UserGetLabelDsc("ServiceType_DaysOffersOpen", labelDsc) = False Then
				labelDsc = XperiosLanguage.GetLanguageString("DaysOffersOpen", "Days Offers Open")
			End If
			Return labelDsc
		End Get
	End Property

	Public ReadOnly Property ServiceType_DaysOffersOpen_Visible As Boolean
		Get
			Dim displayState As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_DaysOffersOpen")
			Select Case displayState
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				' A stored 0 is not treated as empty here: this branch returns True whatever the
				' ViewMode or value.
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAllowEmptyValue
					Dim viewModeLocal = Me.ViewMode
					Return True
			End Select
			Return False
		End Get
	End Property

#End Region


#Region " tblServiceType::OfferOpenPeriodText "

	''' <summary>
	''' This is a long text column; the attribute carries a maximum length of 4000.
	''' </summary>
	<VSEditor("tblServiceType", "OfferOpenPeriodText", MaxLength:=4000)>
	Public ReadOnly Property ServiceType_OfferOpenPeriodText As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(OfferOpenPeriodText Value)"
			' When no service type record is linked, this returns Nothing, which the visibility
			' rule below treats as empty.
			Return ServiceType_ServiceTypeLK?.OfferOpenPeriodText
		End Get
	End Property

	Public ReadOnly Property ServiceType_OfferOpenPeriodText_Label As String
		Get
			Dim labelDsc As String = ""
			If UserGetLabelDsc("ServiceType_OfferOpenPeriodText", labelDsc) = False Then
				labelDsc = XperiosLanguage.GetLanguageString("OfferOpenPeriodText", "Offer Open Period Text")
			End If
			Return labelDsc
		End Get
	End Property

	Public ReadOnly Property ServiceType_OfferOpenPeriodText_Visible As Boolean
		Get
			Dim displayState As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_OfferOpenPeriodText")
			Select Case displayState
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAllowEmptyValue
					' The same empty-text rule as EnquiryTelNo applies: hidden only in Display
					' mode when the text is "" or Nothing.
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display AndAlso ServiceType_OfferOpenPeriodText = "" Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

#End Region


#Region " tblServiceType::OfferNotificationFrequency "

	''' <summary>
	''' This is a Byte column, handled like DaysOffersOpen.
	''' </summary>
	<VSEditor("tblServiceType", "OfferNotificationFrequency")>
	Public ReadOnly Property ServiceType_OfferNotificationFrequency As Byte
		Get
			' The design-mode sample is 1.
			If Bootstrapper.IsDesignMode Then Return 1
			Return ServiceType_ServiceTypeLK?.OfferNotificationFrequency
		End Get
	End Property

	Public ReadOnly Property ServiceType_OfferNotificationFrequency_Label As String
		Get
			Dim labelDsc As String = ""
			If UserGetLabelDsc("ServiceType_OfferNotificationFrequency", labelDsc) = False Then
				labelDsc = XperiosLanguage.GetLanguageString("OfferNotificationFrequency", "Offer Notification Frequency")
			End If
			Return labelDsc
		End Get
	End Property

	Public ReadOnly Property ServiceType_OfferNotificationFrequency_Visible As Boolean
		Get
			Dim displayState As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_OfferNotificationFrequency")
			Select Case displayState
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAllowEmptyValue
					' Any stored number, including 0, keeps the field visible in this mode.
					Dim viewModeLocal = Me.ViewMode
					Return True
			End Select
			Return False
		End Get
	End Property

#End Region


#Region " tblServiceType::DaysInvitesOpen "

	''' <summary>
	''' This is a Byte column with the same shape as DaysOffersOpen.
	''' </summary>
	<VSEditor("tblServiceType", "DaysInvitesOpen")>
	Public ReadOnly Property ServiceType_DaysInvitesOpen As Byte
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			Return ServiceType_ServiceTypeLK?.DaysInvitesOpen
		End Get
	End Property

	Public ReadOnly Property ServiceType_DaysInvitesOpen_Label As String
		Get
			Dim labelDsc As String = ""
			If UserGetLabelDsc("ServiceType_DaysInvitesOpen", labelDsc) = False Then
				labelDsc = XperiosLanguage.GetLanguageString("DaysInvitesOpen", "Days Invites Open")
			End If
			Return labelDsc
		End Get
	End Property

	Public ReadOnly Property ServiceType_DaysInvitesOpen_Visible As Boolean
		Get
			Dim displayState As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_DaysInvitesOpen")
			Select Case displayState
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAllowEmptyValue
					' This branch returns True in every ViewMode, so a 0 in DaysInvitesOpen still
					' shows the field.
					Dim viewModeLocal = Me.ViewMode
					Return True
			End Select
			Return False
		End Get
	End Property

#End Region


#Region " tblServiceType::InviteOpenPeriodText "

	''' <summary>
	''' This text column has a maximum length of 4000 on the attribute, like OfferOpenPeriodText.
	''' </summary>
	<VSEditor("tblServiceType", "InviteOpenPeriodText", MaxLength:=4000)>
	Public ReadOnly Property ServiceType_InviteOpenPeriodText As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(InviteOpenPeriodText Value)"
			Return ServiceType_ServiceTypeLK?.InviteOpenPeriodText
		End Get
	End Property

	Public ReadOnly Property ServiceType_InviteOpenPeriodText_Label As String
		Get
			Dim labelDsc As String = ""
			If UserGetLabelDsc("ServiceType_InviteOpenPeriodText", labelDsc) = False Then
				labelDsc = XperiosLanguage.GetLanguageString("InviteOpenPeriodText", "Invite Open Period Text")
			End If
			Return labelDsc
		End Get
	End Property

	Public ReadOnly Property ServiceType_InviteOpenPeriodText_Visible As Boolean
		Get
			Dim displayState As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_InviteOpenPeriodText")
			Select Case displayState
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAllowEmptyValue
					' In Display mode, empty or missing invite text hides the field; any other
					' ViewMode shows it.
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display AndAlso ServiceType_InviteOpenPeriodText = "" Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

#End Region


#Region " tblServiceType::InviteNotificationFrequency "

	''' <summary>
	''' This is a Byte column; the design-mode sample is 1.
	''' </summary>
	<VSEditor("tblServiceType", "InviteNotificationFrequency")>
	Public ReadOnly Property ServiceType_InviteNotificationFrequency As Byte
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			Return ServiceType_ServiceTypeLK?.InviteNotificationFrequency
		End Get
	End Property

	Public ReadOnly Property ServiceType_InviteNotificationFrequency_Label As String
		Get
			Dim labelDsc As String = ""
			If UserGetLabelDsc("ServiceType_InviteNotificationFrequency", labelDsc) = False Then
				labelDsc = XperiosLanguage.GetLanguageString("InviteNotificationFrequency", "Invite Notification Frequency")
			End If
			Return labelDsc
		End Get
	End Property

	Public ReadOnly Property ServiceType_InviteNotificationFrequency_Visible As Boolean
		Get
			Dim displayState As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_InviteNotificationFrequency")
			Select Case displayState
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAllowEmptyValue
					' This branch returns True for any value and any ViewMode.
					Dim viewModeLocal = Me.ViewMode
					Return True
			End Select
			Return False
		End Get
	End Property

#End Region


#Region " tblServiceType::Manager "

	''' <summary>
	''' The property is a nullable Guid reference, so "empty" means Nothing rather than a blank
	''' string.
	''' </summary>
	<VSEditor("tblServiceType", "Manager")>
	Public ReadOnly Property ServiceType_Manager As Guid?
		Get
			' Design mode returns a fixed placeholder Guid rather than Nothing, so in the designer
			' the reference counts as set.
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			' The result is Nothing when the service type record is missing or the stored
			' reference is null.
			Return ServiceType_ServiceTypeLK?.Manager
		End Get
	End Property

	Public ReadOnly Property ServiceType_Manager_Label As String
		Get
			Dim labelDsc As String = ""
			If UserGetLabelDsc("ServiceType_Manager", labelDsc) = False Then
				labelDsc = XperiosLanguage.GetLanguageString("Manager", "Manager")
			End If
			Return labelDsc
		End Get
	End Property

	Public ReadOnly Property ServiceType_Manager_Visible As Boolean
		Get
			Dim displayState As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_Manager")
			Select Case displayState
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAllowEmptyValue
					' The empty test is Is Nothing, so in Display mode either a null Manager or a
					' missing service type record hides the field.
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display AndAlso ServiceType_Manager Is Nothing Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

#End Region


#Region " tblServiceType::AssistantManager "

	''' <summary>
	''' This is a nullable Guid reference, handled exactly like Manager.
	''' </summary>
	<VSEditor("tblServiceType", "AssistantManager")>
	Public ReadOnly Property ServiceType_AssistantManager As Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			' The result is Nothing when either the lookup record or the stored reference is
			' missing.
			Return ServiceType_ServiceTypeLK?.AssistantManager
		End Get
	End Property

	Public ReadOnly Property ServiceType_AssistantManager_Label As String
		Get
			Dim labelDsc As String = ""
			If UserGetLabelDsc("ServiceType_AssistantManager", labelDsc) = False Then
				labelDsc = XperiosLanguage.GetLanguageString("AssistantManager", "Assistant Manager")
			End If
			Return labelDsc
		End Get
	End Property

	Public ReadOnly Property ServiceType_AssistantManager_Visible As Boolean
		Get
			Dim displayState As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_AssistantManager")
			Select Case displayState
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAllowEmptyValue
					' Hidden only in Display mode when no assistant manager reference is present.
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display AndAlso ServiceType_AssistantManager Is Nothing Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

#End Region


#Region " tblServiceType::BookingType "

	''' <summary>
	''' This is an integer code column whose known values 0, 1 and 2 are given text in the formatted
	''' property below.
	''' </summary>
	<VSEditor("tblServiceType", "BookingType")>
	Public ReadOnly Property ServiceType_BookingType As Integer
		Get
			' The design-mode value 0 formats as "Individual".
			If Bootstrapper.IsDesignMode Then Return 0
			Return ServiceType_ServiceTypeLK?.BookingType
		End Get
	End Property

	''' <summary>
	''' Turns the numeric booking type into display text, letting user code replace the built-in
	''' wording.
	''' </summary>
	Public ReadOnly Property ServiceType_BookingType_Formatted As String
		Get
			Dim formatted As String = ""
			' When the hook returns True, its text is used as is and the built-in mapping is
			' skipped.
			If UserGetFormattedValue("ServiceType_BookingType", formatted) = False Then
				' Fixed mapping: 0 gives "Individual", 1 gives "Groups" and 2 gives "List". Any
				' other code, such as 5, gives "". This text is hard-coded English, unlike labels,
				' which go through the language lookup.
				Select Case ServiceType_BookingType
					Case 0
						formatted = "Individual"
					Case 1
						formatted = "Groups"
					Case 2
						formatted = "List"
					Case Else
						formatted = ""
				End Select
			End If
			Return formatted
		End Get
	End Property

	Public ReadOnly Property ServiceType_BookingType_Label As String
		Get
			Dim labelDsc As String = ""
			If UserGetLabelDsc("ServiceType_BookingType", labelDsc) = False Then
				labelDsc = XperiosLanguage.GetLanguageString("BookingType", "Booking Type")
			End If
			Return labelDsc
		End Get
	End Property

	Public ReadOnly Property ServiceType_BookingType_Visible As Boolean
		Get
			Dim displayState As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_BookingType")
			Select Case displayState
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAllowEmptyValue
					' Here 0 counts as empty even though 0 is the Individual code. Under
					' VisibleAllowEmptyValue in Display mode, BookingType 0 gives False and
					' BookingType 2 gives True.
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display AndAlso ServiceType_BookingType = 0 Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Visibility for the Individual option alone. The hook is asked with an option-suffixed name,
	''' so each of the three options can be hidden independently of the main field.
	''' </summary>
	Public ReadOnly Property ServiceType_BookingType_Individual_Visible As Boolean
		Get
			Dim displayState As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_BookingType_Individual")
			Select Case displayState
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAllowEmptyValue
					' An option has no value of its own to be empty, so empty-allowed mode always
					' shows it.
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Visibility for the Groups option, decided only by its own hook name.
	''' </summary>
	Public ReadOnly Property ServiceType_BookingType_Groups_Visible As Boolean
		Get
			Dim displayState As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_BookingType_Groups")
			Select Case displayState
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAllowEmptyValue
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Visibility for the List option; any hook result other than Hidden or
	''' VisibleAllowEmptyValue-or-Visible falls through to False.
	''' </summary>
	Public ReadOnly Property ServiceType_BookingType_List_Visible As Boolean
		Get
			Dim displayState As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_BookingType_List")
			Select Case displayState
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAllowEmptyValue
					Return True
			End Select
			Return False
		End Get
	End Property

#End Region


#Region " tblServiceType::DelegateType1 "

	''' <summary>
	''' This is a short text column; the attribute carries a maximum length of 50.
	''' </summary>
	<VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)>
	Public ReadOnly Property ServiceType_DelegateType1 As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(DelegateType1 Value)"
			' The result is Nothing when no service type record is linked, which counts as empty
			' below.
			Return ServiceType_ServiceTypeLK?.DelegateType1
		End Get
	End Property

	Public ReadOnly Property ServiceType_DelegateType1_Label As String
		Get
			Dim labelDsc As String = ""
			If UserGetLabelDsc("ServiceType_DelegateType1", labelDsc) = False Then
				labelDsc = XperiosLanguage.GetLanguageString("DelegateType1", "Delegate Type 1")
			End If
			Return labelDsc
		End Get
	End Property

	Public ReadOnly Property ServiceType_DelegateType1_Visible As Boolean
		Get
			Dim displayState As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_DelegateType1")
			Select Case displayState
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAllowEmptyValue
					' In Display mode, an empty or missing DelegateType1 hides the field; any
					' other ViewMode shows it.
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display AndAlso ServiceType_DelegateType1 = "" Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

#End Region


#Region " tblServiceType::DelegateType2 "

	''' <summary>
	''' This is the second delegate type text, with the same 50-character attribute and rules as
	''' DelegateType1.
	''' </summary>
	<VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)>
	Public ReadOnly Property ServiceType_DelegateType2 As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(DelegateType2 Value)"
			Return ServiceType_ServiceTypeLK?.DelegateType2
		End Get
	End Property

	Public ReadOnly Property ServiceType_DelegateType2_Label As String
		Get
			Dim labelDsc As String = ""
			If UserGetLabelDsc("ServiceType_DelegateType2", labelDsc) = False Then
				labelDsc = XperiosLanguage.GetLanguageString("DelegateType2", "Delegate Type 2")
			End If
			Return labelDsc
		End Get
	End Property

	Public ReadOnly Property ServiceType_DelegateType2_Visible As Boolean
		Get
			Dim displayState As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_DelegateType2")
			Select Case displayState
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAllowEmptyValue
					' The same empty-text rule applies to DelegateType2.
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display AndAlso ServiceType_DelegateType2 = "" Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

#End Region


#Region " tblServiceType::DelegateType3 "

	''' <summary>
	''' This is the third delegate type text, with the same 50-character attribute.
	''' </summary>
	<VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)>
	Public ReadOnly Property ServiceType_DelegateType3 As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(DelegateType3 Value)"
			Return ServiceType_ServiceTypeLK?.DelegateType3
		End Get
	End Property

	Public ReadOnly Property ServiceType_DelegateType3_Label As String
		Get
			Dim labelDsc As String = ""
			If UserGetLabelDsc("ServiceType_DelegateType3", labelDsc) = False Then
				labelDsc = XperiosLanguage.GetLanguageString("DelegateType3", "Delegate Type 3")
			End If
			Return labelDsc
		End Get
	End Property

	Public ReadOnly Property ServiceType_DelegateType3_Visible As Boolean
		Get
			Dim displayState As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_DelegateType3")
			Select Case displayState
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAllowEmptyValue
					' In Display mode, DelegateType3 as "" or Nothing gives False.
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display AndAlso ServiceType_DelegateType3 = "" Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

#End Region


#Region " tblServiceType::DelegateType4 "

	''' <summary>
	''' This is the fourth delegate type text, with the same 50-character attribute.
	''' </summary>
	<VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)>
	Public ReadOnly Property ServiceType_DelegateType4 As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(DelegateType4 Value)"
			Return ServiceType_ServiceTypeLK?.DelegateType4
		End Get
	End Property

	Public ReadOnly Property ServiceType_DelegateType4_Label As String
		Get
			Dim labelDsc As String = ""
			If UserGetLabelDsc("ServiceType_DelegateType4", labelDsc) = False Then
				labelDsc = XperiosLanguage.GetLanguageString("DelegateType4", "Delegate Type 4")
			End If
			Return labelDsc
		End Get
	End Property

	Public ReadOnly Property ServiceType_DelegateType4_Visible As Boolean
		Get
			Dim displayState As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_DelegateType4")
			Select Case displayState
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAllowEmptyValue
					' The same Display-mode empty rule applies, here for DelegateType4.
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display AndAlso ServiceType_DelegateType4 = "" Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

#End Region


#Region " tblServiceType::ShowInCatalog "

	''' <summary>
	''' A Boolean flag column, handled like OfferDiscountCodes.
	''' </summary>
	<VSEditor("tblServiceType", "ShowInCatalog")>
	Public ReadOnly Property ServiceType_ShowInCatalog As Boolean
		Get
			' Design mode shows the flag as unchecked.
			If Bootstrapper.IsDesignMode Then Return False
			Return ServiceType_ServiceTypeLK?.ShowInCatalog
		End Get
	End Property

	Public ReadOnly Property ServiceType_ShowInCatalog_Label As String
		Get
			Dim labelDsc As String = ""
			If UserGetLabelDsc("ServiceType_ShowInCatalog", labelDsc) = False Then
				labelDsc = XperiosLanguage.GetLanguageString("ShowInCatalog", "Show In Catalog")
			End If
			Return labelDsc
		End Get
	End Property

	Public ReadOnly Property ServiceType_ShowInCatalog_Visible As Boolean
		Get
			Dim displayState As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_ShowInCatalog")
			Select Case displayState
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAllowEmptyValue
					' True for any flag value and any ViewMode, since a Boolean is never treated
					' as empty here.
					Dim viewModeLocal = Me.ViewMode
					Return True
			End Select
			Return False
		End Get
	End Property

#End Region


#Region " tblServiceType::NoteOfInterestArea "

	''' <summary>
	''' A nullable Guid reference column, read like Manager.
	''' </summary>
	<VSEditor("tblServiceType", "NoteOfInterestArea")>
	Public ReadOnly Property ServiceType_NoteOfInterestArea As Guid?
		Get
			' Design mode returns a fixed placeholder Guid instead of Nothing.
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return ServiceType_ServiceTypeLK?.NoteOfInterestArea
		End Get
	End Property

	''' <summary>
	''' The label follows the same hook-then-language path, keyed by NoteOfInterestArea in the
	''' fallback.
	''' </summary>
	Public ReadOnly Property ServiceType_NoteOfInterestArea_Label As String
		Get
			Dim labelDsc As String = ""
			If UserGetLabelDsc("ServiceType_NoteOfInterestArea", labelDsc) = False Then
				labelDsc = XperiosLanguage.GetLanguageString("NoteOfInterestArea", "Note Of Interest Area")
			End If
			Return labelDsc
		End Get
	End Property

#End Region


#End Region

End Class
