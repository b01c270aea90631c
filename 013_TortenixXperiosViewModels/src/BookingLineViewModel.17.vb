' Exposes read-only fields of the booking line's related service type record, reached through
' ServiceType_ServiceTypeLK, each paired with a caption and a visibility flag for views to bind
' to. Each value getter first checks Bootstrapper.IsDesignMode and returns a fixed placeholder.
' Otherwise it reads the related object through null-conditional access, so a missing record gives
' Nothing for strings and GUIDs and a coalesced default for Booleans, Bytes and the Integer.
' Caption getters let the UserGetLabelDsc hook answer first and fall back to XperiosLanguage with
' an English default. Visibility getters ask UserCodeCheckVisibility, and when it gives no ruling
' they apply a default that for some fields depends on Add mode and an empty value; nothing is
' cached, so every read recomputes from the current record and view mode.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Linq
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core

Partial Public Class BookingLineViewModel

    ''' <summary>
    ''' Visibility is resolved in three tiers: an explicit Hide or Show from UserCodeCheckVisibility
    ''' wins, Notspecified in Add mode shows the field only when ServiceType_TermsAndConditions is
    ''' non-empty, and Notspecified in any other view mode shows it regardless of content.
    ''' </summary>
    Public ReadOnly Property ServiceType_TermsAndConditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Add Then
                        ' VB string comparison in Select Case treats Nothing as equal to "", so a
                        ' Nothing value takes the Case "" branch just like an empty string:
                        ' Nothing gives False, "See terms" gives True.
                        Select Case ServiceType_TermsAndConditions
                            Case ""
                                Return False
                            Case Else
                                Return True
                        End Select
                    Else
                        Return True
                    End If
            End Select
            ' Reached only when UserCodeCheckVisibility returns a member other than the three
            ' handled above, so an unrecognised ruling hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties this property to column "FromEmail" of "tblServiceType" and records a
    ''' maximum length of 128 characters.
    ''' </summary>
    <Xperios.Core.VSEditor("tblServiceType","FromEmail",MaxLength:=128)>
    Public ReadOnly Property ServiceType_FromEmail As String
        Get
            ' In the designer no service type record is loaded, so a bracketed placeholder gives
            ' the bound control visible sample text.
            If Bootstrapper.IsDesignMode Then
                Return "(FromEmail Value)"
            End If
            ' The ?. operator yields Nothing rather than throwing when the related service type is
            ' not loaded, so consumers, including ServiceType_FromEmail_Visible, must accept
            ' Nothing.
            Return ServiceType_ServiceTypeLK?.FromEmail
        End Get
    End Property
    ''' <summary>
    ''' Caption for the sender address field, computed on every read so a change of language or hook
    ''' result shows up at once.
    ''' </summary>
    Public ReadOnly Property ServiceType_FromEmail_Label As String
        Get
            Dim dsc As String = ""
            ' UserGetLabelDsc fills dsc by reference and returns True when it supplies its own
            ' caption; only on False is the language table consulted, with "FromEmail" as key and
            ' "From Email" as fallback text.
            If Not UserGetLabelDsc("ServiceType_FromEmail", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("FromEmail", "From Email")
            End If
            Return dsc
        End Get
    End Property
    

    ''' <summary>
    ''' Follows the same tiers as the terms visibility: explicit ruling first, then the Add-mode
    ''' emptiness test.
    ''' </summary>
    Public ReadOnly Property ServiceType_FromEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_FromEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Add mode an empty or missing sender address hides the field, while in
                    ' other view modes it stays visible even when blank.
                    If Me.ViewMode = eViewMode.Add Then
                        Select Case ServiceType_FromEmail
                            Case ""
                                Return False
                            Case Else
                                Return True
                        End Select
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Maps to column "ReplyEmail" of "tblServiceType" with a 128-character limit, the same shape
    ''' as the sender address.
    ''' </summary>
    <Xperios.Core.VSEditor("tblServiceType","ReplyEmail",MaxLength:=128)>
    Public ReadOnly Property ServiceType_ReplyEmail As String
        Get
            ' Design-time placeholder, so layouts can be checked without data.
            If Bootstrapper.IsDesignMode Then
                Return "(ReplyEmail Value)"
            End If
            ' Nothing when no service type is loaded; no empty-string substitution happens here.
            Return ServiceType_ServiceTypeLK?.ReplyEmail
        End Get
    End Property
    ''' <summary>
    ''' Caption for the reply address; a hook-supplied text overrides the language lookup entirely.
    ''' </summary>
    Public ReadOnly Property ServiceType_ReplyEmail_Label As String
        Get
            Dim dsc As String = ""
            ' Fallback caption comes from key "ReplyEmail", defaulting to "Reply Email" when the
            ' language table has no entry.
            If Not UserGetLabelDsc("ServiceType_ReplyEmail", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
            End If
            Return dsc
        End Get
    End Property
    

    ''' <summary>
    ''' Hook ruling first; with no ruling, the Add-mode test below decides.
    ''' </summary>
    Public ReadOnly Property ServiceType_ReplyEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ReplyEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example in Add mode: ReplyEmail "" or Nothing gives False, any non-empty
                    ' address gives True.
                    If Me.ViewMode = eViewMode.Add Then
                        Select Case ServiceType_ReplyEmail
                            Case ""
                                Return False
                            Case Else
                                Return True
                        End Select
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Maps to column "EnquiryTelNo" of "tblServiceType"; the recorded limit here is 30 characters,
    ''' shorter than the email fields.
    ''' </summary>
    <Xperios.Core.VSEditor("tblServiceType","EnquiryTelNo",MaxLength:=30)>
    Public ReadOnly Property ServiceType_EnquiryTelNo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EnquiryTelNo Value)"
            End If
            ' Returns Nothing when the related record is missing.
            Return ServiceType_ServiceTypeLK?.EnquiryTelNo
        End Get
    End Property
    ''' <summary>
    ''' Caption key "EnquiryTelNo" with English fallback "Enquiry Tel No".
    ''' </summary>
    Public ReadOnly Property ServiceType_EnquiryTelNo_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ServiceType_EnquiryTelNo", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
            End If
            Return dsc
        End Get
    End Property
    

    ''' <summary>
    ''' Hidden in Add mode when the number is empty or missing; shown in every other mode unless the
    ''' hook says Hide.
    ''' </summary>
    Public ReadOnly Property ServiceType_EnquiryTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EnquiryTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Add Then
                        Select Case ServiceType_EnquiryTelNo
                            Case ""
                                Return False
                            Case Else
                                Return True
                        End Select
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag from column "OfferDiscountCodes"; no MaxLength is recorded since it is not
    ''' text.
    ''' </summary>
    <Xperios.Core.VSEditor("tblServiceType","OfferDiscountCodes")>
    Public ReadOnly Property ServiceType_OfferDiscountCodes As Boolean
        Get
            ' Design mode shows the flag as unset.
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' ?. produces a Boolean? that is Nothing when no record is loaded; If(…, False) turns
            ' that into False, so a missing record reads the same as a stored False.
            Return If(ServiceType_ServiceTypeLK?.OfferDiscountCodes, False)
        End Get
    End Property
    ''' <summary>
    ''' Caption key "OfferDiscountCodes", fallback "Offer Discount Codes".
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferDiscountCodes_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ServiceType_OfferDiscountCodes", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("OfferDiscountCodes", "Offer Discount Codes")
            End If
            Return dsc
        End Get
    End Property
    

    ''' <summary>
    ''' Unlike the text fields, Notspecified always shows this field, with no Add-mode check, since
    ''' a Boolean has no empty state here.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferDiscountCodes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferDiscountCodes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Byte count of days from column "DaysOffersOpen".
    ''' </summary>
    <Xperios.Core.VSEditor("tblServiceType","DaysOffersOpen")>
    Public ReadOnly Property ServiceType_DaysOffersOpen As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1 so the designer shows a non-zero sample.
                Return 1
            End If
            ' Coalesces to 0 when the record is missing: a loaded record holding 14 returns 14, no
            ' record returns 0.
            Return If(ServiceType_ServiceTypeLK?.DaysOffersOpen, 0)
        End Get
    End Property
    ''' <summary>
    ''' Caption key "DaysOffersOpen", fallback "Days Offers Open".
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysOffersOpen_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ServiceType_DaysOffersOpen", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("DaysOffersOpen", "Days Offers Open")
            End If
            Return dsc
        End Get
    End Property
    

    ''' <summary>
    ''' Notspecified always shows this field, so a value of 0 is displayed rather than hidden, even
    ''' in Add mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysOffersOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DaysOffersOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Long text from column "OfferOpenPeriodText" with a recorded limit of 4000 characters.
    ''' </summary>
    <Xperios.Core.VSEditor("tblServiceType","OfferOpenPeriodText",MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferOpenPeriodText As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(OfferOpenPeriodText Value)"
            End If
            ' Nothing when the related record is missing, which the visibility test below treats
            ' as empty.
            Return ServiceType_ServiceTypeLK?.OfferOpenPeriodText
        End Get
    End Property
    ''' <summary>
    ''' Caption key "OfferOpenPeriodText", fallback "Offer Open Period Text".
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferOpenPeriodText_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ServiceType_OfferOpenPeriodText", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("OfferOpenPeriodText", "Offer Open Period Text")
            End If
            Return dsc
        End Get
    End Property
    

    ''' <summary>
    ''' Text-field rule: explicit ruling, then in Add mode show only when the text is non-empty.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferOpenPeriodText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferOpenPeriodText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Outside Add mode the text stays visible even when blank, so existing lines
                    ' keep a consistent layout.
                    If Me.ViewMode = eViewMode.Add Then
                        Select Case ServiceType_OfferOpenPeriodText
                            Case ""
                                Return False
                            Case Else
                                Return True
                        End Select
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Byte value from column "OfferNotificationFrequency".
    ''' </summary>
    <Xperios.Core.VSEditor("tblServiceType","OfferNotificationFrequency")>
    Public ReadOnly Property ServiceType_OfferNotificationFrequency As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' Missing record gives 0; design mode gives 1 above.
            Return If(ServiceType_ServiceTypeLK?.OfferNotificationFrequency, 0)
        End Get
    End Property
    ''' <summary>
    ''' Caption key "OfferNotificationFrequency", fallback "Offer Notification Frequency".
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferNotificationFrequency_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ServiceType_OfferNotificationFrequency", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("OfferNotificationFrequency", "Offer Notification Frequency")
            End If
            Return dsc
        End Get
    End Property
    

    ''' <summary>
    ''' No value-based test: with no hook ruling the field is shown in every view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferNotificationFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferNotificationFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Byte count from column "DaysInvitesOpen", the invite counterpart of DaysOffersOpen.
    ''' </summary>
    <Xperios.Core.VSEditor("tblServiceType","DaysInvitesOpen")>
    Public ReadOnly Property ServiceType_DaysInvitesOpen As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' Coalesces a missing record to 0.
            Return If(ServiceType_ServiceTypeLK?.DaysInvitesOpen, 0)
        End Get
    End Property
    ''' <summary>
    ''' Caption key "DaysInvitesOpen", fallback "Days Invites Open".
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysInvitesOpen_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ServiceType_DaysInvitesOpen", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("DaysInvitesOpen", "Days Invites Open")
            End If
            Return dsc
        End Get
    End Property
    

    ''' <summary>
    ''' Shown by default in every mode, including when the value is 0.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysInvitesOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DaysInvitesOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Long text from column "InviteOpenPeriodText", limited to 4000 characters like the offer
    ''' text.
    ''' </summary>
    <Xperios.Core.VSEditor("tblServiceType","InviteOpenPeriodText",MaxLength:=4000)>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(InviteOpenPeriodText Value)"
            End If
            ' Nothing when no service type is loaded.
            Return ServiceType_ServiceTypeLK?.InviteOpenPeriodText
        End Get
    End Property
    ''' <summary>
    ''' Caption key "InviteOpenPeriodText", fallback "Invite Open Period Text".
    ''' </summary>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ServiceType_InviteOpenPeriodText", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("InviteOpenPeriodText", "Invite Open Period Text")
            End If
            Return dsc
        End Get
    End Property
    

    ''' <summary>
    ''' Mirrors the offer period text: hook first, then the Add-mode emptiness test.
    ''' </summary>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InviteOpenPeriodText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Add-mode example: Nothing or "" gives False, any text gives True.
                    If Me.ViewMode = eViewMode.Add Then
                        Select Case ServiceType_InviteOpenPeriodText
                            Case ""
                                Return False
                            Case Else
                                Return True
                        End Select
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Byte value from column "InviteNotificationFrequency".
    ''' </summary>
    <Xperios.Core.VSEditor("tblServiceType","InviteNotificationFrequency")>
    Public ReadOnly Property ServiceType_InviteNotificationFrequency As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' Missing record gives 0.
            Return If(ServiceType_ServiceTypeLK?.InviteNotificationFrequency, 0)
        End Get
    End Property
    ''' <summary>
    ''' Caption key "InviteNotificationFrequency", fallback "Invite Notification Frequency".
    ''' </summary>
    Public ReadOnly Property ServiceType_InviteNotificationFrequency_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ServiceType_InviteNotificationFrequency", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("InviteNotificationFrequency", "Invite Notification Frequency")
            End If
            Return dsc
        End Get
    End Property
    

    ''' <summary>
    ''' Shown by default in every mode; only the hook can hide it.
    ''' </summary>
    Public ReadOnly Property ServiceType_InviteNotificationFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InviteNotificationFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid from column "Manager"; Nothing means no value is available.
    ''' </summary>
    <Xperios.Core.VSEditor("tblServiceType","Manager")>
    Public ReadOnly Property ServiceType_Manager As System.Guid?
        Get
            ' Design mode returns a parsed, non-null Guid, so HasValue is True and dependent
            ' visibility shows the field in the designer.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The Guid? passes through without coalescing, so both a missing record and an unset
            ' manager give Nothing.
            Return ServiceType_ServiceTypeLK?.Manager
        End Get
    End Property
    ''' <summary>
    ''' Caption key "Manager" with the same English text as fallback.
    ''' </summary>
    Public ReadOnly Property ServiceType_Manager_Label() As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ServiceType_Manager", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("Manager", "Manager")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Same tiers as the text fields, but emptiness is judged by HasValue instead of comparing with
    ''' "".
    ''' </summary>
    Public ReadOnly Property ServiceType_Manager_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Manager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Add Then
                        ' In Add mode a Nothing manager hides the field and any Guid shows it.
                        Return ServiceType_Manager.HasValue
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid from column "AssistantManager", handled exactly like Manager.
    ''' </summary>
    <Xperios.Core.VSEditor("tblServiceType","AssistantManager")>
    Public ReadOnly Property ServiceType_AssistantManager As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nothing when either the record or the value is absent.
            Return ServiceType_ServiceTypeLK?.AssistantManager
        End Get
    End Property
    ''' <summary>
    ''' Caption key "AssistantManager", fallback "Assistant Manager".
    ''' </summary>
    Public ReadOnly Property ServiceType_AssistantManager_Label() As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ServiceType_AssistantManager", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("AssistantManager", "Assistant Manager")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Hook ruling first, then a HasValue test in Add mode, else shown.
    ''' </summary>
    Public ReadOnly Property ServiceType_AssistantManager_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AssistantManager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Add Then
                        ' Add mode: Nothing hides, any Guid shows.
                        Return ServiceType_AssistantManager.HasValue
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Integer code from column "BookingType"; ServiceType_BookingType_Formatted maps it to a
    ''' display name.
    ''' </summary>
    <Xperios.Core.VSEditor("tblServiceType","BookingType")>
    Public ReadOnly Property ServiceType_BookingType As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 0
            End If
            ' Missing record gives 0, the same value design mode returns, so it cannot be told
            ' apart from a stored 0.
            Return If(ServiceType_ServiceTypeLK?.BookingType, 0)
        End Get
    End Property
    ''' <summary>
    ''' Display text for the booking type code, built on every read.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Formatted As String
        Get
            Dim Formatted As String = ""
            ' UserGetFormattedValue may supply the text by reference and return True; only on
            ' False is the built-in mapping used.
            If Not UserGetFormattedValue("ServiceType_BookingType", Formatted) Then
                ' Built-in mapping: 0 gives "Individual", 1 gives "Groups", 2 gives "List"; these
                ' strings are not passed through XperiosLanguage.
                Select Case ServiceType_BookingType
                    Case 0
                        Formatted = "Individual"
                    Case 1
                        Formatted = "Groups"
                    Case 2
                        Formatted = "List"
                    ' Any code outside 0 to 2, e.g. 7, gives an empty string rather than an error.
                    Case Else
                        Formatted = ""
                End Select
            End If
            Return Formatted
        End Get
    End Property
    ''' <summary>
    ''' Caption key "BookingType", fallback "Booking Type".
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ServiceType_BookingType", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("BookingType", "Booking Type")
            End If
            Return dsc
        End Get
    End Property
    

    ''' <summary>
    ''' Hook ruling first; with none, Add mode uses a non-zero test and other modes show the field.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_BookingType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eViewMode.Add Then
                        ' Because 0 means "Individual" and is also the missing-record and
                        ' design-mode value, Add mode hides the field for Individual types: 2
                        ' gives True, 0 gives False.
                        Return (ServiceType_BookingType <> 0)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Per-option flag keyed "ServiceType_BookingType_Individual", separate from the field's own
    ''' flag; it ignores the current value and shows by default.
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
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Option flag for "Groups", keyed separately so the hook can hide one choice while keeping
    ''' others.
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
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Option flag for "List", with the same default-shown rule as the other two options.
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
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Text from column "DelegateType1" limited to 50 characters; four such columns follow the same
    ''' pattern.
    ''' </summary>
    <Xperios.Core.VSEditor("tblServiceType","DelegateType1",MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DelegateType1 Value)"
            End If
            ' Nothing when the related record is missing.
            Return ServiceType_ServiceTypeLK?.DelegateType1
        End Get
    End Property
    ''' <summary>
    ''' Caption key "DelegateType1", fallback "Delegate Type 1".
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType1_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ServiceType_DelegateType1", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("DelegateType1", "Delegate Type 1")
            End If
            Return dsc
        End Get
    End Property
    

    ''' <summary>
    ''' Explicit ruling first, then the Add-mode emptiness test shared by the text fields.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Add mode an unnamed delegate type is hidden, so only the configured slots
                    ' appear.
                    If Me.ViewMode = eViewMode.Add Then
                        Select Case ServiceType_DelegateType1
                            Case ""
                                Return False
                            Case Else
                                Return True
                        End Select
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Second delegate type column, 50-character limit.
    ''' </summary>
    <Xperios.Core.VSEditor("tblServiceType","DelegateType2",MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DelegateType2 Value)"
            End If
            ' Nothing when no record is loaded.
            Return ServiceType_ServiceTypeLK?.DelegateType2
        End Get
    End Property
    ''' <summary>
    ''' Caption key "DelegateType2", fallback "Delegate Type 2".
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType2_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ServiceType_DelegateType2", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("DelegateType2", "Delegate Type 2")
            End If
            Return dsc
        End Get
    End Property
    

    ''' <summary>
    ''' Same visibility rule as DelegateType1.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Add mode: empty or Nothing hides, otherwise shown.
                    If Me.ViewMode = eViewMode.Add Then
                        Select Case ServiceType_DelegateType2
                            Case ""
                                Return False
                            Case Else
                                Return True
                        End Select
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Third delegate type column, 50-character limit.
    ''' </summary>
    <Xperios.Core.VSEditor("tblServiceType","DelegateType3",MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType3 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DelegateType3 Value)"
            End If
            ' Nothing when no record is loaded.
            Return ServiceType_ServiceTypeLK?.DelegateType3
        End Get
    End Property
    ''' <summary>
    ''' Caption key "DelegateType3", fallback "Delegate Type 3".
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType3_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ServiceType_DelegateType3", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("DelegateType3", "Delegate Type 3")
            End If
            Return dsc
        End Get
    End Property
    

    ''' <summary>
    ''' Same visibility rule as the other delegate types.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Add mode hides an empty slot; other modes always show it unless the hook
                    ' says Hide.
                    If Me.ViewMode = eViewMode.Add Then
                        Select Case ServiceType_DelegateType3
                            Case ""
                                Return False
                            Case Else
                                Return True
                        End Select
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Fourth delegate type column, 50-character limit.
    ''' </summary>
    <Xperios.Core.VSEditor("tblServiceType","DelegateType4",MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType4 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DelegateType4 Value)"
            End If
            ' Nothing when no record is loaded.
            Return ServiceType_ServiceTypeLK?.DelegateType4
        End Get
    End Property
    ''' <summary>
    ''' Caption key "DelegateType4", fallback "Delegate Type 4".
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType4_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ServiceType_DelegateType4", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("DelegateType4", "Delegate Type 4")
            End If
            Return dsc
        End Get
    End Property
    

    ''' <summary>
    ''' Same visibility rule as the other delegate types.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Add-mode example: "" gives False, any non-empty name gives True.
                    If Me.ViewMode = eViewMode.Add Then
                        Select Case ServiceType_DelegateType4
                            Case ""
                                Return False
                            Case Else
                                Return True
                        End Select
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag from column "ShowInCatalog".
    ''' </summary>
    <Xperios.Core.VSEditor("tblServiceType","ShowInCatalog")>
    Public ReadOnly Property ServiceType_ShowInCatalog As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' A missing record reads as False, the same as a stored False.
            Return If(ServiceType_ServiceTypeLK?.ShowInCatalog, False)
        End Get
    End Property
    ''' <summary>
    ''' Caption key "ShowInCatalog", fallback "Show In Catalog".
    ''' </summary>
    Public ReadOnly Property ServiceType_ShowInCatalog_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ServiceType_ShowInCatalog", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("ShowInCatalog", "Show In Catalog")
            End If
            Return dsc
        End Get
    End Property
    

    ''' <summary>
    ''' Shown by default in every mode, since a Boolean has no empty state here.
    ''' </summary>
    Public ReadOnly Property ServiceType_ShowInCatalog_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ShowInCatalog")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid from column "NoteOfInterestArea", passed through like Manager.
    ''' </summary>
    <Xperios.Core.VSEditor("tblServiceType","NoteOfInterestArea")>
    Public ReadOnly Property ServiceType_NoteOfInterestArea As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nothing when the record is missing or the value is unset.
            Return ServiceType_ServiceTypeLK?.NoteOfInterestArea
        End Get
    End Property
    ''' <summary>
    ''' Caption key "NoteOfInterestArea", fallback "Note Of Interest Area", unless the hook supplies
    ''' its own text.
    ''' </summary>
    Public ReadOnly Property ServiceType_NoteOfInterestArea_Label() As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ServiceType_NoteOfInterestArea", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("NoteOfInterestArea", "Note Of Interest Area")
            End If
            Return dsc
        End Get
    End Property

End Class
