Imports Tortenix.Xperios.Core

Partial Public Class NonWorkingTimeViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> TermsAndConditionsURL</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Visible() As Boolean
        Get
            'Get Field Visible
            Select Case Me.UserCodeCheckVisibility("ServiceType_TermsAndConditionsURL")
                ' User code decides first through the key "ServiceType_TermsAndConditionsURL".
                ' Hide and Show override the view-mode default below. Any other result falls
                ' through to the final Return False, so an unexpected enum value hides the field.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    'Return False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Return True
                    Return True
                ' With no user rule, View mode hides the URL when it has no content, and every
                ' other mode shows it even when blank. VB's = treats Nothing as equal to "", so a
                ' URL of Nothing is hidden the same way as an empty one.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Return default Visibility
                    If (Me.ViewMode = DataProxyEnums.ViewModeEnum.View) Then
                        'Examine if value has conent
                        If (Me.ServiceType_TermsAndConditionsURL = "") Then
                            'Return False
                            Return False
                        End If
                        'Return True
                        Return True
                    Else
                        'Return True
                        Return True
                    End If
            End Select

            'Hide by Default
            Return False
        End Get
    End Property

    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> TermsAndConditions</para>
    ''' <para><b>Column Label:</b> Terms And Conditions</para>
    ''' </summary>
    <VSEditor("tblServiceType", "TermsAndConditions", MaxLength:=10000)>
    Public ReadOnly Property ServiceType_TermsAndConditions() As String
        Get
            'Examine if Design Mode
            If Bootstrapper.IsDesignMode Then
                ' The designer gets a fixed non-empty placeholder, so the View-mode content check
                ' keeps the field visible at design time. At runtime there is no fallback: with no
                ' linked service type this returns Nothing, not "".
                Return "(TermsAndConditions Value)"
            End If

            'Return Table Value
            Return Me.ServiceType_ServiceTypeLK?.TermsAndConditions
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> TermsAndConditions</para>
    ''' <para><b>Column Label:</b> Terms And Conditions</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_TermsAndConditions_Label() As String
        Get
            'Get User Label Dsc
            Dim labelDsc As String = ""

            'Try to get User Label Dsc
            If (Me.UserGetLabelDsc("ServiceType_TermsAndConditions", labelDsc) = False) Then
                'Return Default Language String
                Return XperiosLanguage.GetLanguageString("TermsAndConditions", "Terms And Conditions")
            End If

            'Return Label Dsc
            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> TermsAndConditions</para>
    ''' <para><b>Column Label:</b> Terms And Conditions</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_TermsAndConditions_Visible() As Boolean
        Get
            'Get Field Visible
            Select Case Me.UserCodeCheckVisibility("ServiceType_TermsAndConditions")
                ' A Hide or Show from user code applies in every view mode, whether the terms text
                ' is filled or empty.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    'Return False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Return True
                    Return True
                ' In View mode, terms text of Nothing or "" hides the field. The comparison is
                ' exact, so text made only of spaces still counts as content and stays visible.
                ' Other modes always show it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Return default Visibility
                    If (Me.ViewMode = DataProxyEnums.ViewModeEnum.View) Then
                        'Examine if value has conent
                        If (Me.ServiceType_TermsAndConditions = "") Then
                            'Return False
                            Return False
                        End If
                        'Return True
                        Return True
                    Else
                        'Return True
                        Return True
                    End If
            End Select

            'Hide by Default
            Return False
        End Get
    End Property

    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> FromEmail</para>
    ''' <para><b>Column Label:</b> From Email</para>
    ''' </summary>
    <VSEditor("tblServiceType", "FromEmail", MaxLength:=128)>
    Public ReadOnly Property ServiceType_FromEmail() As String
        Get
            'Examine if Design Mode
            If Bootstrapper.IsDesignMode Then
                ' At design time a placeholder stands in for the sender address. At runtime the
                ' stored value is passed through with no format check, and Nothing comes back when
                ' no service type is linked.
                Return "(FromEmail Value)"
            End If

            'Return Table Value
            Return Me.ServiceType_ServiceTypeLK?.FromEmail
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> FromEmail</para>
    ''' <para><b>Column Label:</b> From Email</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_FromEmail_Label() As String
        Get
            'Get User Label Dsc
            Dim labelDsc As String = ""

            'Try to get User Label Dsc
            If (Me.UserGetLabelDsc("ServiceType_FromEmail", labelDsc) = False) Then
                'Return Default Language String
                Return XperiosLanguage.GetLanguageString("FromEmail", "From Email")
            End If

            'Return Label Dsc
            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> FromEmail</para>
    ''' <para><b>Column Label:</b> From Email</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_FromEmail_Visible() As Boolean
        Get
            'Get Field Visible
            Select Case Me.UserCodeCheckVisibility("ServiceType_FromEmail")
                ' User code wins over the default for the sender address. Only Hide, Show and
                ' Notspecified are handled; anything else ends at Return False.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    'Return False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Return True
                    Return True
                ' A missing sender address is hidden only in View mode. Edit and other modes show
                ' the field even when it is blank.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Return default Visibility
                    If (Me.ViewMode = DataProxyEnums.ViewModeEnum.View) Then
                        'Examine if value has conent
                        If (Me.ServiceType_FromEmail = "") Then
                            'Return False
                            Return False
                        End If
                        'Return True
                        Return True
                    Else
                        'Return True
                        Return True
                    End If
            End Select

            'Hide by Default
            Return False
        End Get
    End Property

    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> ReplyEmail</para>
    ''' <para><b>Column Label:</b> Reply Email</para>
    ''' </summary>
    <VSEditor("tblServiceType", "ReplyEmail", MaxLength:=128)>
    Public ReadOnly Property ServiceType_ReplyEmail() As String
        Get
            'Examine if Design Mode
            If Bootstrapper.IsDesignMode Then
                ' Design-time placeholder for the reply address. At runtime Nothing is returned
                ' when no service type is linked, because the null-conditional read has no
                ' fallback.
                Return "(ReplyEmail Value)"
            End If

            'Return Table Value
            Return Me.ServiceType_ServiceTypeLK?.ReplyEmail
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> ReplyEmail</para>
    ''' <para><b>Column Label:</b> Reply Email</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_ReplyEmail_Label() As String
        Get
            'Get User Label Dsc
            Dim labelDsc As String = ""

            'Try to get User Label Dsc
            If (Me.UserGetLabelDsc("ServiceType_ReplyEmail", labelDsc) = False) Then
                'Return Default Language String
                Return XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
            End If

            'Return Label Dsc
            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> ReplyEmail</para>
    ''' <para><b>Column Label:</b> Reply Email</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_ReplyEmail_Visible() As Boolean
        Get
            'Get Field Visible
            Select Case Me.UserCodeCheckVisibility("ServiceType_ReplyEmail")
                ' An explicit Hide or Show for the reply address skips the content check below.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    'Return False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Return True
                    Return True
                ' In View mode a reply address that is Nothing or "" hides the field. In every
                ' other mode the field is shown regardless of content.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Return default Visibility
                    If (Me.ViewMode = DataProxyEnums.ViewModeEnum.View) Then
                        'Examine if value has conent
                        If (Me.ServiceType_ReplyEmail = "") Then
                            'Return False
                            Return False
                        End If
                        'Return True
                        Return True
                    Else
                        'Return True
                        Return True
                    End If
            End Select

            'Hide by Default
            Return False
        End Get
    End Property

    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> EnquiryTelNo</para>
    ''' <para><b>Column Label:</b> Enquiry Tel No</para>
    ''' </summary>
    <VSEditor("tblServiceType", "EnquiryTelNo", MaxLength:=30)>
    Public ReadOnly Property ServiceType_EnquiryTelNo() As String
        Get
            'Examine if Design Mode
            If Bootstrapper.IsDesignMode Then
                ' Design-time placeholder for the enquiry phone. The editor attribute caps it at
                ' 30 characters. Nothing is returned at runtime when no service type is linked.
                Return "(EnquiryTelNo Value)"
            End If

            'Return Table Value
            Return Me.ServiceType_ServiceTypeLK?.EnquiryTelNo
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> EnquiryTelNo</para>
    ''' <para><b>Column Label:</b> Enquiry Tel No</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_EnquiryTelNo_Label() As String
        Get
            'Get User Label Dsc
            Dim labelDsc As String = ""

            'Try to get User Label Dsc
            If (Me.UserGetLabelDsc("ServiceType_EnquiryTelNo", labelDsc) = False) Then
                'Return Default Language String
                Return XperiosLanguage.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
            End If

            'Return Label Dsc
            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> EnquiryTelNo</para>
    ''' <para><b>Column Label:</b> Enquiry Tel No</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_EnquiryTelNo_Visible() As Boolean
        Get
            'Get Field Visible
            Select Case Me.UserCodeCheckVisibility("ServiceType_EnquiryTelNo")
                ' User code can force the enquiry phone on or off in any mode. An unhandled result
                ' falls through to the hide-by-default return.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    'Return False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Return True
                    Return True
                ' With no user rule, an empty or missing phone number is hidden only in View mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Return default Visibility
                    If (Me.ViewMode = DataProxyEnums.ViewModeEnum.View) Then
                        'Examine if value has conent
                        If (Me.ServiceType_EnquiryTelNo = "") Then
                            'Return False
                            Return False
                        End If
                        'Return True
                        Return True
                    Else
                        'Return True
                        Return True
                    End If
            End Select

            'Hide by Default
            Return False
        End Get
    End Property

    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> OfferDiscountCodes</para>
    ''' <para><b>Column Label:</b> Offer Discount Codes</para>
    ''' </summary>
    <VSEditor("tblServiceType", "OfferDiscountCodes")>
    Public ReadOnly Property ServiceType_OfferDiscountCodes() As Boolean
        Get
            'Examine if Design Mode
            If Bootstrapper.IsDesignMode Then
                ' The designer sees this flag as False. At runtime the If() fallback also gives
                ' False when no service type is linked, so an unlinked record looks the same as
                ' one with the flag off.
                Return False
            End If

            'Return Table Value
            Return If(Me.ServiceType_ServiceTypeLK?.OfferDiscountCodes, False)
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> OfferDiscountCodes</para>
    ''' <para><b>Column Label:</b> Offer Discount Codes</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferDiscountCodes_Label() As String
        Get
            'Get User Label Dsc
            Dim labelDsc As String = ""

            'Try to get User Label Dsc
            If (Me.UserGetLabelDsc("ServiceType_OfferDiscountCodes", labelDsc) = False) Then
                'Return Default Language String
                Return XperiosLanguage.GetLanguageString("OfferDiscountCodes", "Offer Discount Codes")
            End If

            'Return Label Dsc
            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> OfferDiscountCodes</para>
    ''' <para><b>Column Label:</b> Offer Discount Codes</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferDiscountCodes_Visible() As Boolean
        Get
            'Get Field Visible
            Select Case Me.UserCodeCheckVisibility("ServiceType_OfferDiscountCodes")
                ' Hide and Show from user code take priority over the always-show default below.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    'Return False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Return True
                    Return True
                ' Unlike the text fields, an unspecified rule shows this flag in every mode. That
                ' includes View mode with a False value, since both the Search branch and the path
                ' after it return True.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = DataProxyEnums.ViewModeEnum.Search) Then
                        Return True
                    End If

                    Return True
            End Select

            'Hide by Default
            Return False
        End Get
    End Property

    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> DaysOffersOpen</para>
    ''' <para><b>Column Label:</b> Days Offers Open</para>
    ''' </summary>
    <VSEditor("tblServiceType", "DaysOffersOpen")>
    Public ReadOnly Property ServiceType_DaysOffersOpen() As Byte
        Get
            'Examine if Design Mode
            If Bootstrapper.IsDesignMode Then
                ' The designer shows 1, while an unlinked record yields 0 at runtime, so
                ' design-time previews never show the zero case. The value is a Byte, so it ranges
                ' from 0 to 255.
                Return 1
            End If

            'Return Table Value
            Return If(Me.ServiceType_ServiceTypeLK?.DaysOffersOpen, CByte(0))
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> DaysOffersOpen</para>
    ''' <para><b>Column Label:</b> Days Offers Open</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysOffersOpen_Label() As String
        Get
            'Get User Label Dsc
            Dim labelDsc As String = ""

            'Try to get User Label Dsc
            If (Me.UserGetLabelDsc("ServiceType_DaysOffersOpen", labelDsc) = False) Then
                'Return Default Language String
                Return XperiosLanguage.GetLanguageString("DaysOffersOpen", "Days Offers Open")
            End If

            'Return Label Dsc
            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> DaysOffersOpen</para>
    ''' <para><b>Column Label:</b> Days Offers Open</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysOffersOpen_Visible() As Boolean
        Get
            'Get Field Visible
            Select Case Me.UserCodeCheckVisibility("ServiceType_DaysOffersOpen")
                ' A user rule can hide or show the offer period. Any result other than the three
                ' handled values ends at Return False.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    'Return False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Return True
                    Return True
                ' With no user rule the offer period is shown in every mode, so a value of 0 is
                ' still displayed in View mode rather than treated as empty.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = DataProxyEnums.ViewModeEnum.Search) Then
                        Return True
                    End If

                    Return True
            End Select

            'Hide by Default
            Return False
        End Get
    End Property

    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> OfferOpenPeriodText</para>
    ''' <para><b>Column Label:</b> Offer Open Period Text</para>
    ''' </summary>
    <VSEditor("tblServiceType", "OfferOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferOpenPeriodText() As String
        Get
            'Examine if Design Mode
            If Bootstrapper.IsDesignMode Then
                ' Design-time placeholder for the offer period text. The editor attribute caps it
                ' at 4000 characters. Nothing is returned at runtime when no service type is
                ' linked.
                Return "(OfferOpenPeriodText Value)"
            End If

            'Return Table Value
            Return Me.ServiceType_ServiceTypeLK?.OfferOpenPeriodText
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> OfferOpenPeriodText</para>
    ''' <para><b>Column Label:</b> Offer Open Period Text</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferOpenPeriodText_Label() As String
        Get
            'Get User Label Dsc
            Dim labelDsc As String = ""

            'Try to get User Label Dsc
            If (Me.UserGetLabelDsc("ServiceType_OfferOpenPeriodText", labelDsc) = False) Then
                'Return Default Language String
                Return XperiosLanguage.GetLanguageString("OfferOpenPeriodText", "Offer Open Period Text")
            End If

            'Return Label Dsc
            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> OfferOpenPeriodText</para>
    ''' <para><b>Column Label:</b> Offer Open Period Text</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferOpenPeriodText_Visible() As Boolean
        Get
            'Get Field Visible
            Select Case Me.UserCodeCheckVisibility("ServiceType_OfferOpenPeriodText")
                ' User code can force the offer period text on or off, bypassing the content
                ' check.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    'Return False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Return True
                    Return True
                ' In View mode, offer period text that is Nothing or "" hides the field. Other
                ' modes show it even when blank.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Return default Visibility
                    If (Me.ViewMode = DataProxyEnums.ViewModeEnum.View) Then
                        'Examine if value has conent
                        If (Me.ServiceType_OfferOpenPeriodText = "") Then
                            'Return False
                            Return False
                        End If
                        'Return True
                        Return True
                    Else
                        'Return True
                        Return True
                    End If
            End Select

            'Hide by Default
            Return False
        End Get
    End Property

    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> OfferNotificationFrequency</para>
    ''' <para><b>Column Label:</b> Offer Notification Frequency</para>
    ''' </summary>
    <VSEditor("tblServiceType", "OfferNotificationFrequency")>
    Public ReadOnly Property ServiceType_OfferNotificationFrequency() As Byte
        Get
            'Examine if Design Mode
            If Bootstrapper.IsDesignMode Then
                ' The designer shows 1, while a runtime record with no linked service type yields
                ' 0. The Byte type limits the value to 0 to 255.
                Return 1
            End If

            'Return Table Value
            Return If(Me.ServiceType_ServiceTypeLK?.OfferNotificationFrequency, CByte(0))
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> OfferNotificationFrequency</para>
    ''' <para><b>Column Label:</b> Offer Notification Frequency</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferNotificationFrequency_Label() As String
        Get
            'Get User Label Dsc
            Dim labelDsc As String = ""

            'Try to get User Label Dsc
            If (Me.UserGetLabelDsc("ServiceType_OfferNotificationFrequency", labelDsc) = False) Then
                'Return Default Language String
                Return XperiosLanguage.GetLanguageString("OfferNotificationFrequency", "Offer Notification Frequency")
            End If

            'Return Label Dsc
            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> OfferNotificationFrequency</para>
    ''' <para><b>Column Label:</b> Offer Notification Frequency</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferNotificationFrequency_Visible() As Boolean
        Get
            'Get Field Visible
            Select Case Me.UserCodeCheckVisibility("ServiceType_OfferNotificationFrequency")
                ' Hide and Show from user code override the always-show default for the offer
                ' notification frequency.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    'Return False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Return True
                    Return True
                ' With no user rule this field is shown in all modes. A frequency of 0 is not
                ' treated as empty, unlike the string fields.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = DataProxyEnums.ViewModeEnum.Search) Then
                        Return True
                    End If

                    Return True
            End Select

            'Hide by Default
            Return False
        End Get
    End Property

    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> DaysInvitesOpen</para>
    ''' <para><b>Column Label:</b> Days Invites Open</para>
    ''' </summary>
    <VSEditor("tblServiceType", "DaysInvitesOpen")>
    Public ReadOnly Property ServiceType_DaysInvitesOpen() As Byte
        Get
            'Examine if Design Mode
            If Bootstrapper.IsDesignMode Then
                ' The designer shows 1 for the invite period; runtime falls back to 0 when no
                ' service type is linked. As a Byte it holds 0 to 255.
                Return 1
            End If

            'Return Table Value
            Return If(Me.ServiceType_ServiceTypeLK?.DaysInvitesOpen, CByte(0))
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> DaysInvitesOpen</para>
    ''' <para><b>Column Label:</b> Days Invites Open</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysInvitesOpen_Label() As String
        Get
            'Get User Label Dsc
            Dim labelDsc As String = ""

            'Try to get User Label Dsc
            If (Me.UserGetLabelDsc("ServiceType_DaysInvitesOpen", labelDsc) = False) Then
                'Return Default Language String
                Return XperiosLanguage.GetLanguageString("DaysInvitesOpen", "Days Invites Open")
            End If

            'Return Label Dsc
            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> DaysInvitesOpen</para>
    ''' <para><b>Column Label:</b> Days Invites Open</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysInvitesOpen_Visible() As Boolean
        Get
            'Get Field Visible
            Select Case Me.UserCodeCheckVisibility("ServiceType_DaysInvitesOpen")
                ' User code can hide or show the invite period in any mode. An unhandled result
                ' falls through to Return False.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    'Return False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Return True
                    Return True
                ' The invite period is shown in every mode when unspecified, including View mode
                ' with a value of 0.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = DataProxyEnums.ViewModeEnum.Search) Then
                        Return True
                    End If

                    Return True
            End Select

            'Hide by Default
            Return False
        End Get
    End Property

    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> InviteOpenPeriodText</para>
    ''' <para><b>Column Label:</b> Invite Open Period Text</para>
    ''' </summary>
    <VSEditor("tblServiceType", "InviteOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText() As String
        Get
            'Examine if Design Mode
            If Bootstrapper.IsDesignMode Then
                ' Design-time placeholder for the invite period text, capped at 4000 characters by
                ' the editor attribute. Nothing is returned at runtime when no service type is
                ' linked.
                Return "(InviteOpenPeriodText Value)"
            End If

            'Return Table Value
            Return Me.ServiceType_ServiceTypeLK?.InviteOpenPeriodText
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> InviteOpenPeriodText</para>
    ''' <para><b>Column Label:</b> Invite Open Period Text</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Label() As String
        Get
            'Get User Label Dsc
            Dim labelDsc As String = ""

            'Try to get User Label Dsc
            If (Me.UserGetLabelDsc("ServiceType_InviteOpenPeriodText", labelDsc) = False) Then
                'Return Default Language String
                Return XperiosLanguage.GetLanguageString("InviteOpenPeriodText", "Invite Open Period Text")
            End If

            'Return Label Dsc
            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> InviteOpenPeriodText</para>
    ''' <para><b>Column Label:</b> Invite Open Period Text</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Visible() As Boolean
        Get
            'Get Field Visible
            Select Case Me.UserCodeCheckVisibility("ServiceType_InviteOpenPeriodText")
                ' An explicit Hide or Show for the invite period text skips the View-mode content
                ' check.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    'Return False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Return True
                    Return True
                ' In View mode, invite period text that is Nothing or "" hides the field. Every
                ' other mode shows it regardless of content.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Return default Visibility
                    If (Me.ViewMode = DataProxyEnums.ViewModeEnum.View) Then
                        'Examine if value has conent
                        If (Me.ServiceType_InviteOpenPeriodText = "") Then
                            'Return False
                            Return False
                        End If
                        'Return True
                        Return True
                    Else
                        'Return True
                        Return True
                    End If
            End Select

            'Hide by Default
            Return False
        End Get
    End Property

    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> InviteNotificationFrequency</para>
    ''' <para><b>Column Label:</b> Invite Notification Frequency</para>
    ''' </summary>
    <VSEditor("tblServiceType", "InviteNotificationFrequency")>
    Public ReadOnly Property ServiceType_InviteNotificationFrequency() As Byte
        Get
            'Examine if Design Mode
            If Bootstrapper.IsDesignMode Then
                ' The designer shows 1; runtime falls back to 0 when no service type is linked. As
                ' a Byte the value stays within 0 to 255.
                Return 1
            End If

            'Return Table Value
            Return If(Me.ServiceType_ServiceTypeLK?.InviteNotificationFrequency, CByte(0))
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> InviteNotificationFrequency</para>
    ''' <para><b>Column Label:</b> Invite Notification Frequency</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_InviteNotificationFrequency_Label() As String
        Get
            'Get User Label Dsc
            Dim labelDsc As String = ""

            'Try to get User Label Dsc
            If (Me.UserGetLabelDsc("ServiceType_InviteNotificationFrequency", labelDsc) = False) Then
                'Return Default Language String
                Return XperiosLanguage.GetLanguageString("InviteNotificationFrequency", "Invite Notification Frequency")
            End If

            'Return Label Dsc
            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> InviteNotificationFrequency</para>
    ''' <para><b>Column Label:</b> Invite Notification Frequency</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_InviteNotificationFrequency_Visible() As Boolean
        Get
            'Get Field Visible
            Select Case Me.UserCodeCheckVisibility("ServiceType_InviteNotificationFrequency")
                ' User code takes priority for the invite notification frequency. Anything other
                ' than Hide, Show or Notspecified ends at Return False.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    'Return False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Return True
                    Return True
                ' With no user rule the invite notification frequency is shown in every mode, and
                ' a value of 0 is displayed rather than hidden.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = DataProxyEnums.ViewModeEnum.Search) Then
                        Return True
                    End If

                    Return True
            End Select

            'Hide by Default
            Return False
        End Get
    End Property

    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> Manager</para>
    ''' <para><b>Column Label:</b> Manager</para>
    ''' </summary>
    <VSEditor("tblServiceType", "Manager")>
    Public ReadOnly Property ServiceType_Manager() As Guid?
        Get
            'Examine if Design Mode
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a non-null Guid, so HasValue is true and the View-mode check
                ' keeps the field visible in the designer. At runtime Nothing comes back when no
                ' service type is linked or no manager is stored.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            'Return Table Value
            Return Me.ServiceType_ServiceTypeLK?.Manager
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> Manager</para>
    ''' <para><b>Column Label:</b> Manager</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_Manager_Label() As String
        Get
            'Get User Label Dsc
            Dim labelDsc As String = ""

            'Try to get User Label Dsc
            If (Me.UserGetLabelDsc("ServiceType_Manager", labelDsc) = False) Then
                'Return Default Language String
                Return XperiosLanguage.GetLanguageString("Manager", "Manager")
            End If

            'Return Label Dsc
            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> Manager</para>
    ''' <para><b>Column Label:</b> Manager</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_Manager_Visible() As Boolean
        Get
            'Get Field Visible
            Select Case Me.UserCodeCheckVisibility("ServiceType_Manager")
                ' A user Hide or Show for the manager overrides the HasValue test below.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    'Return False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Return True
                    Return True
                ' In View mode only a missing Guid hides the manager field; any non-null Guid
                ' counts as content. Other modes show the field even with no manager set.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Return default Visibility
                    If (Me.ViewMode = DataProxyEnums.ViewModeEnum.View) Then
                        'Examine if value has conent
                        If (Me.ServiceType_Manager.HasValue = False) Then
                            'Return False
                            Return False
                        End If
                        'Return True
                        Return True
                    Else
                        'Return True
                        Return True
                    End If
            End Select

            'Hide by Default
            Return False
        End Get
    End Property

    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> AssistantManager</para>
    ''' <para><b>Column Label:</b> Assistant Manager</para>
    ''' </summary>
    <VSEditor("tblServiceType", "AssistantManager")>
    Public ReadOnly Property ServiceType_AssistantManager() As Guid?
        Get
            'Examine if Design Mode
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a non-null Guid so the assistant manager field passes the
                ' HasValue check. At runtime the value is Nothing when there is no linked service
                ' type or no assistant manager.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            'Return Table Value
            Return Me.ServiceType_ServiceTypeLK?.AssistantManager
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> AssistantManager</para>
    ''' <para><b>Column Label:</b> Assistant Manager</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_AssistantManager_Label() As String
        Get
            'Get User Label Dsc
            Dim labelDsc As String = ""

            'Try to get User Label Dsc
            If (Me.UserGetLabelDsc("ServiceType_AssistantManager", labelDsc) = False) Then
                'Return Default Language String
                Return XperiosLanguage.GetLanguageString("AssistantManager", "Assistant Manager")
            End If

            'Return Label Dsc
            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> AssistantManager</para>
    ''' <para><b>Column Label:</b> Assistant Manager</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_AssistantManager_Visible() As Boolean
        Get
            'Get Field Visible
            Select Case Me.UserCodeCheckVisibility("ServiceType_AssistantManager")
                ' User code can force the assistant manager field on or off in any mode. An
                ' unhandled result hides it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    'Return False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Return True
                    Return True
                ' In View mode the assistant manager is hidden only when no Guid is present. Every
                ' other mode shows the field.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Return default Visibility
                    If (Me.ViewMode = DataProxyEnums.ViewModeEnum.View) Then
                        'Examine if value has conent
                        If (Me.ServiceType_AssistantManager.HasValue = False) Then
                            'Return False
                            Return False
                        End If
                        'Return True
                        Return True
                    Else
                        'Return True
                        Return True
                    End If
            End Select

            'Hide by Default
            Return False
        End Get
    End Property

    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> BookingType</para>
    ''' <para><b>Column Label:</b> Booking Type</para>
    ''' </summary>
    <VSEditor("tblServiceType", "BookingType")>
    Public ReadOnly Property ServiceType_BookingType() As Integer
        Get
            'Examine if Design Mode
            If Bootstrapper.IsDesignMode Then
                ' The designer returns 0. The formatted value maps 0 to "Individual", and the
                ' View-mode visibility check treats 0 as empty.
                Return 0
            End If

            'Return Table Value
            Return If(Me.ServiceType_ServiceTypeLK?.BookingType, 0)
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> BookingType</para>
    ''' <para><b>Column Label:</b> Booking Type</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Formatted() As String
        Get
            'Get Formatted Value
            Dim formattedValue As String = ""

            'Try to get Formatted Value
            If (Me.UserGetFormattedValue("ServiceType_BookingType", formattedValue) = False) Then
                'Return default Formatted Value
                Select Case Me.ServiceType_BookingType
                    ' User formatting through "ServiceType_BookingType" takes priority, and these
                    ' fixed texts apply only when it reports no value. They do not go through
                    ' XperiosLanguage, unlike the labels. Codes 0, 1 and 2 match the Individual,
                    ' Groups and List option properties below.
                    Case 0
                        'Set Formatted Value
                        formattedValue = "Individual"
                    ' Code 1 is the Groups option.
                    Case 1
                        'Set Formatted Value
                        formattedValue = "Groups"
                    ' Code 2 is the List option.
                    Case 2
                        'Set Formatted Value
                        formattedValue = "List"
                    ' Any other code, for example 3 or a negative number, formats as "" rather
                    ' than raising an error.
                    Case Else
                        'Set Formatted Value
                        formattedValue = ""
                End Select
            End If

            'Return Formatted Value
            Return formattedValue
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> BookingType</para>
    ''' <para><b>Column Label:</b> Booking Type</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Label() As String
        Get
            'Get User Label Dsc
            Dim labelDsc As String = ""

            'Try to get User Label Dsc
            If (Me.UserGetLabelDsc("ServiceType_BookingType", labelDsc) = False) Then
                'Return Default Language String
                Return XperiosLanguage.GetLanguageString("BookingType", "Booking Type")
            End If

            'Return Label Dsc
            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> BookingType</para>
    ''' <para><b>Column Label:</b> Booking Type</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Visible() As Boolean
        Get
            'Get Field Visible
            Select Case Me.UserCodeCheckVisibility("ServiceType_BookingType")
                ' A user Hide or Show for the booking type overrides the zero check below.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    'Return False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Return True
                    Return True
                ' In View mode a code of 0 counts as no content. A service type whose booking type
                ' is Individual therefore hides this field, the same as a record with no linked
                ' service type, which also yields 0. Other modes always show it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Return default Visibility
                    If (Me.ViewMode = DataProxyEnums.ViewModeEnum.View) Then
                        'Examine if value has conent
                        If (Me.ServiceType_BookingType = 0) Then
                            'Return False
                            Return False
                        End If
                        'Return True
                        Return True
                    Else
                        'Return True
                        Return True
                    End If
            End Select

            'Hide by Default
            Return False
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> BookingType</para>
    ''' <para><b>Column Label:</b> Booking Type</para>
    ''' <para><b>Value:</b> 0 (Individual)</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Individual_Visible() As Boolean
        Get
            'Get Field Visible
            Select Case Me.UserCodeCheckVisibility("ServiceType_BookingType_Individual")
                ' Visibility of the Individual option (value 0). This check never looks at the
                ' current booking type or the view mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    'Return False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Return True
                    Return True
                ' With no user rule the Individual option is always offered. Only the final Return
                ' False covers results outside the three handled values.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Return True
                    Return True
            End Select

            'Expressions not met
            Return False
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> BookingType</para>
    ''' <para><b>Column Label:</b> Booking Type</para>
    ''' <para><b>Value:</b> 1 (Groups)</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Groups_Visible() As Boolean
        Get
            'Get Field Visible
            Select Case Me.UserCodeCheckVisibility("ServiceType_BookingType_Groups")
                ' Visibility of the Groups option (value 1). A user Hide removes only this option,
                ' not the booking type field.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    'Return False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Return True
                    Return True
                ' With no user rule the Groups option is always shown, in every view mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Return True
                    Return True
            End Select

            'Expressions not met
            Return False
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> BookingType</para>
    ''' <para><b>Column Label:</b> Booking Type</para>
    ''' <para><b>Value:</b> 2 (List)</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_List_Visible() As Boolean
        Get
            'Get Field Visible
            Select Case Me.UserCodeCheckVisibility("ServiceType_BookingType_List")
                ' Visibility of the List option (value 2). It is independent of the other two
                ' options and of the stored booking type.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    'Return False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Return True
                    Return True
                ' With no user rule the List option is always shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Return True
                    Return True
            End Select

            'Expressions not met
            Return False
        End Get
    End Property

    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> DelegateType1</para>
    ''' <para><b>Column Label:</b> Delegate Type 1</para>
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType1", maxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType1() As String
        Get
            'Examine if Design Mode
            If Bootstrapper.IsDesignMode Then
                ' Design-time placeholder for the first delegate type, capped at 50 characters by
                ' the editor attribute. Nothing is returned at runtime when no service type is
                ' linked.
                Return "(DelegateType1 Value)"
            End If

            'Return Table Value
            Return Me.ServiceType_ServiceTypeLK?.DelegateType1
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> DelegateType1</para>
    ''' <para><b>Column Label:</b> Delegate Type 1</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType1_Label() As String
        Get
            'Get User Label Dsc
            Dim labelDsc As String = ""

            'Try to get User Label Dsc
            If (Me.UserGetLabelDsc("ServiceType_DelegateType1", labelDsc) = False) Then
                'Return Default Language String
                Return XperiosLanguage.GetLanguageString("DelegateType1", "Delegate Type 1")
            End If

            'Return Label Dsc
            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> DelegateType1</para>
    ''' <para><b>Column Label:</b> Delegate Type 1</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType1_Visible() As Boolean
        Get
            'Get Field Visible
            Select Case Me.UserCodeCheckVisibility("ServiceType_DelegateType1")
                ' User code can hide or show the first delegate type in any mode. Unhandled
                ' results fall through to Return False.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    'Return False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Return True
                    Return True
                ' In View mode a first delegate type of Nothing or "" is hidden. Other modes show
                ' the field even when blank.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Return default Visibility
                    If (Me.ViewMode = DataProxyEnums.ViewModeEnum.View) Then
                        'Examine if value has conent
                        If (Me.ServiceType_DelegateType1 = "") Then
                            'Return False
                            Return False
                        End If
                        'Return True
                        Return True
                    Else
                        'Return True
                        Return True
                    End If
            End Select

            'Hide by Default
            Return False
        End Get
    End Property

    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> DelegateType2</para>
    ''' <para><b>Column Label:</b> Delegate Type 2</para>
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType2", maxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType2() As String
        Get
            'Examine if Design Mode
            If Bootstrapper.IsDesignMode Then
                ' Design-time placeholder for the second delegate type. Nothing is returned at
                ' runtime when no service type is linked.
                Return "(DelegateType2 Value)"
            End If

            'Return Table Value
            Return Me.ServiceType_ServiceTypeLK?.DelegateType2
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> DelegateType2</para>
    ''' <para><b>Column Label:</b> Delegate Type 2</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType2_Label() As String
        Get
            'Get User Label Dsc
            Dim labelDsc As String = ""

            'Try to get User Label Dsc
            If (Me.UserGetLabelDsc("ServiceType_DelegateType2", labelDsc) = False) Then
                'Return Default Language String
                Return XperiosLanguage.GetLanguageString("DelegateType2", "Delegate Type 2")
            End If

            'Return Label Dsc
            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> DelegateType2</para>
    ''' <para><b>Column Label:</b> Delegate Type 2</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType2_Visible() As Boolean
        Get
            'Get Field Visible
            Select Case Me.UserCodeCheckVisibility("ServiceType_DelegateType2")
                ' An explicit Hide or Show for the second delegate type skips the content check.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    'Return False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Return True
                    Return True
                ' The second delegate type is hidden in View mode only when it is Nothing or "".
                ' Each delegate type is checked on its own, so a blank second one can be hidden
                ' while the third is shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Return default Visibility
                    If (Me.ViewMode = DataProxyEnums.ViewModeEnum.View) Then
                        'Examine if value has conent
                        If (Me.ServiceType_DelegateType2 = "") Then
                            'Return False
                            Return False
                        End If
                        'Return True
                        Return True
                    Else
                        'Return True
                        Return True
                    End If
            End Select

            'Hide by Default
            Return False
        End Get
    End Property

    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> DelegateType3</para>
    ''' <para><b>Column Label:</b> Delegate Type 3</para>
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType3", maxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType3() As String
        Get
            'Examine if Design Mode
            If Bootstrapper.IsDesignMode Then
                ' Design-time placeholder for the third delegate type, capped at 50 characters.
                ' Nothing is returned at runtime when no service type is linked.
                Return "(DelegateType3 Value)"
            End If

            'Return Table Value
            Return Me.ServiceType_ServiceTypeLK?.DelegateType3
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> DelegateType3</para>
    ''' <para><b>Column Label:</b> Delegate Type 3</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType3_Label() As String
        Get
            'Get User Label Dsc
            Dim labelDsc As String = ""

            'Try to get User Label Dsc
            If (Me.UserGetLabelDsc("ServiceType_DelegateType3", labelDsc) = False) Then
                'Return Default Language String
                Return XperiosLanguage.GetLanguageString("DelegateType3", "Delegate Type 3")
            End If

            'Return Label Dsc
            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> DelegateType3</para>
    ''' <para><b>Column Label:</b> Delegate Type 3</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType3_Visible() As Boolean
        Get
            'Get Field Visible
            Select Case Me.UserCodeCheckVisibility("ServiceType_DelegateType3")
                ' User code takes priority for the third delegate type in every mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    'Return False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Return True
                    Return True
                ' In View mode a third delegate type of Nothing or "" hides the field. Every other
                ' mode shows it regardless of content.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Return default Visibility
                    If (Me.ViewMode = DataProxyEnums.ViewModeEnum.View) Then
                        'Examine if value has conent
                        If (Me.ServiceType_DelegateType3 = "") Then
                            'Return False
                            Return False
                        End If
                        'Return True
                        Return True
                    Else
                        'Return True
                        Return True
                    End If
            End Select

            'Hide by Default
            Return False
        End Get
    End Property

    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> DelegateType4</para>
    ''' <para><b>Column Label:</b> Delegate Type 4</para>
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType4", maxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType4() As String
        Get
            'Examine if Design Mode
            If Bootstrapper.IsDesignMode Then
                ' Design-time placeholder for the fourth delegate type. Nothing is returned at
                ' runtime when no service type is linked.
                Return "(DelegateType4 Value)"
            End If

            'Return Table Value
            Return Me.ServiceType_ServiceTypeLK?.DelegateType4
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> DelegateType4</para>
    ''' <para><b>Column Label:</b> Delegate Type 4</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType4_Label() As String
        Get
            'Get User Label Dsc
            Dim labelDsc As String = ""

            'Try to get User Label Dsc
            If (Me.UserGetLabelDsc("ServiceType_DelegateType4", labelDsc) = False) Then
                'Return Default Language String
                Return XperiosLanguage.GetLanguageString("DelegateType4", "Delegate Type 4")
            End If

            'Return Label Dsc
            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> DelegateType4</para>
    ''' <para><b>Column Label:</b> Delegate Type 4</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType4_Visible() As Boolean
        Get
            'Get Field Visible
            Select Case Me.UserCodeCheckVisibility("ServiceType_DelegateType4")
                ' A user Hide or Show for the fourth delegate type overrides the View-mode
                ' default. Other results end at Return False.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    'Return False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    'Return True
                    Return True
                ' In View mode the fourth delegate type is hidden when it is Nothing or "". Other
                ' modes always show it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Return default Visibility
                    If (Me.ViewMode = DataProxyEnums.ViewModeEnum.View) Then
                        'Examine if value has conent
                        If (Me.ServiceType_DelegateType4 = "") Then
                            'Return False
                            Return False
                        End If
                        'Return True
                        Return True
                    Else
                        'Return True
                        Return True
                    End If
            End Select

            'Hide by Default
            Return False
        End Get
    End Property

    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> ShowInCatalog</para>
    ''' <para><b>Column Label:</b> Show In Catalog</para>
    ''' </summary>
    <VSEditor("tblServiceType", "ShowInCatalog")>
    Public ReadOnly Property ServiceType_ShowInCatalog() As Boolean
        Get
            'Examine if Design Mode
            If Bootstrapper.IsDesignMode Then
                ' The designer sees False. At runtime the If() fallback also gives False when no
                ' service type is linked, so an unlinked record reads the same as one not shown in
                ' the catalogue.
                Return False
            End If

            'Return Table Value
            Return If(Me.ServiceType_ServiceTypeLK?.ShowInCatalog, False)
        End Get
    End Property
    ''' <summary>
    ''' <para><b>Table Name:</b> tblServiceType</para>
    ''' <para><b>Table Label:</b> Service Type</para>
    ''' <para><b>Column Name:</b> ShowInCatalog</para>
    ''' <para><b>Column Label:</b> Show In Catalog</para>
    ''' </summary>
    Public ReadOnly Property ServiceType_ShowInCatalog_Label() As String
        Get
            'Get User Label Dsc
            Dim labelDsc As String = ""

            'Try to get User Label Dsc
            If (Me.UserGetLabelDsc("ServiceType_ShowInCatalog", labelDsc) = False) Then
                'Return Default Language String
                Return XperiosLanguage.GetLanguageString("ShowInCatalog", "Show In Catalog")
            End If

            'Return Label Dsc
            Return labelDsc
        End Get
    End Property

End Class
