' Exposes fields of the service type linked to a service request as read-only view-model
' properties for a form to bind to. Each field gets a value property that reads through
' ServiceType_ServiceTypeLK with null-conditional access and returns a fixed sample in design
' mode. It also gets a _Label property that asks UserGetLabelDsc for override text before falling
' back to XperiosLanguage, and a _Visible property. In _Visible, UserCodeCheckVisibility can force
' Hide or Show; otherwise the result depends on ViewMode and on whether the value is empty.
' BookingType also has a _Formatted text and per-option visibility flags. The properties keep no
' state of their own, so every read recomputes from the lookup, ViewMode and the User* hooks.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports VelneNor

Partial Public Class ServiceRequestViewModel

#Region "View Fields"

#Region "LKServiceTypeViewModel"

#Region "ReplyEmail"
    ''' <summary>
    ''' The attribute carries the tblServiceType/ReplyEmail pair and a MaxLength of 128. The getter
    ''' itself does not trim or check length, so whatever the lookup holds is returned as is.
    ''' </summary>
    <VSEditor("tblServiceType", "ReplyEmail", MaxLength:=128)>
    Public ReadOnly Property ServiceType_ReplyEmail As String
        Get
            ' In design mode there is no loaded lookup. A readable placeholder is returned
            ' instead, so a form designer shows text in the field rather than nothing.
            If Bootstrapper.IsDesignMode Then
                Return "(ReplyEmail Value)"
            End If
            ' If ServiceType_ServiceTypeLK is Nothing, the null-conditional access yields Nothing
            ' rather than throwing. The Visible property below then treats that like an empty
            ' string.
            Return ServiceType_ServiceTypeLK?.ReplyEmail
        End Get
    End Property

    ''' <summary>
    ''' Label text is resolved in two steps. First a per-field override comes from UserGetLabelDsc,
    ''' keyed by the full property prefix "ServiceType_ReplyEmail". Otherwise the localized string
    ''' for the bare column name is used.
    ''' </summary>
    Public ReadOnly Property ServiceType_ReplyEmail_Label As String
        Get
            ' T starts as an empty string, so if the hook reports success without writing
            ' anything, the label comes back empty rather than Nothing.
            Dim T As String = ""
            ' When the hook returns False, the override in T is ignored. XperiosLanguage is asked
            ' for key "ReplyEmail", with "Reply Email" as the text given alongside it.
            If UserGetLabelDsc("ServiceType_ReplyEmail", T) = False Then
                Return XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
            End If
            ' Reached only when the hook returned True, so the hook's text wins even over the
            ' localized string.
            Return T
        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided in a fixed order: the user hook first, then the view mode, then the
    ''' field's content.
    ''' </summary>
    Public ReadOnly Property ServiceType_ReplyEmail_Visible As Boolean
        Get
            ' The hook's answer is checked before anything else. An explicit Hide or Show
            ' therefore overrides the empty-value rule in every view mode.
            Select Case UserCodeCheckVisibility("ServiceType_ReplyEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only in View mode can an empty value hide the field. In every other mode it
                    ' stays visible even when the lookup has no value.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string equality treats Nothing as equal to "". A missing lookup
                        ' (value Nothing) or a blank ReplyEmail both make this True, so the field
                        ' is hidden in View mode.
                        If Me.ServiceType_ReplyEmail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any CheckVisibilityEnum value other than the three handled above hides the
                ' field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "EnquiryTelNo"
    ''' <summary>
    ''' Same value pattern as ReplyEmail, with MaxLength 30 on the attribute.
    ''' </summary>
    <VSEditor("tblServiceType", "EnquiryTelNo", MaxLength:=30)>
    Public ReadOnly Property ServiceType_EnquiryTelNo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EnquiryTelNo Value)"
            End If
            ' Returns Nothing when no service type lookup is loaded.
            Return ServiceType_ServiceTypeLK?.EnquiryTelNo
        End Get
    End Property

    ''' <summary>
    ''' Override key "ServiceType_EnquiryTelNo", fallback key "EnquiryTelNo" with text "Enquiry Tel
    ''' No".
    ''' </summary>
    Public ReadOnly Property ServiceType_EnquiryTelNo_Label As String
        Get
            Dim T As String = ""
            If UserGetLabelDsc("ServiceType_EnquiryTelNo", T) = False Then
                Return XperiosLanguage.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
            End If
            Return T
        End Get
    End Property

    ''' <summary>
    ''' Same rule as ReplyEmail: hidden in View mode when the number is Nothing or "", unless the
    ''' hook forces Show.
    ''' </summary>
    Public ReadOnly Property ServiceType_EnquiryTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EnquiryTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.ServiceType_EnquiryTelNo = "" Then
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

#End Region

#Region "OfferDiscountCodes"
    ''' <summary>
    ''' Boolean column, so the attribute has no MaxLength.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferDiscountCodes")>
    Public ReadOnly Property ServiceType_OfferDiscountCodes As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' Returning Nothing from a Boolean property gives False, so the designer shows the
                ' unchecked state.
                Return Nothing
            End If
            Return ServiceType_ServiceTypeLK?.OfferDiscountCodes
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferDiscountCodes_Label As String
        Get
            Dim T As String = ""
            If UserGetLabelDsc("ServiceType_OfferDiscountCodes", T) = False Then
                Return XperiosLanguage.GetLanguageString("OfferDiscountCodes", "Offer Discount Codes")
            End If
            Return T
        End Get
    End Property

    ''' <summary>
    ''' A Boolean has no empty state, so no content test is made. False is as displayable as True.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferDiscountCodes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferDiscountCodes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so with no hook preference the field shows in
                    ' every view mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "DaysOffersOpen"
    ''' <summary>
    ''' Byte column; the design-mode sample is 1 and other values come straight from the lookup's
    ''' DaysOffersOpen.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysOffersOpen")>
    Public ReadOnly Property ServiceType_DaysOffersOpen As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows 1 rather than the 0 that Return Nothing would give for a Byte.
                Return 1
            End If
            Return ServiceType_ServiceTypeLK?.DaysOffersOpen
        End Get
    End Property

    Public ReadOnly Property ServiceType_DaysOffersOpen_Label As String
        Get
            Dim T As String = ""
            If UserGetLabelDsc("ServiceType_DaysOffersOpen", T) = False Then
                Return XperiosLanguage.GetLanguageString("DaysOffersOpen", "Days Offers Open")
            End If
            Return T
        End Get
    End Property

    ''' <summary>
    ''' Like the Boolean fields, a numeric value is never treated as empty, so Notspecified always
    ''' shows it.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysOffersOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DaysOffersOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "OfferOpenPeriodText"
    ''' <summary>
    ''' Long free-text column with MaxLength 4000. It gets the empty-string visibility rule, like
    ''' the other strings.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferOpenPeriodText As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(OfferOpenPeriodText Value)"
            End If
            ' Nothing when no lookup is loaded, which the Visible check below counts as empty.
            Return ServiceType_ServiceTypeLK?.OfferOpenPeriodText
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferOpenPeriodText_Label As String
        Get
            Dim T As String = ""
            If UserGetLabelDsc("ServiceType_OfferOpenPeriodText", T) = False Then
                Return XperiosLanguage.GetLanguageString("OfferOpenPeriodText", "Offer Open Period Text")
            End If
            Return T
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferOpenPeriodText_Visible As Boolean
        Get
            ' Same ordering as the other string fields: hook first, then View-mode emptiness.
            Select Case UserCodeCheckVisibility("ServiceType_OfferOpenPeriodText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode when the text is Nothing or "", for example when no
                        ' service type is attached.
                        If Me.ServiceType_OfferOpenPeriodText = "" Then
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

#End Region

#Region "OfferNotificationFrequency"
    ''' <summary>
    ''' Byte column that shares the DaysOffersOpen pattern, including the design-mode sample of 1.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferNotificationFrequency")>
    Public ReadOnly Property ServiceType_OfferNotificationFrequency As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return ServiceType_ServiceTypeLK?.OfferNotificationFrequency
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferNotificationFrequency_Label As String
        Get
            Dim T As String = ""
            If UserGetLabelDsc("ServiceType_OfferNotificationFrequency", T) = False Then
                Return XperiosLanguage.GetLanguageString("OfferNotificationFrequency", "Offer Notification Frequency")
            End If
            Return T
        End Get
    End Property

    ''' <summary>
    ''' No content check is made. With Notspecified the frequency shows in every mode, even when it
    ''' is 0.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferNotificationFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferNotificationFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "DaysInvitesOpen"
    ''' <summary>
    ''' Byte column; design mode shows 1.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysInvitesOpen")>
    Public ReadOnly Property ServiceType_DaysInvitesOpen As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return ServiceType_ServiceTypeLK?.DaysInvitesOpen
        End Get
    End Property

    Public ReadOnly Property ServiceType_DaysInvitesOpen_Label As String
        Get
            Dim T As String = ""
            If UserGetLabelDsc("ServiceType_DaysInvitesOpen", T) = False Then
                Return XperiosLanguage.GetLanguageString("DaysInvitesOpen", "Days Invites Open")
            End If
            Return T
        End Get
    End Property

    Public ReadOnly Property ServiceType_DaysInvitesOpen_Visible As Boolean
        Get
            ' Always visible unless the hook says Hide or returns an unhandled enum value.
            Select Case UserCodeCheckVisibility("ServiceType_DaysInvitesOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "InviteOpenPeriodText"
    ''' <summary>
    ''' Text column with MaxLength 4000, handled exactly like OfferOpenPeriodText.
    ''' </summary>
    <VSEditor("tblServiceType", "InviteOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(InviteOpenPeriodText Value)"
            End If
            Return ServiceType_ServiceTypeLK?.InviteOpenPeriodText
        End Get
    End Property

    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Label As String
        Get
            Dim T As String = ""
            If UserGetLabelDsc("ServiceType_InviteOpenPeriodText", T) = False Then
                Return XperiosLanguage.GetLanguageString("InviteOpenPeriodText", "Invite Open Period Text")
            End If
            Return T
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode when InviteOpenPeriodText is Nothing or "".
    ''' </summary>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InviteOpenPeriodText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.ServiceType_InviteOpenPeriodText = "" Then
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

#End Region

#Region "InviteNotificationFrequency"
    ''' <summary>
    ''' Byte column; design mode shows 1.
    ''' </summary>
    <VSEditor("tblServiceType", "InviteNotificationFrequency")>
    Public ReadOnly Property ServiceType_InviteNotificationFrequency As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return ServiceType_ServiceTypeLK?.InviteNotificationFrequency
        End Get
    End Property

    Public ReadOnly Property ServiceType_InviteNotificationFrequency_Label As String
        Get
            Dim T As String = ""
            If UserGetLabelDsc("ServiceType_InviteNotificationFrequency", T) = False Then
                Return XperiosLanguage.GetLanguageString("InviteNotificationFrequency", "Invite Notification Frequency")
            End If
            Return T
        End Get
    End Property

    Public ReadOnly Property ServiceType_InviteNotificationFrequency_Visible As Boolean
        Get
            ' Notspecified returns True in both branches, so only the hook can hide this field.
            Select Case UserCodeCheckVisibility("ServiceType_InviteNotificationFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "Manager"
    ''' <summary>
    ''' Nullable Guid column. Nothing, not an empty string, is its "no value" state.
    ''' </summary>
    <VSEditor("tblServiceType", "Manager")>
    Public ReadOnly Property ServiceType_Manager As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a parsed constant rather than Nothing. The value is then
                ' non-Nothing, so the View-mode check below keeps the field visible in the
                ' designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nothing when either the lookup or its Manager value is missing.
            Return ServiceType_ServiceTypeLK?.Manager
        End Get
    End Property

    ''' <summary>
    ''' Override key "ServiceType_Manager"; fallback key and text are both "Manager".
    ''' </summary>
    Public ReadOnly Property ServiceType_Manager_Label As String
        Get
            Dim T As String = ""
            If UserGetLabelDsc("ServiceType_Manager", T) = False Then
                Return XperiosLanguage.GetLanguageString("Manager", "Manager")
            End If
            Return T
        End Get
    End Property

    Public ReadOnly Property ServiceType_Manager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Manager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' For a Guid? the empty test is Is Nothing. A string comparison with ""
                        ' would not express a missing reference here.
                        If Me.ServiceType_Manager Is Nothing Then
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

#End Region

#Region "AssistantManager"
    ''' <summary>
    ''' Nullable Guid column handled like Manager.
    ''' </summary>
    <VSEditor("tblServiceType", "AssistantManager")>
    Public ReadOnly Property ServiceType_AssistantManager As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nothing when the lookup or its AssistantManager value is missing.
            Return ServiceType_ServiceTypeLK?.AssistantManager
        End Get
    End Property

    Public ReadOnly Property ServiceType_AssistantManager_Label As String
        Get
            Dim T As String = ""
            If UserGetLabelDsc("ServiceType_AssistantManager", T) = False Then
                Return XperiosLanguage.GetLanguageString("AssistantManager", "Assistant Manager")
            End If
            Return T
        End Get
    End Property

    Public ReadOnly Property ServiceType_AssistantManager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AssistantManager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode only when there is no AssistantManager Guid.
                        If Me.ServiceType_AssistantManager Is Nothing Then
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

#End Region

#Region "BookingType"
    ''' <summary>
    ''' Integer code column. Its display text comes from ServiceType_BookingType_Formatted rather
    ''' than from the raw number.
    ''' </summary>
    <VSEditor("tblServiceType", "BookingType")>
    Public ReadOnly Property ServiceType_BookingType As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' Nothing in an Integer property is 0, so the designer sees code 0, which the
                ' Formatted property renders as "Individual".
                Return Nothing
            End If
            ' The non-design value comes straight from the lookup's BookingType.
            Return ServiceType_ServiceTypeLK?.BookingType
        End Get
    End Property

    ''' <summary>
    ''' Turns the numeric BookingType into display text. A user hook gets first say, as with the
    ''' labels.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Formatted As String
        Get
            Dim T As String = ""
            ' UserGetFormattedValue is keyed like the label hook. If it returns True, its text in
            ' T is used and the built-in mapping below is skipped.
            If UserGetFormattedValue("ServiceType_BookingType", T) = False Then
                ' Built-in mapping: 0 gives "Individual", 1 gives "Groups", 2 gives "List". For
                ' example, a lookup BookingType of 1 displays as "Groups".
                Select Case ServiceType_BookingType
                    Case 0
                        Return "Individual"
                    Case 1
                        Return "Groups"
                    Case 2
                        Return "List"
                    Case Else
                        ' Any code outside 0 to 2, such as 5, shows as an empty string rather than
                        ' the number.
                        Return ""
                End Select
            End If
            ' Only reached after the hook returned True.
            Return T
        End Get
    End Property

    ''' <summary>
    ''' Override key "ServiceType_BookingType"; fallback key "BookingType" with text "Booking Type".
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Label As String
        Get
            Dim T As String = ""
            If UserGetLabelDsc("ServiceType_BookingType", T) = False Then
                Return XperiosLanguage.GetLanguageString("BookingType", "Booking Type")
            End If
            Return T
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other numeric fields, this Visible property does test the value in View mode,
    ''' comparing the code with 0.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_BookingType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.ServiceType_BookingType = 0 Then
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
    ''' Per-option flag with its own hook key, "ServiceType_BookingType_Individual". It does not
    ''' look at ViewMode or at the current BookingType, so Notspecified always shows the option.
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
    ''' Same rule as the Individual option, keyed "ServiceType_BookingType_Groups".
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
    ''' Same rule as the Individual option, keyed "ServiceType_BookingType_List".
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


#Region "DelegateType1"
    ''' <summary>
    ''' First of four string columns, DelegateType1 to DelegateType4, that share one pattern with
    ''' MaxLength 50 each.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DelegateType1 Value)"
            End If
            ' Nothing when no lookup is loaded.
            Return ServiceType_ServiceTypeLK?.DelegateType1
        End Get
    End Property

    ''' <summary>
    ''' Fallback key "DelegateType1" with text "Delegate Type 1". Each of the four has its own
    ''' override key, so they can be relabelled independently.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType1_Label As String
        Get
            Dim T As String = ""
            If UserGetLabelDsc("ServiceType_DelegateType1", T) = False Then
                Return XperiosLanguage.GetLanguageString("DelegateType1", "Delegate Type 1")
            End If
            Return T
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode when DelegateType1 is Nothing or "".
                        If Me.ServiceType_DelegateType1 = "" Then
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
#End Region

#Region "DelegateType2"
    ''' <summary>
    ''' Same pattern as DelegateType1 for the second delegate type.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DelegateType2 Value)"
            End If
            Return ServiceType_ServiceTypeLK?.DelegateType2
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType2_Label As String
        Get
            Dim T As String = ""
            If UserGetLabelDsc("ServiceType_DelegateType2", T) = False Then
                Return XperiosLanguage.GetLanguageString("DelegateType2", "Delegate Type 2")
            End If
            Return T
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode when DelegateType2 is Nothing or "".
                        If Me.ServiceType_DelegateType2 = "" Then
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
#End Region

#Region "DelegateType3"
    ''' <summary>
    ''' Same pattern as DelegateType1 for the third delegate type.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType3 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DelegateType3 Value)"
            End If
            Return ServiceType_ServiceTypeLK?.DelegateType3
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType3_Label As String
        Get
            Dim T As String = ""
            If UserGetLabelDsc("ServiceType_DelegateType3", T) = False Then
                Return XperiosLanguage.GetLanguageString("DelegateType3", "Delegate Type 3")
            End If
            Return T
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode when DelegateType3 is Nothing or "".
                        If Me.ServiceType_DelegateType3 = "" Then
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
#End Region

#Region "DelegateType4"
    ''' <summary>
    ''' Same pattern as DelegateType1 for the fourth delegate type.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType4 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DelegateType4 Value)"
            End If
            Return ServiceType_ServiceTypeLK?.DelegateType4
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType4_Label As String
        Get
            Dim T As String = ""
            If UserGetLabelDsc("ServiceType_DelegateType4", T) = False Then
                Return XperiosLanguage.GetLanguageString("DelegateType4", "Delegate Type 4")
            End If
            Return T
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode when DelegateType4 is Nothing or "".
                        If Me.ServiceType_DelegateType4 = "" Then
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
#End Region

#Region "ShowInCatalog"
    ''' <summary>
    ''' Boolean column; design mode gives False through Return Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "ShowInCatalog")>
    Public ReadOnly Property ServiceType_ShowInCatalog As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Return ServiceType_ServiceTypeLK?.ShowInCatalog
        End Get
    End Property

    Public ReadOnly Property ServiceType_ShowInCatalog_Label As String
        Get
            Dim T As String = ""
            If UserGetLabelDsc("ServiceType_ShowInCatalog", T) = False Then
                Return XperiosLanguage.GetLanguageString("ShowInCatalog", "Show In Catalog")
            End If
            Return T
        End Get
    End Property

    Public ReadOnly Property ServiceType_ShowInCatalog_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ShowInCatalog")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so with Notspecified ShowInCatalog is always
                    ' visible, whether the value is True or False.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "NoteOfInterestArea"
    ''' <summary>
    ''' Nullable Guid column, handled like Manager.
    ''' </summary>
    <VSEditor("tblServiceType", "NoteOfInterestArea")>
    Public ReadOnly Property ServiceType_NoteOfInterestArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' A non-Nothing design value keeps the field visible in the designer's View mode.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return ServiceType_ServiceTypeLK?.NoteOfInterestArea
        End Get
    End Property

    Public ReadOnly Property ServiceType_NoteOfInterestArea_Label As String
        Get
            Dim T As String = ""
            If UserGetLabelDsc("ServiceType_NoteOfInterestArea", T) = False Then
                Return XperiosLanguage.GetLanguageString("NoteOfInterestArea", "Note Of Interest Area")
            End If
            Return T
        End Get
    End Property

    Public ReadOnly Property ServiceType_NoteOfInterestArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_NoteOfInterestArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode only when no NoteOfInterestArea Guid is set.
                        If Me.ServiceType_NoteOfInterestArea Is Nothing Then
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

#End Region

#Region "RequestAdditionalContactsIfAdult"
    ''' <summary>
    ''' Boolean column; design mode gives False.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestAdditionalContactsIfAdult")>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Return ServiceType_ServiceTypeLK?.RequestAdditionalContactsIfAdult
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Label As String
        Get
            Dim T As String = ""
            If UserGetLabelDsc("ServiceType_RequestAdditionalContactsIfAdult", T) = False Then
                Return XperiosLanguage.GetLanguageString("RequestAdditionalContactsIfAdult", "Request Additional Contacts If Adult")
            End If
            Return T
        End Get
    End Property

    ''' <summary>
    ''' No content check is made, so only the hook can hide this flag.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestAdditionalContactsIfAdult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "MultiActivityDiscountType"
    ''' <summary>
    ''' Single-character string column, MaxLength 1. Only the value property exists here, with no
    ''' _Label or _Visible companion.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountType", MaxLength:=1)>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType As String
        Get

            If Bootstrapper.IsDesignMode Then
                ' Design mode returns the one-character sample "N" rather than a descriptive
                ' placeholder, which keeps it within MaxLength 1.
                Return "N"
            End If

            ' Nothing when no service type lookup is loaded.
            Return ServiceType_ServiceTypeLK?.MultiActivityDiscountType
        End Get
    End Property


#End Region

#End Region

#End Region


End Class
