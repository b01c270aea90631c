' Exposes the fields of the service-type lookup held in PupilConsent2ServiceType_ServiceTypeLK as
' read-only properties of ConfigurationViewModel, most of them paired with a _Label and a _Visible
' property. Each value getter returns a fixed placeholder when Bootstrapper.IsDesignMode is set
' and otherwise reads the lookup through null-conditional access, so a missing lookup yields
' Nothing, Guid.Empty, False or zero depending on the property type. Labels first ask
' UserGetLabelDsc for an override keyed by the prefixed property name, then fall back to
' XperiosLanguage keyed by the bare column name with an English default. Visibility first asks
' UserCodeCheckVisibility, and ViewMode decides only when that answer is Notspecified, hiding some
' empty fields while viewing. BookingType also gets a _Formatted text and one visibility flag for
' each of its three options.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class ConfigurationViewModel

    ''' <summary>
    ''' Reads LedgerCode from the lookup; the attribute carries the table name tblServiceType and
    ''' the column name. Because the property is a non-nullable Guid, an absent lookup cannot
    ''' surface as Nothing and is turned into Guid.Empty instead.
    ''' </summary>
    <VSEditor("tblServiceType",
            "LedgerCode")>
    Public ReadOnly Property PupilConsent2ServiceType_LedgerCode As Guid
        Get
            ' In design mode the lookup is never touched and a fixed parsed Guid comes back, so a
            ' designer surface gets a value without any loaded data.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' With no lookup, ?. yields an empty Guid? and If substitutes Guid.Empty, so callers
            ' cannot tell a missing lookup from a stored Guid.Empty.
            Return If(PupilConsent2ServiceType_ServiceTypeLK?.LedgerCode, Guid.Empty)
        End Get
    End Property

    ''' <summary>
    ''' The label text is resolved on every read, first from a user override and then from the
    ''' language table.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_LedgerCode_Label As String
        Get
            Dim tmp = ""
            ' The override key carries the PupilConsent2ServiceType_ prefix while the language key
            ' on the next line does not, so the two sources are keyed differently; when
            ' UserGetLabelDsc returns True, the text it left in tmp is returned as is.
            If Not UserGetLabelDsc("PupilConsent2ServiceType_LedgerCode", tmp) Then
                ' "Ledger Code" is only the default handed to GetLanguageString for the key
                ' LedgerCode.
                tmp = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' A three-way decision: an explicit Hide or Show from UserCodeCheckVisibility wins outright,
    ''' Notspecified defers to ViewMode, and any other enum value drops to the final Return False.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Every branch here is empty, Case Else included, so the mode never changes
                    ' the answer and LedgerCode is shown in all modes, even when it is Guid.Empty.
                    Select Case ViewMode
                        Case ViewModeEnum.Inserting
                        Case ViewModeEnum.Updating
                        Case Else
                    End Select
                    Return True
            End Select
            ' Reached only when UserCodeCheckVisibility returns a member other than Hide, Show or
            ' Notspecified.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Unlike LedgerCode, this stays a nullable Guid, so a missing lookup and a null stored
    ''' Department both come back as Nothing. The visibility rule below relies on that.
    ''' </summary>
    <VSEditor("tblServiceType",
            "Department")>
    Public ReadOnly Property PupilConsent2ServiceType_Department As Guid?
        Get
            ' The design-mode value is not Nothing, so Department_Visible shows the field in
            ' Viewing mode on a designer surface.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return PupilConsent2ServiceType_ServiceTypeLK?.Department
        End Get
    End Property

    ''' <summary>
    ''' Override by the prefixed key first; otherwise the language text for Department, with
    ''' "Department" as the default.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_Department_Label As String
        Get
            Dim tmp = ""
            If Not UserGetLabelDsc("PupilConsent2ServiceType_Department", tmp) Then
                tmp = XperiosLanguage.GetLanguageString("Department", "Department")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Inserting and Updating fall through their empty cases to Return True; only Viewing can hide
    ''' the field.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_Department_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_Department")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Inserting
                        Case ViewModeEnum.Updating
                        Case ViewModeEnum.Viewing
                            ' Example: viewing with no lookup loaded gives Department = Nothing,
                            ' so the field is hidden; with a stored Guid it is shown.
                            If PupilConsent2ServiceType_Department Is Nothing Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A pass-through string from the lookup; the attribute names the TermsAndConditionsURL column
    ''' and a MaxLength of 200. With no lookup the result is Nothing, not "".
    ''' </summary>
    <VSEditor("tblServiceType",
            "TermsAndConditionsURL",
            MaxLength:=200)>
    Public ReadOnly Property PupilConsent2ServiceType_TermsAndConditionsURL As String
        Get
            ' The placeholder is non-empty, so the Viewing rule in _Visible keeps the field shown
            ' at design time.
            If Bootstrapper.IsDesignMode Then
                Return "(TermsAndConditionsURL Value)"
            End If
            Return PupilConsent2ServiceType_ServiceTypeLK?.TermsAndConditionsURL
        End Get
    End Property

    ''' <summary>
    ''' Same override-then-language lookup as the other labels, here for the key
    ''' TermsAndConditionsURL.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_TermsAndConditionsURL_Label As String
        Get
            Dim tmp = ""
            If Not UserGetLabelDsc("PupilConsent2ServiceType_TermsAndConditionsURL", tmp) Then
                tmp = XperiosLanguage.GetLanguageString("TermsAndConditionsURL", "Terms And Conditions URL")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Hide and Show from the user hook win; on Notspecified only Viewing can hide the field, and
    ''' only when the URL is empty.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_TermsAndConditionsURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_TermsAndConditionsURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Inserting
                        Case ViewModeEnum.Updating
                        Case ViewModeEnum.Viewing
                            ' VB string = treats Nothing as equal to "", so this hides the field
                            ' both when the lookup is missing and when the stored URL is empty.
                            If PupilConsent2ServiceType_TermsAndConditionsURL = "" Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Long text read straight from the lookup; the attribute gives MaxLength 10000. Nothing when
    ''' no lookup is loaded.
    ''' </summary>
    <VSEditor("tblServiceType",
            "TermsAndConditions",
            MaxLength:=10000)>
    Public ReadOnly Property PupilConsent2ServiceType_TermsAndConditions As String
        Get
            ' A readable placeholder so bound controls show something in design mode.
            If Bootstrapper.IsDesignMode Then
                Return "(TermsAndConditions Value)"
            End If
            Return PupilConsent2ServiceType_ServiceTypeLK?.TermsAndConditions
        End Get
    End Property

    ''' <summary>
    ''' The override key is the prefixed property name; the fallback key is TermsAndConditions with
    ''' "Terms And Conditions" as the default text.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_TermsAndConditions_Label As String
        Get
            Dim tmp = ""
            If Not UserGetLabelDsc("PupilConsent2ServiceType_TermsAndConditions", tmp) Then
                tmp = XperiosLanguage.GetLanguageString("TermsAndConditions", "Terms And Conditions")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' The rule is the same as for the URL: hidden in Viewing mode when the text is Nothing or "",
    ''' shown in the other modes unless the user hook says Hide.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_TermsAndConditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_TermsAndConditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Inserting
                        Case ViewModeEnum.Updating
                        Case ViewModeEnum.Viewing
                            ' Example: the lookup is loaded but TermsAndConditions is stored as
                            ' "", so viewing returns False; in Updating mode the same data returns
                            ' True.
                            If PupilConsent2ServiceType_TermsAndConditions = "" Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Sender address from the lookup, with MaxLength 128 on the attribute. Nothing when no lookup
    ''' is loaded.
    ''' </summary>
    <VSEditor("tblServiceType",
            "FromEmail",
            MaxLength:=128)>
    Public ReadOnly Property PupilConsent2ServiceType_FromEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FromEmail Value)"
            End If
            Return PupilConsent2ServiceType_ServiceTypeLK?.FromEmail
        End Get
    End Property

    ''' <summary>
    ''' Override via UserGetLabelDsc, else the language text for FromEmail.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_FromEmail_Label As String
        Get
            Dim tmp = ""
            If Not UserGetLabelDsc("PupilConsent2ServiceType_FromEmail", tmp) Then
                tmp = XperiosLanguage.GetLanguageString("FromEmail", "From Email")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' While viewing, the field is hidden when FromEmail is Nothing or ""; in every other mode it
    ''' is shown unless the hook answers Hide.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_FromEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_FromEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Inserting
                        Case ViewModeEnum.Updating
                        Case ViewModeEnum.Viewing
                            ' The = "" test covers both a missing lookup and an empty stored
                            ' address.
                            If PupilConsent2ServiceType_FromEmail = "" Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reply address from the lookup; it has the same MaxLength of 128 as FromEmail and the same
    ''' Nothing result on a missing lookup.
    ''' </summary>
    <VSEditor("tblServiceType",
            "ReplyEmail",
            MaxLength:=128)>
    Public ReadOnly Property PupilConsent2ServiceType_ReplyEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ReplyEmail Value)"
            End If
            Return PupilConsent2ServiceType_ServiceTypeLK?.ReplyEmail
        End Get
    End Property

    ''' <summary>
    ''' Label for ReplyEmail, resolved the same way as the other labels.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_ReplyEmail_Label As String
        Get
            Dim tmp = ""
            If Not UserGetLabelDsc("PupilConsent2ServiceType_ReplyEmail", tmp) Then
                tmp = XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' An empty or missing ReplyEmail hides the field only in Viewing mode; Inserting and Updating
    ''' always fall through to True.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_ReplyEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_ReplyEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Inserting
                        Case ViewModeEnum.Updating
                        Case ViewModeEnum.Viewing
                            ' Nothing compares equal to "" here, so no separate null check is
                            ' needed.
                            If PupilConsent2ServiceType_ReplyEmail = "" Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Telephone text from the lookup with MaxLength 30; it is kept as a string, so no numeric
    ''' parsing happens here.
    ''' </summary>
    <VSEditor("tblServiceType",
            "EnquiryTelNo",
            MaxLength:=30)>
    Public ReadOnly Property PupilConsent2ServiceType_EnquiryTelNo As String
        Get
            ' A design-time placeholder, non-empty so the Viewing rule leaves the field shown.
            If Bootstrapper.IsDesignMode Then
                Return "(EnquiryTelNo Value)"
            End If
            Return PupilConsent2ServiceType_ServiceTypeLK?.EnquiryTelNo
        End Get
    End Property

    ''' <summary>
    ''' Override first; otherwise the language key EnquiryTelNo with default "Enquiry Tel No".
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_EnquiryTelNo_Label As String
        Get
            Dim tmp = ""
            If Not UserGetLabelDsc("PupilConsent2ServiceType_EnquiryTelNo", tmp) Then
                tmp = XperiosLanguage.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' The same empty-while-viewing rule as the other text fields.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_EnquiryTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_EnquiryTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Inserting
                        Case ViewModeEnum.Updating
                        Case ViewModeEnum.Viewing
                            If PupilConsent2ServiceType_EnquiryTelNo = "" Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Boolean flag from the lookup; design mode and a missing lookup both give False.
    ''' </summary>
    <VSEditor("tblServiceType",
            "OfferDiscountCodes")>
    Public ReadOnly Property PupilConsent2ServiceType_OfferDiscountCodes As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' The lookup member may be nullable; If collapses Nothing to False, so a missing
            ' lookup reads the same as a stored False.
            Return If(PupilConsent2ServiceType_ServiceTypeLK?.OfferDiscountCodes, False)
        End Get
    End Property

    ''' <summary>
    ''' Label for OfferDiscountCodes, resolved override-first.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_OfferDiscountCodes_Label As String
        Get
            Dim tmp = ""
            If Not UserGetLabelDsc("PupilConsent2ServiceType_OfferDiscountCodes", tmp) Then
                tmp = XperiosLanguage.GetLanguageString("OfferDiscountCodes", "Offer Discount Codes")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Every ViewMode branch is empty, so once the hook says Notspecified the flag is shown even
    ''' when it is False.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_OfferDiscountCodes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_OfferDiscountCodes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Inserting
                        Case ViewModeEnum.Updating
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Byte count from the lookup; design mode gives 1 and a missing lookup gives 0.
    ''' </summary>
    <VSEditor("tblServiceType",
            "DaysOffersOpen")>
    Public ReadOnly Property PupilConsent2ServiceType_DaysOffersOpen As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' CByte(0) makes both If operands Byte, so the result fits the Byte property with no
            ' narrowing from Integer.
            Return If(PupilConsent2ServiceType_ServiceTypeLK?.DaysOffersOpen, CByte(0))
        End Get
    End Property

    ''' <summary>
    ''' Override via UserGetLabelDsc, else the language text for DaysOffersOpen.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_DaysOffersOpen_Label As String
        Get
            Dim tmp = ""
            If Not UserGetLabelDsc("PupilConsent2ServiceType_DaysOffersOpen", tmp) Then
                tmp = XperiosLanguage.GetLanguageString("DaysOffersOpen", "Days Offers Open")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Shown in every mode once the hook says Notspecified; a value of 0 does not hide it.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_DaysOffersOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_DaysOffersOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Inserting
                        Case ViewModeEnum.Updating
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Free text from the lookup with MaxLength 4000; Nothing when no lookup is loaded.
    ''' </summary>
    <VSEditor("tblServiceType",
            "OfferOpenPeriodText",
            MaxLength:=4000)>
    Public ReadOnly Property PupilConsent2ServiceType_OfferOpenPeriodText As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(OfferOpenPeriodText Value)"
            End If
            Return PupilConsent2ServiceType_ServiceTypeLK?.OfferOpenPeriodText
        End Get
    End Property

    ''' <summary>
    ''' Label for OfferOpenPeriodText, with "Offer Open Period Text" as the language default.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_OfferOpenPeriodText_Label As String
        Get
            Dim tmp = ""
            If Not UserGetLabelDsc("PupilConsent2ServiceType_OfferOpenPeriodText", tmp) Then
                tmp = XperiosLanguage.GetLanguageString("OfferOpenPeriodText", "Offer Open Period Text")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' While viewing, the field is hidden when the text is Nothing or ""; in the other modes it is
    ''' shown unless the hook says Hide.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_OfferOpenPeriodText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_OfferOpenPeriodText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Inserting
                        Case ViewModeEnum.Updating
                        Case ViewModeEnum.Viewing
                            If PupilConsent2ServiceType_OfferOpenPeriodText = "" Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Byte value from the lookup; design mode returns 1 and a missing lookup returns 0 through
    ''' the same If pattern as DaysOffersOpen.
    ''' </summary>
    <VSEditor("tblServiceType",
            "OfferNotificationFrequency")>
    Public ReadOnly Property PupilConsent2ServiceType_OfferNotificationFrequency As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return If(PupilConsent2ServiceType_ServiceTypeLK?.OfferNotificationFrequency, CByte(0))
        End Get
    End Property

    ''' <summary>
    ''' Override first, then the language key OfferNotificationFrequency.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_OfferNotificationFrequency_Label As String
        Get
            Dim tmp = ""
            If Not UserGetLabelDsc("PupilConsent2ServiceType_OfferNotificationFrequency", tmp) Then
                tmp = XperiosLanguage.GetLanguageString("OfferNotificationFrequency", "Offer Notification Frequency")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' No mode hides this field, so 0 is displayed like any other value.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_OfferNotificationFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_OfferNotificationFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Inserting
                        Case ViewModeEnum.Updating
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Byte count from the lookup, read the same way as DaysOffersOpen: 1 in design mode and 0
    ''' with no lookup.
    ''' </summary>
    <VSEditor("tblServiceType",
            "DaysInvitesOpen")>
    Public ReadOnly Property PupilConsent2ServiceType_DaysInvitesOpen As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return If(PupilConsent2ServiceType_ServiceTypeLK?.DaysInvitesOpen, CByte(0))
        End Get
    End Property

    ''' <summary>
    ''' Label for DaysInvitesOpen, resolved override-first.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_DaysInvitesOpen_Label As String
        Get
            Dim tmp = ""
            If Not UserGetLabelDsc("PupilConsent2ServiceType_DaysInvitesOpen", tmp) Then
                tmp = XperiosLanguage.GetLanguageString("DaysInvitesOpen", "Days Invites Open")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Visible in all modes unless the hook returns Hide or a value outside the three handled
    ''' members.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_DaysInvitesOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_DaysInvitesOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Inserting
                        Case ViewModeEnum.Updating
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Invite text from the lookup with MaxLength 4000; Nothing with no lookup.
    ''' </summary>
    <VSEditor("tblServiceType",
            "InviteOpenPeriodText",
            MaxLength:=4000)>
    Public ReadOnly Property PupilConsent2ServiceType_InviteOpenPeriodText As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(InviteOpenPeriodText Value)"
            End If
            Return PupilConsent2ServiceType_ServiceTypeLK?.InviteOpenPeriodText
        End Get
    End Property

    ''' <summary>
    ''' Override via UserGetLabelDsc, else the language text for InviteOpenPeriodText.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_InviteOpenPeriodText_Label As String
        Get
            Dim tmp = ""
            If Not UserGetLabelDsc("PupilConsent2ServiceType_InviteOpenPeriodText", tmp) Then
                tmp = XperiosLanguage.GetLanguageString("InviteOpenPeriodText", "Invite Open Period Text")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Viewing hides the field when the text is Nothing or ""; Inserting and Updating always show
    ''' it.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_InviteOpenPeriodText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_InviteOpenPeriodText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Inserting
                        Case ViewModeEnum.Updating
                        Case ViewModeEnum.Viewing
                            If PupilConsent2ServiceType_InviteOpenPeriodText = "" Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Byte value from the lookup; the If with CByte(0) maps a missing lookup to 0.
    ''' </summary>
    <VSEditor("tblServiceType",
            "InviteNotificationFrequency")>
    Public ReadOnly Property PupilConsent2ServiceType_InviteNotificationFrequency As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return If(PupilConsent2ServiceType_ServiceTypeLK?.InviteNotificationFrequency, CByte(0))
        End Get
    End Property

    ''' <summary>
    ''' Label for InviteNotificationFrequency with its English default.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_InviteNotificationFrequency_Label As String
        Get
            Dim tmp = ""
            If Not UserGetLabelDsc("PupilConsent2ServiceType_InviteNotificationFrequency", tmp) Then
                tmp = XperiosLanguage.GetLanguageString("InviteNotificationFrequency", "Invite Notification Frequency")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' The empty mode branches mean the result depends only on the hook: Notspecified gives True in
    ''' every mode.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_InviteNotificationFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_InviteNotificationFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Inserting
                        Case ViewModeEnum.Updating
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid, so a missing lookup or a null stored Manager both read as Nothing, which
    ''' the Viewing rule uses to hide the field.
    ''' </summary>
    <VSEditor("tblServiceType",
            "Manager")>
    Public ReadOnly Property PupilConsent2ServiceType_Manager As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return PupilConsent2ServiceType_ServiceTypeLK?.Manager
        End Get
    End Property

    ''' <summary>
    ''' Override first, then the language key Manager.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_Manager_Label As String
        Get
            Dim tmp = ""
            If Not UserGetLabelDsc("PupilConsent2ServiceType_Manager", tmp) Then
                tmp = XperiosLanguage.GetLanguageString("Manager", "Manager")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Like Department: hidden only in Viewing mode when Manager is Nothing.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_Manager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_Manager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Inserting
                        Case ViewModeEnum.Updating
                        Case ViewModeEnum.Viewing
                            ' Example: a lookup whose Manager is unset gives Nothing here, so the
                            ' viewing screen hides the field while the updating screen shows it.
                            If PupilConsent2ServiceType_Manager Is Nothing Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid read like Manager; the design-mode value is non-Nothing.
    ''' </summary>
    <VSEditor("tblServiceType",
            "AssistantManager")>
    Public ReadOnly Property PupilConsent2ServiceType_AssistantManager As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return PupilConsent2ServiceType_ServiceTypeLK?.AssistantManager
        End Get
    End Property

    ''' <summary>
    ''' Label for AssistantManager, resolved override-first.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_AssistantManager_Label As String
        Get
            Dim tmp = ""
            If Not UserGetLabelDsc("PupilConsent2ServiceType_AssistantManager", tmp) Then
                tmp = XperiosLanguage.GetLanguageString("AssistantManager", "Assistant Manager")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Hidden in Viewing mode when AssistantManager is Nothing; shown in the other modes unless the
    ''' hook says Hide.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_AssistantManager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_AssistantManager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Inserting
                        Case ViewModeEnum.Updating
                        Case ViewModeEnum.Viewing
                            If PupilConsent2ServiceType_AssistantManager Is Nothing Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A numeric code that _Formatted maps to display text; design mode returns 0, which maps to
    ''' "Individual" unless an override applies.
    ''' </summary>
    <VSEditor("tblServiceType",
            "BookingType")>
    Public ReadOnly Property PupilConsent2ServiceType_BookingType As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 0
            End If
            ' A missing lookup gives 0, which the formatting rule treats the same as a stored 0.
            ' The visibility rule checks the lookup itself.
            Return If(PupilConsent2ServiceType_ServiceTypeLK?.BookingType, 0)
        End Get
    End Property

    ''' <summary>
    ''' UserGetFormattedValue gets the first say. When it returns False, each Case returns directly,
    ''' so tmp is returned only for an override. Trace: a stored 1 gives "Groups", a stored 2 gives
    ''' "List", and a stored 5 reaches Case Else and gives "".
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_BookingType_Formatted As String
        Get
            Dim tmp = ""
            If Not UserGetFormattedValue("PupilConsent2ServiceType_BookingType", tmp) Then
                Select Case PupilConsent2ServiceType_BookingType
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
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Label for BookingType, resolved the same way as the other labels.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_BookingType_Label As String
        Get
            Dim tmp = ""
            If Not UserGetLabelDsc("PupilConsent2ServiceType_BookingType", tmp) Then
                tmp = XperiosLanguage.GetLanguageString("BookingType", "Booking Type")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Hide and Show from the hook win; on Notspecified, Inserting and Updating always show the
    ''' field.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_BookingType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_BookingType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Inserting
                        Case ViewModeEnum.Updating
                        Case ViewModeEnum.Viewing
                            ' When viewing, the field is hidden only when no lookup is loaded.
                            ' A booking type of 0 is the value _Formatted turns into
                            ' "Individual".
                            If PupilConsent2ServiceType_ServiceTypeLK Is Nothing Then Return False
                    End Select
                    ' Inserting, Updating, and Viewing with a loaded lookup all arrive here.
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A flag for the "Individual" option. It consults only UserCodeCheckVisibility under its own
    ''' key, ignoring ViewMode and the current BookingType, so with no override it is True.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_BookingType_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_BookingType_Individual")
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
    ''' Same shape as the Individual flag, keyed for the "Groups" option; an unknown hook result
    ''' gives False.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_BookingType_Groups_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_BookingType_Groups")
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
    ''' Same shape again for the "List" option, so with no overrides all three option flags are
    ''' True.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_BookingType_List_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent2ServiceType_BookingType_List")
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
    ''' Text from the lookup with MaxLength 50; Nothing when no lookup is loaded.
    ''' </summary>
    <VSEditor("tblServiceType",
            "DelegateType1",
            MaxLength:=50)>
    Public ReadOnly Property PupilConsent2ServiceType_DelegateType1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DelegateType1 Value)"
            End If
            Return PupilConsent2ServiceType_ServiceTypeLK?.DelegateType1
        End Get
    End Property

    ''' <summary>
    ''' Override via UserGetLabelDsc, else the language key DelegateType1 with "Delegate Type 1" as
    ''' the default.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_DelegateType1_Label As String
        Get
            Dim tmp = ""
            If Not UserGetLabelDsc("PupilConsent2ServiceType_DelegateType1", tmp) Then
                tmp = XperiosLanguage.GetLanguageString("DelegateType1", "Delegate Type 1")
            End If
            Return tmp
        End Get
    End Property
End Class
