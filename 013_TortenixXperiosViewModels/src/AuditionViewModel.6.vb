' Exposes read-only display properties that copy fields of the object held in
' ServiceType_ServiceTypeLK onto this view model. Most fields get three properties: a value, a
' _Label and a _Visible. While Bootstrapper.IsDesignMode is set, the value getters return fixed
' placeholder values. Otherwise they read the lookup through ?., so a missing lookup yields
' Nothing, False or zero. Labels ask the UserGetLabelDsc hook first and fall back to
' XperiosLanguage with an English default. Visibility asks UserCodeCheckVisibility first and
' consults the base ViewMode, and for some fields the value itself, only when that hook answers
' Notspecified. No getter stores anything, so each read recomputes from the lookup and the hooks.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class AuditionViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityServiceViewModel

#Region "Fields"

#Region "Service Fields"
    ''' <summary>
    ''' Visibility of ServiceType_FromEmail, decided in three tiers: an explicit Show or Hide from
    ''' user code wins, otherwise the view-mode rule below applies.
    ''' </summary>
    Public ReadOnly Property ServiceType_FromEmail_Visible As Boolean
        Get
            ' The key passed to the hook is the property name without the _Visible suffix, the
            ' same key used by the matching _Label getter.
            Select Case Me.UserCodeCheckVisibility("ServiceType_FromEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode is converted to Integer and compared with 0. Only mode 0 lets an
                    ' empty value hide the field; every other mode shows it.
                    If CInt(MyBase.ViewMode) = 0 Then
                        ' In Visual Basic, comparing a Nothing string with "" using = gives True.
                        ' So a missing lookup, which makes the value Nothing, hides the field here
                        ' just like an empty string does.
                        If ServiceType_FromEmail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any enum value other than Hide, Show and Notspecified hides the field rather
                ' than showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties the property to column ReplyEmail of tblServiceType and carries a
    ''' MaxLength of 128 for the editor.
    ''' </summary>
    <VSEditor("tblServiceType", "ReplyEmail", MaxLength:=128)>
    Public ReadOnly Property ServiceType_ReplyEmail As String
        Get
            ' In design mode a recognisable placeholder is returned, so designers see text without
            ' a loaded lookup. This also means the field is never treated as empty in design mode.
            If Bootstrapper.IsDesignMode Then
                Return "(ReplyEmail Value)"
            Else
                ' The ?. operator returns Nothing when ServiceType_ServiceTypeLK is Nothing
                ' instead of throwing.
                Return Me.ServiceType_ServiceTypeLK?.ReplyEmail
            End If
        End Get
    End Property
    ''' <summary>
    ''' The label is resolved on every read, so a change in the hook or language source shows up the
    ''' next time it is bound.
    ''' </summary>
    Public ReadOnly Property ServiceType_ReplyEmail_Label As String
        Get
            Dim m_LabelDsc As String = ""
            ' When the hook returns True, the value left in m_LabelDsc after the call is returned
            ' as is. When it returns False, the language lookup below is used.
            If Not Me.UserGetLabelDsc("ServiceType_ReplyEmail", m_LabelDsc) Then
                ' The first argument is the lookup key and the second is the text used as the
                ' fallback, here "Reply Email".
                m_LabelDsc = XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
            End If
            Return m_LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Same three-tier rule as FromEmail. In view mode 0, a reply email that is Nothing or "" hides
    ''' the field.
    ''' </summary>
    Public ReadOnly Property ServiceType_ReplyEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ReplyEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If CInt(MyBase.ViewMode) = 0 Then
                        ' Example: with the lookup missing, ServiceType_ReplyEmail is Nothing,
                        ' Nothing = "" is True, and the getter returns False in mode 0.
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

    ''' <summary>
    ''' Column EnquiryTelNo of tblServiceType, with a MaxLength of 30.
    ''' </summary>
    <VSEditor("tblServiceType", "EnquiryTelNo", MaxLength:=30)>
    Public ReadOnly Property ServiceType_EnquiryTelNo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EnquiryTelNo Value)"
            Else
                ' Passes the lookup's string through unchanged; no trimming or formatting is
                ' applied, so a value of spaces counts as non-empty for visibility.
                Return Me.ServiceType_ServiceTypeLK?.EnquiryTelNo
            End If
        End Get
    End Property
    ''' <summary>
    ''' Fallback label text is "Enquiry Tel No" when the hook supplies none.
    ''' </summary>
    Public ReadOnly Property ServiceType_EnquiryTelNo_Label As String
        Get
            Dim m_LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_EnquiryTelNo", m_LabelDsc) Then
                m_LabelDsc = XperiosLanguage.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
            End If
            Return m_LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Hidden in view mode 0 when the telephone number is Nothing or "". Shown in any other mode
    ''' unless the hook says Hide.
    ''' </summary>
    Public ReadOnly Property ServiceType_EnquiryTelNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_EnquiryTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If CInt(MyBase.ViewMode) = 0 Then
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

    ''' <summary>
    ''' Boolean column OfferDiscountCodes. There is no MaxLength because the attribute is only given
    ''' one for string columns here.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferDiscountCodes")>
    Public ReadOnly Property ServiceType_OfferDiscountCodes As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' If(x, False) turns the Nullable result of ?. into a plain Boolean, so a missing
                ' lookup reads as False rather than Nothing.
                Return If(Me.ServiceType_ServiceTypeLK?.OfferDiscountCodes, False)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label key OfferDiscountCodes, with fallback text "Offer Discount Codes".
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferDiscountCodes_Label As String
        Get
            Dim m_LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_OfferDiscountCodes", m_LabelDsc) Then
                m_LabelDsc = XperiosLanguage.GetLanguageString("OfferDiscountCodes", "Offer Discount Codes")
            End If
            Return m_LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' For this Boolean field both ViewMode branches return True. So under Notspecified it is
    ''' always visible, and only an explicit Hide or an unlisted enum value hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferDiscountCodes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_OfferDiscountCodes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No emptiness test is made here, so a False value still shows in mode 0,
                    ' unlike the string fields.
                    If CInt(MyBase.ViewMode) = 0 Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Byte column DaysOffersOpen of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysOffersOpen")>
    Public ReadOnly Property ServiceType_DaysOffersOpen As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1 rather than the runtime default of 0, so a designer sees a
                ' non-default number.
                Return 1
            Else
                ' CByte(0) keeps both operands Byte so the If expression yields Byte. A missing
                ' lookup therefore reads as 0 days.
                Return If(Me.ServiceType_ServiceTypeLK?.DaysOffersOpen, CByte(0))
            End If
        End Get
    End Property
    ''' <summary>
    ''' Fallback label text is "Days Offers Open".
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysOffersOpen_Label As String
        Get
            Dim m_LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_DaysOffersOpen", m_LabelDsc) Then
                m_LabelDsc = XperiosLanguage.GetLanguageString("DaysOffersOpen", "Days Offers Open")
            End If
            Return m_LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Visible whenever the hook answers Notspecified, regardless of ViewMode. A value of 0 does
    ''' not hide it.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysOffersOpen_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_DaysOffersOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so the ViewMode test has no effect on the result
                    ' for this field.
                    If CInt(MyBase.ViewMode) = 0 Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Column OfferOpenPeriodText, with a MaxLength of 4000.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferOpenPeriodText As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(OfferOpenPeriodText Value)"
            Else
                ' Returns Nothing when there is no lookup; the _Visible getter below relies on
                ' Nothing comparing equal to "".
                Return Me.ServiceType_ServiceTypeLK?.OfferOpenPeriodText
            End If
        End Get
    End Property
    ''' <summary>
    ''' Fallback label text is "Offer Open Period Text".
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferOpenPeriodText_Label As String
        Get
            Dim m_LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_OfferOpenPeriodText", m_LabelDsc) Then
                m_LabelDsc = XperiosLanguage.GetLanguageString("OfferOpenPeriodText", "Offer Open Period Text")
            End If
            Return m_LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Hidden in mode 0 when the period text is Nothing or "". Otherwise it follows the usual
    ''' hook-first rule.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferOpenPeriodText_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_OfferOpenPeriodText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If CInt(MyBase.ViewMode) = 0 Then
                        ' Example: text "Open for 7 days" is not equal to "", so the getter
                        ' returns True in mode 0.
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

    ''' <summary>
    ''' Byte column OfferNotificationFrequency.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferNotificationFrequency")>
    Public ReadOnly Property ServiceType_OfferNotificationFrequency As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' A missing lookup yields 0. Design mode yields 1.
                Return If(Me.ServiceType_ServiceTypeLK?.OfferNotificationFrequency, CByte(0))
            End If
        End Get
    End Property
    ''' <summary>
    ''' Fallback label text is "Offer Notification Frequency".
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferNotificationFrequency_Label As String
        Get
            Dim m_LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_OfferNotificationFrequency", m_LabelDsc) Then
                m_LabelDsc = XperiosLanguage.GetLanguageString("OfferNotificationFrequency", "Offer Notification Frequency")
            End If
            Return m_LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Like DaysOffersOpen, only the hook can hide this field. Notspecified shows it in every view
    ''' mode, whatever the value.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferNotificationFrequency_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_OfferNotificationFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The mode-0 branch makes no zero test, so a frequency of 0 remains visible.
                    If CInt(MyBase.ViewMode) = 0 Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Byte column DaysInvitesOpen, following the same default pattern as DaysOffersOpen.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysInvitesOpen")>
    Public ReadOnly Property ServiceType_DaysInvitesOpen As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' A missing lookup reads as 0 through the If fallback.
                Return If(Me.ServiceType_ServiceTypeLK?.DaysInvitesOpen, CByte(0))
            End If
        End Get
    End Property
    ''' <summary>
    ''' Fallback label text is "Days Invites Open".
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysInvitesOpen_Label As String
        Get
            Dim m_LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_DaysInvitesOpen", m_LabelDsc) Then
                m_LabelDsc = XperiosLanguage.GetLanguageString("DaysInvitesOpen", "Days Invites Open")
            End If
            Return m_LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Shown under Notspecified in every view mode. Only Hide, or an unlisted enum value, makes it
    ''' invisible.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysInvitesOpen_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_DaysInvitesOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If CInt(MyBase.ViewMode) = 0 Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Column InviteOpenPeriodText, with a MaxLength of 4000.
    ''' </summary>
    <VSEditor("tblServiceType", "InviteOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(InviteOpenPeriodText Value)"
            Else
                ' Nothing when the lookup is absent, which the visibility rule treats as empty.
                Return Me.ServiceType_ServiceTypeLK?.InviteOpenPeriodText
            End If
        End Get
    End Property
    ''' <summary>
    ''' Fallback label text is "Invite Open Period Text".
    ''' </summary>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Label As String
        Get
            Dim m_LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_InviteOpenPeriodText", m_LabelDsc) Then
                m_LabelDsc = XperiosLanguage.GetLanguageString("InviteOpenPeriodText", "Invite Open Period Text")
            End If
            Return m_LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Hidden in view mode 0 when the invite period text is Nothing or "".
    ''' </summary>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_InviteOpenPeriodText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If CInt(MyBase.ViewMode) = 0 Then
                        ' The = comparison here is the VB string comparison, so both Nothing and
                        ' "" take the False branch.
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

    ''' <summary>
    ''' Byte column InviteNotificationFrequency.
    ''' </summary>
    <VSEditor("tblServiceType", "InviteNotificationFrequency")>
    Public ReadOnly Property ServiceType_InviteNotificationFrequency As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' A missing lookup gives CByte(0). Design mode gives 1.
                Return If(Me.ServiceType_ServiceTypeLK?.InviteNotificationFrequency, CByte(0))
            End If
        End Get
    End Property
    ''' <summary>
    ''' Fallback label text is "Invite Notification Frequency".
    ''' </summary>
    Public ReadOnly Property ServiceType_InviteNotificationFrequency_Label As String
        Get
            Dim m_LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_InviteNotificationFrequency", m_LabelDsc) Then
                m_LabelDsc = XperiosLanguage.GetLanguageString("InviteNotificationFrequency", "Invite Notification Frequency")
            End If
            Return m_LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Under Notspecified this field is visible in every view mode, so a zero frequency does not
    ''' hide it.
    ''' </summary>
    Public ReadOnly Property ServiceType_InviteNotificationFrequency_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_InviteNotificationFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If CInt(MyBase.ViewMode) = 0 Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid column Manager of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "Manager")>
    Public ReadOnly Property ServiceType_Manager As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a parsed Guid that has a value, so the mode-0 Is Nothing
                ' test below would show the field in the designer.
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The type stays Guid?, with no If fallback, so a missing lookup or an unset
                ' manager both give Nothing.
                Return Me.ServiceType_ServiceTypeLK?.Manager
            End If
        End Get
    End Property
    ''' <summary>
    ''' Fallback label text is "Manager".
    ''' </summary>
    Public ReadOnly Property ServiceType_Manager_Label As String
        Get
            Dim m_LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_Manager", m_LabelDsc) Then
                m_LabelDsc = XperiosLanguage.GetLanguageString("Manager", "Manager")
            End If
            Return m_LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' For Guid fields, emptiness means Is Nothing. In view mode 0 an unassigned manager hides the
    ''' field.
    ''' </summary>
    Public ReadOnly Property ServiceType_Manager_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_Manager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If CInt(MyBase.ViewMode) = 0 Then
                        ' Is Nothing on a Nullable(Of Guid) tests HasValue, so any assigned Guid
                        ' counts as present.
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

    ''' <summary>
    ''' Nullable Guid column AssistantManager, handled exactly like Manager.
    ''' </summary>
    <VSEditor("tblServiceType", "AssistantManager")>
    Public ReadOnly Property ServiceType_AssistantManager As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when the lookup is missing or the assistant manager is unset.
                Return Me.ServiceType_ServiceTypeLK?.AssistantManager
            End If
        End Get
    End Property
    ''' <summary>
    ''' Fallback label text is "Assistant Manager".
    ''' </summary>
    Public ReadOnly Property ServiceType_AssistantManager_Label As String
        Get
            Dim m_LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_AssistantManager", m_LabelDsc) Then
                m_LabelDsc = XperiosLanguage.GetLanguageString("AssistantManager", "Assistant Manager")
            End If
            Return m_LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Hidden in mode 0 when no assistant manager is assigned; shown in other modes unless the hook
    ''' says Hide.
    ''' </summary>
    Public ReadOnly Property ServiceType_AssistantManager_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_AssistantManager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If CInt(MyBase.ViewMode) = 0 Then
                        ' Relies on the value being Nullable; a Guid with a value passes
                        ' regardless of what that value is.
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

    ''' <summary>
    ''' Integer column BookingType. The _Formatted getter below maps 0, 1 and 2 to display text.
    ''' </summary>
    <VSEditor("tblServiceType", "BookingType")>
    Public ReadOnly Property ServiceType_BookingType As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 0
            Else
                ' A missing lookup reads as 0, the same number the formatter shows as
                ' "Individual".
                Return If(Me.ServiceType_ServiceTypeLK?.BookingType, 0)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for BookingType. A hook override takes priority, then a fixed table of three
    ''' codes.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Formatted As String
        Get
            Dim m_StrFmt As String = ""
            ' When UserGetFormattedValue returns True, m_StrFmt is returned at once and the Select
            ' below is skipped.
            If Me.UserGetFormattedValue("ServiceType_BookingType", m_StrFmt) Then Return m_StrFmt
            ' The value is re-read through ServiceType_BookingType, so design mode formats its
            ' placeholder 0 as "Individual".
            Select Case ServiceType_BookingType
                Case 0
                    Return "Individual"
                Case 1
                    Return "Groups"
                Case 2
                    Return "List"
                ' Codes outside 0 to 2 produce an empty string. Example: BookingType 5 shows "".
                Case Else
                    Return ""
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Fallback label text is "Booking Type".
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Label As String
        Get
            Dim m_LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_BookingType", m_LabelDsc) Then
                m_LabelDsc = XperiosLanguage.GetLanguageString("BookingType", "Booking Type")
            End If
            Return m_LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' In view mode 0 a BookingType of 0 is treated as empty. That hides the field both for a
    ''' missing lookup and for a stored Individual type, unless the hook says Show.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_BookingType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If CInt(MyBase.ViewMode) = 0 Then
                        ' Example: BookingType 1 ("Groups") returns True in mode 0, while
                        ' BookingType 0 returns False.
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
    ''' Visibility of the Individual choice within BookingType. Unlike the field itself, it ignores
    ''' ViewMode and the current value.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Individual_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_BookingType_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified always shows the choice. Only an explicit Hide, or an unlisted
                    ' enum value, removes it.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the Groups choice, keyed ServiceType_BookingType_Groups.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Groups_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_BookingType_Groups")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the List choice, keyed ServiceType_BookingType_List.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_List_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_BookingType_List")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Column DelegateType1, with a MaxLength of 50. It is one of four parallel delegate-type
    ''' fields that share identical logic.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DelegateType1 Value)"
            Else
                ' Nothing when no lookup is loaded.
                Return Me.ServiceType_ServiceTypeLK?.DelegateType1
            End If
        End Get
    End Property
    ''' <summary>
    ''' Fallback label text is "Delegate Type 1".
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType1_Label As String
        Get
            Dim m_LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_DelegateType1", m_LabelDsc) Then
                m_LabelDsc = XperiosLanguage.GetLanguageString("DelegateType1", "Delegate Type 1")
            End If
            Return m_LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' In view mode 0, hidden when DelegateType1 is Nothing or "".
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_DelegateType1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If CInt(MyBase.ViewMode) = 0 Then
                        ' A missing lookup and an empty stored value give the same result here,
                        ' because Nothing = "" is True.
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

    ''' <summary>
    ''' Column DelegateType2, with a MaxLength of 50.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DelegateType2 Value)"
            Else
                Return Me.ServiceType_ServiceTypeLK?.DelegateType2
            End If
        End Get
    End Property
    ''' <summary>
    ''' Fallback label text is "Delegate Type 2".
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType2_Label As String
        Get
            Dim m_LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_DelegateType2", m_LabelDsc) Then
                m_LabelDsc = XperiosLanguage.GetLanguageString("DelegateType2", "Delegate Type 2")
            End If
            Return m_LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' In view mode 0, hidden when DelegateType2 is Nothing or "".
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_DelegateType2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If CInt(MyBase.ViewMode) = 0 Then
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

    ''' <summary>
    ''' Column DelegateType3, with a MaxLength of 50.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType3 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DelegateType3 Value)"
            Else
                Return Me.ServiceType_ServiceTypeLK?.DelegateType3
            End If
        End Get
    End Property
    ''' <summary>
    ''' Fallback label text is "Delegate Type 3".
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType3_Label As String
        Get
            Dim m_LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_DelegateType3", m_LabelDsc) Then
                m_LabelDsc = XperiosLanguage.GetLanguageString("DelegateType3", "Delegate Type 3")
            End If
            Return m_LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' In view mode 0, hidden when DelegateType3 is Nothing or "".
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType3_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_DelegateType3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If CInt(MyBase.ViewMode) = 0 Then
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

    ''' <summary>
    ''' Column DelegateType4, with a MaxLength of 50.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType4 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DelegateType4 Value)"
            Else
                Return Me.ServiceType_ServiceTypeLK?.DelegateType4
            End If
        End Get
    End Property
    ''' <summary>
    ''' Fallback label text is "Delegate Type 4".
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType4_Label As String
        Get
            Dim m_LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_DelegateType4", m_LabelDsc) Then
                m_LabelDsc = XperiosLanguage.GetLanguageString("DelegateType4", "Delegate Type 4")
            End If
            Return m_LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' In view mode 0, hidden when DelegateType4 is Nothing or "".
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType4_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_DelegateType4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If CInt(MyBase.ViewMode) = 0 Then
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

    ''' <summary>
    ''' Boolean column ShowInCatalog. Design mode and a missing lookup both read as False.
    ''' </summary>
    <VSEditor("tblServiceType", "ShowInCatalog")>
    Public ReadOnly Property ServiceType_ShowInCatalog As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' If(..., False) collapses the Nullable Boolean produced by ?. into a plain
                ' Boolean.
                Return If(Me.ServiceType_ServiceTypeLK?.ShowInCatalog, False)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Fallback label text is "Show In Catalog".
    ''' </summary>
    Public ReadOnly Property ServiceType_ShowInCatalog_Label As String
        Get
            Dim m_LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_ShowInCatalog", m_LabelDsc) Then
                m_LabelDsc = XperiosLanguage.GetLanguageString("ShowInCatalog", "Show In Catalog")
            End If
            Return m_LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Visible under Notspecified in every view mode; a False value is not treated as empty.
    ''' </summary>
    Public ReadOnly Property ServiceType_ShowInCatalog_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ShowInCatalog")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If CInt(MyBase.ViewMode) = 0 Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid column NoteOfInterestArea.
    ''' </summary>
    <VSEditor("tblServiceType", "NoteOfInterestArea")>
    Public ReadOnly Property ServiceType_NoteOfInterestArea As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a Guid with a value, so the field is not treated as empty in
                ' the designer.
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when the lookup is absent or the area is unset.
                Return Me.ServiceType_ServiceTypeLK?.NoteOfInterestArea
            End If
        End Get
    End Property
    ''' <summary>
    ''' Fallback label text is "Note Of Interest Area".
    ''' </summary>
    Public ReadOnly Property ServiceType_NoteOfInterestArea_Label As String
        Get
            Dim m_LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_NoteOfInterestArea", m_LabelDsc) Then
                m_LabelDsc = XperiosLanguage.GetLanguageString("NoteOfInterestArea", "Note Of Interest Area")
            End If
            Return m_LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' In view mode 0, hidden when no area Guid is present.
    ''' </summary>
    Public ReadOnly Property ServiceType_NoteOfInterestArea_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_NoteOfInterestArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If CInt(MyBase.ViewMode) = 0 Then
                        ' HasValue-style test on Guid?; any assigned Guid shows the field.
                        If ServiceType_NoteOfInterestArea Is Nothing Then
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
    ''' Boolean column RequestAdditionalContactsIfAdult, exposed here as a value and a label only.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestAdditionalContactsIfAdult")>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Reads as False when the lookup is missing, as well as in design mode.
                Return If(Me.ServiceType_ServiceTypeLK?.RequestAdditionalContactsIfAdult, False)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Fallback label text is "Request Additional Contacts If Adult" when the UserGetLabelDsc hook
    ''' returns False.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Label As String
        Get
            Dim m_LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_RequestAdditionalContactsIfAdult", m_LabelDsc) Then
                m_LabelDsc = XperiosLanguage.GetLanguageString("RequestAdditionalContactsIfAdult", "Request Additional Contacts If Adult")
            End If
            Return m_LabelDsc
        End Get
    End Property
#End Region

#End Region

End Class
