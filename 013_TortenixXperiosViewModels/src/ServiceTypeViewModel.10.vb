' Exposes, as read-only view-model properties, the fields of the service type linked through
' ResourceServiceType_ServiceTypeLK, giving each field a value, a caption and a visibility flag,
' plus display text for the booking type code. Every value getter checks Bootstrapper.IsDesignMode
' first and returns placeholder data, and otherwise reads the linked object through the
' null-conditional operator. Captions ask UserGetLabelDsc for an override and fall back to
' XperiosLanguage. Visibility asks UserCodeCheckVisibility for an explicit Hide or Show. When
' neither is given, text and Guid fields are hidden in View mode if they are empty, and everything
' else is shown.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core

Partial Public Class ServiceTypeViewModel

#Region "Properties"

#End Region

    ''' <summary>
    ''' Value of the ReplyEmail column of tblServiceType; the attribute records that column with a
    ''' maximum length of 128 characters, and the getter only reads, so there is no setter to
    ''' enforce that limit here.
    ''' </summary>
    <VSEditor("tblServiceType", "ReplyEmail", MaxLength:=128)>
    Public ReadOnly Property ResourceServiceType_ReplyEmail As String
        Get
            ' The design-mode check comes before any access to the linked object, so a designer
            ' with no loaded data gets readable placeholder text rather than an empty string.
            If Bootstrapper.IsDesignMode Then Return "(ReplyEmail Value)"
            ' The ?. operator gives Nothing when no service type is linked, so an unlinked view
            ' model reports no reply email instead of throwing a null reference error.
            Dim ret As String = ResourceServiceType_ServiceTypeLK?.ReplyEmail
            Return If(ret, Nothing)
        End Get

    End Property
    ''' <summary>
    ''' Caption for the reply email field, taken from a user hook when one answers and otherwise
    ''' from the language table.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_ReplyEmail_Label As String
        Get
            Dim msg As String = ""
            ' msg starts as an empty string and is handed to the hook under the property's own
            ' name; when the hook returns True, whatever text it left in msg is the caption, and
            ' only a False result falls through to the language lookup.
            If UserGetLabelDsc("ResourceServiceType_ReplyEmail", msg) = False Then
                ' The language lookup is keyed by the bare column name and given the spaced
                ' English wording as its second argument.
                Return XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
            End If
            Return msg
        End Get
    End Property
    ''' <summary>
    ''' Three-way visibility: an explicit Hide or Show from the user hook wins outright, and only
    ''' Notspecified falls through to the value-based rule.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_ReplyEmail_Visible As Boolean
        Get
            ' The key is a string literal that the compiler does not tie to the property name, so
            ' renaming this property leaves the key sent to the hook unchanged.
            Select Case UserCodeCheckVisibility("ResourceServiceType_ReplyEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode an empty field is hidden to avoid a blank caption; in any other
                    ' mode the field is shown even when empty, so it can still be filled in.
                    If ViewMode = enumViewMode.View Then
                        ' VB's = operator treats Nothing as equal to "", so this test hides the
                        ' field both when no service type is linked and when the stored email is
                        ' an empty string.
                        If ResourceServiceType_ReplyEmail = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                ' Any enum value other than the three handled above hides the field, so a new
                ' visibility code defaults to hidden rather than shown.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Enquiry telephone number, tied to the EnquiryTelNo column with a 30-character limit, and
    ''' read from the same linked service type as the reply email.
    ''' </summary>
    <VSEditor("tblServiceType", "EnquiryTelNo", MaxLength:=30)>
    Public ReadOnly Property ResourceServiceType_EnquiryTelNo As String
        Get
            ' Design mode returns a placeholder string, which is never empty, so the View-mode
            ' visibility rule below keeps the field visible in the designer.
            If Bootstrapper.IsDesignMode Then Return "(EnquiryTelNo Value)"
            ' Nothing is returned when no service type is linked, and the string is otherwise
            ' passed through unchanged.
            Dim ret As String = ResourceServiceType_ServiceTypeLK?.EnquiryTelNo
            Return If(ret, Nothing)
        End Get

    End Property
    Public ReadOnly Property ResourceServiceType_EnquiryTelNo_Label As String
        Get
            Dim msg As String = ""
            ' A True result from the hook returns the caption it supplied; otherwise the language
            ' string for EnquiryTelNo is used, with "Enquiry Tel No" passed as the English
            ' wording.
            If UserGetLabelDsc("ResourceServiceType_EnquiryTelNo", msg) = False Then
                Return XperiosLanguage.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
            End If
            Return msg
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the other text fields: user override first, then in View mode the field is
    ''' hidden when the number is Nothing or "".
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_EnquiryTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_EnquiryTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = enumViewMode.View Then
                        ' Example: in View mode with EnquiryTelNo holding "" this returns False,
                        ' and with any non-empty number, even a single space, it returns True.
                        If ResourceServiceType_EnquiryTelNo = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag from the OfferDiscountCodes column; the attribute has no MaxLength because the value is
    ''' a Boolean.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferDiscountCodes")>
    Public ReadOnly Property ResourceServiceType_OfferDiscountCodes As Boolean
        Get
            ' Design mode shows the flag as False.
            If Bootstrapper.IsDesignMode Then Return False
            ' The null-conditional read yields a Boolean? that is assigned to a plain Boolean
            ' local before it is returned.
            Dim ret As Boolean = ResourceServiceType_ServiceTypeLK?.OfferDiscountCodes
            Return ret
        End Get

    End Property
    Public ReadOnly Property ResourceServiceType_OfferDiscountCodes_Label As String
        Get
            Dim msg As String = ""
            If UserGetLabelDsc("ResourceServiceType_OfferDiscountCodes", msg) = False Then
                Return XperiosLanguage.GetLanguageString("OfferDiscountCodes", "Offer Discount Codes")
            End If
            Return msg
        End Get
    End Property
    Public ReadOnly Property ResourceServiceType_OfferDiscountCodes_Visible As Boolean
        Get
            ' The visibility lookup uses the property name as its key, like every other visibility
            ' check in this class.
            Select Case UserCodeCheckVisibility("ResourceServiceType_OfferDiscountCodes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Under Notspecified a Boolean field is shown in every view mode, because False is
                ' a real setting and there is no empty value to hide; the ViewMode read here does
                ' not affect the result.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim x_vm = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Number of days offers stay open, held as a Byte, so the property can only report values from
    ''' 0 to 255.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysOffersOpen")>
    Public ReadOnly Property ResourceServiceType_DaysOffersOpen As Byte
        Get
            ' Design mode shows 1 as a sample day count.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim ret As Byte = ResourceServiceType_ServiceTypeLK?.DaysOffersOpen
            Return ret
        End Get

    End Property
    Public ReadOnly Property ResourceServiceType_DaysOffersOpen_Label As String
        Get
            Dim msg As String = ""
            If UserGetLabelDsc("ResourceServiceType_DaysOffersOpen", msg) = False Then
                Return XperiosLanguage.GetLanguageString("DaysOffersOpen", "Days Offers Open")
            End If
            Return msg
        End Get
    End Property
    Public ReadOnly Property ResourceServiceType_DaysOffersOpen_Visible As Boolean
        Get
            ' Visibility follows the Boolean pattern: the hook's explicit answer decides, and
            ' otherwise the field shows.
            Select Case UserCodeCheckVisibility("ResourceServiceType_DaysOffersOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' A day count of 0 is still shown in View mode, since numeric fields are not
                ' tested for emptiness here.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim x_vm = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free-text description of the offer open period, stored in a column with a 4000-character
    ''' limit.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property ResourceServiceType_OfferOpenPeriodText As String
        Get
            ' Design mode returns a placeholder sentence naming the column, so it is visible in
            ' the designer.
            If Bootstrapper.IsDesignMode Then Return "(OfferOpenPeriodText Value)"
            Dim ret As String = ResourceServiceType_ServiceTypeLK?.OfferOpenPeriodText
            Return If(ret, Nothing)
        End Get

    End Property
    Public ReadOnly Property ResourceServiceType_OfferOpenPeriodText_Label As String
        Get
            Dim msg As String = ""
            If UserGetLabelDsc("ResourceServiceType_OfferOpenPeriodText", msg) = False Then
                Return XperiosLanguage.GetLanguageString("OfferOpenPeriodText", "Offer Open Period Text")
            End If
            Return msg
        End Get
    End Property
    Public ReadOnly Property ResourceServiceType_OfferOpenPeriodText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_OfferOpenPeriodText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode the period text is hidden only when empty; in other modes it
                    ' always shows.
                    If ViewMode = enumViewMode.View Then
                        ' The = "" comparison also counts Nothing as empty, so an unlinked service
                        ' type hides this text in View mode.
                        If ResourceServiceType_OfferOpenPeriodText = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' How often offer notifications are sent, as a Byte code between 0 and 255; the getter does no
    ''' range checking beyond the type itself.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferNotificationFrequency")>
    Public ReadOnly Property ResourceServiceType_OfferNotificationFrequency As Byte
        Get
            ' Design mode shows a frequency of 1.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim ret As Byte = ResourceServiceType_ServiceTypeLK?.OfferNotificationFrequency
            Return ret
        End Get

    End Property
    Public ReadOnly Property ResourceServiceType_OfferNotificationFrequency_Label As String
        Get
            Dim msg As String = ""
            If UserGetLabelDsc("ResourceServiceType_OfferNotificationFrequency", msg) = False Then
                Return XperiosLanguage.GetLanguageString("OfferNotificationFrequency", "Offer Notification Frequency")
            End If
            Return msg
        End Get
    End Property
    Public ReadOnly Property ResourceServiceType_OfferNotificationFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_OfferNotificationFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Like the other Byte fields, Notspecified shows the field regardless of mode and
                ' value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim x_vm = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Days an invitation stays open, read as a Byte from the linked service type.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysInvitesOpen")>
    Public ReadOnly Property ResourceServiceType_DaysInvitesOpen As Byte
        Get
            ' Design mode shows 1, matching the other Byte placeholders.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim ret As Byte = ResourceServiceType_ServiceTypeLK?.DaysInvitesOpen
            Return ret
        End Get

    End Property
    Public ReadOnly Property ResourceServiceType_DaysInvitesOpen_Label As String
        Get
            Dim msg As String = ""
            If UserGetLabelDsc("ResourceServiceType_DaysInvitesOpen", msg) = False Then
                Return XperiosLanguage.GetLanguageString("DaysInvitesOpen", "Days Invites Open")
            End If
            Return msg
        End Get
    End Property
    Public ReadOnly Property ResourceServiceType_DaysInvitesOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_DaysInvitesOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' A zero day count is not treated as empty, so the field stays visible in View
                ' mode under Notspecified.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim x_vm = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Invitation open period text, stored in a 4000-character column and read in the same way as
    ''' the offer period text.
    ''' </summary>
    <VSEditor("tblServiceType", "InviteOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property ResourceServiceType_InviteOpenPeriodText As String
        Get
            ' Placeholder text for design mode, returned before the linked object is read.
            If Bootstrapper.IsDesignMode Then Return "(InviteOpenPeriodText Value)"
            Dim ret As String = ResourceServiceType_ServiceTypeLK?.InviteOpenPeriodText
            Return If(ret, Nothing)
        End Get

    End Property
    Public ReadOnly Property ResourceServiceType_InviteOpenPeriodText_Label As String
        Get
            Dim msg As String = ""
            If UserGetLabelDsc("ResourceServiceType_InviteOpenPeriodText", msg) = False Then
                Return XperiosLanguage.GetLanguageString("InviteOpenPeriodText", "Invite Open Period Text")
            End If
            Return msg
        End Get
    End Property
    Public ReadOnly Property ResourceServiceType_InviteOpenPeriodText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_InviteOpenPeriodText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example: in View mode, an InviteOpenPeriodText of Nothing or "" gives False;
                    ' in edit modes the same value gives True.
                    If ViewMode = enumViewMode.View Then
                        If ResourceServiceType_InviteOpenPeriodText = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Invitation notification frequency code, a Byte read from the linked service type.
    ''' </summary>
    <VSEditor("tblServiceType", "InviteNotificationFrequency")>
    Public ReadOnly Property ResourceServiceType_InviteNotificationFrequency As Byte
        Get
            ' Design mode shows 1.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim ret As Byte = ResourceServiceType_ServiceTypeLK?.InviteNotificationFrequency
            Return ret
        End Get

    End Property
    Public ReadOnly Property ResourceServiceType_InviteNotificationFrequency_Label As String
        Get
            Dim msg As String = ""
            If UserGetLabelDsc("ResourceServiceType_InviteNotificationFrequency", msg) = False Then
                Return XperiosLanguage.GetLanguageString("InviteNotificationFrequency", "Invite Notification Frequency")
            End If
            Return msg
        End Get
    End Property
    Public ReadOnly Property ResourceServiceType_InviteNotificationFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_InviteNotificationFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified shows this field in every mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim x_vm = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Identifier of the manager as a nullable Guid; with no linked service type the result has no
    ''' value instead of raising an error.
    ''' </summary>
    <VSEditor("tblServiceType", "Manager")>
    Public ReadOnly Property ResourceServiceType_Manager As Guid?
        Get
            ' Design mode returns a Guid parsed from a fixed literal, so HasValue is True and the
            ' field stays visible in the designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Keeping the result as Guid? lets callers tell "no manager" apart from a real
            ' identifier.
            Dim ret As Guid? = ResourceServiceType_ServiceTypeLK?.Manager
            Return ret
        End Get

    End Property
    Public ReadOnly Property ResourceServiceType_Manager_Label As String
        Get
            Dim msg As String = ""
            If UserGetLabelDsc("ResourceServiceType_Manager", msg) = False Then
                Return XperiosLanguage.GetLanguageString("Manager", "Manager")
            End If
            Return msg
        End Get
    End Property
    Public ReadOnly Property ResourceServiceType_Manager_Visible As Boolean
        Get
            ' The visibility key for the manager field is the property name as a string literal.
            Select Case UserCodeCheckVisibility("ResourceServiceType_Manager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = enumViewMode.View Then
                        ' A Guid? cannot be compared with "", so emptiness is tested through
                        ' HasValue: an unset manager hides the field in View mode.
                        If ResourceServiceType_Manager.HasValue = False Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Assistant manager identifier, nullable and read the same way as Manager.
    ''' </summary>
    <VSEditor("tblServiceType", "AssistantManager")>
    Public ReadOnly Property ResourceServiceType_AssistantManager As Guid?
        Get
            ' Same design-mode placeholder rule as Manager: a parsed fixed Guid that always has a
            ' value.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim ret As Guid? = ResourceServiceType_ServiceTypeLK?.AssistantManager
            Return ret
        End Get

    End Property
    Public ReadOnly Property ResourceServiceType_AssistantManager_Label As String
        Get
            Dim msg As String = ""
            If UserGetLabelDsc("ResourceServiceType_AssistantManager", msg) = False Then
                Return XperiosLanguage.GetLanguageString("AssistantManager", "Assistant Manager")
            End If
            Return msg
        End Get
    End Property
    Public ReadOnly Property ResourceServiceType_AssistantManager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_AssistantManager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = enumViewMode.View Then
                        ' In View mode the field is hidden when no assistant manager is set or no
                        ' service type is linked, since both leave HasValue False.
                        If ResourceServiceType_AssistantManager.HasValue = False Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Booking type as an integer code; the Formatted property below turns codes 0, 1 and 2 into
    ''' display text.
    ''' </summary>
    <VSEditor("tblServiceType", "BookingType")>
    Public ReadOnly Property ResourceServiceType_BookingType As Integer
        Get
            ' Design mode returns 0, which the Formatted property shows as "Individual".
            If Bootstrapper.IsDesignMode Then Return 0
            Dim ret As Integer = ResourceServiceType_ServiceTypeLK?.BookingType
            Return ret
        End Get

    End Property
    ''' <summary>
    ''' Display text for the booking type: a user formatting hook gets the first chance, and the
    ''' built-in code table is used only when the hook returns False.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_BookingType_Formatted As String
        Get
            Dim msg As String = ""
            ' When the hook returns True, the text it placed in msg is returned, and the Select
            ' below is skipped.
            If UserGetFormattedValue("ResourceServiceType_BookingType", msg) = False Then
                ' Example: code 1 gives "Groups" and code 2 gives "List", while an unknown code
                ' such as 5 falls to Case Else and gives an empty string.
                Select Case ResourceServiceType_BookingType
                    Case 0
                        ' These option names are literal strings and, unlike the captions, are not
                        ' passed through XperiosLanguage.
                        Return "Individual"
                    Case 1
                        Return "Groups"
                    Case 2
                        Return "List"
                    Case Else
                        Return ""
                End Select
            End If
            Return msg
        End Get
    End Property
    Public ReadOnly Property ResourceServiceType_BookingType_Label As String
        Get
            Dim msg As String = ""
            If UserGetLabelDsc("ResourceServiceType_BookingType", msg) = False Then
                ' The caption key is "BookingType", with "Booking Type" as the English wording.
                Return XperiosLanguage.GetLanguageString("BookingType", "Booking Type")
            End If
            Return msg
        End Get
    End Property
    Public ReadOnly Property ResourceServiceType_BookingType_Visible As Boolean
        Get
            ' Visibility of the booking type field; unlike the text fields it is not tested for an
            ' empty value, because code 0 is a real choice.
            Select Case UserCodeCheckVisibility("ResourceServiceType_BookingType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = enumViewMode.View Then
                        ' Booking type 0 is the code shown as "Individual", so in View mode under
                        ' Notspecified the field is hidden only when no service type is linked.
                        If ResourceServiceType_ServiceTypeLK Is Nothing Then Return False Else Return True
                    Else
                        ' Outside View mode the booking type field is shown even when no service
                        ' type is linked.
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "Individual" option, looked up under its own key with the option name
    ''' appended, so each option can be hidden on its own.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_BookingType_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_BookingType_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' With no explicit rule the option shows in every mode, whatever booking type is
                ' currently selected.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the "Groups" option (code 1), decided the same way as the other options.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_BookingType_Groups_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_BookingType_Groups")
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
    ''' Visibility of the "List" option (code 2); only an explicit Hide or an unknown enum value
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_BookingType_List_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_BookingType_List")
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
    ''' First of four delegate type names, each stored in its own column with a 50-character limit
    ''' and read from the linked service type in the same way.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)>
    Public ReadOnly Property ResourceServiceType_DelegateType1 As String
        Get
            ' Design mode returns a placeholder naming the column, so the four delegate fields can
            ' be told apart in the designer.
            If Bootstrapper.IsDesignMode Then Return "(DelegateType1 Value)"
            Dim ret As String = ResourceServiceType_ServiceTypeLK?.DelegateType1
            Return If(ret, Nothing)
        End Get

    End Property
    Public ReadOnly Property ResourceServiceType_DelegateType1_Label As String
        Get
            Dim msg As String = ""
            ' Caption lookup for DelegateType1, where the hook's text wins when it returns True.
            If UserGetLabelDsc("ResourceServiceType_DelegateType1", msg) = False Then
                Return XperiosLanguage.GetLanguageString("DelegateType1", "Delegate Type 1")
            End If
            Return msg
        End Get
    End Property
    Public ReadOnly Property ResourceServiceType_DelegateType1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_DelegateType1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = enumViewMode.View Then
                        ' Example: in View mode an unset DelegateType1 (Nothing) hides the field,
                        ' while a stored name keeps it visible.
                        If ResourceServiceType_DelegateType1 = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second delegate type name, with the same 50-character column limit.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)>
    Public ReadOnly Property ResourceServiceType_DelegateType2 As String
        Get
            ' Placeholder text used when running under the designer.
            If Bootstrapper.IsDesignMode Then Return "(DelegateType2 Value)"
            Dim ret As String = ResourceServiceType_ServiceTypeLK?.DelegateType2
            Return If(ret, Nothing)
        End Get

    End Property
    Public ReadOnly Property ResourceServiceType_DelegateType2_Label As String
        Get
            Dim msg As String = ""
            If UserGetLabelDsc("ResourceServiceType_DelegateType2", msg) = False Then
                Return XperiosLanguage.GetLanguageString("DelegateType2", "Delegate Type 2")
            End If
            Return msg
        End Get
    End Property
    Public ReadOnly Property ResourceServiceType_DelegateType2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_DelegateType2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = enumViewMode.View Then
                        ' Empty or missing second delegate type names are hidden in View mode when
                        ' no explicit visibility is set.
                        If ResourceServiceType_DelegateType2 = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Third delegate type name, read and shown by the same rules as the first two.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)>
    Public ReadOnly Property ResourceServiceType_DelegateType3 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DelegateType3 Value)"
            Dim ret As String = ResourceServiceType_ServiceTypeLK?.DelegateType3
            Return If(ret, Nothing)
        End Get

    End Property
    Public ReadOnly Property ResourceServiceType_DelegateType3_Label As String
        Get
            Dim msg As String = ""
            If UserGetLabelDsc("ResourceServiceType_DelegateType3", msg) = False Then
                Return XperiosLanguage.GetLanguageString("DelegateType3", "Delegate Type 3")
            End If
            Return msg
        End Get
    End Property
    Public ReadOnly Property ResourceServiceType_DelegateType3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_DelegateType3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = enumViewMode.View Then
                        ' In View mode this returns False for both Nothing and "", because VB
                        ' string equality treats them as equal.
                        If ResourceServiceType_DelegateType3 = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Fourth delegate type name, the last of the four, with the same 50-character column limit.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)>
    Public ReadOnly Property ResourceServiceType_DelegateType4 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DelegateType4 Value)"
            Dim ret As String = ResourceServiceType_ServiceTypeLK?.DelegateType4
            Return If(ret, Nothing)
        End Get

    End Property
    Public ReadOnly Property ResourceServiceType_DelegateType4_Label As String
        Get
            Dim msg As String = ""
            If UserGetLabelDsc("ResourceServiceType_DelegateType4", msg) = False Then
                Return XperiosLanguage.GetLanguageString("DelegateType4", "Delegate Type 4")
            End If
            Return msg
        End Get
    End Property
    Public ReadOnly Property ResourceServiceType_DelegateType4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_DelegateType4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = enumViewMode.View Then
                        ' Follows the other delegate fields: hidden in View mode only when the
                        ' name is empty.
                        If ResourceServiceType_DelegateType4 = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag from the ShowInCatalog column, read from the linked service type.
    ''' </summary>
    <VSEditor("tblServiceType", "ShowInCatalog")>
    Public ReadOnly Property ResourceServiceType_ShowInCatalog As Boolean
        Get
            ' Design mode shows the flag as False.
            If Bootstrapper.IsDesignMode Then Return False
            Dim ret As Boolean = ResourceServiceType_ServiceTypeLK?.ShowInCatalog
            Return ret
        End Get

    End Property
    Public ReadOnly Property ResourceServiceType_ShowInCatalog_Label As String
        Get
            Dim msg As String = ""
            If UserGetLabelDsc("ResourceServiceType_ShowInCatalog", msg) = False Then
                Return XperiosLanguage.GetLanguageString("ShowInCatalog", "Show In Catalog")
            End If
            Return msg
        End Get
    End Property
    Public ReadOnly Property ResourceServiceType_ShowInCatalog_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_ShowInCatalog")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Boolean field, so Notspecified shows it in every mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim x_vm = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid from the NoteOfInterestArea column; it has no value when the column is unset
    ''' or no service type is linked.
    ''' </summary>
    <VSEditor("tblServiceType", "NoteOfInterestArea")>
    Public ReadOnly Property ResourceServiceType_NoteOfInterestArea As Guid?
        Get
            ' Design mode returns a parsed fixed Guid so the field has a value under the designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim ret As Guid? = ResourceServiceType_ServiceTypeLK?.NoteOfInterestArea
            Return ret
        End Get

    End Property
    Public ReadOnly Property ResourceServiceType_NoteOfInterestArea_Label As String
        Get
            Dim msg As String = ""
            If UserGetLabelDsc("ResourceServiceType_NoteOfInterestArea", msg) = False Then
                Return XperiosLanguage.GetLanguageString("NoteOfInterestArea", "Note Of Interest Area")
            End If
            Return msg
        End Get
    End Property
    Public ReadOnly Property ResourceServiceType_NoteOfInterestArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_NoteOfInterestArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = enumViewMode.View Then
                        ' In View mode the field is hidden when the Guid has no value; as with
                        ' Manager, HasValue stands in for the empty-string test used on text
                        ' fields.
                        If ResourceServiceType_NoteOfInterestArea.HasValue = False Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag from the RequestAdditionalContactsIfAdult column, read like the other Boolean fields.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestAdditionalContactsIfAdult")>
    Public ReadOnly Property ResourceServiceType_RequestAdditionalContactsIfAdult As Boolean
        Get
            ' Design mode shows the flag as False.
            If Bootstrapper.IsDesignMode Then Return False
            Dim ret As Boolean = ResourceServiceType_ServiceTypeLK?.RequestAdditionalContactsIfAdult
            Return ret
        End Get

    End Property
    ''' <summary>
    ''' Caption comes from the hook when it returns True, otherwise from the language lookup keyed
    ''' by the column name with the spaced English wording.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_RequestAdditionalContactsIfAdult_Label As String
        Get
            Dim msg As String = ""
            If UserGetLabelDsc("ResourceServiceType_RequestAdditionalContactsIfAdult", msg) = False Then
                Return XperiosLanguage.GetLanguageString("RequestAdditionalContactsIfAdult", "Request Additional Contacts If Adult")
            End If
            Return msg
        End Get
    End Property


End Class
