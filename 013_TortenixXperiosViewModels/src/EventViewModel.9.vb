' Exposes fields of the service type lookup record (ServiceType_ServiceTypeLK) on the event view
' model, mostly as a value property, a label and a visibility flag. Value getters return fixed
' sample values when Bootstrapper.IsDesignMode is set. Otherwise they read the lookup through a
' null-conditional access, so a missing record yields Nothing, False or zero instead of an
' exception. Labels ask the UserGetLabelDsc hook first and fall back to XperiosLanguage.
' Visibility asks UserCodeCheckVisibility first; only when it answers Notspecified does a
' per-field rule run, which in SinglePage view may hide empty values.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class EventViewModel


    'Terms & Conditions
    '------------------------------------------------------------
    Public ReadOnly Property ServiceType_TermsAndConditions_Visible As Boolean
        Get
            ' The user-code hook is always consulted first, and its Show or Hide answer overrides
            ' the data-driven rule entirely, so a customised screen can force this field on or off
            ' regardless of content or view mode.
            Dim Visible_Check As CheckVisibilityEnum
            Visible_Check = UserCodeCheckVisibility("ServiceType_TermsAndConditions")
            Select Case Visible_Check
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Hide : Return False
                ' Notspecified means no user-code decision, so visibility comes from the view mode
                ' and, in SinglePage view, from whether there is any terms text to display.
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.SinglePage Then
                        ' VB's string = operator treats Nothing as equal to "", so a null terms
                        ' value counts as empty here and the field is hidden in SinglePage view.
                        If ServiceType_TermsAndConditions = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside SinglePage view the field shows even when it is empty.
                        Return True
                    End If
                ' Any enum value other than the three handled ones hides the field, so a new
                ' CheckVisibilityEnum member defaults to hidden.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    'FromEmail
    '------------------------------------------------------------
    <VSEditor("tblServiceType", "FromEmail", MaxLength:=128)>
    Public ReadOnly Property ServiceType_FromEmail As String
        Get
            ' In design mode a fixed sample string is returned so the designer has text to lay
            ' out. Being non-empty, it also keeps the SinglePage visibility rule from hiding the
            ' field there.
            If Bootstrapper.IsDesignMode Then Return "(FromEmail Value)"
            ' The ?. operator yields Nothing when no service type lookup record is loaded, so
            ' callers must accept a null address.
            Return ServiceType_ServiceTypeLK?.FromEmail
        End Get
    End Property
    ''' <summary>
    ''' Resolves the caption shown next to the from-address field.
    ''' </summary>
    Public ReadOnly Property ServiceType_FromEmail_Label As String
        Get
            Dim Result As String = ""
            ' Result starts as "" before the hook runs. When UserGetLabelDsc returns True, Result
            ' is returned exactly as it stands after the call, even if it is still empty. An empty
            ' label can therefore be forced by user code.
            If UserGetLabelDsc("ServiceType_FromEmail", Result) Then Return Result
            ' The language lookup key drops the ServiceType_ prefix, and the English text is
            ' passed as the default for when no translation is available.
            Return XperiosLanguage.GetLanguageString("FromEmail", "From Email")
        End Get
    End Property
    ''' <summary>
    ''' Example trace: the hook returns Notspecified, ViewMode is SinglePage and the lookup is
    ''' Nothing. ServiceType_FromEmail is then Nothing, Nothing = "" is True, and the field is
    ''' hidden.
    ''' </summary>
    Public ReadOnly Property ServiceType_FromEmail_Visible As Boolean
        Get
            Dim Visible_Check As CheckVisibilityEnum
            Visible_Check = UserCodeCheckVisibility("ServiceType_FromEmail")
            Select Case Visible_Check
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.SinglePage Then
                        ' This re-reads ServiceType_FromEmail, so in design mode the sample text
                        ' is what gets tested.
                        If ServiceType_FromEmail = "" Then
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

    'ReplyEmail
    '------------------------------------------------------------
    <VSEditor("tblServiceType", "ReplyEmail", MaxLength:=128)>
    Public ReadOnly Property ServiceType_ReplyEmail As String
        Get
            ' Design-mode sample text, which keeps the reply address visible in the designer.
            If Bootstrapper.IsDesignMode Then Return "(ReplyEmail Value)"
            ' Nothing when the lookup record is absent or its ReplyEmail is null.
            Return ServiceType_ServiceTypeLK?.ReplyEmail
        End Get
    End Property
    Public ReadOnly Property ServiceType_ReplyEmail_Label As String
        Get
            Dim Result As String = ""
            ' The hook's key includes the ServiceType_ prefix, while the language key on the next
            ' line does not. Renaming either one independently breaks that override path.
            If UserGetLabelDsc("ServiceType_ReplyEmail", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
        End Get
    End Property
    Public ReadOnly Property ServiceType_ReplyEmail_Visible As Boolean
        Get
            Dim Visible_Check As CheckVisibilityEnum
            Visible_Check = UserCodeCheckVisibility("ServiceType_ReplyEmail")
            Select Case Visible_Check
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.SinglePage Then
                        ' Both Nothing and "" hide the reply address in SinglePage view; a single
                        ' space does not, because no trimming happens.
                        If ServiceType_ReplyEmail = "" Then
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


    'Enquiry Tel No
    '------------------------------------------------------------
    <VSEditor("tblServiceType", "EnquiryTelNo", MaxLength:=30)>
    Public ReadOnly Property ServiceType_EnquiryTelNo As String
        Get
            ' Design-mode placeholder; the column is capped at 30 characters by the editor
            ' attribute, though this sample is not checked against that limit.
            If Bootstrapper.IsDesignMode Then Return "(EnquiryTelNo Value)"
            ' Returns the raw stored string with no formatting of the phone number.
            Return ServiceType_ServiceTypeLK?.EnquiryTelNo
        End Get
    End Property
    Public ReadOnly Property ServiceType_EnquiryTelNo_Label As String
        Get
            Dim Result As String = ""
            ' Same override order as the other labels: the user hook first, then the translated
            ' "EnquiryTelNo" string.
            If UserGetLabelDsc("ServiceType_EnquiryTelNo", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
        End Get
    End Property
    Public ReadOnly Property ServiceType_EnquiryTelNo_Visible As Boolean
        Get
            Dim Visible_Check As CheckVisibilityEnum
            Visible_Check = UserCodeCheckVisibility("ServiceType_EnquiryTelNo")
            Select Case Visible_Check
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.SinglePage Then
                        ' An empty or null enquiry number hides the field only in SinglePage view;
                        ' in other view modes it still shows as a blank field.
                        If ServiceType_EnquiryTelNo = "" Then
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


    'Offer Discount Codes
    '------------------------------------------------------------
    <VSEditor("tblServiceType", "OfferDiscountCodes")>
    Public ReadOnly Property ServiceType_OfferDiscountCodes As Boolean
        Get
            ' Design mode shows the flag as unset.
            If Bootstrapper.IsDesignMode Then Return False
            ' If(...) collapses the nullable result of ?. into a plain Boolean, so a missing
            ' lookup reads as False rather than Nothing.
            Return If(ServiceType_ServiceTypeLK?.OfferDiscountCodes, False)
        End Get
    End Property
    Public ReadOnly Property ServiceType_OfferDiscountCodes_Label As String
        Get
            Dim Result As String = ""
            ' The user hook can replace the caption; otherwise the "OfferDiscountCodes"
            ' translation or its English default is used.
            If UserGetLabelDsc("ServiceType_OfferDiscountCodes", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("OfferDiscountCodes", "Offer Discount Codes")
        End Get
    End Property
    Public ReadOnly Property ServiceType_OfferDiscountCodes_Visible As Boolean
        Get
            Dim Visible_Check As CheckVisibilityEnum
            Visible_Check = UserCodeCheckVisibility("ServiceType_OfferDiscountCodes")
            Select Case Visible_Check
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so with Notspecified the flag shows in every view
                    ' mode, including when its value is False. Unlike the string fields, a False
                    ' value never hides it.
                    If ViewMode = TortenixCoreEnums.ViewMode.SinglePage Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    'Days Offers Open
    '------------------------------------------------------------
    <VSEditor("tblServiceType", "DaysOffersOpen")>
    Public ReadOnly Property ServiceType_DaysOffersOpen As Byte
        Get
            ' Design mode returns 1 rather than 0 so the sample reads as a real day count.
            If Bootstrapper.IsDesignMode Then Return 1
            ' CByte(0) keeps the If(...) result typed as Byte; a missing lookup or a null column
            ' gives 0 days.
            Return If(ServiceType_ServiceTypeLK?.DaysOffersOpen, CByte(0))
        End Get
    End Property
    Public ReadOnly Property ServiceType_DaysOffersOpen_Label As String
        Get
            Dim Result As String = ""
            ' The label hook key matches the one used by the visibility hook for this field, so
            ' one user-code key covers both.
            If UserGetLabelDsc("ServiceType_DaysOffersOpen", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("DaysOffersOpen", "Days Offers Open")
        End Get
    End Property
    Public ReadOnly Property ServiceType_DaysOffersOpen_Visible As Boolean
        Get
            Dim Visible_Check As CheckVisibilityEnum
            Visible_Check = UserCodeCheckVisibility("ServiceType_DaysOffersOpen")
            Select Case Visible_Check
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Notspecified
                    ' No value test is made here, so a day count of 0 still shows in SinglePage
                    ' view, unlike the text fields.
                    If ViewMode = TortenixCoreEnums.ViewMode.SinglePage Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'Offer Open Period Text
    '------------------------------------------------------------
    <VSEditor("tblServiceType", "OfferOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferOpenPeriodText As String
        Get
            ' Design-mode sample text; real values may run to 4000 characters according to the
            ' editor attribute.
            If Bootstrapper.IsDesignMode Then Return "(OfferOpenPeriodText Value)"
            ' Passes the stored text through unchanged, or Nothing if there is no lookup record.
            Return ServiceType_ServiceTypeLK?.OfferOpenPeriodText
        End Get
    End Property
    Public ReadOnly Property ServiceType_OfferOpenPeriodText_Label As String
        Get
            Dim Result As String = ""
            ' If the hook answers False, the translated "OfferOpenPeriodText" string or its
            ' English default is used.
            If UserGetLabelDsc("ServiceType_OfferOpenPeriodText", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("OfferOpenPeriodText", "Offer Open Period Text")
        End Get
    End Property
    Public ReadOnly Property ServiceType_OfferOpenPeriodText_Visible As Boolean
        Get
            Dim Visible_Check As CheckVisibilityEnum
            Visible_Check = UserCodeCheckVisibility("ServiceType_OfferOpenPeriodText")
            Select Case Visible_Check
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.SinglePage Then
                        ' The period text is hidden in SinglePage view when it is empty or
                        ' Nothing, because VB string equality treats the two alike.
                        If ServiceType_OfferOpenPeriodText = "" Then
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


    'Offer Notification Frequency
    '------------------------------------------------------------
    <VSEditor("tblServiceType", "OfferNotificationFrequency")>
    Public ReadOnly Property ServiceType_OfferNotificationFrequency As Byte
        Get
            ' Design mode returns 1 as a sample frequency.
            If Bootstrapper.IsDesignMode Then Return 1
            ' Null frequency or a missing lookup becomes 0; the Byte type limits the range to 0
            ' through 255.
            Return If(ServiceType_ServiceTypeLK?.OfferNotificationFrequency, CByte(0))
        End Get
    End Property
    Public ReadOnly Property ServiceType_OfferNotificationFrequency_Label As String
        Get
            Dim Result As String = ""
            ' The caption can be overridden per field by user code through the
            ' ServiceType_OfferNotificationFrequency key.
            If UserGetLabelDsc("ServiceType_OfferNotificationFrequency", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("OfferNotificationFrequency", "Offer Notification Frequency")
        End Get
    End Property
    Public ReadOnly Property ServiceType_OfferNotificationFrequency_Visible As Boolean
        Get
            Dim Visible_Check As CheckVisibilityEnum
            Visible_Check = UserCodeCheckVisibility("ServiceType_OfferNotificationFrequency")
            Select Case Visible_Check
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Notspecified
                    ' A frequency of 0 still shows; only the user-code hook can hide this field.
                    If ViewMode = TortenixCoreEnums.ViewMode.SinglePage Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    'Days Invites Open
    '------------------------------------------------------------
    <VSEditor("tblServiceType", "DaysInvitesOpen")>
    Public ReadOnly Property ServiceType_DaysInvitesOpen As Byte
        Get
            ' Design-mode sample of one day.
            If Bootstrapper.IsDesignMode Then Return 1
            ' Same null-to-zero rule as the offer day count: Nothing from ?. becomes CByte(0).
            Return If(ServiceType_ServiceTypeLK?.DaysInvitesOpen, CByte(0))
        End Get
    End Property
    Public ReadOnly Property ServiceType_DaysInvitesOpen_Label As String
        Get
            Dim Result As String = ""
            ' The user-code label wins when the hook returns True; otherwise the translated
            ' default is used.
            If UserGetLabelDsc("ServiceType_DaysInvitesOpen", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("DaysInvitesOpen", "Days Invites Open")
        End Get
    End Property
    Public ReadOnly Property ServiceType_DaysInvitesOpen_Visible As Boolean
        Get
            Dim Visible_Check As CheckVisibilityEnum
            Visible_Check = UserCodeCheckVisibility("ServiceType_DaysInvitesOpen")
            Select Case Visible_Check
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Notspecified
                    ' Always visible under Notspecified, whatever the view mode or value.
                    If ViewMode = TortenixCoreEnums.ViewMode.SinglePage Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'Invite Open Period Text
    '------------------------------------------------------------
    <VSEditor("tblServiceType", "InviteOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText As String
        Get
            ' Design-mode sample text for the invite period description.
            If Bootstrapper.IsDesignMode Then Return "(InviteOpenPeriodText Value)"
            ' Nothing when the lookup is absent, which the visibility rule below treats as empty.
            Return ServiceType_ServiceTypeLK?.InviteOpenPeriodText
        End Get
    End Property
    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Label As String
        Get
            Dim Result As String = ""
            ' Falls back to the "InviteOpenPeriodText" language key with its English default.
            If UserGetLabelDsc("ServiceType_InviteOpenPeriodText", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("InviteOpenPeriodText", "Invite Open Period Text")
        End Get
    End Property
    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Visible As Boolean
        Get
            Dim Visible_Check As CheckVisibilityEnum
            Visible_Check = UserCodeCheckVisibility("ServiceType_InviteOpenPeriodText")
            Select Case Visible_Check
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.SinglePage Then
                        ' Example: in SinglePage view with InviteOpenPeriodText = "" the result is
                        ' False; with "7 days" it is True.
                        If ServiceType_InviteOpenPeriodText = "" Then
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


    'Invite Notification Frequency
    '------------------------------------------------------------
    <VSEditor("tblServiceType", "InviteNotificationFrequency")>
    Public ReadOnly Property ServiceType_InviteNotificationFrequency As Byte
        Get
            ' Design-mode sample value of 1.
            If Bootstrapper.IsDesignMode Then Return 1
            ' A missing record yields 0, which is indistinguishable here from a stored frequency
            ' of 0.
            Return If(ServiceType_ServiceTypeLK?.InviteNotificationFrequency, CByte(0))
        End Get
    End Property
    Public ReadOnly Property ServiceType_InviteNotificationFrequency_Label As String
        Get
            Dim Result As String = ""
            ' The user hook is checked before the translation lookup.
            If UserGetLabelDsc("ServiceType_InviteNotificationFrequency", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("InviteNotificationFrequency", "Invite Notification Frequency")
        End Get
    End Property
    Public ReadOnly Property ServiceType_InviteNotificationFrequency_Visible As Boolean
        Get
            Dim Visible_Check As CheckVisibilityEnum
            Visible_Check = UserCodeCheckVisibility("ServiceType_InviteNotificationFrequency")
            Select Case Visible_Check
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Notspecified
                    ' Shown in every view mode when the hook does not decide.
                    If ViewMode = TortenixCoreEnums.ViewMode.SinglePage Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'Manager
    '------------------------------------------------------------
    <VSEditor("tblServiceType", "Manager")>
    Public ReadOnly Property ServiceType_Manager As Guid?
        Get
            ' Design mode returns a parsed fixed Guid rather than Nothing, so the Is Nothing test
            ' in ServiceType_Manager_Visible finds a value and the field stays visible in the
            ' designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The result is Guid?, so it is Nothing when the lookup record is missing or its
            ' Manager column is null.
            Return ServiceType_ServiceTypeLK?.Manager
        End Get
    End Property
    Public ReadOnly Property ServiceType_Manager_Label As String
        Get
            Dim Result As String = ""
            ' The caption is resolved by the user hook first, then by the "Manager" language key.
            If UserGetLabelDsc("ServiceType_Manager", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("Manager", "Manager")
        End Get
    End Property
    Public ReadOnly Property ServiceType_Manager_Visible As Boolean
        Get
            Dim Visible_Check As CheckVisibilityEnum
            Visible_Check = UserCodeCheckVisibility("ServiceType_Manager")
            Select Case Visible_Check
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.SinglePage Then
                        ' Only a null Guid? hides the manager in SinglePage view; any Guid value
                        ' counts as present, and no content check is made.
                        If ServiceType_Manager Is Nothing Then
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


    'Assistant Manager
    '------------------------------------------------------------
    <VSEditor("tblServiceType", "AssistantManager")>
    Public ReadOnly Property ServiceType_AssistantManager As Guid?
        Get
            ' As with Manager, design mode supplies a non-null Guid so the field is not hidden by
            ' the SinglePage rule.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nullable result: Nothing when no lookup is loaded or no assistant manager is stored.
            Return ServiceType_ServiceTypeLK?.AssistantManager
        End Get
    End Property
    Public ReadOnly Property ServiceType_AssistantManager_Label As String
        Get
            Dim Result As String = ""
            ' The user-code label takes priority over the "AssistantManager" translation.
            If UserGetLabelDsc("ServiceType_AssistantManager", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("AssistantManager", "Assistant Manager")
        End Get
    End Property
    Public ReadOnly Property ServiceType_AssistantManager_Visible As Boolean
        Get
            Dim Visible_Check As CheckVisibilityEnum
            Visible_Check = UserCodeCheckVisibility("ServiceType_AssistantManager")
            Select Case Visible_Check
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.SinglePage Then
                        ' A Nothing Guid hides the assistant manager in SinglePage view; in other
                        ' view modes it shows regardless.
                        If ServiceType_AssistantManager Is Nothing Then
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


    'Booking Type
    '------------------------------------------------------------
    <VSEditor("tblServiceType", "BookingType")>
    Public ReadOnly Property ServiceType_BookingType As Integer
        Get
            ' Design mode returns 0, which the formatter maps to "Individual".
            If Bootstrapper.IsDesignMode Then Return 0
            ' If(...) turns a missing lookup into Integer 0, so an absent record reads the same as
            ' a stored booking type of 0.
            Return If(ServiceType_ServiceTypeLK?.BookingType, 0)
        End Get
    End Property
    ''' <summary>
    ''' Converts the numeric booking type into display text.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Formatted As String
        Get
            Dim Result As String = ""
            ' User code may supply the display text through the hook; when it returns True, the
            ' mapping below is skipped.
            If UserGetFormattedValue("ServiceType_BookingType", Result) Then Return Result

            ' Mapping: 0 gives "Individual", 1 gives "Groups" and 2 gives "List". Any other value,
            ' for example 3 or -1, falls out of the Select and reaches the empty-string return.
            Select Case ServiceType_BookingType
                Case 0 : Return "Individual"
                Case 1 : Return "Groups"
                Case 2 : Return "List"
            End Select
            Return ""
        End Get
    End Property
    ''' <summary>
    ''' The caption for the booking type field, using the user hook first and then the "BookingType"
    ''' translation.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ServiceType_BookingType", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("BookingType", "Booking Type")
        End Get
    End Property
    Public ReadOnly Property ServiceType_BookingType_Visible As Boolean
        Get
            Dim Visible_Check As CheckVisibilityEnum
            Visible_Check = UserCodeCheckVisibility("ServiceType_BookingType")
            Select Case Visible_Check
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.SinglePage Then
                        ' Zero is treated as empty here. In SinglePage view, a booking type of 0
                        ' is therefore hidden, including a stored "Individual" and a missing
                        ' lookup record. Trace: BookingType 1 gives True, and BookingType 0 gives
                        ' False unless user code returns Show.
                        If ServiceType_BookingType = 0 Then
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
    ''' Per-option visibility for the Individual choice. Its key adds an option suffix to the field
    ''' key, and no value or view-mode test is made.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Individual_Visible As Boolean
        Get
            Dim Visible_Check As CheckVisibilityEnum
            Visible_Check = UserCodeCheckVisibility("ServiceType_BookingType_Individual")
            Select Case Visible_Check
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Notspecified
                    ' With no user-code decision, the option is always shown.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the Groups option, keyed "ServiceType_BookingType_Groups"; only the hook can
    ''' hide it.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Groups_Visible As Boolean
        Get
            Dim Visible_Check As CheckVisibilityEnum
            Visible_Check = UserCodeCheckVisibility("ServiceType_BookingType_Groups")
            Select Case Visible_Check
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the List option; the three option flags are independent of the field's own
    ''' ServiceType_BookingType_Visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_List_Visible As Boolean
        Get
            Dim Visible_Check As CheckVisibilityEnum
            Visible_Check = UserCodeCheckVisibility("ServiceType_BookingType_List")
            Select Case Visible_Check
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    'Delegate Type 1
    '------------------------------------------------------------
    <VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType1 As String
        Get
            ' Design-mode sample text; stored values are limited to 50 characters by the editor
            ' attribute.
            If Bootstrapper.IsDesignMode Then Return "(DelegateType1 Value)"
            ' Returns Nothing when there is no lookup record.
            Return ServiceType_ServiceTypeLK?.DelegateType1
        End Get
    End Property
    Public ReadOnly Property ServiceType_DelegateType1_Label As String
        Get
            Dim Result As String = ""
            ' The user hook can rename this delegate type caption before the "DelegateType1"
            ' translation is consulted.
            If UserGetLabelDsc("ServiceType_DelegateType1", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("DelegateType1", "Delegate Type 1")
        End Get
    End Property
    Public ReadOnly Property ServiceType_DelegateType1_Visible As Boolean
        Get
            Dim Visible_Check As CheckVisibilityEnum
            Visible_Check = UserCodeCheckVisibility("ServiceType_DelegateType1")
            Select Case Visible_Check
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.SinglePage Then
                        ' An empty or null first delegate type is hidden in SinglePage view.
                        If ServiceType_DelegateType1 = "" Then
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


    'Delegate Type 2
    '------------------------------------------------------------
    <VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType2 As String
        Get
            ' Design-mode sample for the second delegate type.
            If Bootstrapper.IsDesignMode Then Return "(DelegateType2 Value)"
            ' Read straight from the lookup with no trimming or defaulting.
            Return ServiceType_ServiceTypeLK?.DelegateType2
        End Get
    End Property
    Public ReadOnly Property ServiceType_DelegateType2_Label As String
        Get
            Dim Result As String = ""
            ' Label resolution follows the same two-step order as the first delegate type.
            If UserGetLabelDsc("ServiceType_DelegateType2", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("DelegateType2", "Delegate Type 2")
        End Get
    End Property
    Public ReadOnly Property ServiceType_DelegateType2_Visible As Boolean
        Get
            Dim Visible_Check As CheckVisibilityEnum
            Visible_Check = UserCodeCheckVisibility("ServiceType_DelegateType2")
            Select Case Visible_Check
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.SinglePage Then
                        ' Visibility is tested per slot, so a blank second type can be hidden
                        ' while the first still shows.
                        If ServiceType_DelegateType2 = "" Then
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

    'Delegate Type 3
    '------------------------------------------------------------
    <VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType3 As String
        Get
            ' Design-mode sample for the third delegate type.
            If Bootstrapper.IsDesignMode Then Return "(DelegateType3 Value)"
            ' Nothing when the lookup is absent.
            Return ServiceType_ServiceTypeLK?.DelegateType3
        End Get
    End Property
    Public ReadOnly Property ServiceType_DelegateType3_Label As String
        Get
            Dim Result As String = ""
            ' User-code caption first, then the "DelegateType3" translation.
            If UserGetLabelDsc("ServiceType_DelegateType3", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("DelegateType3", "Delegate Type 3")
        End Get
    End Property
    Public ReadOnly Property ServiceType_DelegateType3_Visible As Boolean
        Get
            Dim Visible_Check As CheckVisibilityEnum
            Visible_Check = UserCodeCheckVisibility("ServiceType_DelegateType3")
            Select Case Visible_Check
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.SinglePage Then
                        ' Hidden in SinglePage view when empty or Nothing; shown in every other
                        ' view mode.
                        If ServiceType_DelegateType3 = "" Then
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

    'Delegate Type 4
    '------------------------------------------------------------
    <VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType4 As String
        Get
            ' Design-mode sample for the fourth delegate type.
            If Bootstrapper.IsDesignMode Then Return "(DelegateType4 Value)"
            ' The null-conditional access avoids an exception when no service type lookup is
            ' loaded.
            Return ServiceType_ServiceTypeLK?.DelegateType4
        End Get
    End Property
    Public ReadOnly Property ServiceType_DelegateType4_Label As String
        Get
            Dim Result As String = ""
            ' The caption can be overridden through the ServiceType_DelegateType4 hook key.
            If UserGetLabelDsc("ServiceType_DelegateType4", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("DelegateType4", "Delegate Type 4")
        End Get
    End Property
    Public ReadOnly Property ServiceType_DelegateType4_Visible As Boolean
        Get
            Dim Visible_Check As CheckVisibilityEnum
            Visible_Check = UserCodeCheckVisibility("ServiceType_DelegateType4")
            Select Case Visible_Check
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.SinglePage Then
                        ' As with the other delegate slots, an empty value hides this field only
                        ' in SinglePage view.
                        If ServiceType_DelegateType4 = "" Then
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


    'Show In Catalog
    '------------------------------------------------------------
    <VSEditor("tblServiceType", "ShowInCatalog")>
    Public ReadOnly Property ServiceType_ShowInCatalog As Boolean
        Get
            ' Design mode shows the catalogue flag as unset.
            If Bootstrapper.IsDesignMode Then Return False
            ' A null column or a missing lookup reads as False.
            Return If(ServiceType_ServiceTypeLK?.ShowInCatalog, False)
        End Get
    End Property
    Public ReadOnly Property ServiceType_ShowInCatalog_Label As String
        Get
            Dim Result As String = ""
            ' The user hook takes priority over the "ShowInCatalog" translation.
            If UserGetLabelDsc("ServiceType_ShowInCatalog", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("ShowInCatalog", "Show In Catalog")
        End Get
    End Property
    Public ReadOnly Property ServiceType_ShowInCatalog_Visible As Boolean
        Get
            Dim Visible_Check As CheckVisibilityEnum
            Visible_Check = UserCodeCheckVisibility("ServiceType_ShowInCatalog")
            Select Case Visible_Check
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Notspecified
                    ' Shown in every view mode under Notspecified, whether the flag is True or
                    ' False.
                    If ViewMode = TortenixCoreEnums.ViewMode.SinglePage Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    'Note Of Interest Area
    '------------------------------------------------------------
    <VSEditor("tblServiceType", "NoteOfInterestArea")>
    Public ReadOnly Property ServiceType_NoteOfInterestArea As Guid?
        Get
            ' Design mode returns a fixed non-null Guid, in the same way as the manager fields.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The result is Guid?, so it is Nothing when the lookup is missing or the column is
            ' null.
            Return ServiceType_ServiceTypeLK?.NoteOfInterestArea
        End Get
    End Property
    Public ReadOnly Property ServiceType_NoteOfInterestArea_Label As String
        Get
            Dim Result As String = ""
            ' The caption comes from the user hook if it answers True, otherwise from the
            ' "NoteOfInterestArea" translation or its English default.
            If UserGetLabelDsc("ServiceType_NoteOfInterestArea", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("NoteOfInterestArea", "Note Of Interest Area")
        End Get
    End Property

End Class
