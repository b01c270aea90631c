' Exposes the fields of the service type held in PupilConsent3ServiceType_ServiceTypeLK as
' read-only properties for binding. Most fields also get a label property and a visibility
' property. Value getters return a placeholder when Bootstrapper.IsDesignMode is set. Otherwise
' they read the lookup through a null-conditional, so a missing lookup yields Nothing, False or 0
' instead of throwing. Label getters ask UserGetLabelDsc for an override and otherwise fall back
' to XperiosLanguage.GetLanguageString. Visibility getters let UserCodeCheckVisibility decide
' first; only on Notspecified does the code's own rule apply, hiding string fields, the Manager
' and AssistantManager Guids and the booking type in View mode when they are empty. No getter
' caches; each read is recomputed from the lookup.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core.TortenixCoreEnums

Partial Public Class ConfigurationViewModel

#Region "PUPIL CONSENT 3 - Service Type"

    ''' <summary>
    ''' The attribute ties this property to the ReplyEmail column of tblServiceType with a MaxLength
    ''' of 128. The getter itself neither trims nor checks that length.
    ''' </summary>
    <VSEditor("tblServiceType", "ReplyEmail", MaxLength:=128)>
    Public ReadOnly Property PupilConsent3ServiceType_ReplyEmail As String
        Get
            ' In design mode the lookup is never read. The bracketed placeholder is non-empty, so
            ' the View-mode emptiness test in the matching _Visible property shows the field.
            If Bootstrapper.IsDesignMode Then Return "(ReplyEmail Value)"
            ' The ?. operator turns a missing lookup into Nothing rather than an exception. The
            ' visibility rule below then treats that Nothing exactly like a blank address.
            Return PupilConsent3ServiceType_ServiceTypeLK?.ReplyEmail
        End Get
    End Property
    ''' <summary>
    ''' The label text comes from a user override when one exists, and from the language table
    ''' otherwise.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_ReplyEmail_Label As String
        Get
            ' tmp starts empty and is handed to UserGetLabelDsc. When that call reports True,
            ' whatever it left in tmp is returned as is, even an empty string.
            Dim tmp As String = ""
            ' The language lookup runs only when no override was reported. It uses the key
            ' ReplyEmail with Reply Email as the second argument.
            If UserGetLabelDsc(NameOf(PupilConsent3ServiceType_ReplyEmail), tmp) = False Then tmp = XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
            Return tmp
        End Get
    End Property
    ''' <summary>
    ''' The order is fixed: an explicit user rule always wins, and the content-based rule runs only
    ''' when no rule is specified.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_ReplyEmail_Visible As Boolean
        Get
            ' NameOf ties the rule key to this property's name, so renaming the property also
            ' changes the key that UserCodeCheckVisibility receives.
            Select Case UserCodeCheckVisibility(NameOf(PupilConsent3ServiceType_ReplyEmail))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                ' Notspecified means no user rule, so the built-in rule decides from ViewMode and
                ' the current value.
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' VB's string = treats Nothing and "" as equal. For example, with the
                        ' lookup missing the getter returns Nothing, the comparison is True, and
                        ' the field is hidden in View mode.
                        If PupilConsent3ServiceType_ReplyEmail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside View mode the field shows whatever its content, including an
                        ' empty address.
                        Return True
                    End If
                ' Any CheckVisibilityEnum value other than the three handled above hides the
                ' field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same column pattern as ReplyEmail, but capped at 30 characters by the attribute.
    ''' </summary>
    <VSEditor("tblServiceType", "EnquiryTelNo", MaxLength:=30)>
    Public ReadOnly Property PupilConsent3ServiceType_EnquiryTelNo As String
        Get
            ' The placeholder is non-empty, so in design mode the View-mode check below never
            ' hides this field.
            If Bootstrapper.IsDesignMode Then Return "(EnquiryTelNo Value)"
            ' A missing lookup gives Nothing here, not an empty string.
            Return PupilConsent3ServiceType_ServiceTypeLK?.EnquiryTelNo
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_EnquiryTelNo_Label As String
        Get
            Dim tmp As String = ""
            ' Falls back to the key EnquiryTelNo with Enquiry Tel No as the second argument when
            ' UserGetLabelDsc reports False.
            If UserGetLabelDsc(NameOf(PupilConsent3ServiceType_EnquiryTelNo), tmp) = False Then tmp = XperiosLanguage.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
            Return tmp
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_EnquiryTelNo_Visible As Boolean
        Get
            ' The user rule is consulted before any look at the telephone number.
            Select Case UserCodeCheckVisibility(NameOf(PupilConsent3ServiceType_EnquiryTelNo))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' Both a stored "" and a missing lookup (Nothing) make this comparison
                        ' True, so either hides the number in View mode.
                        If PupilConsent3ServiceType_EnquiryTelNo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' In non-View modes the number shows even when blank.
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean column, so there is no MaxLength.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferDiscountCodes")>
    Public ReadOnly Property PupilConsent3ServiceType_OfferDiscountCodes As Boolean
        Get
            ' Design mode shows False rather than a placeholder.
            If Bootstrapper.IsDesignMode Then Return False
            ' The null-conditional yields a nullable Boolean. If() replaces Nothing with False, so
            ' a missing lookup and a stored False read the same.
            Return If(PupilConsent3ServiceType_ServiceTypeLK?.OfferDiscountCodes, False)
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_OfferDiscountCodes_Label As String
        Get
            Dim tmp As String = ""
            ' The override is tried first. Otherwise the language key OfferDiscountCodes is used
            ' with Offer Discount Codes as the second argument.
            If UserGetLabelDsc(NameOf(PupilConsent3ServiceType_OfferDiscountCodes), tmp) = False Then tmp = XperiosLanguage.GetLanguageString("OfferDiscountCodes", "Offer Discount Codes")
            Return tmp
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_OfferDiscountCodes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilConsent3ServiceType_OfferDiscountCodes))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Unlike the text fields, Notspecified shows this flag in every mode, so an
                    ' unticked value stays visible in View mode.
                    Return True
                Case Else
                    ' Unrecognised enum values hide the field, as with every other _Visible
                    ' property here.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Byte column read from the same service type lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysOffersOpen")>
    Public ReadOnly Property PupilConsent3ServiceType_DaysOffersOpen As Byte
        Get
            ' Design mode shows 1, whereas a missing lookup at run time gives 0.
            If Bootstrapper.IsDesignMode Then Return 1
            ' If() maps a missing lookup to 0, so the caller cannot tell an absent service type
            ' from a stored 0.
            Return If(PupilConsent3ServiceType_ServiceTypeLK?.DaysOffersOpen, 0)
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_DaysOffersOpen_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(PupilConsent3ServiceType_DaysOffersOpen), tmp) = False Then tmp = XperiosLanguage.GetLanguageString("DaysOffersOpen", "Days Offers Open")
            Return tmp
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_DaysOffersOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilConsent3ServiceType_DaysOffersOpen))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' With no user rule this field shows in every mode, including a value of 0 in
                    ' View mode.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free-text column with the attribute's MaxLength of 4000.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent3ServiceType_OfferOpenPeriodText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(OfferOpenPeriodText Value)"
            ' A missing lookup gives Nothing.
            Return PupilConsent3ServiceType_ServiceTypeLK?.OfferOpenPeriodText
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_OfferOpenPeriodText_Label As String
        Get
            Dim tmp As String = ""
            ' Label override first, then the language key OfferOpenPeriodText with Offer Open
            ' Period Text as the second argument.
            If UserGetLabelDsc(NameOf(PupilConsent3ServiceType_OfferOpenPeriodText), tmp) = False Then tmp = XperiosLanguage.GetLanguageString("OfferOpenPeriodText", "Offer Open Period Text")
            Return tmp
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_OfferOpenPeriodText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilConsent3ServiceType_OfferOpenPeriodText))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' Nothing or "" hides the text in View mode. Any other content, even a
                        ' single space, keeps it visible, because no trimming is done.
                        If PupilConsent3ServiceType_OfferOpenPeriodText = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Editing modes always show the field.
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Byte column that follows the same pattern as DaysOffersOpen.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferNotificationFrequency")>
    Public ReadOnly Property PupilConsent3ServiceType_OfferNotificationFrequency As Byte
        Get
            ' Design value is 1.
            If Bootstrapper.IsDesignMode Then Return 1
            ' A missing lookup reads as 0.
            Return If(PupilConsent3ServiceType_ServiceTypeLK?.OfferNotificationFrequency, 0)
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_OfferNotificationFrequency_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(PupilConsent3ServiceType_OfferNotificationFrequency), tmp) = False Then tmp = XperiosLanguage.GetLanguageString("OfferNotificationFrequency", "Offer Notification Frequency")
            Return tmp
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_OfferNotificationFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilConsent3ServiceType_OfferNotificationFrequency))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Shown in every mode when no user rule applies; a 0 frequency is not hidden.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Byte column for the invite window, read like DaysOffersOpen.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysInvitesOpen")>
    Public ReadOnly Property PupilConsent3ServiceType_DaysInvitesOpen As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' If() substitutes 0 when the lookup is Nothing.
            Return If(PupilConsent3ServiceType_ServiceTypeLK?.DaysInvitesOpen, 0)
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_DaysInvitesOpen_Label As String
        Get
            Dim tmp As String = ""
            ' Label override first, then the key DaysInvitesOpen with Days Invites Open as the
            ' second argument.
            If UserGetLabelDsc(NameOf(PupilConsent3ServiceType_DaysInvitesOpen), tmp) = False Then tmp = XperiosLanguage.GetLanguageString("DaysInvitesOpen", "Days Invites Open")
            Return tmp
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_DaysInvitesOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilConsent3ServiceType_DaysInvitesOpen))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' The numeric value plays no part in visibility; only the user rule can hide
                    ' it.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free-text column, MaxLength 4000, paired with DaysInvitesOpen in the same way
    ''' OfferOpenPeriodText is paired with DaysOffersOpen.
    ''' </summary>
    <VSEditor("tblServiceType", "InviteOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent3ServiceType_InviteOpenPeriodText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(InviteOpenPeriodText Value)"
            ' Nothing when no service type is loaded.
            Return PupilConsent3ServiceType_ServiceTypeLK?.InviteOpenPeriodText
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_InviteOpenPeriodText_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(PupilConsent3ServiceType_InviteOpenPeriodText), tmp) = False Then tmp = XperiosLanguage.GetLanguageString("InviteOpenPeriodText", "Invite Open Period Text")
            Return tmp
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_InviteOpenPeriodText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilConsent3ServiceType_InviteOpenPeriodText))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' The same Nothing-equals-"" comparison applies, so a missing lookup hides
                        ' this text in View mode.
                        If PupilConsent3ServiceType_InviteOpenPeriodText = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Always shown outside View mode.
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Byte column, handled like OfferNotificationFrequency.
    ''' </summary>
    <VSEditor("tblServiceType", "InviteNotificationFrequency")>
    Public ReadOnly Property PupilConsent3ServiceType_InviteNotificationFrequency As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' A missing lookup gives 0, never Nothing.
            Return If(PupilConsent3ServiceType_ServiceTypeLK?.InviteNotificationFrequency, 0)
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_InviteNotificationFrequency_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(PupilConsent3ServiceType_InviteNotificationFrequency), tmp) = False Then tmp = XperiosLanguage.GetLanguageString("InviteNotificationFrequency", "Invite Notification Frequency")
            Return tmp
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_InviteNotificationFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilConsent3ServiceType_InviteNotificationFrequency))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' No emptiness rule for this numeric field; without a user rule it always
                    ' shows.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid column, so "empty" here means Nothing rather than a blank string.
    ''' </summary>
    <VSEditor("tblServiceType", "Manager")>
    Public ReadOnly Property PupilConsent3ServiceType_Manager As Guid?
        Get
            ' Guid.Parse yields a Guid that widens to a Guid? with a value, so in design mode the
            ' Is Nothing test below shows the field.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A missing lookup gives Nothing.
            Return PupilConsent3ServiceType_ServiceTypeLK?.Manager
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_Manager_Label As String
        Get
            Dim tmp As String = ""
            ' The language key and the second argument are both Manager.
            If UserGetLabelDsc(NameOf(PupilConsent3ServiceType_Manager), tmp) = False Then tmp = XperiosLanguage.GetLanguageString("Manager", "Manager")
            Return tmp
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_Manager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilConsent3ServiceType_Manager))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' Only HasValue matters. Any Guid with a value, whatever it is, keeps the
                        ' field visible in View mode; Nothing hides it.
                        If PupilConsent3ServiceType_Manager Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside View mode the field shows even with no Guid set.
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid column handled exactly like Manager.
    ''' </summary>
    <VSEditor("tblServiceType", "AssistantManager")>
    Public ReadOnly Property PupilConsent3ServiceType_AssistantManager As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when the lookup is missing.
            Return PupilConsent3ServiceType_ServiceTypeLK?.AssistantManager
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_AssistantManager_Label As String
        Get
            Dim tmp As String = ""
            ' Label override first, then the key AssistantManager with Assistant Manager as the
            ' second argument.
            If UserGetLabelDsc(NameOf(PupilConsent3ServiceType_AssistantManager), tmp) = False Then tmp = XperiosLanguage.GetLanguageString("AssistantManager", "Assistant Manager")
            Return tmp
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_AssistantManager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilConsent3ServiceType_AssistantManager))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' As with Manager, the test is Is Nothing, not a comparison with a string.
                        If PupilConsent3ServiceType_AssistantManager Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Editing modes always show this field.
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer code column; the _Formatted property turns it into display text.
    ''' </summary>
    <VSEditor("tblServiceType", "BookingType")>
    Public ReadOnly Property PupilConsent3ServiceType_BookingType As Integer
        Get
            ' CInt(Nothing) is 0, so in design mode the booking type reads as 0 and formats as
            ' "Individual". The View-mode check at 425 hides the field only when no service
            ' type is loaded.
            If Bootstrapper.IsDesignMode Then Return CInt(Nothing)
            Return If(PupilConsent3ServiceType_ServiceTypeLK?.BookingType, 0)
        End Get
    End Property
    ''' <summary>
    ''' Display text for the booking type code. A user formatting hook may supply it; otherwise a
    ''' fixed table is used.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_BookingType_Formatted As String
        Get
            ' tmp is passed to UserGetFormattedValue. On True, whatever it placed in tmp is
            ' returned and the table below is skipped.
            Dim tmp As String = ""
            If UserGetFormattedValue(NameOf(PupilConsent3ServiceType_BookingType), tmp) = False Then
                ' Fallback table: 0 gives Individual, 1 gives Groups, 2 gives List. For example, a
                ' stored code of 2 with no hook override displays List.
                Select Case PupilConsent3ServiceType_BookingType
                    Case 0
                        Return "Individual"
                    Case 1
                        Return "Groups"
                    Case 2
                        Return "List"
                    ' Any other code, such as 3 or -1, formats as an empty string rather than as
                    ' the number.
                    Case Else
                        Return ""
                End Select
            End If
            ' Reached only when the formatting hook reported True.
            Return tmp
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_BookingType_Label As String
        Get
            Dim tmp As String = ""
            ' Label override first, then the key BookingType with Booking Type as the second
            ' argument.
            If UserGetLabelDsc(NameOf(PupilConsent3ServiceType_BookingType), tmp) = False Then tmp = XperiosLanguage.GetLanguageString("BookingType", "Booking Type")
            Return tmp
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_BookingType_Visible As Boolean
        Get
            ' A user rule decides before the lookup is examined.
            Select Case UserCodeCheckVisibility(NameOf(PupilConsent3ServiceType_BookingType))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' 0 is both the value used when PupilConsent3ServiceType_ServiceTypeLK is
                        ' Nothing and the code that 397 formats as "Individual". With no user
                        ' rule, a View-mode screen hides this field only for a missing lookup.
                        If PupilConsent3ServiceType_ServiceTypeLK Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside View mode the booking type always shows.
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the Individual option of the booking type. Its key is a string literal rather
    ''' than NameOf, so renaming this property does not change the key that UserCodeCheckVisibility
    ''' receives.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_BookingType_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_BookingType_Individual")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' With no user rule the option shows regardless of ViewMode or of which
                    ' booking type is currently stored.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same pattern for the Groups option, keyed by a literal string.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_BookingType_Groups_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_BookingType_Groups")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Shown by default; only an explicit Hide rule or an unrecognised result
                    ' removes it.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same pattern for the List option, keyed by a literal string.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_BookingType_List_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_BookingType_List")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Default is visible, independent of the current BookingType value.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' String column, MaxLength 50. DelegateType2 to DelegateType4 below repeat this pattern
    ''' exactly with their own keys.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)>
    Public ReadOnly Property PupilConsent3ServiceType_DelegateType1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DelegateType1 Value)"
            ' Nothing when the lookup is missing.
            Return PupilConsent3ServiceType_ServiceTypeLK?.DelegateType1
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_DelegateType1_Label As String
        Get
            Dim tmp As String = ""
            ' Label override first, then the key DelegateType1 with Delegate Type 1 as the second
            ' argument.
            If UserGetLabelDsc(NameOf(PupilConsent3ServiceType_DelegateType1), tmp) = False Then tmp = XperiosLanguage.GetLanguageString("DelegateType1", "Delegate Type 1")
            Return tmp
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_DelegateType1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilConsent3ServiceType_DelegateType1))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' A missing lookup or a blank value both hide this field in View mode.
                        If PupilConsent3ServiceType_DelegateType1 = "" Then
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
    ''' String column, MaxLength 50.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)>
    Public ReadOnly Property PupilConsent3ServiceType_DelegateType2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DelegateType2 Value)"
            ' A missing lookup gives Nothing.
            Return PupilConsent3ServiceType_ServiceTypeLK?.DelegateType2
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_DelegateType2_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(PupilConsent3ServiceType_DelegateType2), tmp) = False Then tmp = XperiosLanguage.GetLanguageString("DelegateType2", "Delegate Type 2")
            Return tmp
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_DelegateType2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilConsent3ServiceType_DelegateType2))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' Nothing compares equal to "" here, so the field is hidden in View mode
                        ' when unset.
                        If PupilConsent3ServiceType_DelegateType2 = "" Then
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
    ''' String column, MaxLength 50.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)>
    Public ReadOnly Property PupilConsent3ServiceType_DelegateType3 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DelegateType3 Value)"
            ' A missing lookup gives Nothing.
            Return PupilConsent3ServiceType_ServiceTypeLK?.DelegateType3
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_DelegateType3_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(PupilConsent3ServiceType_DelegateType3), tmp) = False Then tmp = XperiosLanguage.GetLanguageString("DelegateType3", "Delegate Type 3")
            Return tmp
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_DelegateType3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilConsent3ServiceType_DelegateType3))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' Blank or Nothing hides in View mode; editing modes always show.
                        If PupilConsent3ServiceType_DelegateType3 = "" Then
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
    ''' String column, MaxLength 50.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)>
    Public ReadOnly Property PupilConsent3ServiceType_DelegateType4 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DelegateType4 Value)"
            ' A missing lookup gives Nothing.
            Return PupilConsent3ServiceType_ServiceTypeLK?.DelegateType4
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_DelegateType4_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(PupilConsent3ServiceType_DelegateType4), tmp) = False Then tmp = XperiosLanguage.GetLanguageString("DelegateType4", "Delegate Type 4")
            Return tmp
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_DelegateType4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilConsent3ServiceType_DelegateType4))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' Same emptiness rule as the other delegate type fields.
                        If PupilConsent3ServiceType_DelegateType4 = "" Then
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
    ''' Boolean column, read like OfferDiscountCodes.
    ''' </summary>
    <VSEditor("tblServiceType", "ShowInCatalog")>
    Public ReadOnly Property PupilConsent3ServiceType_ShowInCatalog As Boolean
        Get
            ' Design mode shows False.
            If Bootstrapper.IsDesignMode Then Return False
            ' If() replaces a missing lookup with False, so the property never returns Nothing.
            Return If(PupilConsent3ServiceType_ServiceTypeLK?.ShowInCatalog, False)
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_ShowInCatalog_Label As String
        Get
            Dim tmp As String = ""
            ' Label override first, then the key ShowInCatalog with Show In Catalog as the second
            ' argument.
            If UserGetLabelDsc(NameOf(PupilConsent3ServiceType_ShowInCatalog), tmp) = False Then tmp = XperiosLanguage.GetLanguageString("ShowInCatalog", "Show In Catalog")
            Return tmp
        End Get
    End Property
    Public ReadOnly Property PupilConsent3ServiceType_ShowInCatalog_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilConsent3ServiceType_ShowInCatalog))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' A False value is still shown in View mode; only a user rule can hide this
                    ' flag.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid column. No _Visible property is declared for it here, so its visibility is not
    ''' governed by this file.
    ''' </summary>
    <VSEditor("tblServiceType", "NoteOfInterestArea")>
    Public ReadOnly Property PupilConsent3ServiceType_NoteOfInterestArea As Guid?
        Get
            ' Design mode returns a parsed Guid, which is never Nothing.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A missing lookup gives Nothing.
            Return PupilConsent3ServiceType_ServiceTypeLK?.NoteOfInterestArea
        End Get
    End Property
    ''' <summary>
    ''' Label resolution follows the same override-then-language pattern as every other field here.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_NoteOfInterestArea_Label As String
        Get
            Dim tmp As String = ""
            ' The key is NoteOfInterestArea, with Note Of Interest Area as the second argument.
            If UserGetLabelDsc(NameOf(PupilConsent3ServiceType_NoteOfInterestArea), tmp) = False Then tmp = XperiosLanguage.GetLanguageString("NoteOfInterestArea", "Note Of Interest Area")
            Return tmp
        End Get
    End Property

#End Region

End Class
