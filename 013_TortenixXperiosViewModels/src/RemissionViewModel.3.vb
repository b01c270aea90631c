' Exposes the columns of the service type record linked to a remission as read-only view-model
' properties, each paired with a label and a visibility flag that a view can bind to. Each value
' property first checks for design mode and returns a placeholder. Otherwise it reads
' ServiceType_ServiceTypeLK and returns Nothing when no record is linked. Label properties let
' user code override the caption through UserGetLabelDsc before falling back to XperiosLanguage.
' Visible properties let UserCodeCheckVisibility force Show or Hide; when it returns Notspecified,
' some fields in Read mode are hidden if their value is empty. The BookingType column also gets a
' formatted text and per-option visibility flags.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDKCore

Partial Public Class RemissionViewModel


    ''' <summary>
    ''' Gets the LedgerCode of LK tblServiceType
    ''' Edit available via the COL. {tblServiceType, LedgerCode}
    ''' </summary>
    <VSEditor("tblServiceType", "LedgerCode")>
    Public ReadOnly Property ServiceType_LedgerCode As Guid
        Get
            ' In design mode the getter returns before touching ServiceType_ServiceTypeLK, so a
            ' designer surface never triggers the lookup and always gets a fixed value of the
            ' declared type.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The lookup property is read once into a local, so the null test and the field read
            ' below both use the same object, and any work the getter does runs only once per
            ' call.
            Dim r = ServiceType_ServiceTypeLK
            ' The property is a non-nullable Guid, unlike Department, so a missing service type
            ' record cannot come back as null here. Return Nothing yields the type's default
            ' instead, and the Visible property below does no empty-value test for it.
            If r Is Nothing Then Return Nothing Else Return r.LedgerCode
        End Get
    End Property

    ''' <summary>
    ''' The caption comes from one of two sources in a fixed order. A user-code override wins; only
    ''' when none is supplied is the localized text looked up.
    ''' </summary>
    Public ReadOnly Property ServiceType_LedgerCode_Label As String
        Get
            ' The empty string is only an initial value for the ByRef argument. It is never
            ' returned unless UserGetLabelDsc reports True.
            Dim lbl As String = ""
            ' The override key carries the ServiceType_ prefix, which is the same key passed to
            ' UserCodeCheckVisibility below, so one key identifies the field for both hooks.
            If UserGetLabelDsc("ServiceType_LedgerCode", lbl) Then Return lbl
            ' The language key is the bare column name, without the ServiceType_ prefix, and is
            ' passed together with the English caption text.
            Return XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")

        End Get
    End Property

    ''' <summary>
    ''' The result is decided by a user-code visibility answer first. For this field, the
    ''' Notspecified case does not look at the field's value.
    ''' </summary>
    Public ReadOnly Property ServiceType_LedgerCode_Visible As Boolean
        Get
            ' The key string must match the one used by the label override, since user code
            ' identifies the field by this name.
            Dim vis = UserCodeCheckVisibility("ServiceType_LedgerCode")
            Select Case vis
                ' An explicit Hide or Show from user code is returned as is, whatever the view
                ' mode or the field's value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' With no user-code decision, this field stays visible in every view mode, because
                ' the Read-mode branch makes no value test before falling through to True.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Read Then
                    End If
                    Return True
                ' Any enum value other than the three handled ones hides the field, so a new enum
                ' member added later defaults to hidden here.
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets the Department of LK tblServiceType
    ''' Edit available via the COL. {tblServiceType, Department}
    ''' </summary>
    <VSEditor("tblServiceType", "Department")>
    Public ReadOnly Property ServiceType_Department As Guid?
        Get
            ' The design-mode value is wrapped into the nullable return type, so designers see a
            ' non-null Guid? rather than an empty one.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim r = ServiceType_ServiceTypeLK
            ' Because the property is Guid?, Return Nothing yields a null value when no service
            ' type record is linked. Department also stays null when the record's own Department
            ' is unset.
            If r Is Nothing Then Return Nothing Else Return r.Department
        End Get
    End Property

    Public ReadOnly Property ServiceType_Department_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ServiceType_Department", lbl) Then Return lbl
            Return XperiosLanguage.GetLanguageString("Department", "Department")

        End Get
    End Property

    ''' <summary>
    ''' Unlike LedgerCode, this flag hides the field in Read mode when it has no value, so empty
    ''' lookups do not occupy space on a read-only screen.
    ''' </summary>
    Public ReadOnly Property ServiceType_Department_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_Department")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Read Then
                        ' Example: with no service type record, ServiceType_Department is null and
                        ' the field is hidden in Read mode. In any other view mode it is still
                        ' shown, because only Read mode reaches this test.
                        If ServiceType_Department Is Nothing Then Return False Else Return True
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets the TermsAndConditionsURL of LK tblServiceType
    ''' Edit available via the COL. {tblServiceType, TermsAndConditionsURL}
    ''' </summary>
    <VSEditor("tblServiceType", "TermsAndConditionsURL", MaxLength:=200)>
    Public ReadOnly Property ServiceType_TermsAndConditionsURL As String
        Get
            ' The placeholder text contains the column name, so each string field is
            ' distinguishable on a design surface.
            If Bootstrapper.IsDesignMode Then Return "(TermsAndConditionsURL Value)"
            Dim r = ServiceType_ServiceTypeLK
            ' With no linked record the property returns Nothing rather than an empty string.
            ' Binding targets therefore receive null, and callers must not call string members on
            ' the result without a check.
            If r Is Nothing Then Return Nothing Else Return r.TermsAndConditionsURL
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ServiceType_TermsAndConditionsURL", lbl) Then Return lbl
            Return XperiosLanguage.GetLanguageString("TermsAndConditionsURL", "Terms And Conditions URL")

        End Get
    End Property

    ''' <summary>
    ''' Hides the URL in Read mode when it has no text. In other view modes it stays visible, so an
    ''' editor can fill it in.
    ''' </summary>
    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_TermsAndConditionsURL")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Read Then
                        ' VB's string = operator treats Nothing as equal to the empty string. So a
                        ' missing service type record and an empty column both take the False
                        ' branch here, and no separate null check is needed.
                        If ServiceType_TermsAndConditionsURL = "" Then Return False Else Return True
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets the TermsAndConditions of LK tblServiceType
    ''' Edit available via the COL. {tblServiceType, TermsAndConditions}
    ''' </summary>
    <VSEditor("tblServiceType", "TermsAndConditions", MaxLength:=10000)>
    Public ReadOnly Property ServiceType_TermsAndConditions As String
        Get
            ' MaxLength on the VSEditor attribute is metadata for the column editor. This getter
            ' itself does no length check or truncation on the value it returns.
            If Bootstrapper.IsDesignMode Then Return "(TermsAndConditions Value)"
            Dim r = ServiceType_ServiceTypeLK
            If r Is Nothing Then Return Nothing Else Return r.TermsAndConditions
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditions_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ServiceType_TermsAndConditions", lbl) Then Return lbl
            Return XperiosLanguage.GetLanguageString("TermsAndConditions", "Terms And Conditions")

        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditions_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_TermsAndConditions")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Read Then
                        ' A missing record or empty text hides the terms in Read mode. For
                        ' example, a record whose TermsAndConditions is "" behaves the same as
                        ' having no record at all.
                        If ServiceType_TermsAndConditions = "" Then Return False Else Return True
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets the FromEmail of LK tblServiceType
    ''' Edit available via the COL. {tblServiceType, FromEmail}
    ''' </summary>
    <VSEditor("tblServiceType", "FromEmail", MaxLength:=128)>
    Public ReadOnly Property ServiceType_FromEmail As String
        Get
            ' The address is returned exactly as stored; nothing here checks its format or trims
            ' it.
            If Bootstrapper.IsDesignMode Then Return "(FromEmail Value)"
            Dim r = ServiceType_ServiceTypeLK
            If r Is Nothing Then Return Nothing Else Return r.FromEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_FromEmail_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ServiceType_FromEmail", lbl) Then Return lbl
            Return XperiosLanguage.GetLanguageString("FromEmail", "From Email")

        End Get
    End Property

    Public ReadOnly Property ServiceType_FromEmail_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_FromEmail")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Read Then
                        ' Same empty-text rule as the other string fields: in Read mode, Nothing
                        ' or "" hides the sender address, and any non-empty text shows it.
                        If ServiceType_FromEmail = "" Then Return False Else Return True
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets the ReplyEmail of LK tblServiceType
    ''' Edit available via the COL. {tblServiceType, ReplyEmail}
    ''' </summary>
    <VSEditor("tblServiceType", "ReplyEmail", MaxLength:=128)>
    Public ReadOnly Property ServiceType_ReplyEmail As String
        Get
            ' The placeholder keeps the design surface from calling into the data lookup for the
            ' reply address.
            If Bootstrapper.IsDesignMode Then Return "(ReplyEmail Value)"
            Dim r = ServiceType_ServiceTypeLK
            If r Is Nothing Then Return Nothing Else Return r.ReplyEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_ReplyEmail_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ServiceType_ReplyEmail", lbl) Then Return lbl
            Return XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")

        End Get
    End Property

    Public ReadOnly Property ServiceType_ReplyEmail_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_ReplyEmail")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Read Then
                        ' Only Read mode makes this field conditional on having a value; in any
                        ' other view mode it remains visible when empty.
                        If ServiceType_ReplyEmail = "" Then Return False Else Return True
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets the EnquiryTelNo of LK tblServiceType
    ''' Edit available via the COL. {tblServiceType, EnquiryTelNo}
    ''' </summary>
    <VSEditor("tblServiceType", "EnquiryTelNo", MaxLength:=30)>
    Public ReadOnly Property ServiceType_EnquiryTelNo As String
        Get
            ' The telephone number is a plain string; nothing here normalizes or validates digits.
            If Bootstrapper.IsDesignMode Then Return "(EnquiryTelNo Value)"
            Dim r = ServiceType_ServiceTypeLK
            If r Is Nothing Then Return Nothing Else Return r.EnquiryTelNo
        End Get
    End Property

    Public ReadOnly Property ServiceType_EnquiryTelNo_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ServiceType_EnquiryTelNo", lbl) Then Return lbl
            Return XperiosLanguage.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")

        End Get
    End Property

    Public ReadOnly Property ServiceType_EnquiryTelNo_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_EnquiryTelNo")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Read Then
                        ' An unset telephone number is hidden only in Read mode, and only when
                        ' user code returned Notspecified.
                        If ServiceType_EnquiryTelNo = "" Then Return False Else Return True
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets the OfferDiscountCodes of LK tblServiceType
    ''' Edit available via the COL. {tblServiceType, OfferDiscountCodes}
    ''' </summary>
    <VSEditor("tblServiceType", "OfferDiscountCodes")>
    Public ReadOnly Property ServiceType_OfferDiscountCodes As Boolean
        Get
            ' The design-mode value is False, matching what a missing record produces, so the
            ' designer shows the same state as an unlinked remission.
            If Bootstrapper.IsDesignMode Then Return False
            Dim r = ServiceType_ServiceTypeLK
            ' Return Nothing on a Boolean yields False, so a remission without a service type
            ' reads as not offering discount codes.
            If r Is Nothing Then Return Nothing Else Return r.OfferDiscountCodes
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferDiscountCodes_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ServiceType_OfferDiscountCodes", lbl) Then Return lbl
            Return XperiosLanguage.GetLanguageString("OfferDiscountCodes", "Offer Discount Codes")

        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferDiscountCodes_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_OfferDiscountCodes")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A False value is not treated as empty: the flag stays visible in every view
                    ' mode unless user code hides it.
                    If ViewMode = ViewModeEnum.Read Then
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets the DaysOffersOpen of LK tblServiceType
    ''' Edit available via the COL. {tblServiceType, DaysOffersOpen}
    ''' </summary>
    <VSEditor("tblServiceType", "DaysOffersOpen")>
    Public ReadOnly Property ServiceType_DaysOffersOpen As Byte
        Get
            ' The property is a Byte, so the stored day count is limited to 0–255. The design-mode
            ' placeholder is 1.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim r = ServiceType_ServiceTypeLK
            ' Return Nothing on a Byte yields 0, so with no service type record this reports zero
            ' days instead of failing.
            If r Is Nothing Then Return Nothing Else Return r.DaysOffersOpen
        End Get
    End Property

    Public ReadOnly Property ServiceType_DaysOffersOpen_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ServiceType_DaysOffersOpen", lbl) Then Return lbl
            Return XperiosLanguage.GetLanguageString("DaysOffersOpen", "Days Offers Open")

        End Get
    End Property

    Public ReadOnly Property ServiceType_DaysOffersOpen_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_DaysOffersOpen")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero day count does not hide the field; visibility for numeric fields
                    ' depends only on the user-code answer.
                    If ViewMode = ViewModeEnum.Read Then
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets the OfferOpenPeriodText of LK tblServiceType
    ''' Edit available via the COL. {tblServiceType, OfferOpenPeriodText}
    ''' </summary>
    <VSEditor("tblServiceType", "OfferOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferOpenPeriodText As String
        Get
            ' The 4000-character MaxLength is editor metadata only; the getter returns the stored
            ' text unchanged.
            If Bootstrapper.IsDesignMode Then Return "(OfferOpenPeriodText Value)"
            Dim r = ServiceType_ServiceTypeLK
            If r Is Nothing Then Return Nothing Else Return r.OfferOpenPeriodText
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferOpenPeriodText_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ServiceType_OfferOpenPeriodText", lbl) Then Return lbl
            Return XperiosLanguage.GetLanguageString("OfferOpenPeriodText", "Offer Open Period Text")

        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferOpenPeriodText_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_OfferOpenPeriodText")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Read Then
                        ' Example: in Read mode, an empty open-period text hides the field. The
                        ' same record in an editing view still shows it, because the Read test is
                        ' the only value-dependent branch.
                        If ServiceType_OfferOpenPeriodText = "" Then Return False Else Return True
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets the OfferNotificationFrequency of LK tblServiceType
    ''' Edit available via the COL. {tblServiceType, OfferNotificationFrequency}
    ''' </summary>
    <VSEditor("tblServiceType", "OfferNotificationFrequency")>
    Public ReadOnly Property ServiceType_OfferNotificationFrequency As Byte
        Get
            ' A Byte frequency with a design-mode placeholder of 1. How the number is interpreted
            ' is left to code that consumes this property.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim r = ServiceType_ServiceTypeLK
            ' A missing record gives 0 through Return Nothing on a Byte.
            If r Is Nothing Then Return Nothing Else Return r.OfferNotificationFrequency
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferNotificationFrequency_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ServiceType_OfferNotificationFrequency", lbl) Then Return lbl
            Return XperiosLanguage.GetLanguageString("OfferNotificationFrequency", "Offer Notification Frequency")

        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferNotificationFrequency_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_OfferNotificationFrequency")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No value test for this numeric field: unless user code hides it, it is
                    ' visible whether the frequency is 0 or not.
                    If ViewMode = ViewModeEnum.Read Then
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets the DaysInvitesOpen of LK tblServiceType
    ''' Edit available via the COL. {tblServiceType, DaysInvitesOpen}
    ''' </summary>
    <VSEditor("tblServiceType", "DaysInvitesOpen")>
    Public ReadOnly Property ServiceType_DaysInvitesOpen As Byte
        Get
            ' The invite counterpart of DaysOffersOpen, with the same Byte range and the same
            ' design-mode placeholder.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim r = ServiceType_ServiceTypeLK
            ' A missing record again surfaces as 0 rather than as an error or a null.
            If r Is Nothing Then Return Nothing Else Return r.DaysInvitesOpen
        End Get
    End Property

    Public ReadOnly Property ServiceType_DaysInvitesOpen_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ServiceType_DaysInvitesOpen", lbl) Then Return lbl
            Return XperiosLanguage.GetLanguageString("DaysInvitesOpen", "Days Invites Open")

        End Get
    End Property

    Public ReadOnly Property ServiceType_DaysInvitesOpen_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_DaysInvitesOpen")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Read Then
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets the InviteOpenPeriodText of LK tblServiceType
    ''' Edit available via the COL. {tblServiceType, InviteOpenPeriodText}
    ''' </summary>
    <VSEditor("tblServiceType", "InviteOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText As String
        Get
            ' The invite open-period text follows the same placeholder, lookup and
            ' Nothing-on-missing pattern as the offer text.
            If Bootstrapper.IsDesignMode Then Return "(InviteOpenPeriodText Value)"
            Dim r = ServiceType_ServiceTypeLK
            If r Is Nothing Then Return Nothing Else Return r.InviteOpenPeriodText
        End Get
    End Property

    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ServiceType_InviteOpenPeriodText", lbl) Then Return lbl
            Return XperiosLanguage.GetLanguageString("InviteOpenPeriodText", "Invite Open Period Text")

        End Get
    End Property

    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_InviteOpenPeriodText")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Read Then
                        ' In Read mode, Nothing and "" both hide the invite text, because of how
                        ' VB's = compares strings.
                        If ServiceType_InviteOpenPeriodText = "" Then Return False Else Return True
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets the InviteNotificationFrequency of LK tblServiceType
    ''' Edit available via the COL. {tblServiceType, InviteNotificationFrequency}
    ''' </summary>
    <VSEditor("tblServiceType", "InviteNotificationFrequency")>
    Public ReadOnly Property ServiceType_InviteNotificationFrequency As Byte
        Get
            ' Design mode returns 1, and a missing record yields 0 through Return Nothing on a
            ' Byte.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim r = ServiceType_ServiceTypeLK
            If r Is Nothing Then Return Nothing Else Return r.InviteNotificationFrequency
        End Get
    End Property

    Public ReadOnly Property ServiceType_InviteNotificationFrequency_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ServiceType_InviteNotificationFrequency", lbl) Then Return lbl
            Return XperiosLanguage.GetLanguageString("InviteNotificationFrequency", "Invite Notification Frequency")

        End Get
    End Property

    Public ReadOnly Property ServiceType_InviteNotificationFrequency_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_InviteNotificationFrequency")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Like the other Byte fields, visibility does not depend on the value.
                    If ViewMode = ViewModeEnum.Read Then
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets the Manager of LK tblServiceType
    ''' Edit available via the COL. {tblServiceType, Manager}
    ''' </summary>
    <VSEditor("tblServiceType", "Manager")>
    Public ReadOnly Property ServiceType_Manager As Guid?
        Get
            ' Manager is nullable, so a missing record and a record with no manager both appear as
            ' a null value.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim r = ServiceType_ServiceTypeLK
            If r Is Nothing Then Return Nothing Else Return r.Manager
        End Get
    End Property

    Public ReadOnly Property ServiceType_Manager_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ServiceType_Manager", lbl) Then Return lbl
            Return XperiosLanguage.GetLanguageString("Manager", "Manager")

        End Get
    End Property

    Public ReadOnly Property ServiceType_Manager_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_Manager")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Read Then
                        ' In Read mode the manager field is hidden whenever the value is null, and
                        ' shown for any non-null Guid.
                        If ServiceType_Manager Is Nothing Then Return False Else Return True
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets the AssistantManager of LK tblServiceType
    ''' Edit available via the COL. {tblServiceType, AssistantManager}
    ''' </summary>
    <VSEditor("tblServiceType", "AssistantManager")>
    Public ReadOnly Property ServiceType_AssistantManager As Guid?
        Get
            ' Same nullable pattern as Manager; the design placeholder is wrapped into Guid?.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim r = ServiceType_ServiceTypeLK
            If r Is Nothing Then Return Nothing Else Return r.AssistantManager
        End Get
    End Property

    Public ReadOnly Property ServiceType_AssistantManager_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ServiceType_AssistantManager", lbl) Then Return lbl
            Return XperiosLanguage.GetLanguageString("AssistantManager", "Assistant Manager")

        End Get
    End Property

    Public ReadOnly Property ServiceType_AssistantManager_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_AssistantManager")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Read Then
                        ' In Read mode the assistant manager field disappears when it has no
                        ' value, regardless of whether Manager has one.
                        If ServiceType_AssistantManager Is Nothing Then Return False Else Return True
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets the BookingType of LK tblServiceType
    ''' Edit available via the COL. {tblServiceType, BookingType}
    ''' </summary>
    <VSEditor("tblServiceType", "BookingType")>
    Public ReadOnly Property ServiceType_BookingType As Integer
        Get
            ' BookingType is stored as an Integer code. The design placeholder 0 maps to the
            ' "Individual" text in the formatted property below.
            If Bootstrapper.IsDesignMode Then Return 0
            Dim r = ServiceType_ServiceTypeLK
            ' Return Nothing on an Integer yields 0, so a missing record reads as code 0 and is
            ' formatted as "Individual".
            If r Is Nothing Then Return Nothing Else Return r.BookingType
        End Get
    End Property

    ''' <summary>
    ''' Turns the numeric booking type into display text. User code can supply the whole formatted
    ''' string through UserGetFormattedValue, and that string wins when the call reports True.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Formatted As String
        Get
            Dim frmt As String = ""
            If UserGetFormattedValue("ServiceType_BookingType", frmt) Then Return frmt
            ' Example: a code of 1 gives "Groups", 2 gives "List", and any code outside 0–2, such
            ' as 5, gives an empty string rather than the number itself.
            Select Case Me.ServiceType_BookingType
                Case 0 : Return "Individual"
                Case 1 : Return "Groups"
                Case 2 : Return "List"
                Case Else : Return ""

            End Select


        End Get
    End Property

    Public ReadOnly Property ServiceType_BookingType_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ServiceType_BookingType", lbl) Then Return lbl
            Return XperiosLanguage.GetLanguageString("BookingType", "Booking Type")

        End Get
    End Property


    ''' <summary>
    ''' Unlike the other numeric fields here, BookingType hides in Read mode when its code is 0.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_BookingType")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Read Then
                        ' Because code 0 is "Individual", a remission whose booking type is
                        ' Individual, or one with no service type record, hides this field in Read
                        ' mode unless user code returns Show.
                        If ServiceType_BookingType = 0 Then Return False Else Return True
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' This flag, and the two after it, controls one option of the booking type choice, keyed by
    ''' the field name plus the option text. With no user-code decision, the option is visible in
    ''' every view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Individual_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_BookingType_Individual")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' No view-mode or value test applies to individual options; only an explicit Hide
                ' or an unknown enum value removes one.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the "Groups" option; each option can be hidden on its own without hiding the
    ''' whole field.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Groups_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_BookingType_Groups")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the "List" option, keyed as ServiceType_BookingType_List.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_List_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_BookingType_List")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets the DelegateType1 of LK tblServiceType
    ''' Edit available via the COL. {tblServiceType, DelegateType1}
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType1 As String
        Get
            ' DelegateType1 is limited to 50 characters by the editor attribute. The placeholder
            ' names the column for the design surface.
            If Bootstrapper.IsDesignMode Then Return "(DelegateType1 Value)"
            Dim r = ServiceType_ServiceTypeLK
            ' With no record the value is Nothing. The Read-mode test below treats that the same
            ' as an empty name.
            If r Is Nothing Then Return Nothing Else Return r.DelegateType1
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType1_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ServiceType_DelegateType1", lbl) Then Return lbl
            Return XperiosLanguage.GetLanguageString("DelegateType1", "Delegate Type 1")

        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType1_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_DelegateType1")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Read Then
                        ' In Read mode an unnamed delegate type is hidden, so only the delegate
                        ' types that have a name are shown on a read-only screen.
                        If ServiceType_DelegateType1 = "" Then Return False Else Return True
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets the DelegateType2 of LK tblServiceType
    ''' Edit available via the COL. {tblServiceType, DelegateType2}
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType2 As String
        Get
            ' Follows the same pattern as DelegateType1, reading the second delegate type column.
            If Bootstrapper.IsDesignMode Then Return "(DelegateType2 Value)"
            Dim r = ServiceType_ServiceTypeLK
            If r Is Nothing Then Return Nothing Else Return r.DelegateType2
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType2_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ServiceType_DelegateType2", lbl) Then Return lbl
            Return XperiosLanguage.GetLanguageString("DelegateType2", "Delegate Type 2")

        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType2_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("ServiceType_DelegateType2")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Read Then
                        ' The empty-text rule applies to each delegate type on its own;
                        ' DelegateType2 can be hidden while DelegateType1 is shown.
                        If ServiceType_DelegateType2 = "" Then Return False Else Return True
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets the DelegateType3 of LK tblServiceType
    ''' Edit available via the COL. {tblServiceType, DelegateType3}
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType3 As String
        Get
            ' The third delegate type column, again with a 50-character editor limit.
            If Bootstrapper.IsDesignMode Then Return "(DelegateType3 Value)"
            Dim r = ServiceType_ServiceTypeLK
            ' As with the other string columns, the result is Nothing when no service type record
            ' is linked to the remission.
            If r Is Nothing Then Return Nothing Else Return r.DelegateType3
        End Get
    End Property

End Class
