' Exposes, for a discount code view, read-only copies of fields taken from the related service
' type record reached through ServiceType_ServiceTypeLK, most of them paired with a label property
' and a visibility property. Value getters return fixed placeholder values in design mode.
' Otherwise they read the field through a null-conditional, so a missing service type record
' yields Nothing or a numeric or Boolean default. Label getters first let UserGetLabelDsc supply
' an override and only then fall back to XperiosLanguage. Visibility getters obey an explicit Hide
' or Show from UserCodeCheckVisibility, and for Notspecified decide by ViewMode. Nothing is
' cached, so every read recomputes from the current record.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DiscountCodeViewModel

    ''' <summary>
    ''' Label for the ledger code field. UserGetLabelDsc is asked first under the key
    ''' ServiceType_LedgerCode, and the language lookup runs only when it returns False.
    ''' </summary>
    Public ReadOnly Property ServiceType_LedgerCode_Label As String
        Get
            ' Starts empty so that label always has a defined value before being handed to
            ' UserGetLabelDsc.
            Dim label As String = ""
            ' The Then branch is empty, so a True result keeps whatever label holds after the
            ' call. Only a False result reaches the XperiosLanguage fallback.
            If UserGetLabelDsc("ServiceType_LedgerCode", label) Then
            Else
                ' Fallback path: the key LedgerCode is passed together with the English text
                ' "Ledger Code" as the second argument.
                label = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return label
        End Get
    End Property


    ''' <summary>
    ''' Ledger code visibility. This is the same three-way check the other fields use, but the
    ''' Notspecified branch ends in True whatever the view mode is.
    ''' </summary>
    Public ReadOnly Property ServiceType_LedgerCode_Visible As Boolean
        Get
            ' The key matches the label key, so one user-code entry name governs both the caption
            ' and the visibility of this field.
            Dim vis = UserCodeCheckVisibility("ServiceType_LedgerCode")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select holds only Case Else, so ViewMode is read but cannot change
                    ' the outcome. Notspecified therefore always means visible.
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select

                ' Reached only for a CheckVisibilityEnum value other than Hide, Show or
                ' Notspecified.
                Case Else : Return False ' default behaviour is to hide it 
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Department value. It is a nullable Guid, so an absent department or an absent service type
    ''' record both come back as Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "Department")>
    Public ReadOnly Property ServiceType_Department As Nullable(Of Guid)
        Get

            ' Design mode gets a real Guid rather than Nothing. The View-mode check in
            ' ServiceType_Department_Visible therefore sees a value and keeps the field shown at
            ' design time.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' The ?. operator short-circuits when ServiceType_ServiceTypeLK is Nothing, so the
            ' getter returns Nothing instead of throwing.
            Return Me.ServiceType_ServiceTypeLK?.Department
        End Get
    End Property


    ''' <summary>
    ''' Department caption: the override from UserGetLabelDsc wins, otherwise the language lookup
    ''' with "Department" as the default text.
    ''' </summary>
    Public ReadOnly Property ServiceType_Department_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ServiceType_Department", label) Then
            Else
                label = XperiosLanguage.GetLanguageString("Department", "Department")
            End If
            Return label
        End Get
    End Property


    ''' <summary>
    ''' Department visibility. When nothing is specified, the field is hidden only in View mode and
    ''' only when the value is Nothing. In every other mode it is shown even when empty.
    ''' </summary>
    Public ReadOnly Property ServiceType_Department_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_Department")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Auto hide when empty in view mode
                    Select Case Me.ViewMode
                        Case DBViewModeEnum.View
                            ' This reads ServiceType_Department, so a missing service type record
                            ' also hides the field here, because the null-conditional gives
                            ' Nothing.
                            If (Me.ServiceType_Department Is Nothing) Then Return False


                            Return True

                        Case Else : Return True
                    End Select

                Case Else : Return False ' default behaviour is to hide it 
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Terms and conditions URL text. The attribute carries MaxLength 200 for this column.
    ''' </summary>
    <VSEditor("tblServiceType", "TermsAndConditionsURL", MaxLength:=200)>
    Public ReadOnly Property ServiceType_TermsAndConditionsURL As String
        Get

            ' Design mode returns a bracketed placeholder naming the field, so a designer sees
            ' non-empty text and the View-mode empty check does not hide it.
            If Bootstrapper.IsDesignMode Then
                Return "(TermsAndConditionsURL Value)"
            End If

            ' Returns Nothing when no service type record is attached.
            Return Me.ServiceType_ServiceTypeLK?.TermsAndConditionsURL
        End Get
    End Property


    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ServiceType_TermsAndConditionsURL", label) Then
            Else
                label = XperiosLanguage.GetLanguageString("TermsAndConditionsURL", "Terms And Conditions URL")
            End If
            Return label
        End Get
    End Property


    ''' <summary>
    ''' URL visibility. With Notspecified, View mode hides the field when the text is empty, and any
    ''' other mode shows it.
    ''' </summary>
    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_TermsAndConditionsURL")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case DBViewModeEnum.View
                            ' VB's = operator treats Nothing as equal to "", so both a blank URL
                            ' and a missing record (which gives Nothing) hide the field here.
                            If (Me.ServiceType_TermsAndConditionsURL = "") Then Return False

                            Return True

                        Case Else : Return True
                    End Select

                Case Else : Return False ' default behaviour is to hide it 
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Full terms and conditions text, with MaxLength 10000 in its attribute. It follows the same
    ''' design-mode and null-conditional pattern as the URL.
    ''' </summary>
    <VSEditor("tblServiceType", "TermsAndConditions", MaxLength:=10000)>
    Public ReadOnly Property ServiceType_TermsAndConditions As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(TermsAndConditions Value)"
            End If

            ' Yields Nothing when ServiceType_ServiceTypeLK is Nothing.
            Return Me.ServiceType_ServiceTypeLK?.TermsAndConditions
        End Get
    End Property


    ''' <summary>
    ''' Caption key TermsAndConditions. The UserGetLabelDsc override is checked before the language
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property ServiceType_TermsAndConditions_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ServiceType_TermsAndConditions", label) Then
            Else
                label = XperiosLanguage.GetLanguageString("TermsAndConditions", "Terms And Conditions")
            End If
            Return label
        End Get
    End Property


    ''' <summary>
    ''' Terms text visibility: an explicit Hide or Show wins, otherwise the field is hidden in View
    ''' mode when the text is empty or Nothing.
    ''' </summary>
    Public ReadOnly Property ServiceType_TermsAndConditions_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_TermsAndConditions")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case DBViewModeEnum.View
                            ' Both Nothing and "" satisfy this comparison under VB string
                            ' equality.
                            If (Me.ServiceType_TermsAndConditions = "") Then Return False

                            Return True

                        Case Else : Return True
                    End Select

                Case Else : Return False ' default behaviour is to hide it 
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Sender email value, with MaxLength 128 in the attribute.
    ''' </summary>
    <VSEditor("tblServiceType", "FromEmail", MaxLength:=128)>
    Public ReadOnly Property ServiceType_FromEmail As String
        Get

            ' Placeholder text keeps the field non-empty, and therefore visible, at design time.
            If Bootstrapper.IsDesignMode Then
                Return "(FromEmail Value)"
            End If

            ' No service type record means Nothing, which the visibility check below treats as
            ' empty.
            Return Me.ServiceType_ServiceTypeLK?.FromEmail
        End Get
    End Property


    Public ReadOnly Property ServiceType_FromEmail_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ServiceType_FromEmail", label) Then
            Else
                label = XperiosLanguage.GetLanguageString("FromEmail", "From Email")
            End If
            Return label
        End Get
    End Property


    ''' <summary>
    ''' FromEmail visibility follows the hide-when-empty-in-View rule. For example, a record whose
    ''' FromEmail is "" gives False in View mode but True in other modes.
    ''' </summary>
    Public ReadOnly Property ServiceType_FromEmail_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_FromEmail")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case DBViewModeEnum.View
                            ' Compares the computed property, so the same design-mode and
                            ' missing-record handling applies here.
                            If (Me.ServiceType_FromEmail = "") Then Return False

                            Return True

                        Case Else : Return True
                    End Select

                Case Else : Return False ' default behaviour is to hide it 
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reply email value, MaxLength 128. It is structured like the sender email.
    ''' </summary>
    <VSEditor("tblServiceType", "ReplyEmail", MaxLength:=128)>
    Public ReadOnly Property ServiceType_ReplyEmail As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(ReplyEmail Value)"
            End If

            ' Returns Nothing when there is no service type record.
            Return Me.ServiceType_ServiceTypeLK?.ReplyEmail
        End Get
    End Property


    Public ReadOnly Property ServiceType_ReplyEmail_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ServiceType_ReplyEmail", label) Then
            Else
                label = XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
            End If
            Return label
        End Get
    End Property


    ''' <summary>
    ''' ReplyEmail visibility: an explicit setting first, then hidden in View mode when the text is
    ''' empty or Nothing.
    ''' </summary>
    Public ReadOnly Property ServiceType_ReplyEmail_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_ReplyEmail")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case DBViewModeEnum.View
                            ' An unset ReplyEmail is hidden only in View mode, and the Case Else
                            ' below keeps it visible elsewhere.
                            If (Me.ServiceType_ReplyEmail = "") Then Return False

                            Return True

                        Case Else : Return True
                    End Select

                Case Else : Return False ' default behaviour is to hide it 
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Enquiry telephone number text, MaxLength 30. It is read through the same null-conditional
    ''' access.
    ''' </summary>
    <VSEditor("tblServiceType", "EnquiryTelNo", MaxLength:=30)>
    Public ReadOnly Property ServiceType_EnquiryTelNo As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(EnquiryTelNo Value)"
            End If

            ' Nothing when ServiceType_ServiceTypeLK is Nothing.
            Return Me.ServiceType_ServiceTypeLK?.EnquiryTelNo
        End Get
    End Property


    Public ReadOnly Property ServiceType_EnquiryTelNo_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ServiceType_EnquiryTelNo", label) Then
            Else
                label = XperiosLanguage.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
            End If
            Return label
        End Get
    End Property


    ''' <summary>
    ''' Telephone number visibility uses the empty-in-View rule, so a blank number is hidden only
    ''' when ViewMode is View.
    ''' </summary>
    Public ReadOnly Property ServiceType_EnquiryTelNo_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_EnquiryTelNo")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case DBViewModeEnum.View
                            ' Nothing and "" both count as empty under VB's = comparison.
                            If (Me.ServiceType_EnquiryTelNo = "") Then Return False

                            Return True

                        Case Else : Return True
                    End Select

                Case Else : Return False ' default behaviour is to hide it 
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Boolean flag. Design mode and a missing service type record both yield False.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferDiscountCodes")>
    Public ReadOnly Property ServiceType_OfferDiscountCodes As Boolean
        Get

            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            ' The two-argument If returns False when the null-conditional gives Nothing. For
            ' example, a missing service type record makes the left side Nothing, so the result is
            ' False.
            Return If(Me.ServiceType_ServiceTypeLK?.OfferDiscountCodes, False)
        End Get
    End Property


    ''' <summary>
    ''' Caption for the offer discount codes flag, with the usual override-then-language order.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferDiscountCodes_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ServiceType_OfferDiscountCodes", label) Then
            Else
                label = XperiosLanguage.GetLanguageString("OfferDiscountCodes", "Offer Discount Codes")
            End If
            Return label
        End Get
    End Property


    ''' <summary>
    ''' Flag visibility. Notspecified means visible in every mode, because a Boolean has no empty
    ''' state to hide on. A False flag still shows in View mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferDiscountCodes_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_OfferDiscountCodes")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Views on
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select

                Case Else : Return False ' default behaviour is to hide it 
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Byte count of days. Design mode returns 1, and a missing service type record returns 0
    ''' through the If fallback.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysOffersOpen")>
    Public ReadOnly Property ServiceType_DaysOffersOpen As Byte
        Get

            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' When the record is absent, the null-conditional yields Nothing and the If
            ' substitutes 0.
            Return If(Me.ServiceType_ServiceTypeLK?.DaysOffersOpen, 0)
        End Get
    End Property


    ''' <summary>
    ''' Caption key DaysOffersOpen. It uses the same label lookup order as every other field here.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysOffersOpen_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ServiceType_DaysOffersOpen", label) Then
            Else
                label = XperiosLanguage.GetLanguageString("DaysOffersOpen", "Days Offers Open")
            End If
            Return label
        End Get
    End Property


    ''' <summary>
    ''' No zero check is applied, so a count of 0 stays visible in View mode when visibility is
    ''' Notspecified.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysOffersOpen_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_DaysOffersOpen")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Views on
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select

                Case Else : Return False ' default behaviour is to hide it 
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Offer open period text, MaxLength 4000, read the same way as the other string fields.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferOpenPeriodText As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(OfferOpenPeriodText Value)"
            End If

            ' Nothing when no service type record is attached.
            Return Me.ServiceType_ServiceTypeLK?.OfferOpenPeriodText
        End Get
    End Property


    Public ReadOnly Property ServiceType_OfferOpenPeriodText_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ServiceType_OfferOpenPeriodText", label) Then
            Else
                label = XperiosLanguage.GetLanguageString("OfferOpenPeriodText", "Offer Open Period Text")
            End If
            Return label
        End Get
    End Property


    ''' <summary>
    ''' Hidden in View mode when the text is empty or Nothing, and shown in every other mode unless
    ''' overridden.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferOpenPeriodText_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_OfferOpenPeriodText")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case DBViewModeEnum.View
                            ' VB string equality makes a missing record and an empty text behave
                            ' the same here.
                            If (Me.ServiceType_OfferOpenPeriodText = "") Then Return False

                            Return True

                        Case Else : Return True
                    End Select

                Case Else : Return False ' default behaviour is to hide it 
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Byte frequency value, with 1 in design mode and 0 when no record exists.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferNotificationFrequency")>
    Public ReadOnly Property ServiceType_OfferNotificationFrequency As Byte
        Get

            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' The two-argument If turns a Nothing from the null-conditional into 0.
            Return If(Me.ServiceType_ServiceTypeLK?.OfferNotificationFrequency, 0)
        End Get
    End Property


    Public ReadOnly Property ServiceType_OfferNotificationFrequency_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ServiceType_OfferNotificationFrequency", label) Then
            Else
                label = XperiosLanguage.GetLanguageString("OfferNotificationFrequency", "Offer Notification Frequency")
            End If
            Return label
        End Get
    End Property


    ''' <summary>
    ''' Always visible when Notspecified; unlike the string fields, a zero value does not hide it.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferNotificationFrequency_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_OfferNotificationFrequency")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Views on
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select

                Case Else : Return False ' default behaviour is to hide it 
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Days that invites stay open. It has the same Byte pattern as DaysOffersOpen: 1 at design
    ''' time, 0 with no record.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysInvitesOpen")>
    Public ReadOnly Property ServiceType_DaysInvitesOpen As Byte
        Get

            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' The If fallback supplies 0 when ServiceType_ServiceTypeLK is Nothing.
            Return If(Me.ServiceType_ServiceTypeLK?.DaysInvitesOpen, 0)
        End Get
    End Property


    Public ReadOnly Property ServiceType_DaysInvitesOpen_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ServiceType_DaysInvitesOpen", label) Then
            Else
                label = XperiosLanguage.GetLanguageString("DaysInvitesOpen", "Days Invites Open")
            End If
            Return label
        End Get
    End Property


    ''' <summary>
    ''' Notspecified always shows the field, whatever the ViewMode or the value.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysInvitesOpen_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_DaysInvitesOpen")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Views on
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select

                Case Else : Return False ' default behaviour is to hide it 
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Invite open period text, MaxLength 4000. Design mode returns a placeholder so the field
    ''' stays visible.
    ''' </summary>
    <VSEditor("tblServiceType", "InviteOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(InviteOpenPeriodText Value)"
            End If

            ' Nothing when there is no service type record.
            Return Me.ServiceType_ServiceTypeLK?.InviteOpenPeriodText
        End Get
    End Property


    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ServiceType_InviteOpenPeriodText", label) Then
            Else
                label = XperiosLanguage.GetLanguageString("InviteOpenPeriodText", "Invite Open Period Text")
            End If
            Return label
        End Get
    End Property


    ''' <summary>
    ''' Invite period text hides in View mode when empty or Nothing, and is shown otherwise unless
    ''' explicitly hidden.
    ''' </summary>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_InviteOpenPeriodText")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case DBViewModeEnum.View
                            ' A missing record gives Nothing, which equals "" under VB comparison
                            ' and so hides the field.
                            If (Me.ServiceType_InviteOpenPeriodText = "") Then Return False

                            Return True

                        Case Else : Return True
                    End Select

                Case Else : Return False ' default behaviour is to hide it 
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Invite notification frequency as a Byte, with 1 in design mode and 0 without a record.
    ''' </summary>
    <VSEditor("tblServiceType", "InviteNotificationFrequency")>
    Public ReadOnly Property ServiceType_InviteNotificationFrequency As Byte
        Get

            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' Nothing from the null-conditional becomes 0 through the If fallback.
            Return If(Me.ServiceType_ServiceTypeLK?.InviteNotificationFrequency, 0)
        End Get
    End Property


    Public ReadOnly Property ServiceType_InviteNotificationFrequency_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ServiceType_InviteNotificationFrequency", label) Then
            Else
                label = XperiosLanguage.GetLanguageString("InviteNotificationFrequency", "Invite Notification Frequency")
            End If
            Return label
        End Get
    End Property


    ''' <summary>
    ''' No value test is made, so the field shows in every view mode when Notspecified.
    ''' </summary>
    Public ReadOnly Property ServiceType_InviteNotificationFrequency_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_InviteNotificationFrequency")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Views on
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select

                Case Else : Return False ' default behaviour is to hide it 
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Manager reference as a nullable Guid. Design mode returns a fixed Guid so the View-mode
    ''' Nothing check keeps it shown.
    ''' </summary>
    <VSEditor("tblServiceType", "Manager")>
    Public ReadOnly Property ServiceType_Manager As Nullable(Of Guid)
        Get

            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Nothing when ServiceType_ServiceTypeLK is Nothing.
            Return Me.ServiceType_ServiceTypeLK?.Manager
        End Get
    End Property


    Public ReadOnly Property ServiceType_Manager_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ServiceType_Manager", label) Then
            Else
                label = XperiosLanguage.GetLanguageString("Manager", "Manager")
            End If
            Return label
        End Get
    End Property


    ''' <summary>
    ''' Manager visibility: with Notspecified, View mode hides it when the Guid is Nothing, and
    ''' other modes always show it.
    ''' </summary>
    Public ReadOnly Property ServiceType_Manager_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_Manager")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Auto hide when empty in view mode
                    Select Case Me.ViewMode
                        Case DBViewModeEnum.View
                            ' Tests for Nothing only; any Guid value, including the design-time
                            ' one, counts as present.
                            If (Me.ServiceType_Manager Is Nothing) Then Return False


                            Return True

                        Case Else : Return True
                    End Select

                Case Else : Return False ' default behaviour is to hide it 
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Assistant manager reference, following exactly the Manager pattern.
    ''' </summary>
    <VSEditor("tblServiceType", "AssistantManager")>
    Public ReadOnly Property ServiceType_AssistantManager As Nullable(Of Guid)
        Get

            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Returns Nothing when no service type record is attached.
            Return Me.ServiceType_ServiceTypeLK?.AssistantManager
        End Get
    End Property


    Public ReadOnly Property ServiceType_AssistantManager_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ServiceType_AssistantManager", label) Then
            Else
                label = XperiosLanguage.GetLanguageString("AssistantManager", "Assistant Manager")
            End If
            Return label
        End Get
    End Property


    ''' <summary>
    ''' Hidden in View mode only when ServiceType_AssistantManager is Nothing, unless
    ''' UserCodeCheckVisibility decides explicitly.
    ''' </summary>
    Public ReadOnly Property ServiceType_AssistantManager_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_AssistantManager")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Auto hide when empty in view mode
                    Select Case Me.ViewMode
                        Case DBViewModeEnum.View
                            If (Me.ServiceType_AssistantManager Is Nothing) Then Return False


                            Return True

                        Case Else : Return True
                    End Select

                Case Else : Return False ' default behaviour is to hide it 
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Integer booking type code. Design mode and a missing service type record both give 0.
    ''' </summary>
    <VSEditor("tblServiceType", "BookingType")>
    Public ReadOnly Property ServiceType_BookingType As Integer
        Get

            If Bootstrapper.IsDesignMode Then
                Return 0
            End If

            ' The If fallback turns a Nothing from the null-conditional into 0.
            Return If(Me.ServiceType_ServiceTypeLK?.BookingType, 0)
        End Get
    End Property

    ''' <summary>
    ''' Display text for the booking type. A UserGetFormattedValue override returning True wins
    ''' outright. Otherwise codes 0, 1 and 2 map to fixed English words, and any other code gives
    ''' "". For example, code 1 gives "Groups" and code 7 gives "". A missing record reads as 0 and
    ''' shows "Individual".
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Formatted As String
        Get
            Dim str As String = ""
            ' Returns str as filled by UserGetFormattedValue, skipping the built-in mapping
            ' entirely.
            If UserGetFormattedValue("ServiceType_BookingType", str) Then Return str

            ' The mapped texts are literals here and do not pass through XperiosLanguage.
            Select Case ServiceType_BookingType

                Case 0
                    Return "Individual"

                Case 1
                    Return "Groups"

                Case 2
                    Return "List"


            End Select

            ' Reached for any code outside 0 to 2.
            Return ""
        End Get
    End Property


    Public ReadOnly Property ServiceType_BookingType_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ServiceType_BookingType", label) Then
            Else
                label = XperiosLanguage.GetLanguageString("BookingType", "Booking Type")
            End If
            Return label
        End Get
    End Property


    ''' <summary>
    ''' Booking type visibility. With Notspecified, View mode hides the field when the code is 0.
    ''' Since 0 is also the Individual code, an Individual booking type is hidden in View mode, just
    ''' like a missing record.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_BookingType")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Auto Hide 0
                    Select Case Me.ViewMode
                        Case DBViewModeEnum.View
                            ' Compares the raw Integer, not the formatted text, so a
                            ' UserGetFormattedValue override does not affect this test.
                            If (Me.ServiceType_BookingType = 0) Then Return False

                            Return True

                        Case Else : Return True
                    End Select

                Case Else : Return False ' default behaviour is to hide it 
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Individual choice, keyed ServiceType_BookingType_Individual. Notspecified
    ''' returns True without consulting ViewMode at all.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Individual_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_BookingType_Individual")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Views on
                    Return True

                Case Else : Return False ' default behaviour is to hide it 
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the Groups choice. It follows the same rule as Individual, with its own
    ''' override key.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Groups_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_BookingType_Groups")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Views on
                    Return True

                Case Else : Return False ' default behaviour is to hide it 
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the List choice. It is shown unless UserCodeCheckVisibility returns Hide or an
    ''' unlisted value.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_List_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_BookingType_List")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Views on
                    Return True

                Case Else : Return False ' default behaviour is to hide it 
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First delegate type text, MaxLength 50. Design mode gives a placeholder, and a missing
    ''' record gives Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType1 As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(DelegateType1 Value)"
            End If

            ' The null-conditional makes a missing service type record return Nothing.
            Return Me.ServiceType_ServiceTypeLK?.DelegateType1
        End Get
    End Property


    Public ReadOnly Property ServiceType_DelegateType1_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ServiceType_DelegateType1", label) Then
            Else
                label = XperiosLanguage.GetLanguageString("DelegateType1", "Delegate Type 1")
            End If
            Return label
        End Get
    End Property


    ''' <summary>
    ''' DelegateType1 visibility: with Notspecified, hidden in View mode when empty or Nothing,
    ''' otherwise shown.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType1_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_DelegateType1")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case DBViewModeEnum.View
                            ' Nothing and "" are equal under VB string comparison, so both hide
                            ' the field.
                            If (Me.ServiceType_DelegateType1 = "") Then Return False

                            Return True

                        Case Else : Return True
                    End Select

                Case Else : Return False ' default behaviour is to hide it 
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second delegate type text, MaxLength 50, with the same pattern as DelegateType1.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType2 As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(DelegateType2 Value)"
            End If

            Return Me.ServiceType_ServiceTypeLK?.DelegateType2
        End Get
    End Property


    Public ReadOnly Property ServiceType_DelegateType2_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ServiceType_DelegateType2", label) Then
            Else
                label = XperiosLanguage.GetLanguageString("DelegateType2", "Delegate Type 2")
            End If
            Return label
        End Get
    End Property


    ''' <summary>
    ''' Hidden in View mode when DelegateType2 is empty or Nothing, and visible in other modes
    ''' unless overridden.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType2_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_DelegateType2")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case DBViewModeEnum.View
                            If (Me.ServiceType_DelegateType2 = "") Then Return False

                            Return True

                        Case Else : Return True
                    End Select

                Case Else : Return False ' default behaviour is to hide it 
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Third delegate type text, MaxLength 50. Design mode returns the bracketed placeholder.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType3 As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(DelegateType3 Value)"
            End If

            ' Nothing when no service type record is attached.
            Return Me.ServiceType_ServiceTypeLK?.DelegateType3
        End Get
    End Property


    ''' <summary>
    ''' Caption key DelegateType3, with the UserGetLabelDsc override checked before the language
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType3_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ServiceType_DelegateType3", label) Then
            Else
                label = XperiosLanguage.GetLanguageString("DelegateType3", "Delegate Type 3")
            End If
            Return label
        End Get
    End Property

End Class
