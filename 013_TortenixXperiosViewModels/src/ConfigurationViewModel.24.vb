' Exposes the fields of the service type linked to the pupil consent record as read-only
' properties, each read through PupilConsent1ServiceType_ServiceTypeLK. Most fields come as a set
' of three properties. The value property returns a placeholder in design mode and otherwise reads
' the linked record. The _Label property takes a caption from UserGetLabelDsc and falls back to
' XperiosLanguage. The _Visible property lets UserCodeCheckVisibility force the answer, and
' otherwise decides from ViewMode and the field's own value. The category field adds a _Formatted
' property that maps its byte to an enum display name, and nothing is cached, so every read
' recomputes from the linked record.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ConfigurationViewModel

    ''' <summary>
    ''' Caption for the title field: when UserGetLabelDsc returns True, lblResult is returned as it
    ''' stands after that call; only when it returns False is the caption looked up by the key
    ''' "ServiceTypeTitle", with "Service Type Title" passed as the default text.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_ServiceTypeTitle_Label As String
        Get
            ' Starts empty so the property never returns Nothing merely because no caption source
            ' ran.
            Dim lblResult As String = ""
            If UserGetLabelDsc("PupilConsent1ServiceType_ServiceTypeTitle", lblResult) = False Then
                lblResult = XperiosLanguage.GetLanguageString("ServiceTypeTitle", "Service Type Title")
            End If
            Return lblResult
        End Get
    End Property
    ''' <summary>
    ''' Three-way visibility rule shared by every _Visible property here: an explicit Hide or Show
    ''' from UserCodeCheckVisibility wins outright, and only Notspecified falls through to the
    ''' record-mode test.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_ServiceTypeTitle_Visible As Boolean
        Get
            ' The key passed is the full property stem, so a visibility rule configured for this
            ' field must use exactly "PupilConsent1ServiceType_ServiceTypeTitle".
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_ServiceTypeTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only a new record can hide an unset field; in any other view mode the field
                    ' is shown whether or not it has a value.
                    If Me.ViewMode = TortenixCoreEnums.RecordCardModeEnum.NewRecord Then
                        ' VB string = treats Nothing as equal to "", so a title that is Nothing or
                        ' empty hides the field on a new record; for example "Swim" gives True
                        ' while Nothing gives False.
                        Return If(PupilConsent1ServiceType_ServiceTypeTitle = "", False, True)
                    Else
                        Return True
                    End If
            End Select
            ' Reached only when the check returns a value outside the three cases handled above,
            ' and any such value hides the field.
            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "ServiceTypeSubTitle", MaxLength:=100)>
    Public ReadOnly Property PupilConsent1ServiceType_ServiceTypeSubTitle As String
        Get
            ' In design mode a fixed placeholder string is returned; otherwise ?. yields Nothing
            ' when no service type is linked, so the property returns Nothing instead of throwing.
            Return If(Bootstrapper.IsDesignMode, "(ServiceTypeSubTitle Value)", PupilConsent1ServiceType_ServiceTypeLK?.ServiceTypeSubTitle)
        End Get
    End Property
    ''' <summary>
    ''' Same lookup order as the title caption: a user-defined caption first, then the language
    ''' string keyed by the column name, with "Service Type Sub Title" as its default.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_ServiceTypeSubTitle_Label As String
        Get
            Dim lblResult As String = ""
            If UserGetLabelDsc("PupilConsent1ServiceType_ServiceTypeSubTitle", lblResult) = False Then
                lblResult = XperiosLanguage.GetLanguageString("ServiceTypeSubTitle", "Service Type Sub Title")
            End If
            Return lblResult
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_ServiceTypeSubTitle_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_ServiceTypeSubTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.RecordCardModeEnum.NewRecord Then
                        ' On a new record, a sub title that is Nothing, including when no service
                        ' type is linked, compares equal to "" and hides the field.
                        Return If(PupilConsent1ServiceType_ServiceTypeSubTitle = "", False, True)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property PupilConsent1ServiceType_ServiceTypeCategory As Byte
        Get
            ' A Byte cannot hold Nothing, so the Byte? produced by ?. is coalesced to 0 when no
            ' service type is linked; design mode shows 1.
            Return If(Bootstrapper.IsDesignMode, CByte(1), If(PupilConsent1ServiceType_ServiceTypeLK?.ServiceTypeCategory, CByte(0)))
        End Get
    End Property
    ''' <summary>
    ''' Display text for the category byte: a user-supplied formatted value wins when
    ''' UserGetFormattedValue returns True, and otherwise the text comes from the
    ''' ServiceTypeCategoryEnum list.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_ServiceTypeCategory_Formatted As String
        Get
            Dim lblResult As String = ""
            If UserGetFormattedValue("PupilConsent1ServiceType_ServiceTypeCategory", lblResult) = False Then
                ' GetEnumList returns key/name pairs for every member of the enum, and the
                ' matching member's text becomes the displayed value.
                Dim enumList As List(Of KeyValuePair(Of ServiceTypeModel.ServiceTypeCategoryEnum, String)) = CoreFunctions.GetEnumList(Of ServiceTypeModel.ServiceTypeCategoryEnum)()
                ' The key is widened with CInt and compared to the byte, so a category of 2
                ' selects the member whose value is 2; sorting by text first means that if two
                ' members shared a value, the alphabetically first would win. With no match
                ' FirstOrDefault gives a default KeyValuePair, whose Value is Nothing, so the
                ' result is Nothing rather than an exception.
                lblResult = enumList.OrderBy(Function(x) x.Value).Where(Function(x) CInt(x.Key) = PupilConsent1ServiceType_ServiceTypeCategory).FirstOrDefault().Value
            End If
            Return lblResult
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_ServiceTypeCategory_Label As String
        Get
            Dim lblResult As String = ""
            If UserGetLabelDsc("PupilConsent1ServiceType_ServiceTypeCategory", lblResult) = False Then
                lblResult = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return lblResult
        End Get
    End Property
    ''' <summary>
    ''' Numeric field, so there is no empty-value test: both ViewMode branches return True and only
    ''' an explicit Hide removes it.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.RecordCardModeEnum.NewRecord Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "ServiceTypeFullDsc", MaxLength:=10000)>
    Public ReadOnly Property PupilConsent1ServiceType_ServiceTypeFullDsc As String
        Get
            ' Placeholder in design mode, otherwise the linked record's full description or
            ' Nothing when there is no link; MaxLength in the attribute is 10000, the same as
            ' TermsAndConditions.
            Return If(Bootstrapper.IsDesignMode, "(ServiceTypeFullDsc Value)", PupilConsent1ServiceType_ServiceTypeLK?.ServiceTypeFullDsc)
        End Get
    End Property
    ''' <summary>
    ''' The default caption passed here is "Service Type Full", while the language key stays
    ''' "ServiceTypeFullDsc".
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_ServiceTypeFullDsc_Label As String
        Get
            Dim lblResult As String = ""
            If UserGetLabelDsc("PupilConsent1ServiceType_ServiceTypeFullDsc", lblResult) = False Then
                lblResult = XperiosLanguage.GetLanguageString("ServiceTypeFullDsc", "Service Type Full")
            End If
            Return lblResult
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_ServiceTypeFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_ServiceTypeFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.RecordCardModeEnum.NewRecord Then
                        ' A new record with no full description, whether empty or Nothing, keeps
                        ' this field hidden.
                        Return If(PupilConsent1ServiceType_ServiceTypeFullDsc = "", False, True)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "LedgerCode")>
    Public ReadOnly Property PupilConsent1ServiceType_LedgerCode As Guid
        Get
            ' Guid is a value type, so a missing link is coalesced to Guid.Empty; design mode
            ' returns a fixed parsed Guid instead.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), If(PupilConsent1ServiceType_ServiceTypeLK?.LedgerCode, Guid.Empty))
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_LedgerCode_Label As String
        Get
            Dim lblResult As String = ""
            If UserGetLabelDsc("PupilConsent1ServiceType_LedgerCode", lblResult) = False Then
                lblResult = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return lblResult
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' LedgerCode is shown in every view mode when not explicitly hidden, even when
                    ' it holds Guid.Empty.
                    If Me.ViewMode = TortenixCoreEnums.RecordCardModeEnum.NewRecord Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "Department")>
    Public ReadOnly Property PupilConsent1ServiceType_Department As Guid?
        Get
            ' Unlike LedgerCode, Department stays nullable: ?. passes Nothing straight through, so
            ' the caller can tell "no department" from a real Guid.
            Return If(Bootstrapper.IsDesignMode, New Guid?(Guid.Parse("00000000-0000-0000-0000-000000000000")), PupilConsent1ServiceType_ServiceTypeLK?.Department)
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_Department_Label As String
        Get
            Dim lblResult As String = ""
            If UserGetLabelDsc("PupilConsent1ServiceType_Department", lblResult) = False Then
                lblResult = XperiosLanguage.GetLanguageString("Department", "Department")
            End If
            Return lblResult
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_Department_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_Department")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.RecordCardModeEnum.NewRecord Then
                        ' On a new record the field is hidden while Department has no value, which
                        ' includes the case where no service type is linked.
                        Return If(Not PupilConsent1ServiceType_Department.HasValue, False, True)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "TermsAndConditionsURL", MaxLength:=200)>
    Public ReadOnly Property PupilConsent1ServiceType_TermsAndConditionsURL As String
        Get
            ' Same pattern as the other string fields: a design-mode placeholder, otherwise the
            ' linked record's URL or Nothing.
            Return If(Bootstrapper.IsDesignMode, "(TermsAndConditionsURL Value)", PupilConsent1ServiceType_ServiceTypeLK?.TermsAndConditionsURL)
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_TermsAndConditionsURL_Label As String
        Get
            Dim lblResult As String = ""
            If UserGetLabelDsc("PupilConsent1ServiceType_TermsAndConditionsURL", lblResult) = False Then
                lblResult = XperiosLanguage.GetLanguageString("TermsAndConditionsURL", "Terms And Conditions URL")
            End If
            Return lblResult
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_TermsAndConditionsURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_TermsAndConditionsURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.RecordCardModeEnum.NewRecord Then
                        ' An empty or Nothing URL hides the field on a new record; in other modes
                        ' it shows even when blank.
                        Return If(PupilConsent1ServiceType_TermsAndConditionsURL = "", False, True)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "TermsAndConditions", MaxLength:=10000)>
    Public ReadOnly Property PupilConsent1ServiceType_TermsAndConditions As String
        Get
            ' Placeholder in design mode, otherwise the linked terms text or Nothing when no
            ' service type is linked.
            Return If(Bootstrapper.IsDesignMode, "(TermsAndConditions Value)", PupilConsent1ServiceType_ServiceTypeLK?.TermsAndConditions)
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_TermsAndConditions_Label As String
        Get
            Dim lblResult As String = ""
            If UserGetLabelDsc("PupilConsent1ServiceType_TermsAndConditions", lblResult) = False Then
                lblResult = XperiosLanguage.GetLanguageString("TermsAndConditions", "Terms And Conditions")
            End If
            Return lblResult
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_TermsAndConditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_TermsAndConditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.RecordCardModeEnum.NewRecord Then
                        ' Blank terms hide the field only when creating a new record.
                        Return If(PupilConsent1ServiceType_TermsAndConditions = "", False, True)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "FromEmail", MaxLength:=128)>
    Public ReadOnly Property PupilConsent1ServiceType_FromEmail As String
        Get
            ' Placeholder in design mode, otherwise the linked sender address or Nothing when
            ' there is no link.
            Return If(Bootstrapper.IsDesignMode, "(FromEmail Value)", PupilConsent1ServiceType_ServiceTypeLK?.FromEmail)
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_FromEmail_Label As String
        Get
            Dim lblResult As String = ""
            If UserGetLabelDsc("PupilConsent1ServiceType_FromEmail", lblResult) = False Then
                lblResult = XperiosLanguage.GetLanguageString("FromEmail", "From Email")
            End If
            Return lblResult
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_FromEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_FromEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.RecordCardModeEnum.NewRecord Then
                        ' A missing sender address, Nothing or "", hides the field on a new
                        ' record.
                        Return If(PupilConsent1ServiceType_FromEmail = "", False, True)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "ReplyEmail", MaxLength:=128)>
    Public ReadOnly Property PupilConsent1ServiceType_ReplyEmail As String
        Get
            ' Placeholder in design mode, otherwise the linked reply address or Nothing when there
            ' is no link.
            Return If(Bootstrapper.IsDesignMode, "(ReplyEmail Value)", PupilConsent1ServiceType_ServiceTypeLK?.ReplyEmail)
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_ReplyEmail_Label As String
        Get
            Dim lblResult As String = ""
            If UserGetLabelDsc("PupilConsent1ServiceType_ReplyEmail", lblResult) = False Then
                lblResult = XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
            End If
            Return lblResult
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_ReplyEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_ReplyEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.RecordCardModeEnum.NewRecord Then
                        ' Hidden on a new record while the reply address is empty or Nothing.
                        Return If(PupilConsent1ServiceType_ReplyEmail = "", False, True)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "EnquiryTelNo", MaxLength:=30)>
    Public ReadOnly Property PupilConsent1ServiceType_EnquiryTelNo As String
        Get
            ' Placeholder in design mode, otherwise the linked telephone number or Nothing when
            ' there is no link.
            Return If(Bootstrapper.IsDesignMode, "(EnquiryTelNo Value)", PupilConsent1ServiceType_ServiceTypeLK?.EnquiryTelNo)
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_EnquiryTelNo_Label As String
        Get
            Dim lblResult As String = ""
            If UserGetLabelDsc("PupilConsent1ServiceType_EnquiryTelNo", lblResult) = False Then
                lblResult = XperiosLanguage.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
            End If
            Return lblResult
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_EnquiryTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_EnquiryTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.RecordCardModeEnum.NewRecord Then
                        ' Hidden on a new record while the telephone number is empty or Nothing.
                        Return If(PupilConsent1ServiceType_EnquiryTelNo = "", False, True)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "OfferDiscountCodes")>
    Public ReadOnly Property PupilConsent1ServiceType_OfferDiscountCodes As Boolean
        Get
            ' Both the design-mode value and the no-link fallback are False, so the caller cannot
            ' tell a missing service type from one with discount codes turned off.
            Return If(Bootstrapper.IsDesignMode, False, If(PupilConsent1ServiceType_ServiceTypeLK?.OfferDiscountCodes, False))
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_OfferDiscountCodes_Label As String
        Get
            Dim lblResult As String = ""
            If UserGetLabelDsc("PupilConsent1ServiceType_OfferDiscountCodes", lblResult) = False Then
                lblResult = XperiosLanguage.GetLanguageString("OfferDiscountCodes", "Offer Discount Codes")
            End If
            Return lblResult
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_OfferDiscountCodes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_OfferDiscountCodes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.RecordCardModeEnum.NewRecord Then
                        ' Boolean field: visible in every mode unless UserCodeCheckVisibility
                        ' returns Hide.
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "DaysOffersOpen")>
    Public ReadOnly Property PupilConsent1ServiceType_DaysOffersOpen As Byte
        Get
            ' Byte? from ?. is coalesced to 0 when no service type is linked; design mode shows 1.
            Return If(Bootstrapper.IsDesignMode, CByte(1), If(PupilConsent1ServiceType_ServiceTypeLK?.DaysOffersOpen, CByte(0)))
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_DaysOffersOpen_Label As String
        Get
            Dim lblResult As String = ""
            If UserGetLabelDsc("PupilConsent1ServiceType_DaysOffersOpen", lblResult) = False Then
                lblResult = XperiosLanguage.GetLanguageString("DaysOffersOpen", "Days Offers Open")
            End If
            Return lblResult
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_DaysOffersOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_DaysOffersOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.RecordCardModeEnum.NewRecord Then
                        ' Numeric field, so a 0 value still shows; only an explicit Hide removes
                        ' it.
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "OfferOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent1ServiceType_OfferOpenPeriodText As String
        Get
            ' Placeholder in design mode, otherwise the linked period text or Nothing when there
            ' is no link.
            Return If(Bootstrapper.IsDesignMode, "(OfferOpenPeriodText Value)", PupilConsent1ServiceType_ServiceTypeLK?.OfferOpenPeriodText)
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_OfferOpenPeriodText_Label As String
        Get
            Dim lblResult As String = ""
            If UserGetLabelDsc("PupilConsent1ServiceType_OfferOpenPeriodText", lblResult) = False Then
                lblResult = XperiosLanguage.GetLanguageString("OfferOpenPeriodText", "Offer Open Period Text")
            End If
            Return lblResult
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_OfferOpenPeriodText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_OfferOpenPeriodText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.RecordCardModeEnum.NewRecord Then
                        ' Hidden on a new record while the period text is empty or Nothing.
                        Return If(PupilConsent1ServiceType_OfferOpenPeriodText = "", False, True)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "OfferNotificationFrequency")>
    Public ReadOnly Property PupilConsent1ServiceType_OfferNotificationFrequency As Byte
        Get
            ' Same byte coalescing as DaysOffersOpen: 0 with no linked record, 1 in design mode.
            Return If(Bootstrapper.IsDesignMode, CByte(1), If(PupilConsent1ServiceType_ServiceTypeLK?.OfferNotificationFrequency, CByte(0)))
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_OfferNotificationFrequency_Label As String
        Get
            Dim lblResult As String = ""
            If UserGetLabelDsc("PupilConsent1ServiceType_OfferNotificationFrequency", lblResult) = False Then
                lblResult = XperiosLanguage.GetLanguageString("OfferNotificationFrequency", "Offer Notification Frequency")
            End If
            Return lblResult
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_OfferNotificationFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_OfferNotificationFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.RecordCardModeEnum.NewRecord Then
                        ' Visible in every mode unless UserCodeCheckVisibility returns Hide, since
                        ' a byte has no empty state to test.
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "DaysInvitesOpen")>
    Public ReadOnly Property PupilConsent1ServiceType_DaysInvitesOpen As Byte
        Get
            ' 0 when no service type is linked, 1 in design mode, otherwise the linked record's
            ' value.
            Return If(Bootstrapper.IsDesignMode, CByte(1), If(PupilConsent1ServiceType_ServiceTypeLK?.DaysInvitesOpen, CByte(0)))
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_DaysInvitesOpen_Label As String
        Get
            Dim lblResult As String = ""
            If UserGetLabelDsc("PupilConsent1ServiceType_DaysInvitesOpen", lblResult) = False Then
                lblResult = XperiosLanguage.GetLanguageString("DaysInvitesOpen", "Days Invites Open")
            End If
            Return lblResult
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_DaysInvitesOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_DaysInvitesOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.RecordCardModeEnum.NewRecord Then
                        ' Shown on new and existing records alike when no explicit rule applies.
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "InviteOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent1ServiceType_InviteOpenPeriodText As String
        Get
            ' Placeholder in design mode, otherwise the linked invite period text or Nothing when
            ' there is no link.
            Return If(Bootstrapper.IsDesignMode, "(InviteOpenPeriodText Value)", PupilConsent1ServiceType_ServiceTypeLK?.InviteOpenPeriodText)
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_InviteOpenPeriodText_Label As String
        Get
            Dim lblResult As String = ""
            If UserGetLabelDsc("PupilConsent1ServiceType_InviteOpenPeriodText", lblResult) = False Then
                lblResult = XperiosLanguage.GetLanguageString("InviteOpenPeriodText", "Invite Open Period Text")
            End If
            Return lblResult
        End Get
    End Property
    Public ReadOnly Property PupilConsent1ServiceType_InviteOpenPeriodText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent1ServiceType_InviteOpenPeriodText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.RecordCardModeEnum.NewRecord Then
                        ' Hidden on a new record while the invite period text is empty or Nothing.
                        Return If(PupilConsent1ServiceType_InviteOpenPeriodText = "", False, True)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "InviteNotificationFrequency")>
    Public ReadOnly Property PupilConsent1ServiceType_InviteNotificationFrequency As Byte
        Get
            ' 0 when no service type is linked, 1 in design mode, otherwise the linked record's
            ' invite frequency byte.
            Return If(Bootstrapper.IsDesignMode, CByte(1), If(PupilConsent1ServiceType_ServiceTypeLK?.InviteNotificationFrequency, CByte(0)))
        End Get
    End Property
    ''' <summary>
    ''' A user-defined caption under "PupilConsent1ServiceType_InviteNotificationFrequency" takes
    ''' precedence, and otherwise the language string keyed "InviteNotificationFrequency" is used,
    ''' with "Invite Notification Frequency" as its default.
    ''' </summary>
    Public ReadOnly Property PupilConsent1ServiceType_InviteNotificationFrequency_Label As String
        Get
            Dim lblResult As String = ""
            If UserGetLabelDsc("PupilConsent1ServiceType_InviteNotificationFrequency", lblResult) = False Then
                lblResult = XperiosLanguage.GetLanguageString("InviteNotificationFrequency", "Invite Notification Frequency")
            End If
            Return lblResult
        End Get
    End Property

End Class
