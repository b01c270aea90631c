' Exposes the fields of the service-type record held in PupilConsent4ServiceType_ServiceTypeLK to
' the Enquiry / Pupil Consent / Child Details screen as read-only value properties. Most fields
' have companion _Label and _Visible properties, and coded or numeric fields also have a
' _Formatted property. Value getters return fixed sample data when Bootstrapper.IsDesignMode is
' set, and otherwise read the matching member of the loaded record on every call, so this part of
' the class keeps no state of its own. Label and formatted getters first let UserGetLabelDsc or
' UserGetFormattedValue supply an override through a ByRef string, then fall back to
' XperiosLanguage or a built-in code table. Visibility getters ask UserCodeCheckVisibility first
' and consult ViewMode only when it answers Notspecified, and in Display mode some of them hide a
' field whose value is blank or absent.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ConfigurationViewModel

#Region "Enquiry - Pupil Consent Child Details viewmodel"
    '=========================================================================================================================================================================
    ' Location : Enquiry/Pupil Consent/Child Details
    '=========================================================================================================================================================================

#Region "tblServiceType Persistent Fields"
    '=========================================================================================================================================================================
    '             Table : tblServiceType
    '            Column: OfferNotificationFrequency
    '           Caption: Offer Notification Frequency
    'Editor Mandatory: No
    '   Editor Disabled: No
    '       Editor Hide: No
    '   Editor Lookup:
    '   Editor Tooltip:
    '      Editor Hint:
    'Editor DefaultVal:
    '   Created   : 31-Mar-18 9:54:31 AM
    ' Last Updated: 31-Mar-18 9:54:31 AM
    '=========================================================================================================================================================================
    <VSEditor("tblServiceType", "OfferNotificationFrequency")>
    Public ReadOnly Property PupilConsent4ServiceType_OfferNotificationFrequency As Byte
        Get
            ' In the designer no service-type record is loaded, so a fixed sample of 1 is returned
            ' to give the bound control something to render.
            If Bootstrapper.IsDesignMode Then Return 1
            ' Outside design mode the value is read straight from the record in
            ' PupilConsent4ServiceType_ServiceTypeLK with nothing cached, so each read reflects
            ' whichever record is loaded at that moment.
            Return PupilConsent4ServiceType_ServiceTypeLK?.OfferNotificationFrequency
        End Get
    End Property

    '=========================================================================================================================================================================
    Public ReadOnly Property PupilConsent4ServiceType_OfferNotificationFrequency_Label As String
        Get
            ' Starts empty and is filled through UserGetLabelDsc's ByRef argument; it is returned
            ' only when that call reports True.
            Dim customLabel As String = ""
            ' The override key is this view-model property's name, while the language fallback
            ' below uses the bare column name, so keep this string in step with the property name
            ' if either is renamed.
            If Me.UserGetLabelDsc("PupilConsent4ServiceType_OfferNotificationFrequency", customLabel) Then Return customLabel
            ' With no override, the column name is the language lookup key and the English caption
            ' is passed alongside it as the caption text.
            Return XperiosLanguage.GetLanguageString("OfferNotificationFrequency", "Offer Notification Frequency")
        End Get
    End Property

    '=========================================================================================================================================================================

    Public ReadOnly Property PupilConsent4ServiceType_OfferNotificationFrequency_Visible As Boolean
        Get
            ' Visibility is decided in two stages: user code answers first with a
            ' CheckVisibilityEnum value, and ViewMode is looked at only when that answer is
            ' Notspecified.
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_OfferNotificationFrequency")
                ' An explicit Hide from user code wins over every view mode and every field value.
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    'show
                    Return True
                ' Both ViewMode branches below return True, so without a user-code decision this
                ' frequency is shown in Display mode and in every other mode alike.
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case UpdateFormMode.Display
                            ' Display mode
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Any CheckVisibilityEnum value other than Hide, Show and Notspecified hides the
                ' field, so an enum member added later is treated as hidden here until a case is
                ' written for it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "tblServiceType Persistent Fields"
    '=========================================================================================================================================================================
    '             Table : tblServiceType
    '            Column: DaysInvitesOpen
    '           Caption: Days Invites Open
    'Editor Mandatory: No
    '   Editor Disabled: No
    '       Editor Hide: No
    '   Editor Lookup:
    '   Editor Tooltip:
    '      Editor Hint:
    'Editor DefaultVal:
    '   Created   : 31-Mar-18 9:54:31 AM
    ' Last Updated: 31-Mar-18 9:54:31 AM
    '=========================================================================================================================================================================
    <VSEditor("tblServiceType", "DaysInvitesOpen")>
    Public ReadOnly Property PupilConsent4ServiceType_DaysInvitesOpen As Byte
        Get
            ' Same design-time sample of 1 as the notification frequency fields; the Byte type
            ' keeps it in the range 0 to 255.
            If Bootstrapper.IsDesignMode Then Return 1
            ' Read live from the loaded service-type record; because the property is a Byte, a
            ' caller doing date arithmetic with it gets at most 255 days.
            Return PupilConsent4ServiceType_ServiceTypeLK?.DaysInvitesOpen
        End Get
    End Property

    '=========================================================================================================================================================================
    Public ReadOnly Property PupilConsent4ServiceType_DaysInvitesOpen_Label As String
        Get
            ' Holds any user-defined caption that UserGetLabelDsc writes back through its ByRef
            ' argument.
            Dim customLabel As String = ""
            ' Example: if UserGetLabelDsc sets customLabel to a site-specific caption and returns
            ' True, that text is returned and XperiosLanguage is never called for this field.
            If Me.UserGetLabelDsc("PupilConsent4ServiceType_DaysInvitesOpen", customLabel) Then Return customLabel
            ' The fallback key DaysInvitesOpen is shared with any other screen that looks up the
            ' same column caption.
            Return XperiosLanguage.GetLanguageString("DaysInvitesOpen", "Days Invites Open")
        End Get
    End Property

    '=========================================================================================================================================================================

    Public ReadOnly Property PupilConsent4ServiceType_DaysInvitesOpen_Visible As Boolean
        Get
            ' User code gets the first say, keyed by the view-model property name rather than the
            ' column name.
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_DaysInvitesOpen")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    'show
                    Return True
                ' Both branches below return True, so without a user-code decision the days count
                ' is shown even when it is 0.
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case UpdateFormMode.Display
                            ' Display mode
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Unlisted enum values hide the field, matching the other visibility getters.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "tblServiceType Persistent Fields"
    '=========================================================================================================================================================================
    '             Table : tblServiceType
    '            Column: InviteOpenPeriodText
    '           Caption: Invite Open Period Text
    'Editor Mandatory: No
    '   Editor Disabled: No
    '       Editor Hide: No
    '   Editor Lookup:
    '   Editor Tooltip:
    '      Editor Hint:
    'Editor DefaultVal:
    '   Created   : 31-Mar-18 9:54:31 AM
    ' Last Updated: 31-Mar-18 9:54:31 AM
    '=========================================================================================================================================================================
    <VSEditor("tblServiceType", "InviteOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent4ServiceType_InviteOpenPeriodText As String
        Get
            ' The placeholder text is non-empty, which also makes the Display-mode rule in the
            ' _Visible getter show this field in the designer.
            If Bootstrapper.IsDesignMode Then Return "(InviteOpenPeriodText Value)"
            ' The VSEditor attribute declares a MaxLength of 4000 for this column; the getter
            ' returns the text as stored, without trimming or truncating it.
            Return PupilConsent4ServiceType_ServiceTypeLK?.InviteOpenPeriodText
        End Get
    End Property

    '=========================================================================================================================================================================
    Public ReadOnly Property PupilConsent4ServiceType_InviteOpenPeriodText_Label As String
        Get
            ' Receives a user-defined caption from UserGetLabelDsc when one exists for this
            ' property key.
            Dim customLabel As String = ""
            ' A True result short-circuits the language lookup below.
            If Me.UserGetLabelDsc("PupilConsent4ServiceType_InviteOpenPeriodText", customLabel) Then Return customLabel
            ' Without an override, the caption is resolved by column name through XperiosLanguage.
            Return XperiosLanguage.GetLanguageString("InviteOpenPeriodText", "Invite Open Period Text")
        End Get
    End Property

    '=========================================================================================================================================================================

    Public ReadOnly Property PupilConsent4ServiceType_InviteOpenPeriodText_Visible As Boolean
        Get
            ' Unlike the frequency fields, this getter's Notspecified branch depends on the value
            ' itself in Display mode.
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_InviteOpenPeriodText")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    'show
                    Return True
                ' Only this branch looks at ViewMode, and only Display mode looks at the stored
                ' text.
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case UpdateFormMode.Display
                            ' Display mode
                            If Me.PupilConsent4ServiceType_InviteOpenPeriodText = "" Then
                                ' VB's = operator treats a Nothing string as equal to "", so
                                ' Display mode hides the text both when it is blank and when no
                                ' record is loaded; a string of only spaces is not equal to "" and
                                ' is shown.
                                Return False
                            Else
                                'always show
                                Return True
                            End If
                        ' In any ViewMode other than Display the field is shown whatever its
                        ' content, including when it is blank.
                        Case Else
                            Return True
                    End Select
                ' Unlisted enum values hide the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "tblServiceType Persistent Fields"
    '=========================================================================================================================================================================
    '             Table : tblServiceType
    '            Column: InviteNotificationFrequency
    '           Caption: Invite Notification Frequency
    'Editor Mandatory: No
    '   Editor Disabled: No
    '       Editor Hide: No
    '   Editor Lookup:
    '   Editor Tooltip:
    '      Editor Hint:
    'Editor DefaultVal:
    '   Created   : 31-Mar-18 9:54:31 AM
    ' Last Updated: 31-Mar-18 9:54:31 AM
    '=========================================================================================================================================================================
    <VSEditor("tblServiceType", "InviteNotificationFrequency")>
    Public ReadOnly Property PupilConsent4ServiceType_InviteNotificationFrequency As Byte
        Get
            ' Fixed Byte sample for the designer, matching the offer frequency's sample of 1.
            If Bootstrapper.IsDesignMode Then Return 1
            ' Taken from the current service-type record on every read; nothing is stored in the
            ' view model.
            Return PupilConsent4ServiceType_ServiceTypeLK?.InviteNotificationFrequency
        End Get
    End Property

    '=========================================================================================================================================================================
    Public ReadOnly Property PupilConsent4ServiceType_InviteNotificationFrequency_Label As String
        Get
            ' Filled by UserGetLabelDsc only when a custom caption is configured for this property
            ' name.
            Dim customLabel As String = ""
            ' A configured caption replaces the translated one entirely.
            If Me.UserGetLabelDsc("PupilConsent4ServiceType_InviteNotificationFrequency", customLabel) Then Return customLabel
            ' Fallback caption looked up under the InviteNotificationFrequency key.
            Return XperiosLanguage.GetLanguageString("InviteNotificationFrequency", "Invite Notification Frequency")
        End Get
    End Property

    '=========================================================================================================================================================================

    Public ReadOnly Property PupilConsent4ServiceType_InviteNotificationFrequency_Visible As Boolean
        Get
            ' User-code visibility is checked first and overrides the view-mode rule.
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_InviteNotificationFrequency")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    'show
                    Return True
                ' Without a user-code decision the field is shown in every ViewMode; its value is
                ' never inspected.
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case UpdateFormMode.Display
                            ' Display mode
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Unlisted enum values hide the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "tblServiceType Persistent Fields"
    '=========================================================================================================================================================================
    '             Table : tblServiceType
    '            Column: Manager
    '           Caption: Manager
    'Editor Mandatory: No
    '   Editor Disabled: No
    '       Editor Hide: No
    '   Editor Lookup:
    '   Editor Tooltip:
    '      Editor Hint:
    'Editor DefaultVal:
    '   Created   : 31-Mar-18 9:54:31 AM
    ' Last Updated: 31-Mar-18 9:54:31 AM
    '=========================================================================================================================================================================
    <VSEditor("tblServiceType", "Manager")>
    Public ReadOnly Property PupilConsent4ServiceType_Manager As Guid?
        Get
            ' Design mode returns a Guid? that has a value, so the Is Nothing test in the _Visible
            ' getter lets the field appear in the designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' When no record is loaded the null-conditional read yields Nothing, and the
            ' Display-mode rule in _Visible keys off exactly that.
            Return PupilConsent4ServiceType_ServiceTypeLK?.Manager
        End Get
    End Property

    '=========================================================================================================================================================================
    Public ReadOnly Property PupilConsent4ServiceType_Manager_Label As String
        Get
            ' Holds a custom caption if UserGetLabelDsc supplies one.
            Dim customLabel As String = ""
            ' The override key is the full view-model property name, so a caption set for this
            ' screen is separate from the bare Manager key used below.
            If Me.UserGetLabelDsc("PupilConsent4ServiceType_Manager", customLabel) Then Return customLabel
            ' The language key and the caption text are both Manager.
            Return XperiosLanguage.GetLanguageString("Manager", "Manager")
        End Get
    End Property

    '=========================================================================================================================================================================

    Public ReadOnly Property PupilConsent4ServiceType_Manager_Visible As Boolean
        Get
            ' User code decides first; only Notspecified reaches the view-mode check.
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_Manager")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    'show
                    Return True
                ' Reached only when user code leaves the decision open.
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case UpdateFormMode.Display
                            ' Display mode
                            If Me.PupilConsent4ServiceType_Manager Is Nothing Then
                                ' In Display mode a Manager reference without a value hides the
                                ' field; any Guid value shows it, and the reference is not looked
                                ' up or checked here.
                                Return False
                            Else
                                'always show
                                Return True
                            End If
                        ' In other view modes the field is shown even when no manager is set.
                        Case Else
                            Return True
                    End Select
                ' Unlisted enum values hide the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "tblServiceType Persistent Fields"
    '=========================================================================================================================================================================
    '             Table : tblServiceType
    '            Column: AssistantManager
    '           Caption: Assistant Manager
    'Editor Mandatory: No
    '   Editor Disabled: No
    '       Editor Hide: No
    '   Editor Lookup:
    '   Editor Tooltip:
    '      Editor Hint:
    'Editor DefaultVal:
    '   Created   : 31-Mar-18 9:54:31 AM
    ' Last Updated: 31-Mar-18 9:54:31 AM
    '=========================================================================================================================================================================
    <VSEditor("tblServiceType", "AssistantManager")>
    Public ReadOnly Property PupilConsent4ServiceType_AssistantManager As Guid?
        Get
            ' Designer sample with HasValue set, so the assistant manager field renders at design
            ' time.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when no record is loaded; otherwise whatever the record holds for
            ' AssistantManager.
            Return PupilConsent4ServiceType_ServiceTypeLK?.AssistantManager
        End Get
    End Property

    '=========================================================================================================================================================================
    Public ReadOnly Property PupilConsent4ServiceType_AssistantManager_Label As String
        Get
            ' Target for a user-defined caption written by UserGetLabelDsc.
            Dim customLabel As String = ""
            ' The lookup uses the view-model property name, not the AssistantManager column name.
            If Me.UserGetLabelDsc("PupilConsent4ServiceType_AssistantManager", customLabel) Then Return customLabel
            ' Fallback caption from XperiosLanguage with Assistant Manager passed as the caption
            ' text.
            Return XperiosLanguage.GetLanguageString("AssistantManager", "Assistant Manager")
        End Get
    End Property

    '=========================================================================================================================================================================

    Public ReadOnly Property PupilConsent4ServiceType_AssistantManager_Visible As Boolean
        Get
            ' The same two-stage rule as Manager: user code first, then ViewMode and the value.
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_AssistantManager")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    'show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case UpdateFormMode.Display
                            ' Display mode
                            If Me.PupilConsent4ServiceType_AssistantManager Is Nothing Then
                                ' An empty reference hides the field in Display mode only; this
                                ' mirrors the Manager rule so the two can be shown or hidden
                                ' independently.
                                Return False
                            Else
                                'always show
                                Return True
                            End If
                        ' Non-Display modes show the field regardless of whether a value is set.
                        Case Else
                            Return True
                    End Select
                ' Unlisted enum values hide the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "tblServiceType Persistent Fields"
    '=========================================================================================================================================================================
    '             Table : tblServiceType
    '            Column: BookingType
    '           Caption: Booking Type
    'Editor Mandatory: No
    '   Editor Disabled: No
    '       Editor Hide: No
    '   Editor Lookup:
    '   Editor Tooltip:
    '      Editor Hint:
    'Editor DefaultVal:
    '   Created   : 31-Mar-18 9:54:31 AM
    ' Last Updated: 31-Mar-18 9:54:31 AM
    '=========================================================================================================================================================================
    <VSEditor("tblServiceType", "BookingType")>
    Public ReadOnly Property PupilConsent4ServiceType_BookingType As Integer
        Get
            ' The design sample 0 formats as "Individual". The Display-mode rule hides the
            ' field only when no service type is loaded.
            If Bootstrapper.IsDesignMode Then Return 0
            ' If(..., 0) turns a Nothing from the null-conditional read into 0, so with no record
            ' loaded this returns 0, the same code that _Formatted renders as Individual.
            Return If(PupilConsent4ServiceType_ServiceTypeLK?.BookingType, 0)
        End Get
    End Property

    '=========================================================================================================================================================================
    Public ReadOnly Property PupilConsent4ServiceType_BookingType_Formatted As String
        Get
            ' UserGetFormattedValue gets the first chance to render the code; when it returns
            ' True, whatever it wrote into customLabel is returned and the code table below is
            ' skipped.
            Dim customLabel As String = ""
            If Me.UserGetFormattedValue("PupilConsent4ServiceType_BookingType", customLabel) Then Return customLabel
            ' Example: a stored code of 2 returns List; a code of 3 or a negative code falls to
            ' Case Else and returns an empty string instead of raising an error.
            Select Case Me.PupilConsent4ServiceType_BookingType
                Case 0
                    Return "Individual"
                Case 1
                    Return "Groups"
                Case 2
                    Return "List"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    '=========================================================================================================================================================================
    Public ReadOnly Property PupilConsent4ServiceType_BookingType_Label As String
        Get
            ' Receives a custom caption for the booking type field if one is configured.
            Dim customLabel As String = ""
            ' Note that labels use UserGetLabelDsc while the formatted value above uses
            ' UserGetFormattedValue; the two overrides share a key but are separate calls.
            If Me.UserGetLabelDsc("PupilConsent4ServiceType_BookingType", customLabel) Then Return customLabel
            ' Fallback caption resolved by the BookingType column name.
            Return XperiosLanguage.GetLanguageString("BookingType", "Booking Type")
        End Get
    End Property

    '=========================================================================================================================================================================
    Public ReadOnly Property PupilConsent4ServiceType_BookingType_Visible As Boolean
        Get
            ' An explicit user-code result wins. Under Notspecified the rule below hides
            ' the field in Display mode only when no service type is loaded.
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_BookingType")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    'show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case UpdateFormMode.Display
                            ' Display mode
                            If Me.PupilConsent4ServiceType_ServiceTypeLK Is Nothing Then
                                ' The record itself is tested, not the BookingType value, because
                                ' the value coalesces to 0 and could not tell a real Individual
                                ' booking type from no record at all.
                                Return False
                            Else
                                'always show
                                Return True
                            End If
                        ' Other view modes show the field even with no record loaded, in which
                        ' case _Formatted reports Individual.
                        Case Else
                            Return True
                    End Select
                ' Unlisted enum values hide the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '=========================================================================================================================================================================

    Public ReadOnly Property PupilConsent4ServiceType_BookingType_Individual_Visible As Boolean
        Get
            ' Per-option visibility for the Individual code (0), keyed by the field's property
            ' name plus an option suffix; neither ViewMode nor the current BookingType value is
            ' consulted.
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_BookingType_Individual")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    'show
                    Return True
                ' Without a user-code decision the Individual option is shown.
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Unlisted enum values hide the option.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '=========================================================================================================================================================================

    Public ReadOnly Property PupilConsent4ServiceType_BookingType_Groups_Visible As Boolean
        Get
            ' Per-option visibility for the Groups code (1); it is decided only by user code,
            ' independently of the other two options.
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_BookingType_Groups")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    'show
                    Return True
                ' Notspecified shows the option in every view mode.
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Unlisted enum values hide the option.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '=========================================================================================================================================================================

    Public ReadOnly Property PupilConsent4ServiceType_BookingType_List_Visible As Boolean
        Get
            ' Per-option visibility for the List code (2), following the same user-code-only rule
            ' as the Individual and Groups options.
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_BookingType_List")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    'show
                    Return True
                ' Notspecified shows the option.
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Unlisted enum values hide the option.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "tblServiceType Persistent Fields"
    '=========================================================================================================================================================================
    '             Table : tblServiceType
    '            Column: DelegateType1
    '           Caption: Delegate Type 1
    'Editor Mandatory: No
    '   Editor Disabled: No
    '       Editor Hide: No
    '   Editor Lookup:
    '   Editor Tooltip:
    '      Editor Hint:
    'Editor DefaultVal:
    '   Created   : 31-Mar-18 9:54:31 AM
    ' Last Updated: 31-Mar-18 9:54:31 AM
    '=========================================================================================================================================================================
    <VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)>
    Public ReadOnly Property PupilConsent4ServiceType_DelegateType1 As String
        Get
            ' The placeholder is non-empty, so the Display rule in _Visible shows the field in the
            ' designer.
            If Bootstrapper.IsDesignMode Then Return "(DelegateType1 Value)"
            ' VSEditor declares a MaxLength of 50 for this column; the getter returns Nothing when
            ' no record is loaded.
            Return PupilConsent4ServiceType_ServiceTypeLK?.DelegateType1
        End Get
    End Property

    '=========================================================================================================================================================================
    Public ReadOnly Property PupilConsent4ServiceType_DelegateType1_Label As String
        Get
            ' Filled by UserGetLabelDsc when a custom caption exists for DelegateType1 on this
            ' screen.
            Dim customLabel As String = ""
            ' Override lookup keyed by the view-model property name.
            If Me.UserGetLabelDsc("PupilConsent4ServiceType_DelegateType1", customLabel) Then Return customLabel
            ' Fallback caption keyed by the DelegateType1 column name.
            Return XperiosLanguage.GetLanguageString("DelegateType1", "Delegate Type 1")
        End Get
    End Property

    '=========================================================================================================================================================================

    Public ReadOnly Property PupilConsent4ServiceType_DelegateType1_Visible As Boolean
        Get
            ' User code decides first; the value is checked only for Notspecified in Display mode.
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_DelegateType1")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    'show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case UpdateFormMode.Display
                            ' Display mode
                            If Me.PupilConsent4ServiceType_DelegateType1 = "" Then
                                ' Example: Nothing or "" hides the field in Display mode, while "
                                ' " (a single space) is not equal to "" and keeps the field
                                ' visible.
                                Return False
                            Else
                                'always show
                                Return True
                            End If
                        ' Other view modes show the field even when it is blank.
                        Case Else
                            Return True
                    End Select
                ' Unlisted enum values hide the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "tblServiceType Persistent Fields"
    '=========================================================================================================================================================================
    '             Table : tblServiceType
    '            Column: DelegateType2
    '           Caption: Delegate Type 2
    'Editor Mandatory: No
    '   Editor Disabled: No
    '       Editor Hide: No
    '   Editor Lookup:
    '   Editor Tooltip:
    '      Editor Hint:
    'Editor DefaultVal:
    '   Created   : 31-Mar-18 9:54:31 AM
    ' Last Updated: 31-Mar-18 9:54:31 AM
    '=========================================================================================================================================================================
    <VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)>
    Public ReadOnly Property PupilConsent4ServiceType_DelegateType2 As String
        Get
            ' Non-empty design placeholder, so the field is visible in the designer.
            If Bootstrapper.IsDesignMode Then Return "(DelegateType2 Value)"
            ' Nothing when no record is loaded; otherwise the stored text, returned unchanged.
            Return PupilConsent4ServiceType_ServiceTypeLK?.DelegateType2
        End Get
    End Property

    '=========================================================================================================================================================================
    Public ReadOnly Property PupilConsent4ServiceType_DelegateType2_Label As String
        Get
            ' Receives a custom caption if one is configured for this property.
            Dim customLabel As String = ""
            ' Override lookup keyed by the view-model property name.
            If Me.UserGetLabelDsc("PupilConsent4ServiceType_DelegateType2", customLabel) Then Return customLabel
            ' Fallback caption for the second delegate type column.
            Return XperiosLanguage.GetLanguageString("DelegateType2", "Delegate Type 2")
        End Get
    End Property

    '=========================================================================================================================================================================

    Public ReadOnly Property PupilConsent4ServiceType_DelegateType2_Visible As Boolean
        Get
            ' Same rule as DelegateType1, evaluated independently for this column.
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_DelegateType2")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    'show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case UpdateFormMode.Display
                            ' Display mode
                            If Me.PupilConsent4ServiceType_DelegateType2 = "" Then
                                ' Nothing or an empty string hides the second delegate type in
                                ' Display mode.
                                Return False
                            Else
                                'always show
                                Return True
                            End If
                        ' Shown in every mode other than Display.
                        Case Else
                            Return True
                    End Select
                ' Unlisted enum values hide the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "tblServiceType Persistent Fields"
    '=========================================================================================================================================================================
    '             Table : tblServiceType
    '            Column: DelegateType3
    '           Caption: Delegate Type 3
    'Editor Mandatory: No
    '   Editor Disabled: No
    '       Editor Hide: No
    '   Editor Lookup:
    '   Editor Tooltip:
    '      Editor Hint:
    'Editor DefaultVal:
    '   Created   : 31-Mar-18 9:54:31 AM
    ' Last Updated: 31-Mar-18 9:54:31 AM
    '=========================================================================================================================================================================
    <VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)>
    Public ReadOnly Property PupilConsent4ServiceType_DelegateType3 As String
        Get
            ' Non-empty design placeholder for the third delegate type.
            If Bootstrapper.IsDesignMode Then Return "(DelegateType3 Value)"
            ' Read from the loaded record; Nothing when no record is loaded.
            Return PupilConsent4ServiceType_ServiceTypeLK?.DelegateType3
        End Get
    End Property

    '=========================================================================================================================================================================
    Public ReadOnly Property PupilConsent4ServiceType_DelegateType3_Label As String
        Get
            ' Custom caption target for the third delegate type.
            Dim customLabel As String = ""
            ' A True result returns the custom caption directly.
            If Me.UserGetLabelDsc("PupilConsent4ServiceType_DelegateType3", customLabel) Then Return customLabel
            ' Fallback caption keyed by DelegateType3.
            Return XperiosLanguage.GetLanguageString("DelegateType3", "Delegate Type 3")
        End Get
    End Property

    '=========================================================================================================================================================================

    Public ReadOnly Property PupilConsent4ServiceType_DelegateType3_Visible As Boolean
        Get
            ' User code first; ViewMode and the value only on Notspecified.
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_DelegateType3")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    'show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case UpdateFormMode.Display
                            ' Display mode
                            If Me.PupilConsent4ServiceType_DelegateType3 = "" Then
                                ' Blank or missing text hides the third delegate type in Display
                                ' mode.
                                Return False
                            Else
                                'always show
                                Return True
                            End If
                        ' Shown in every mode other than Display, whatever its content.
                        Case Else
                            Return True
                    End Select
                ' Unlisted enum values hide the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "tblServiceType Persistent Fields"
    '=========================================================================================================================================================================
    '             Table : tblServiceType
    '            Column: DelegateType4
    '           Caption: Delegate Type 4
    'Editor Mandatory: No
    '   Editor Disabled: No
    '       Editor Hide: No
    '   Editor Lookup:
    '   Editor Tooltip:
    '      Editor Hint:
    'Editor DefaultVal:
    '   Created   : 31-Mar-18 9:54:31 AM
    ' Last Updated: 31-Mar-18 9:54:31 AM
    '=========================================================================================================================================================================
    <VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)>
    Public ReadOnly Property PupilConsent4ServiceType_DelegateType4 As String
        Get
            ' Non-empty design placeholder for the fourth delegate type.
            If Bootstrapper.IsDesignMode Then Return "(DelegateType4 Value)"
            ' Read from the loaded record; Nothing when no record is loaded.
            Return PupilConsent4ServiceType_ServiceTypeLK?.DelegateType4
        End Get
    End Property

    '=========================================================================================================================================================================
    Public ReadOnly Property PupilConsent4ServiceType_DelegateType4_Label As String
        Get
            ' Custom caption target for the fourth delegate type.
            Dim customLabel As String = ""
            ' Override lookup keyed by the view-model property name.
            If Me.UserGetLabelDsc("PupilConsent4ServiceType_DelegateType4", customLabel) Then Return customLabel
            ' Fallback caption keyed by DelegateType4.
            Return XperiosLanguage.GetLanguageString("DelegateType4", "Delegate Type 4")
        End Get
    End Property

    '=========================================================================================================================================================================

    Public ReadOnly Property PupilConsent4ServiceType_DelegateType4_Visible As Boolean
        Get
            ' Each of the four delegate type fields has its own key, so user code can hide one
            ' without affecting the others.
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_DelegateType4")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    'show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case UpdateFormMode.Display
                            ' Display mode
                            If Me.PupilConsent4ServiceType_DelegateType4 = "" Then
                                ' Blank or missing text hides the fourth delegate type in Display
                                ' mode.
                                Return False
                            Else
                                'always show
                                Return True
                            End If
                        ' Shown in every mode other than Display.
                        Case Else
                            Return True
                    End Select
                ' Unlisted enum values hide the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "tblServiceType Persistent Fields"
    '=========================================================================================================================================================================
    '             Table : tblServiceType
    '            Column: ShowInCatalog
    '           Caption: Show In Catalog
    'Editor Mandatory: No
    '   Editor Disabled: No
    '       Editor Hide: No
    '   Editor Lookup:
    '   Editor Tooltip:
    '      Editor Hint:
    'Editor DefaultVal:
    '   Created   : 31-Mar-18 9:54:31 AM
    ' Last Updated: 31-Mar-18 9:54:31 AM
    '=========================================================================================================================================================================
    <VSEditor("tblServiceType", "ShowInCatalog")>
    Public ReadOnly Property PupilConsent4ServiceType_ShowInCatalog As Boolean
        Get
            ' Design sample is False; because _Visible never reads the value, the checkbox still
            ' appears in the designer.
            If Bootstrapper.IsDesignMode Then Return False
            ' Boolean flag read from the loaded service-type record.
            Return PupilConsent4ServiceType_ServiceTypeLK?.ShowInCatalog
        End Get
    End Property

    '=========================================================================================================================================================================
    Public ReadOnly Property PupilConsent4ServiceType_ShowInCatalog_Label As String
        Get
            ' Custom caption target for the catalogue flag.
            Dim customLabel As String = ""
            ' Override lookup keyed by the view-model property name.
            If Me.UserGetLabelDsc("PupilConsent4ServiceType_ShowInCatalog", customLabel) Then Return customLabel
            ' Fallback caption keyed by ShowInCatalog.
            Return XperiosLanguage.GetLanguageString("ShowInCatalog", "Show In Catalog")
        End Get
    End Property

    '=========================================================================================================================================================================

    Public ReadOnly Property PupilConsent4ServiceType_ShowInCatalog_Visible As Boolean
        Get
            ' User code decides first; the flag's own value never affects visibility.
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_ShowInCatalog")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    'show
                    Return True
                ' Both branches below return True, so a False flag is still shown in Display mode
                ' rather than being hidden like an empty text field.
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case UpdateFormMode.Display
                            ' Display mode
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Unlisted enum values hide the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "tblServiceType Persistent Fields"
    '=========================================================================================================================================================================
    '             Table : tblServiceType
    '            Column: NoteOfInterestArea
    '           Caption: Note Of Interest Area
    'Editor Mandatory: No
    '   Editor Disabled: No
    '       Editor Hide: No
    '   Editor Lookup:
    '   Editor Tooltip:
    '      Editor Hint:
    'Editor DefaultVal:
    '   Created   : 31-Mar-18 9:54:31 AM
    ' Last Updated: 31-Mar-18 9:54:31 AM
    '=========================================================================================================================================================================
    <VSEditor("tblServiceType", "NoteOfInterestArea")>
    Public ReadOnly Property PupilConsent4ServiceType_NoteOfInterestArea As Guid?
        Get
            ' Designer sample with HasValue set, so the Is Nothing test in _Visible shows the
            ' field at design time.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when no record is loaded; the reference is passed on as is and not resolved
            ' here.
            Return PupilConsent4ServiceType_ServiceTypeLK?.NoteOfInterestArea
        End Get
    End Property

    '=========================================================================================================================================================================
    Public ReadOnly Property PupilConsent4ServiceType_NoteOfInterestArea_Label As String
        Get
            ' Custom caption target for the note-of-interest area.
            Dim customLabel As String = ""
            ' Override lookup keyed by the view-model property name.
            If Me.UserGetLabelDsc("PupilConsent4ServiceType_NoteOfInterestArea", customLabel) Then Return customLabel
            ' Fallback caption keyed by NoteOfInterestArea.
            Return XperiosLanguage.GetLanguageString("NoteOfInterestArea", "Note Of Interest Area")
        End Get
    End Property

    '=========================================================================================================================================================================

    Public ReadOnly Property PupilConsent4ServiceType_NoteOfInterestArea_Visible As Boolean
        Get
            ' Same two-stage rule as the Manager reference field.
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_NoteOfInterestArea")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    'show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case UpdateFormMode.Display
                            ' Display mode
                            If Me.PupilConsent4ServiceType_NoteOfInterestArea Is Nothing Then
                                ' A reference without a value hides the field in Display mode; any
                                ' Guid value shows it.
                                Return False
                            Else
                                'always show
                                Return True
                            End If
                        ' Other view modes show the field even when no area is set.
                        Case Else
                            Return True
                    End Select
                ' Unlisted enum values hide the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "tblServiceType Persistent Fields"
    '=========================================================================================================================================================================
    '             Table : tblServiceType
    '            Column: RequestAdditionalContactsIfAdult
    '           Caption: Request Additional Contacts If Adult
    'Editor Mandatory: No
    '   Editor Disabled: No
    '       Editor Hide: No
    '   Editor Lookup:
    '   Editor Tooltip:
    '      Editor Hint:
    'Editor DefaultVal:
    '   Created   : 31-Mar-18 9:54:31 AM
    ' Last Updated: 31-Mar-18 9:54:31 AM
    '=========================================================================================================================================================================
    <VSEditor("tblServiceType", "RequestAdditionalContactsIfAdult")>
    Public ReadOnly Property PupilConsent4ServiceType_RequestAdditionalContactsIfAdult As Boolean
        Get
            ' Design sample False; visibility does not depend on it, so the field still shows in
            ' the designer.
            If Bootstrapper.IsDesignMode Then Return False
            ' Boolean flag taken from the loaded record on each read.
            Return PupilConsent4ServiceType_ServiceTypeLK?.RequestAdditionalContactsIfAdult
        End Get
    End Property

    '=========================================================================================================================================================================
    Public ReadOnly Property PupilConsent4ServiceType_RequestAdditionalContactsIfAdult_Label As String
        Get
            ' Custom caption target for this flag.
            Dim customLabel As String = ""
            ' A True result returns the custom caption and skips translation.
            If Me.UserGetLabelDsc("PupilConsent4ServiceType_RequestAdditionalContactsIfAdult", customLabel) Then Return customLabel
            ' Fallback caption keyed by the full column name.
            Return XperiosLanguage.GetLanguageString("RequestAdditionalContactsIfAdult", "Request Additional Contacts If Adult")
        End Get
    End Property

    '=========================================================================================================================================================================

    Public ReadOnly Property PupilConsent4ServiceType_RequestAdditionalContactsIfAdult_Visible As Boolean
        Get
            ' Visibility of this flag depends only on user code and ViewMode, never on the flag's
            ' value.
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_RequestAdditionalContactsIfAdult")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    'show
                    Return True
                ' Both branches below return True, so without a user-code decision the flag is
                ' shown in every mode.
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case UpdateFormMode.Display
                            ' Display mode
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Unlisted enum values hide the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "tblServiceType Persistent Fields"
    '=========================================================================================================================================================================
    '             Table : tblServiceType
    '            Column: MultiActivityDiscountType
    '           Caption: Multi Activity Discount Type
    'Editor Mandatory: No
    '   Editor Disabled: No
    '       Editor Hide: No
    '   Editor Lookup:
    '   Editor Tooltip:
    '      Editor Hint:
    'Editor DefaultVal:
    '   Created   : 31-Mar-18 9:54:31 AM
    ' Last Updated: 31-Mar-18 9:54:31 AM
    '=========================================================================================================================================================================
    <VSEditor("tblServiceType", "MultiActivityDiscountType", MaxLength:=1)>
    Public ReadOnly Property PupilConsent4ServiceType_MultiActivityDiscountType As String
        Get
            ' Design sample N is one of the known codes, so _Formatted shows None and the Display
            ' rule shows the field in the designer.
            If Bootstrapper.IsDesignMode Then Return "N"
            ' Single-character code (VSEditor MaxLength 1) read from the record; _Formatted turns
            ' it into display text.
            Return PupilConsent4ServiceType_ServiceTypeLK?.MultiActivityDiscountType
        End Get
    End Property

    '=========================================================================================================================================================================
    Public ReadOnly Property PupilConsent4ServiceType_MultiActivityDiscountType_Formatted As String
        Get
            ' Receives a custom rendering of the discount type from UserGetFormattedValue.
            Dim customLabel As String = ""
            ' An override, when present, replaces the code table below entirely.
            If Me.UserGetFormattedValue("PupilConsent4ServiceType_MultiActivityDiscountType", customLabel) Then Return customLabel
            ' Returns "" up front when the code is Nothing, which includes the case where no
            ' record is loaded.
            If Me.PupilConsent4ServiceType_MultiActivityDiscountType Is Nothing Then Return ""
            ' Example: P gives Percentage; an unlisted code such as X falls to Case Else and gives
            ' an empty string.
            Select Case Me.PupilConsent4ServiceType_MultiActivityDiscountType
                Case "N"
                    Return "None"
                Case "P"
                    Return "Percentage"
                Case "V"
                    Return "Value"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    '=========================================================================================================================================================================
    Public ReadOnly Property PupilConsent4ServiceType_MultiActivityDiscountType_Label As String
        Get
            ' Custom caption target for the discount type.
            Dim customLabel As String = ""
            ' Override lookup keyed by the view-model property name.
            If Me.UserGetLabelDsc("PupilConsent4ServiceType_MultiActivityDiscountType", customLabel) Then Return customLabel
            ' Fallback caption keyed by MultiActivityDiscountType.
            Return XperiosLanguage.GetLanguageString("MultiActivityDiscountType", "Multi Activity Discount Type")
        End Get
    End Property

    '=========================================================================================================================================================================

    Public ReadOnly Property PupilConsent4ServiceType_MultiActivityDiscountType_Visible As Boolean
        Get
            ' User code decides first; the stored code is checked only for Notspecified in Display
            ' mode.
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_MultiActivityDiscountType")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    'show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case UpdateFormMode.Display
                            ' Display mode
                            If Me.PupilConsent4ServiceType_MultiActivityDiscountType = "" Then
                                ' Display mode hides the field when the code is Nothing or "", but
                                ' a non-blank unknown code still shows the field even though
                                ' _Formatted renders it as "".
                                Return False
                            Else
                                'always show
                                Return True
                            End If
                        ' Other view modes show the field whatever code it holds.
                        Case Else
                            Return True
                    End Select
                ' Unlisted enum values hide the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '=========================================================================================================================================================================

    Public ReadOnly Property PupilConsent4ServiceType_MultiActivityDiscountType_None_Visible As Boolean
        Get
            ' Per-option visibility for the None code (N); neither ViewMode nor the current code
            ' is consulted.
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_MultiActivityDiscountType_None")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    'show
                    Return True
                ' Without a user-code decision the None option is shown.
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Unlisted enum values hide the option.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '=========================================================================================================================================================================

    Public ReadOnly Property PupilConsent4ServiceType_MultiActivityDiscountType_Percentage_Visible As Boolean
        Get
            ' Per-option visibility for the Percentage code (P), decided only by user code.
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_MultiActivityDiscountType_Percentage")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    'show
                    Return True
                ' Notspecified shows the option in every view mode.
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Unlisted enum values hide the option.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '=========================================================================================================================================================================

    Public ReadOnly Property PupilConsent4ServiceType_MultiActivityDiscountType_Value_Visible As Boolean
        Get
            ' Per-option visibility for the Value code (V), decided only by user code.
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_MultiActivityDiscountType_Value")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    'show
                    Return True
                ' Notspecified shows the option.
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Unlisted enum values hide the option.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "tblServiceType Persistent Fields"
    '=========================================================================================================================================================================
    '             Table : tblServiceType
    '            Column: MultiActivityDiscountValue
    '           Caption: Multi Activity Discount Value
    'Editor Mandatory: No
    '   Editor Disabled: No
    '       Editor Hide: No
    '   Editor Lookup:
    '   Editor Tooltip:
    '      Editor Hint:
    'Editor DefaultVal:
    '   Created   : 31-Mar-18 9:54:31 AM
    ' Last Updated: 31-Mar-18 9:54:31 AM
    '=========================================================================================================================================================================
    <VSEditor("tblServiceType", "MultiActivityDiscountValue")>
    Public ReadOnly Property PupilConsent4ServiceType_MultiActivityDiscountValue As Single
        Get
            ' Design sample of 1, returned as a Single.
            If Bootstrapper.IsDesignMode Then Return 1
            ' If(..., 0.0F) turns a Nothing from the null-conditional read into 0, so with no
            ' record loaded the discount value reads 0.
            Return If(PupilConsent4ServiceType_ServiceTypeLK?.MultiActivityDiscountValue, 0.0F)
        End Get
    End Property

    '=========================================================================================================================================================================
    Public ReadOnly Property PupilConsent4ServiceType_MultiActivityDiscountValue_Formatted As String
        Get
            ' Receives a custom rendering of the discount value from UserGetFormattedValue.
            Dim customLabel As String = ""
            ' An override, when present, replaces the default number formatting below.
            If Me.UserGetFormattedValue("PupilConsent4ServiceType_MultiActivityDiscountValue", customLabel) Then Return customLabel
            ' String.Format with no format provider uses the current culture and no fixed decimal
            ' places: 12.5 becomes "12.5" under en-GB and "12,5" under fr-FR, and 10 becomes "10".
            Return String.Format("{0}", Me.PupilConsent4ServiceType_MultiActivityDiscountValue)
        End Get
    End Property

    '=========================================================================================================================================================================
    Public ReadOnly Property PupilConsent4ServiceType_MultiActivityDiscountValue_Label As String
        Get
            ' Custom caption target for the discount value.
            Dim customLabel As String = ""
            ' Override lookup keyed by the view-model property name.
            If Me.UserGetLabelDsc("PupilConsent4ServiceType_MultiActivityDiscountValue", customLabel) Then Return customLabel
            ' Fallback caption keyed by MultiActivityDiscountValue.
            Return XperiosLanguage.GetLanguageString("MultiActivityDiscountValue", "Multi Activity Discount Value")
        End Get
    End Property

#End Region
#End Region

End Class
