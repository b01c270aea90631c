' Exposes the fields of the group's service-type lookup record (ServiceType_ServiceTypeLK) as
' read-only view-model properties. Each field comes as a value property, a caption property and a
' visibility property, and the coded fields also get a formatted-text property. Values are read
' through null-conditional access, so a missing lookup record yields a default instead of an
' error. In design mode each value returns a fixed sample instead. Captions and visibility consult
' user code first (UserGetLabelDsc, UserCodeCheckVisibility, UserGetFormattedValue) and fall back
' to built-in rules, several of which depend on ViewMode.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class GroupViewModel
    Implements IPupilActivityParentViewModel, IActivityServiceViewModel

#Region "Parent 54: ServiceType_ServiceTypeLK"

#Region "Column: EnquiryTelNo"

    ''' <summary>
    ''' The answer from user code wins outright. Only Notspecified falls back to the built-in rule:
    ''' in Add mode the phone number is hidden while it is empty, and in every other view mode it is
    ''' shown. VB string "=" treats Nothing as equal to "", so a Nothing value also hides it during
    ''' Add.
    ''' </summary>
    Public ReadOnly Property ServiceType_EnquiryTelNo_Visible As Boolean
        Get
            ' NameOf ties the visibility key to the property name, so renaming the property also
            ' changes the key user code must match.
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_EnquiryTelNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = CommonEnums.ViewModeEnum.Add Then
                        Return If(ServiceType_EnquiryTelNo = "", False, True)
                    Else
                        Return True
                    End If
                ' Any enum value other than the three handled ones hides the field rather than
                ' showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Column: OfferDiscountCodes"

    ''' <summary>
    ''' The attribute records the table name and column name against this property as metadata for
    ''' the editor layer.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferDiscountCodes")>
    Public ReadOnly Property ServiceType_OfferDiscountCodes As Boolean
        Get
            ' In design mode the lookup is never read, so a designer surface can bind to this
            ' property without a loaded record.
            If Bootstrapper.IsDesignMode Then Return False
            ' The "?." access yields a Nothing Boolean? when the lookup is missing, and If
            ' coalesces that to False. A False flag and an absent record therefore look the same
            ' to callers.
            Return If(ServiceType_ServiceTypeLK?.OfferDiscountCodes, False)
        End Get
    End Property

    ''' <summary>
    ''' Caption resolution tries the user override first; only when UserGetLabelDsc returns False is
    ''' the language string looked up by column key, with the English text as fallback.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferDiscountCodes_Label As String
        Get
            Dim label As String = ""
            ' The key is a string literal, not NameOf, so renaming the property leaves this key
            ' unchanged; keep it in step by hand.
            If (Not UserGetLabelDsc("ServiceType_OfferDiscountCodes", label)) Then
                label = XperiosLanguage.GetLanguageString("OfferDiscountCodes", "Offer Discount Codes")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' A Boolean field has no empty state, so under Notspecified it is shown in every view mode,
    ''' including Add. This differs from the text and Guid fields, which hide while blank during
    ''' Add.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferDiscountCodes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_OfferDiscountCodes))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim ignored0 = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Column: DaysOffersOpen"

    ''' <summary>
    ''' The Byte column is exposed as a non-nullable Byte; in design mode it returns 1 so the
    ''' designer shows a non-zero sample.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysOffersOpen")>
    Public ReadOnly Property ServiceType_DaysOffersOpen As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Example: lookup missing gives Byte? Nothing, which coalesces to 0; lookup holding 14
            ' gives 14. A stored 0 and a missing record both read as 0.
            Return If(ServiceType_ServiceTypeLK?.DaysOffersOpen, CByte(0))
        End Get
    End Property

    ''' <summary>
    ''' Same caption rule as the other columns, keyed on "ServiceType_DaysOffersOpen" with an
    ''' English default.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysOffersOpen_Label As String
        Get
            Dim label As String = ""
            If (Not UserGetLabelDsc("ServiceType_DaysOffersOpen", label)) Then
                label = XperiosLanguage.GetLanguageString("DaysOffersOpen", "Days Offers Open")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified this numeric field stays visible even in Add mode, so a value of 0 is
    ''' still displayed rather than hidden.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysOffersOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_DaysOffersOpen))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim ignored1 = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Column: OfferOpenPeriodText"

    ''' <summary>
    ''' The attribute carries a MaxLength of 4000 alongside the table and column names for the
    ''' editor layer.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferOpenPeriodText As String
        Get
            ' The design-time placeholder is non-empty, so the Add-mode rule in the matching
            ' Visible property shows the field in the designer.
            If Bootstrapper.IsDesignMode Then Return "(OfferOpenPeriodText Value)"
            ' Coalescing with Nothing adds no default: a missing lookup and a Nothing column value
            ' both come back as Nothing.
            Return If(ServiceType_ServiceTypeLK?.OfferOpenPeriodText, Nothing)
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferOpenPeriodText_Label As String
        Get
            Dim label As String = ""
            If (Not UserGetLabelDsc("ServiceType_OfferOpenPeriodText", label)) Then
                label = XperiosLanguage.GetLanguageString("OfferOpenPeriodText", "Offer Open Period Text")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the offer-period text follows the empty-text rule for Add mode; user code can
    ''' still force Show or Hide.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferOpenPeriodText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_OfferOpenPeriodText))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = CommonEnums.ViewModeEnum.Add Then
                        Return If(ServiceType_OfferOpenPeriodText = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Column: OfferNotificationFrequency"

    ''' <summary>
    ''' The value is a Byte read straight from the lookup, with no range check in this property.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferNotificationFrequency")>
    Public ReadOnly Property ServiceType_OfferNotificationFrequency As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' A missing lookup gives 0, and design mode gives 1, matching the other Byte columns
            ' in this region.
            Return If(ServiceType_ServiceTypeLK?.OfferNotificationFrequency, CByte(0))
        End Get
    End Property

    ''' <summary>
    ''' The caption key is the literal "ServiceType_OfferNotificationFrequency"; the language key
    ''' drops the "ServiceType_" prefix.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferNotificationFrequency_Label As String
        Get
            Dim label As String = ""
            If (Not UserGetLabelDsc("ServiceType_OfferNotificationFrequency", label)) Then
                label = XperiosLanguage.GetLanguageString("OfferNotificationFrequency", "Offer Notification Frequency")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified the frequency is shown in every view mode, so 0 is displayed during Add.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferNotificationFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_OfferNotificationFrequency))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim ignored2 = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Column: DaysInvitesOpen"

    ''' <summary>
    ''' Same Byte pattern as DaysOffersOpen: 1 in design mode, otherwise the lookup value or 0.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysInvitesOpen")>
    Public ReadOnly Property ServiceType_DaysInvitesOpen As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Without a lookup record this reads 0, which callers cannot tell apart from a stored
            ' 0.
            Return If(ServiceType_ServiceTypeLK?.DaysInvitesOpen, CByte(0))
        End Get
    End Property

    Public ReadOnly Property ServiceType_DaysInvitesOpen_Label As String
        Get
            Dim label As String = ""
            If (Not UserGetLabelDsc("ServiceType_DaysInvitesOpen", label)) Then
                label = XperiosLanguage.GetLanguageString("DaysInvitesOpen", "Days Invites Open")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' No Add-mode emptiness rule applies here; Notspecified always shows the field.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysInvitesOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_DaysInvitesOpen))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim ignored3 = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Column: InviteOpenPeriodText"

    ''' <summary>
    ''' MaxLength of 4000 is recorded on the attribute; this read-only property itself enforces no
    ''' length.
    ''' </summary>
    <VSEditor("tblServiceType", "InviteOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText As String
        Get
            ' The non-empty placeholder keeps the field visible in the designer even under the
            ' Add-mode empty rule.
            If Bootstrapper.IsDesignMode Then Return "(InviteOpenPeriodText Value)"
            ' Returns Nothing when there is no lookup record, which the Visible rule treats as
            ' empty.
            Return If(ServiceType_ServiceTypeLK?.InviteOpenPeriodText, Nothing)
        End Get
    End Property

    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Label As String
        Get
            Dim label As String = ""
            If (Not UserGetLabelDsc("ServiceType_InviteOpenPeriodText", label)) Then
                label = XperiosLanguage.GetLanguageString("InviteOpenPeriodText", "Invite Open Period Text")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' In Add mode under Notspecified, blank or Nothing text hides the field; in other modes it is
    ''' shown.
    ''' </summary>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_InviteOpenPeriodText))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = CommonEnums.ViewModeEnum.Add Then
                        Return If(ServiceType_InviteOpenPeriodText = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Column: InviteNotificationFrequency"

    ''' <summary>
    ''' Same Byte pattern: design mode returns 1, a missing lookup returns 0.
    ''' </summary>
    <VSEditor("tblServiceType", "InviteNotificationFrequency")>
    Public ReadOnly Property ServiceType_InviteNotificationFrequency As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' The If coalescing converts the Byte? from "?." back to a plain Byte, defaulting to
            ' 0.
            Return If(ServiceType_ServiceTypeLK?.InviteNotificationFrequency, CByte(0))
        End Get
    End Property

    Public ReadOnly Property ServiceType_InviteNotificationFrequency_Label As String
        Get
            Dim label As String = ""
            If (Not UserGetLabelDsc("ServiceType_InviteNotificationFrequency", label)) Then
                label = XperiosLanguage.GetLanguageString("InviteNotificationFrequency", "Invite Notification Frequency")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Notspecified shows this field in every view mode, with no check on its value.
    ''' </summary>
    Public ReadOnly Property ServiceType_InviteNotificationFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_InviteNotificationFrequency))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim ignored4 = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Column: Manager"

    ''' <summary>
    ''' Declared as Guid? so that "no manager" can be expressed; the value is Nothing whenever the
    ''' lookup record is missing.
    ''' </summary>
    <VSEditor("tblServiceType", "Manager")>
    Public ReadOnly Property ServiceType_Manager As System.Guid?
        Get
            ' Design mode returns a parsed Guid, so HasValue is True and the Add-mode rule keeps
            ' the field visible in the designer.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return If(ServiceType_ServiceTypeLK?.Manager, Nothing)
        End Get
    End Property

    Public ReadOnly Property ServiceType_Manager_Label As String
        Get
            Dim label As String = ""
            If (Not UserGetLabelDsc("ServiceType_Manager", label)) Then
                label = XperiosLanguage.GetLanguageString("Manager", "Manager")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' In Add mode under Notspecified the field is hidden when no Guid is present; other modes
    ''' always show it.
    ''' </summary>
    Public ReadOnly Property ServiceType_Manager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_Manager))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = CommonEnums.ViewModeEnum.Add Then
                        ' "If(Not HasValue, False, True)" evaluates to HasValue itself: Nothing
                        ' hides, any Guid shows.
                        Return If(Not ServiceType_Manager.HasValue, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Column: AssistantManager"

    ''' <summary>
    ''' Same nullable Guid pattern as Manager, read from the lookup's AssistantManager column.
    ''' </summary>
    <VSEditor("tblServiceType", "AssistantManager")>
    Public ReadOnly Property ServiceType_AssistantManager As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return If(ServiceType_ServiceTypeLK?.AssistantManager, Nothing)
        End Get
    End Property

    Public ReadOnly Property ServiceType_AssistantManager_Label As String
        Get
            Dim label As String = ""
            If (Not UserGetLabelDsc("ServiceType_AssistantManager", label)) Then
                label = XperiosLanguage.GetLanguageString("AssistantManager", "Assistant Manager")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Visibility in Add mode depends only on whether a Guid is present, not on which Guid it is.
    ''' </summary>
    Public ReadOnly Property ServiceType_AssistantManager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_AssistantManager))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = CommonEnums.ViewModeEnum.Add Then
                        Return If(Not ServiceType_AssistantManager.HasValue, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Column: BookingType"

    ''' <summary>
    ''' Integer code with 0 as the default for a missing lookup; 0 is also the code that the
    ''' formatted property maps to "Individual".
    ''' </summary>
    <VSEditor("tblServiceType", "BookingType")>
    Public ReadOnly Property ServiceType_BookingType As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 0
            Return If(ServiceType_ServiceTypeLK?.BookingType, 0)
        End Get
    End Property

    ''' <summary>
    ''' Turns the numeric booking-type code into display text, letting user code supply the text
    ''' first.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Formatted As String
        Get
            Dim value As String = ""
            ' When UserGetFormattedValue returns True, the Select is skipped and the value it left
            ' in "value" is returned at the end.
            If (Not UserGetFormattedValue("ServiceType_BookingType", value)) Then
                ' Example: code 1 returns "Groups" and code 2 returns "List"; any code outside 0
                ' to 2 returns "". These Return statements leave the getter directly.
                Select Case ServiceType_BookingType
                    Case 0
                        Return "Individual"
                    Case 1
                        Return "Groups"
                    Case 2
                        Return "List"
                    Case Else
                        Return ""
                End Select
            End If
            ' This line is reached only when user code supplied the formatted value.
            Return value
        End Get
    End Property

    Public ReadOnly Property ServiceType_BookingType_Label As String
        Get
            Dim label As String = ""
            If (Not UserGetLabelDsc("ServiceType_BookingType", label)) Then
                label = XperiosLanguage.GetLanguageString("BookingType", "Booking Type")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the booking-type field as a whole, separate from the three per-option
    ''' properties below.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_BookingType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = CommonEnums.ViewModeEnum.Add Then
                        ' In Add mode under Notspecified, code 0 hides the field. Because 0 is
                        ' both "Individual" and the missing-lookup default, an Individual booking
                        ' type is hidden during Add unless user code returns Show.
                        Return If(ServiceType_BookingType = 0, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Controls the "Individual" option. The key is a literal because no property of that name
    ''' exists. Notspecified shows it in every view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_BookingType_Individual")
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
    ''' Same rule for the "Groups" option, keyed on the literal "ServiceType_BookingType_Groups".
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Groups_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_BookingType_Groups")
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
    ''' Same rule for the "List" option; none of the three option properties looks at ViewMode.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_List_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_BookingType_List")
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

#End Region

#Region "Column: DelegateType1"

    ''' <summary>
    ''' MaxLength of 50 is recorded on the attribute for this delegate-type text.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType1 As String
        Get
            ' The design-time placeholder is non-empty, so the designer shows the field under the
            ' Add-mode rule.
            If Bootstrapper.IsDesignMode Then Return "(DelegateType1 Value)"
            ' Nothing is returned both for a missing lookup and for a Nothing column value.
            Return If(ServiceType_ServiceTypeLK?.DelegateType1, Nothing)
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType1_Label As String
        Get
            Dim label As String = ""
            If (Not UserGetLabelDsc("ServiceType_DelegateType1", label)) Then
                label = XperiosLanguage.GetLanguageString("DelegateType1", "Delegate Type 1")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Empty-text rule: in Add mode under Notspecified, Nothing or "" hides the field; other modes
    ''' show it.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_DelegateType1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = CommonEnums.ViewModeEnum.Add Then
                        Return If(ServiceType_DelegateType1 = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Column: DelegateType2"

    ''' <summary>
    ''' Second delegate-type column, with the same 50-character metadata and Nothing default as the
    ''' first.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DelegateType2 Value)"
            Return If(ServiceType_ServiceTypeLK?.DelegateType2, Nothing)
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType2_Label As String
        Get
            Dim label As String = ""
            If (Not UserGetLabelDsc("ServiceType_DelegateType2", label)) Then
                label = XperiosLanguage.GetLanguageString("DelegateType2", "Delegate Type 2")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' In Add mode a blank second delegate type hides its field independently of the other three.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_DelegateType2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = CommonEnums.ViewModeEnum.Add Then
                        Return If(ServiceType_DelegateType2 = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Column: DelegateType3"

    ''' <summary>
    ''' Third delegate-type column; its value, caption and visibility follow the same pattern as
    ''' DelegateType1.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType3 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DelegateType3 Value)"
            Return If(ServiceType_ServiceTypeLK?.DelegateType3, Nothing)
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType3_Label As String
        Get
            Dim label As String = ""
            If (Not UserGetLabelDsc("ServiceType_DelegateType3", label)) Then
                label = XperiosLanguage.GetLanguageString("DelegateType3", "Delegate Type 3")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Each delegate-type column is checked on its own value, so any mix of the four can be visible
    ''' during Add.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_DelegateType3))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = CommonEnums.ViewModeEnum.Add Then
                        Return If(ServiceType_DelegateType3 = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Column: DelegateType4"

    ''' <summary>
    ''' Fourth delegate-type column; the design-time value is a non-empty placeholder like the
    ''' others.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType4 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DelegateType4 Value)"
            Return If(ServiceType_ServiceTypeLK?.DelegateType4, Nothing)
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType4_Label As String
        Get
            Dim label As String = ""
            If (Not UserGetLabelDsc("ServiceType_DelegateType4", label)) Then
                label = XperiosLanguage.GetLanguageString("DelegateType4", "Delegate Type 4")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Hidden in Add mode only when this column's own text is Nothing or "".
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_DelegateType4))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = CommonEnums.ViewModeEnum.Add Then
                        Return If(ServiceType_DelegateType4 = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Column: ShowInCatalog"

    ''' <summary>
    ''' Flag read from the lookup; False in design mode and when the lookup is missing.
    ''' </summary>
    <VSEditor("tblServiceType", "ShowInCatalog")>
    Public ReadOnly Property ServiceType_ShowInCatalog As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(ServiceType_ServiceTypeLK?.ShowInCatalog, False)
        End Get
    End Property

    Public ReadOnly Property ServiceType_ShowInCatalog_Label As String
        Get
            Dim label As String = ""
            If (Not UserGetLabelDsc("ServiceType_ShowInCatalog", label)) Then
                label = XperiosLanguage.GetLanguageString("ShowInCatalog", "Show In Catalog")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified the flag is shown in every view mode, whether it is True or False.
    ''' </summary>
    Public ReadOnly Property ServiceType_ShowInCatalog_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_ShowInCatalog))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim ignored5 = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Column: NoteOfInterestArea"

    ''' <summary>
    ''' Nullable Guid read from the lookup; it is Nothing when no lookup record is present.
    ''' </summary>
    <VSEditor("tblServiceType", "NoteOfInterestArea")>
    Public ReadOnly Property ServiceType_NoteOfInterestArea As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return If(ServiceType_ServiceTypeLK?.NoteOfInterestArea, Nothing)
        End Get
    End Property

    Public ReadOnly Property ServiceType_NoteOfInterestArea_Label As String
        Get
            Dim label As String = ""
            If (Not UserGetLabelDsc("ServiceType_NoteOfInterestArea", label)) Then
                label = XperiosLanguage.GetLanguageString("NoteOfInterestArea", "Note Of Interest Area")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' In Add mode under Notspecified the field is hidden while no Guid is set; in other modes it
    ''' is shown.
    ''' </summary>
    Public ReadOnly Property ServiceType_NoteOfInterestArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_NoteOfInterestArea))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = CommonEnums.ViewModeEnum.Add Then
                        Return If(Not ServiceType_NoteOfInterestArea.HasValue, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Column: RequestAdditionalContactsIfAdult"

    ''' <summary>
    ''' Flag read from the lookup; a missing record reads as False, just like a stored False.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestAdditionalContactsIfAdult")>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(ServiceType_ServiceTypeLK?.RequestAdditionalContactsIfAdult, False)
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Label As String
        Get
            Dim label As String = ""
            If (Not UserGetLabelDsc("ServiceType_RequestAdditionalContactsIfAdult", label)) Then
                label = XperiosLanguage.GetLanguageString("RequestAdditionalContactsIfAdult", "Request Additional Contacts If Adult")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Notspecified shows this flag in all view modes; only user code can hide it.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_RequestAdditionalContactsIfAdult))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim ignored6 = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Column: MultiActivityDiscountType"

    ''' <summary>
    ''' A one-character code, per the MaxLength of 1. Design mode returns "N", which the formatted
    ''' property shows as "None".
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountType", MaxLength:=1)>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType As String
        Get
            If Bootstrapper.IsDesignMode Then Return "N"
            Return If(ServiceType_ServiceTypeLK?.MultiActivityDiscountType, Nothing)
        End Get
    End Property

    ''' <summary>
    ''' Maps the one-letter discount code to display text, with user code getting the first chance
    ''' to supply the text.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Formatted As String
        Get
            Dim value As String = ""
            If (Not UserGetFormattedValue("ServiceType_MultiActivityDiscountType", value)) Then
                ' A Nothing code (including a missing lookup) returns "" before the Select is
                ' reached.
                If ServiceType_MultiActivityDiscountType Is Nothing Then
                    Return ""
                End If
                ' Example: "P" returns "Percentage" and "V" returns "Value"; any other letter
                ' returns "".
                Select Case ServiceType_MultiActivityDiscountType
                    Case "N"
                        Return "None"
                    Case "P"
                        Return "Percentage"
                    Case "V"
                        Return "Value"
                    Case Else
                        Return ""
                End Select
            End If
            ' This line is reached only when UserGetFormattedValue returned True and set the text.
            Return value
        End Get
    End Property

    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Label As String
        Get
            Dim label As String = ""
            If (Not UserGetLabelDsc("ServiceType_MultiActivityDiscountType", label)) Then
                label = XperiosLanguage.GetLanguageString("MultiActivityDiscountType", "Multi Activity Discount Type")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' In Add mode under Notspecified, a Nothing or "" code hides the field; a code such as "N"
    ''' shows it even though it formats as "None".
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_MultiActivityDiscountType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = CommonEnums.ViewModeEnum.Add Then
                        Return If(ServiceType_MultiActivityDiscountType = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#End Region

End Class
