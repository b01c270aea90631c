' Presents the hire's linked service type as read-only fields for display, each with a value, a
' label and a visibility flag, and gives the booking type a formatted text as well. Each value is
' read from ServiceType_ServiceTypeLK with the null-conditional operator, except when
' Bootstrapper.IsDesignMode is set, where a fixed placeholder is returned. Labels first ask
' UserGetLabelDsc for an override and otherwise fall back to XperiosLanguage.GetLanguageString.
' Visibility first asks UserCodeCheckVisibility with the same "ServiceType_" key; ViewMode decides
' only when the answer is Notspecified. No getter stores anything, so every read recomputes from
' the lookup and the overrides.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Localisation

Partial Public Class HireViewModel


    ''' <summary>
    ''' Label pattern used by every field in this class part. UserGetLabelDsc fills result through
    ''' its ByRef argument and returns True when it supplied a label. On False, the text comes from
    ''' XperiosLanguage.GetLanguageString, called with the column name without the "ServiceType_"
    ''' prefix and an English phrase as its second argument, here "ServiceTypeCategory" and "Service
    ''' Type Category".
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Label As String
        Get
            Dim result As String = ""
            ' The override key keeps the "ServiceType_" prefix but the language key drops it, so
            ' renaming a field means changing both strings in step.
            If Not Me.UserGetLabelDsc("ServiceType_ServiceTypeCategory", result) Then result = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Visibility pattern used by the fields below. A Hide or Show answer from
    ''' UserCodeCheckVisibility wins outright, Notspecified hands the decision to ViewMode, and any
    ''' other enum value gives False. For this field every ViewMode branch returns True, so without
    ''' an override it is always shown.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Each branch covers only its own view mode. Any mode that is not named,
                    ' Undefined included, falls to the Else branch, so changing one branch leaves
                    ' the other modes as they are.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeType.ReadOnly : Return True
                        Case TortenixCoreEnums.ViewModeType.ReadWrite : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VSEditor ties the property to column ServiceTypeFullDsc of tblServiceType and passes
    ''' MaxLength 10000. The property has no setter, so this class only reads the value.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeFullDsc", MaxLength:=10000)>
    Public ReadOnly Property ServiceType_ServiceTypeFullDsc As String
        Get
            ' In design mode the getter returns a literal that names the column, so a designer has
            ' sample text without a loaded service type. At run time the value is read from the
            ' lookup instead.
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeFullDsc Value)"
            Else
                ' The ?. operator yields Nothing when ServiceType_ServiceTypeLK is Nothing, so
                ' callers get either the service type's text or Nothing.
                Return ServiceType_ServiceTypeLK?.ServiceTypeFullDsc
            End If

        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_ServiceTypeFullDsc", result) Then result = XperiosLanguage.GetLanguageString("ServiceTypeFullDsc", "Service Type Full")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Visibility that depends on the value. It follows the same override rule as above, but an
    ''' Undefined view mode adds a test on the field's content.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ServiceTypeFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In Undefined mode the description shows only when it has text. VB's <>
                        ' treats a Nothing string as equal to "", so a missing service type also
                        ' hides it. For example, with Undefined mode and a Nothing description the
                        ' result is False, while ReadOnly mode returns True whatever the value.
                        Case TortenixCoreEnums.ViewModeType.Undefined : Return ServiceType_ServiceTypeFullDsc <> ""
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Column LedgerCode of tblServiceType. This property is declared as Guid, whereas Department,
    ''' Manager and AssistantManager are declared as Guid?.
    ''' </summary>
    <VSEditor("tblServiceType", "LedgerCode")>
    Public ReadOnly Property ServiceType_LedgerCode As Guid
        Get
            ' Design mode returns a fixed Guid parsed from a literal, so the lookup is never
            ' touched there.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return ServiceType_ServiceTypeLK?.LedgerCode

            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_LedgerCode_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_LedgerCode", result) Then result = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' The ledger code visibility has no test on the value: under Notspecified every view mode
    ''' shows it.
    ''' </summary>
    Public ReadOnly Property ServiceType_LedgerCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeType.ReadOnly : Return True
                        Case TortenixCoreEnums.ViewModeType.ReadWrite : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Department is Guid?, so a missing service type and an unset department both come back as
    ''' Nothing. The visibility check below relies on that.
    ''' </summary>
    <VSEditor("tblServiceType", "Department")>
    Public ReadOnly Property ServiceType_Department As Guid?
        Get
            ' The design-mode Guid is a real value, not Nothing, so the Undefined-mode test below
            ' shows the field at design time.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return ServiceType_ServiceTypeLK?.Department

            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_Department_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_Department", result) Then result = XperiosLanguage.GetLanguageString("Department", "Department")
            Return result
        End Get
    End Property
    Public ReadOnly Property ServiceType_Department_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_Department")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In Undefined mode the department shows only when it has a value. Every
                        ' other view mode shows it regardless.
                        Case TortenixCoreEnums.ViewModeType.Undefined : Return ServiceType_Department IsNot Nothing
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same value pattern as ServiceType_ServiceTypeFullDsc, with MaxLength 200 on the editor
    ''' attribute. The getter passes the text through as stored and does not apply that length.
    ''' </summary>
    <VSEditor("tblServiceType", "TermsAndConditionsURL", MaxLength:=200)>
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
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_TermsAndConditionsURL", result) Then result = XperiosLanguage.GetLanguageString("TermsAndConditionsURL", "Terms And Conditions URL")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' The Undefined-mode rule matches the description field: the URL is hidden when it is empty or
    ''' Nothing and shown in every other view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_TermsAndConditionsURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeType.Undefined : Return ServiceType_TermsAndConditionsURL <> ""
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Long text column with MaxLength 10000. It is read in the same way, with a named placeholder
    ''' at design time.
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
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_TermsAndConditions", result) Then result = XperiosLanguage.GetLanguageString("TermsAndConditions", "Terms And Conditions")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' In Undefined mode the terms text shows only when it is non-empty, and a Nothing from a
    ''' missing service type counts as empty.
    ''' </summary>
    Public ReadOnly Property ServiceType_TermsAndConditions_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_TermsAndConditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeType.Undefined : Return ServiceType_TermsAndConditions <> ""
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Sender address column with MaxLength 128. At run time it is passed through from the lookup,
    ''' or Nothing when there is no service type.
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
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_FromEmail", result) Then result = XperiosLanguage.GetLanguageString("FromEmail", "From Email")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' In Undefined mode the field is hidden when it has no text. Otherwise the override or the
    ''' view mode decides.
    ''' </summary>
    Public ReadOnly Property ServiceType_FromEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_FromEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeType.Undefined : Return ServiceType_FromEmail <> ""
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Reply address column with MaxLength 128, following the same pattern as FromEmail.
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
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_ReplyEmail", result) Then result = XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Same empty-text rule for the Undefined view mode as the other string fields.
    ''' </summary>
    Public ReadOnly Property ServiceType_ReplyEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ReplyEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeType.Undefined : Return ServiceType_ReplyEmail <> ""
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Telephone column with MaxLength 30. It is read as text, and nothing here checks its format.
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
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_EnquiryTelNo", result) Then result = XperiosLanguage.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' In Undefined mode the number shows only when it has text.
    ''' </summary>
    Public ReadOnly Property ServiceType_EnquiryTelNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_EnquiryTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeType.Undefined : Return ServiceType_EnquiryTelNo <> ""
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Boolean flag column. Design mode returns False rather than a placeholder text.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferDiscountCodes")>
    Public ReadOnly Property ServiceType_OfferDiscountCodes As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return ServiceType_ServiceTypeLK?.OfferDiscountCodes

            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferDiscountCodes_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_OfferDiscountCodes", result) Then result = XperiosLanguage.GetLanguageString("OfferDiscountCodes", "Offer Discount Codes")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' The visibility does not look at the flag's value: under Notspecified it is shown in every
    ''' view mode, so a False flag is still displayed.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferDiscountCodes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_OfferDiscountCodes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeType.ReadOnly : Return True
                        Case TortenixCoreEnums.ViewModeType.ReadWrite : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Byte column. Design mode returns 1 as sample data.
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
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_DaysOffersOpen", result) Then result = XperiosLanguage.GetLanguageString("DaysOffersOpen", "Days Offers Open")

            Return result
        End Get
    End Property
    ''' <summary>
    ''' There is no test on the value, so a stored 0 days is still shown under Notspecified.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysOffersOpen_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_DaysOffersOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeType.ReadOnly : Return True
                        Case TortenixCoreEnums.ViewModeType.ReadWrite : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Text column with MaxLength 4000, read like the other strings.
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
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_OfferOpenPeriodText", result) Then result = XperiosLanguage.GetLanguageString("OfferOpenPeriodText", "Offer Open Period Text")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Hidden in Undefined mode when the text is empty or Nothing.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferOpenPeriodText_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_OfferOpenPeriodText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeType.Undefined : Return ServiceType_OfferOpenPeriodText <> ""
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Byte column that follows the DaysOffersOpen pattern, with 1 at design time.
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
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_OfferNotificationFrequency", result) Then result = XperiosLanguage.GetLanguageString("OfferNotificationFrequency", "Offer Notification Frequency")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Always shown under Notspecified, whatever the frequency value.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferNotificationFrequency_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_OfferNotificationFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeType.ReadOnly : Return True
                        Case TortenixCoreEnums.ViewModeType.ReadWrite : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Byte column read like DaysOffersOpen, with 1 at design time.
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
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_DaysInvitesOpen", result) Then result = XperiosLanguage.GetLanguageString("DaysInvitesOpen", "Days Invites Open")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Shown in every view mode unless an override hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysInvitesOpen_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_DaysInvitesOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeType.ReadOnly : Return True
                        Case TortenixCoreEnums.ViewModeType.ReadWrite : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Text column with MaxLength 4000, the counterpart of OfferOpenPeriodText.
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
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_InviteOpenPeriodText", result) Then result = XperiosLanguage.GetLanguageString("InviteOpenPeriodText", "Invite Open Period Text")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Same empty-text rule for the Undefined view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_InviteOpenPeriodText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeType.Undefined : Return ServiceType_InviteOpenPeriodText <> ""
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Byte column read like OfferNotificationFrequency.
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
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_InviteNotificationFrequency", result) Then result = XperiosLanguage.GetLanguageString("InviteNotificationFrequency", "Invite Notification Frequency")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' No test on the value, so an override is the only way to hide it.
    ''' </summary>
    Public ReadOnly Property ServiceType_InviteNotificationFrequency_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_InviteNotificationFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeType.ReadOnly : Return True
                        Case TortenixCoreEnums.ViewModeType.ReadWrite : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid column. A missing service type or an unset manager gives Nothing.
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
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_Manager", result) Then result = XperiosLanguage.GetLanguageString("Manager", "Manager")
            Return result
        End Get
    End Property
    Public ReadOnly Property ServiceType_Manager_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_Manager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In Undefined mode the manager shows only when a Guid is present. At
                        ' design time the parsed literal counts as present.
                        Case TortenixCoreEnums.ViewModeType.Undefined : Return ServiceType_Manager IsNot Nothing
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same nullable Guid pattern as Manager.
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
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_AssistantManager", result) Then result = XperiosLanguage.GetLanguageString("AssistantManager", "Assistant Manager")
            Return result
        End Get
    End Property
    Public ReadOnly Property ServiceType_AssistantManager_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_AssistantManager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Hidden in Undefined mode when no assistant manager is set.
                        Case TortenixCoreEnums.ViewModeType.Undefined : Return ServiceType_AssistantManager IsNot Nothing
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Integer code column. Design mode returns 0, which ServiceType_BookingType_Formatted turns
    ''' into "Individual".
    ''' </summary>
    <VSEditor("tblServiceType", "BookingType")>
    Public ReadOnly Property ServiceType_BookingType As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 0
            Else
                Return ServiceType_ServiceTypeLK?.BookingType
            End If
        End Get
    End Property

    ''' <summary>
    ''' UserGetFormattedValue is asked first, and its ByRef text is returned when it reports True.
    ''' Otherwise codes 0, 1 and 2 map to fixed words and any other code gives an empty string. For
    ''' example, a code of 2 with no override gives "List", and 7 gives "". Unlike the labels, these
    ''' words are not passed through XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Formatted As String
        Get
            Dim formattedValue As String = ""
            If Not Me.UserGetFormattedValue("ServiceType_BookingType", formattedValue) Then
                ' The code is read through ServiceType_BookingType, so in design mode this branch
                ' sees 0.
                Select Case Me.ServiceType_BookingType
                    Case 0 : Return "Individual"
                    Case 1 : Return "Groups"
                    Case 2 : Return "List"
                    Case Else : Return ""
                End Select
            Else
                Return formattedValue
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_BookingType_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_BookingType", result) Then result = XperiosLanguage.GetLanguageString("BookingType", "Booking Type")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' The booking type field uses the general override rule, with a value test only for Undefined
    ''' mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_BookingType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In Undefined mode only a non-zero code shows the field. So an Individual
                        ' booking (code 0) is hidden there, while Groups (1) and List (2) are
                        ' shown. Other view modes always show it.
                        Case TortenixCoreEnums.ViewModeType.Undefined : Return Me.ServiceType_BookingType <> 0
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the single Individual option. Only UserCodeCheckVisibility counts, ViewMode is
    ''' never consulted, and Notspecified means shown.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Individual_Visible As Boolean
        Get
            ' The key differs from the field's key, so an override can hide this one choice while
            ' the booking type field itself stays visible.
            Select Case Me.UserCodeCheckVisibility("ServiceType_BookingType_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Groups option, with the same override-only rule as Individual and its own key.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Groups_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_BookingType_Groups")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' List option. It is shown unless UserCodeCheckVisibility returns Hide or a value outside the
    ''' three handled ones.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_List_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_BookingType_List")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' String column with MaxLength 50. It follows the placeholder-or-lookup pattern of the other
    ''' text fields.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DelegateType1 Value)"
            Else
                Return ServiceType_ServiceTypeLK?.DelegateType1
            End If
        End Get
    End Property
    ''' <summary>
    ''' The fallback label uses the key "DelegateType1" with the text "Delegate Type 1" when
    ''' UserGetLabelDsc supplies nothing.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType1_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_DelegateType1", result) Then result = XperiosLanguage.GetLanguageString("DelegateType1", "Delegate Type 1")
            Return result
        End Get
    End Property

End Class
