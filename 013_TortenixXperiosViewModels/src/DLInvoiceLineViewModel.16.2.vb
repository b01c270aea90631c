' Exposes read-only service-type values for the owning view model, each paired with a display
' label and a visibility flag that a form can bind to. Every value property reads the matching
' member of ServiceType_ServiceTypeLK through a null-conditional access, and returns a fixed value
' instead whenever Bootstrapper.IsDesignMode is True. Each _Label property asks UserGetLabelDsc
' for an override first and falls back to XperiosLanguage.GetLanguageString with a key and an
' English default. Each _Visible property lets UserCodeCheckVisibility decide first, and only its
' Automatic answer looks at ViewMode and, for some fields, at whether the value is empty. No state
' is kept here, so every read recomputes from the lookup and the user-code hooks.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceLineViewModel
    Inherits ContactLedgerViewModel

#Region " Service Type * ServiceType_ServiceTypeFullDsc "

    ''' <summary>
    ''' Label for the full service-type description, resolved on every read with no caching, so a
    ''' changed override or language takes effect on the next binding refresh.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Label As String
        Get
            ' Starts empty so that lbl always holds a string before the override hook is
            ' consulted.
            Dim lbl As String = ""
            ' The hook gets the property name as its key; only a False result triggers the
            ' language fallback, and a True result returns whatever the hook left in lbl.
            If UserGetLabelDsc("ServiceType_ServiceTypeFullDsc", lbl) = False Then
                ' The first argument is the language key and the second is the text used when no
                ' translation exists, so the label is never left blank on this path.
                lbl = XperiosLanguage.GetLanguageString("ServiceTypeFullDsc", "Service Type Full")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Visibility follows a fixed precedence: a user-code Hidden or Shown answer wins outright, and
    ''' only Automatic applies the built-in rule.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Visible As Boolean
        Get
            ' The same property name used for the label is the key here, so overrides for label
            ' and visibility share one name per field.
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' Only display forms hide empty values; in every other view mode the field
                    ' stays visible so it can still be seen while editing.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayForm Then
                        ' VB string = treats Nothing and "" as equal, so a lookup that is Nothing,
                        ' a Nothing description and an empty description all hide the field here.
                        If ServiceType_ServiceTypeFullDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                ' Any visibility result other than the three handled values hides the field rather
                ' than showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " Service Type * ServiceType_LedgerCode "

    ''' <summary>
    ''' The attribute ties this property to tblServiceType and its LedgerCode column; no maxlength
    ''' is given, unlike the text fields below.
    ''' </summary>
    <VSEditor("tblServiceType", "LedgerCode")>
    Public ReadOnly Property ServiceType_LedgerCode As Guid
        Get
            ' The design-mode check comes first so the lookup is never touched while IsDesignMode
            ' is True.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The null-conditional stops the member access when the lookup is Nothing; the result
            ' is then converted to the declared Guid return type.
            Return ServiceType_ServiceTypeLK?.LedgerCode
        End Get
    End Property
    ''' <summary>
    ''' Falls back to the language key LedgerCode with default text "Ledger Code" when the user-code
    ''' hook declines.
    ''' </summary>
    Public ReadOnly Property ServiceType_LedgerCode_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ServiceType_LedgerCode", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the ledger code has no emptiness test, so an Automatic answer shows it
    ''' regardless of its value.
    ''' </summary>
    Public ReadOnly Property ServiceType_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                ' In the Automatic case both ViewMode branches are empty, so execution always
                ' reaches the Return True below whatever the view mode is.
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayForm Then
                    Else
                    End If
                    Return True
                ' Unrecognised visibility results hide the field, matching every other _Visible
                ' property in this class.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " Service Type * ServiceType_Department "

    ''' <summary>
    ''' Declared as Guid? so a service type without a department, or a missing lookup, can surface
    ''' as Nothing instead of a value.
    ''' </summary>
    <VSEditor("tblServiceType", "Department")>
    Public ReadOnly Property ServiceType_Department As Guid?
        Get
            ' In design mode a parsed fixed Guid is returned, so the Is Nothing test below sees a
            ' value and the field shows.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' When ServiceType_ServiceTypeLK is Nothing the whole expression is Nothing, which
            ' Guid? can hold directly.
            Return ServiceType_ServiceTypeLK?.Department
        End Get
    End Property
    Public ReadOnly Property ServiceType_Department_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ServiceType_Department", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("Department", "Department")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Department visibility mirrors the description rule, but tests Is Nothing because the value
    ''' is a nullable Guid rather than a string.
    ''' </summary>
    Public ReadOnly Property ServiceType_Department_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Department")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayForm Then
                        ' A department of Nothing hides the field only in display forms; edit
                        ' views still show it.
                        If ServiceType_Department Is Nothing Then Return False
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
#Region " Service Type * ServiceType_TermsAndConditionsURL "

    ''' <summary>
    ''' maxlength 200 is passed to the attribute alongside the table and column names.
    ''' </summary>
    <VSEditor("tblServiceType", "TermsAndConditionsURL", maxlength:=200)>
    Public ReadOnly Property ServiceType_TermsAndConditionsURL As String
        Get
            ' Design mode returns a readable marker text naming the column rather than reading
            ' data.
            If Bootstrapper.IsDesignMode = True Then Return "(TermsAndConditionsURL Value)"
            ' Returns Nothing when the lookup is Nothing, which the visibility rule below treats
            ' the same as an empty string.
            Return ServiceType_ServiceTypeLK?.TermsAndConditionsURL
        End Get
    End Property
    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ServiceType_TermsAndConditionsURL", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("TermsAndConditionsURL", "Terms And Conditions URL")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Shown in edit views always, and in display forms only when the URL text is non-empty.
    ''' </summary>
    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditionsURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayForm Then
                        ' Because Nothing = "" is True in VB, a missing lookup and a blank URL
                        ' both hide the field in display forms.
                        If ServiceType_TermsAndConditionsURL = "" Then Return False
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
#Region " Service Type * ServiceType_TermsAndConditions "

    ''' <summary>
    ''' maxlength 10000 is the largest limit given to any text field in this class.
    ''' </summary>
    <VSEditor("tblServiceType", "TermsAndConditions", maxlength:=10000)>
    Public ReadOnly Property ServiceType_TermsAndConditions As String
        Get
            ' Design mode returns a marker text so a designer shows a non-empty value and the
            ' display-form rule keeps the field visible.
            If Bootstrapper.IsDesignMode = True Then Return "(TermsAndConditions Value)"
            Return ServiceType_ServiceTypeLK?.TermsAndConditions
        End Get
    End Property
    Public ReadOnly Property ServiceType_TermsAndConditions_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ServiceType_TermsAndConditions", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("TermsAndConditions", "Terms And Conditions")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Uses the same empty-string rule as the other text fields, keyed by
    ''' ServiceType_TermsAndConditions.
    ''' </summary>
    Public ReadOnly Property ServiceType_TermsAndConditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayForm Then
                        ' An empty terms text hides the field only when ViewMode is DisplayForm.
                        If ServiceType_TermsAndConditions = "" Then Return False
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
#Region " Service Type * ServiceType_FromEmail "

    ''' <summary>
    ''' maxlength 128 matches the limit given for ReplyEmail below.
    ''' </summary>
    <VSEditor("tblServiceType", "FromEmail", maxlength:=128)>
    Public ReadOnly Property ServiceType_FromEmail As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(FromEmail Value)"
            ' Passed through unchanged from the lookup; nothing here checks the address format.
            Return ServiceType_ServiceTypeLK?.FromEmail
        End Get
    End Property
    Public ReadOnly Property ServiceType_FromEmail_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ServiceType_FromEmail", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("FromEmail", "From Email")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Display forms hide the sender address when it is Nothing or empty; other view modes keep it
    ''' visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_FromEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_FromEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayForm Then
                        If ServiceType_FromEmail = "" Then Return False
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
#Region " Service Type * ServiceType_ReplyEmail "

    ''' <summary>
    ''' maxlength 128 is passed to the attribute for the reply address column.
    ''' </summary>
    <VSEditor("tblServiceType", "ReplyEmail", maxlength:=128)>
    Public ReadOnly Property ServiceType_ReplyEmail As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(ReplyEmail Value)"
            ' Returns Nothing when ServiceType_ServiceTypeLK is Nothing.
            Return ServiceType_ServiceTypeLK?.ReplyEmail
        End Get
    End Property
    Public ReadOnly Property ServiceType_ReplyEmail_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ServiceType_ReplyEmail", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Same precedence as the other text fields: user-code answer first, then the display-form
    ''' emptiness rule.
    ''' </summary>
    Public ReadOnly Property ServiceType_ReplyEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ReplyEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayForm Then
                        If ServiceType_ReplyEmail = "" Then Return False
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
#Region " Service Type * ServiceType_EnquiryTelNo "

    ''' <summary>
    ''' maxlength 30 is passed for the enquiry telephone number column.
    ''' </summary>
    <VSEditor("tblServiceType", "EnquiryTelNo", maxlength:=30)>
    Public ReadOnly Property ServiceType_EnquiryTelNo As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(EnquiryTelNo Value)"
            ' The number is returned as stored, with no formatting applied in this property.
            Return ServiceType_ServiceTypeLK?.EnquiryTelNo
        End Get
    End Property
    Public ReadOnly Property ServiceType_EnquiryTelNo_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ServiceType_EnquiryTelNo", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' An empty telephone number hides only in display forms; user code can still force it Shown or
    ''' Hidden.
    ''' </summary>
    Public ReadOnly Property ServiceType_EnquiryTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EnquiryTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayForm Then
                        If ServiceType_EnquiryTelNo = "" Then Return False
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
#Region " Service Type * ServiceType_OfferDiscountCodes "

    ''' <summary>
    ''' Boolean column with no maxlength; the value reaches the Boolean return type through
    ''' conversion of the null-conditional result.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferDiscountCodes")>
    Public ReadOnly Property ServiceType_OfferDiscountCodes As Boolean
        Get
            ' Design mode returns False without reading the lookup.
            If Bootstrapper.IsDesignMode = True Then Return False
            Return ServiceType_ServiceTypeLK?.OfferDiscountCodes
        End Get
    End Property
    Public ReadOnly Property ServiceType_OfferDiscountCodes_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ServiceType_OfferDiscountCodes", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("OfferDiscountCodes", "Offer Discount Codes")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' A Boolean has no empty state, so there is no value test and Automatic always shows the
    ''' field.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferDiscountCodes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferDiscountCodes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' Both ViewMode branches are empty, so control falls through to Return True
                    ' for every view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayForm Then
                    Else
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " Service Type * ServiceType_DaysOffersOpen "

    ''' <summary>
    ''' Byte column; the declared return type limits the value to the range 0 to 255.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysOffersOpen")>
    Public ReadOnly Property ServiceType_DaysOffersOpen As Byte
        Get
            ' Design mode returns 1 for this field, as it does for the other Byte fields in this
            ' class.
            If Bootstrapper.IsDesignMode = True Then Return 1
            ' The lookup value is converted to Byte on return.
            Return ServiceType_ServiceTypeLK?.DaysOffersOpen
        End Get
    End Property
    Public ReadOnly Property ServiceType_DaysOffersOpen_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ServiceType_DaysOffersOpen", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("DaysOffersOpen", "Days Offers Open")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Numeric fields skip the emptiness test, so a zero day count still shows under Automatic.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysOffersOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DaysOffersOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' The empty If leaves every view mode on the path to Return True below.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayForm Then
                    Else
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " Service Type * ServiceType_OfferOpenPeriodText "

    ''' <summary>
    ''' maxlength 4000 is passed for the offer open-period text, matching the invite text below.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferOpenPeriodText", maxlength:=4000)>
    Public ReadOnly Property ServiceType_OfferOpenPeriodText As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(OfferOpenPeriodText Value)"
            ' Returns Nothing when the lookup is Nothing, which hides the field in display forms
            ' via the Automatic rule.
            Return ServiceType_ServiceTypeLK?.OfferOpenPeriodText
        End Get
    End Property
    Public ReadOnly Property ServiceType_OfferOpenPeriodText_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ServiceType_OfferOpenPeriodText", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("OfferOpenPeriodText", "Offer Open Period Text")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Applies the string emptiness rule, unlike the Byte day count and frequency fields beside it.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferOpenPeriodText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferOpenPeriodText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayForm Then
                        ' For example, with ViewMode DisplayForm and an empty text, Automatic
                        ' returns False and the field is hidden.
                        If ServiceType_OfferOpenPeriodText = "" Then Return False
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
#Region " Service Type * ServiceType_OfferNotificationFrequency "

    ''' <summary>
    ''' Byte column for the offer notification frequency; no maxlength is passed.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferNotificationFrequency")>
    Public ReadOnly Property ServiceType_OfferNotificationFrequency As Byte
        Get
            ' Returns 1 in design mode, like the other Byte fields.
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return ServiceType_ServiceTypeLK?.OfferNotificationFrequency
        End Get
    End Property
    Public ReadOnly Property ServiceType_OfferNotificationFrequency_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ServiceType_OfferNotificationFrequency", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("OfferNotificationFrequency", "Offer Notification Frequency")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' No value test applies, so an Automatic answer shows the field in every view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferNotificationFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferNotificationFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' This If has empty branches, so the view mode has no effect here.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayForm Then
                    Else
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " Service Type * ServiceType_DaysInvitesOpen "

    ''' <summary>
    ''' Byte column for invite days, handled the same way as DaysOffersOpen.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysInvitesOpen")>
    Public ReadOnly Property ServiceType_DaysInvitesOpen As Byte
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            ' Converted to Byte on return, so the value must fit 0 to 255.
            Return ServiceType_ServiceTypeLK?.DaysInvitesOpen
        End Get
    End Property
    Public ReadOnly Property ServiceType_DaysInvitesOpen_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ServiceType_DaysInvitesOpen", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("DaysInvitesOpen", "Days Invites Open")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Like the offer day count, Automatic always shows this field, even when the value is 0.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysInvitesOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DaysInvitesOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' Both branches are empty, so every view mode reaches Return True below.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayForm Then
                    Else
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " Service Type * ServiceType_InviteOpenPeriodText "

    ''' <summary>
    ''' maxlength 4000 is passed, matching the offer open-period text.
    ''' </summary>
    <VSEditor("tblServiceType", "InviteOpenPeriodText", maxlength:=4000)>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(InviteOpenPeriodText Value)"
            ' Returns Nothing when ServiceType_ServiceTypeLK is Nothing.
            Return ServiceType_ServiceTypeLK?.InviteOpenPeriodText
        End Get
    End Property
    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ServiceType_InviteOpenPeriodText", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("InviteOpenPeriodText", "Invite Open Period Text")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Text rule applies: hidden in display forms when Nothing or empty, shown otherwise.
    ''' </summary>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InviteOpenPeriodText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayForm Then
                        ' Nothing and "" compare equal here, so both cases return False.
                        If ServiceType_InviteOpenPeriodText = "" Then Return False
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
#Region " Service Type * ServiceType_InviteNotificationFrequency "

    ''' <summary>
    ''' Byte column for the invite notification frequency; design mode returns 1 below.
    ''' </summary>
    <VSEditor("tblServiceType", "InviteNotificationFrequency")>
    Public ReadOnly Property ServiceType_InviteNotificationFrequency As Byte
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            ' Converted from the lookup value to the declared Byte type on return.
            Return ServiceType_ServiceTypeLK?.InviteNotificationFrequency
        End Get
    End Property
    Public ReadOnly Property ServiceType_InviteNotificationFrequency_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ServiceType_InviteNotificationFrequency", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("InviteNotificationFrequency", "Invite Notification Frequency")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' No emptiness test applies, so Automatic shows the field whatever its value.
    ''' </summary>
    Public ReadOnly Property ServiceType_InviteNotificationFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InviteNotificationFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' The view-mode test has empty branches and does not change the result.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayForm Then
                    Else
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " Service Type * ServiceType_Manager "

    ''' <summary>
    ''' Nullable Guid, like Department, so Nothing can pass through when no manager is set or the
    ''' lookup is Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "Manager")>
    Public ReadOnly Property ServiceType_Manager As Guid?
        Get
            ' Design mode yields a non-Nothing Guid, so the display-form test below keeps the
            ' field visible in a designer.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ServiceType_ServiceTypeLK?.Manager
        End Get
    End Property
    Public ReadOnly Property ServiceType_Manager_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ServiceType_Manager", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("Manager", "Manager")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Hidden in display forms only when the manager is Nothing; edit views always show it unless
    ''' user code says Hidden.
    ''' </summary>
    Public ReadOnly Property ServiceType_Manager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Manager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayForm Then
                        ' Is Nothing is the nullable test here; a Guid value of any kind counts as
                        ' present.
                        If ServiceType_Manager Is Nothing Then Return False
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
#Region " Service Type * ServiceType_AssistantManager "

    ''' <summary>
    ''' Same shape as Manager: a nullable Guid read from the lookup, or a fixed parsed Guid in
    ''' design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "AssistantManager")>
    Public ReadOnly Property ServiceType_AssistantManager As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when either the lookup or its AssistantManager is Nothing.
            Return ServiceType_ServiceTypeLK?.AssistantManager
        End Get
    End Property
    Public ReadOnly Property ServiceType_AssistantManager_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ServiceType_AssistantManager", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("AssistantManager", "Assistant Manager")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Follows the nullable rule used for Manager and Department.
    ''' </summary>
    Public ReadOnly Property ServiceType_AssistantManager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AssistantManager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayForm Then
                        ' A missing assistant manager hides the field only when ViewMode is
                        ' DisplayForm.
                        If ServiceType_AssistantManager Is Nothing Then Return False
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
#Region " Service Type * ServiceType_BookingType "

    ''' <summary>
    ''' Integer code whose text form comes from ServiceType_BookingType_Formatted; design mode
    ''' returns 0 below.
    ''' </summary>
    <VSEditor("tblServiceType", "BookingType")>
    Public ReadOnly Property ServiceType_BookingType As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then Return 0
            ' The null-conditional result is converted to the declared Integer type on return.
            Return ServiceType_ServiceTypeLK?.BookingType
        End Get
    End Property
    ''' <summary>
    ''' Gives user code the first chance to format the value; only when it declines is the built-in
    ''' table of codes used.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Formatted As String
        Get
            Dim fmt As String = ""
            ' fmt starts empty, so a True result from the hook returns whatever the hook left
            ' there.
            If UserGetFormattedValue("ServiceType_BookingType", fmt) = False Then
                ' Each code maps to fixed English text, e.g. 1 gives "Groups"; these strings are
                ' not passed through XperiosLanguage, unlike the labels.
                Select Case ServiceType_BookingType
                    Case 0
                        Return "Individual"
                    Case 1
                        Return "Groups"
                    Case 2
                        Return "List"
                    ' Any code outside 0 to 2, such as 5 or -1, formats as an empty string.
                    Case Else
                        Return ""
                End Select
            End If
            ' Reached only when UserGetFormattedValue returned True, since the fallback path
            ' returns from inside the Select.
            Return fmt
        End Get
    End Property
    ''' <summary>
    ''' Falls back to the language key BookingType with default text "Booking Type".
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ServiceType_BookingType", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("BookingType", "Booking Type")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Unlike the other numeric fields, booking type has a value test under Automatic: code 0
    ''' counts as empty.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_BookingType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayForm Then
                        ' Code 0 is the one the formatter shows as "Individual", so in display
                        ' forms that value hides the field; in design mode the 0 returned above
                        ' hides it too.
                        If ServiceType_BookingType = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    ' Any other visibility result hides the field, as elsewhere in this class.
                    Return False
            End Select
        End Get
    End Property

#End Region

End Class
