' Exposes fields of the service type linked to a hire as read-only bindable properties. Each field
' comes with a label, a visibility flag and, for coded values, a formatted text. Every value
' getter reads through ServiceType_ServiceTypeLK, so real data appears only once that lookup is
' populated; in design mode fixed sample values are returned instead. Labels first ask
' UserGetLabelDsc for an override and otherwise call the language lookup. Visibility first asks
' UserCodeCheckVisibility and only then applies view-mode rules, which for text and Guid? fields
' read the matching value getter, so a visibility check re-reads the lookup.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>View Model for <see cref="Zendevio.Models.Activity"/> entity METADATA. </summary>
Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' Visibility of the offer open-period text follows the three-stage rule used throughout: a
    ''' user-code verdict wins, then View mode hides an empty value, and any other mode shows the
    ''' field even when empty.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferOpenPeriodText_Visible As Boolean
        Get
            ' Unlike the label getters, which pass NameOf, the key here is a literal string, so
            ' renaming the property leaves this key unchanged and the user-code lookup would no
            ' longer match it.
            Dim vCheckVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_OfferOpenPeriodText")
            ' NoCheck forces the field hidden and Checked forces it shown, whatever the mode or
            ' value; any other verdict falls through to the mode-based rules below.
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.NoCheck Then Return False
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.Checked Then Return True
            ' Only View mode looks at the value; in every other view mode the field is shown even
            ' if it is blank.
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                ' With VB's = operator a Nothing string compares equal to an empty one, so both a
                ' blank and an absent value hide the field here.
                If ServiceType_OfferOpenPeriodText = "" Then
                    Return False
                Else
                    Return True
                End If
            Else : Return True
            End If
        End Get
    End Property

    ''' <summary>Display descriptor for [ServiceType_OfferNotificationFrequency] (Offer Notification Frequency) property. </summary>
    Public ReadOnly Property ServiceType_OfferNotificationFrequency_Label As String
        Get
            ' vLabel starts empty and is returned only when UserGetLabelDsc reports True, that is
            ' when the override lookup has placed its own text in it for this field name.
            Dim vLabel As String = ""
            ' NameOf keeps the override key in step with the property name; the fallback passes
            ' the column name as key and the English caption as second argument to
            ' XperiosLanguage.GetLanguageString.
            If UserGetLabelDsc(NameOf(ServiceType_OfferNotificationFrequency), vLabel) Then Return vLabel Else Return XperiosLanguage.GetLanguageString("OfferNotificationFrequency", "Offer Notification Frequency")
        End Get
    End Property

    ''' <summary>Field editor for [ServiceType_OfferNotificationFrequency] (byte) property. </summary>
    <VSEditor("tblServiceType", "OfferNotificationFrequency")>
    Public ReadOnly Property ServiceType_OfferNotificationFrequency As Byte
        Get
            ' Design mode returns before the lookup is touched, giving the designer a sample
            ' frequency of 1.
            If Bootstrapper.IsDesignMode Then Return 1
            ' CByte(Nothing) is 0, so an unloaded lookup reads as a frequency of 0 instead of
            ' raising an error, and callers cannot tell it from a stored 0.
            If ServiceType_ServiceTypeLK Is Nothing Then Return CByte(Nothing)
            ' The value is read from the lookup on every access and not cached, so it follows
            ' whatever ServiceType_ServiceTypeLK refers to at that moment.
            Return ServiceType_ServiceTypeLK.OfferNotificationFrequency
        End Get
    End Property


    ''' <summary>
    ''' A Byte has no empty state to test, so once the user-code check has not returned NoCheck or
    ''' Checked, both mode branches return True.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferNotificationFrequency_Visible As Boolean
        Get
            Dim vCheckVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_OfferNotificationFrequency")
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.NoCheck Then Return False
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.Checked Then Return True
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                Return True
            Else : Return True
            End If
        End Get
    End Property

    ''' <summary>Display descriptor for [ServiceType_DaysInvitesOpen] (Days Invites Open) property. </summary>
    Public ReadOnly Property ServiceType_DaysInvitesOpen_Label As String
        Get
            Dim vLabel As String = ""
            ' Same override-then-language pattern as the other labels, keyed by the
            ' DaysInvitesOpen column name.
            If UserGetLabelDsc(NameOf(ServiceType_DaysInvitesOpen), vLabel) Then Return vLabel Else Return XperiosLanguage.GetLanguageString("DaysInvitesOpen", "Days Invites Open")
        End Get
    End Property

    ''' <summary>Field editor for [ServiceType_DaysInvitesOpen] (byte) property. </summary>
    <VSEditor("tblServiceType", "DaysInvitesOpen")>
    Public ReadOnly Property ServiceType_DaysInvitesOpen As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Without a lookup the days count reads as 0 through CByte(Nothing).
            If ServiceType_ServiceTypeLK Is Nothing Then Return CByte(Nothing)
            Return ServiceType_ServiceTypeLK.DaysInvitesOpen
        End Get
    End Property


    ''' <summary>
    ''' The View branch and the Else branch both return True, so only the user-code verdict can hide
    ''' this field.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysInvitesOpen_Visible As Boolean
        Get
            Dim vCheckVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_DaysInvitesOpen")
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.NoCheck Then Return False
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.Checked Then Return True
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                Return True
            Else : Return True
            End If
        End Get
    End Property

    ''' <summary>Display descriptor for [ServiceType_InviteOpenPeriodText] (Invite Open Period Text) property. </summary>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Label As String
        Get
            Dim vLabel As String = ""
            ' The override key comes from NameOf, while the language key is the bare column name
            ' without the ServiceType_ prefix.
            If UserGetLabelDsc(NameOf(ServiceType_InviteOpenPeriodText), vLabel) Then Return vLabel Else Return XperiosLanguage.GetLanguageString("InviteOpenPeriodText", "Invite Open Period Text")
        End Get
    End Property

    ''' <summary>Field editor for [ServiceType_InviteOpenPeriodText] (string) property. </summary>
    <VSEditor("tblServiceType", "InviteOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText As String
        Get
            ' Design mode returns a placeholder string built from the column name in parentheses.
            If Bootstrapper.IsDesignMode Then Return "(InviteOpenPeriodText Value)"
            ' Returns Nothing, not an empty string, when no lookup is loaded; the visibility check
            ' below still counts that as empty.
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.InviteOpenPeriodText
        End Get
    End Property


    ''' <summary>
    ''' Follows the same rule as the offer open-period text, applied to the invite text.
    ''' </summary>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Visible As Boolean
        Get
            Dim vCheckVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_InviteOpenPeriodText")
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.NoCheck Then Return False
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.Checked Then Return True
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                ' Example: with no lookup the getter returns Nothing, and Nothing = "" is True in
                ' VB, so the field is hidden in View mode; with stored text such as "3 days" it is
                ' shown.
                If ServiceType_InviteOpenPeriodText = "" Then
                    Return False
                Else
                    Return True
                End If
            Else : Return True
            End If
        End Get
    End Property

    ''' <summary>Display descriptor for [ServiceType_InviteNotificationFrequency] (Invite Notification Frequency) property. </summary>
    Public ReadOnly Property ServiceType_InviteNotificationFrequency_Label As String
        Get
            Dim vLabel As String = ""
            ' Label lookup keyed by the InviteNotificationFrequency column, with the spaced
            ' caption as fallback text.
            If UserGetLabelDsc(NameOf(ServiceType_InviteNotificationFrequency), vLabel) Then Return vLabel Else Return XperiosLanguage.GetLanguageString("InviteNotificationFrequency", "Invite Notification Frequency")
        End Get
    End Property

    ''' <summary>Field editor for [ServiceType_InviteNotificationFrequency] (byte) property. </summary>
    <VSEditor("tblServiceType", "InviteNotificationFrequency")>
    Public ReadOnly Property ServiceType_InviteNotificationFrequency As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' A missing lookup gives a frequency of 0, the same result as the offer frequency
            ' getter.
            If ServiceType_ServiceTypeLK Is Nothing Then Return CByte(Nothing)
            Return ServiceType_ServiceTypeLK.InviteNotificationFrequency
        End Get
    End Property


    ''' <summary>
    ''' As with the other byte fields, the value is never inspected; the result is True unless the
    ''' user-code check says NoCheck.
    ''' </summary>
    Public ReadOnly Property ServiceType_InviteNotificationFrequency_Visible As Boolean
        Get
            Dim vCheckVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_InviteNotificationFrequency")
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.NoCheck Then Return False
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.Checked Then Return True
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                Return True
            Else : Return True
            End If
        End Get
    End Property

    ''' <summary>Display descriptor for [ServiceType_Manager] (Manager) property. </summary>
    Public ReadOnly Property ServiceType_Manager_Label As String
        Get
            Dim vLabel As String = ""
            ' Here the language key and the fallback caption are the same single word.
            If UserGetLabelDsc(NameOf(ServiceType_Manager), vLabel) Then Return vLabel Else Return XperiosLanguage.GetLanguageString("Manager", "Manager")
        End Get
    End Property

    ''' <summary>Field editor for [ServiceType_Manager] (Guid?) property. </summary>
    <VSEditor("tblServiceType", "Manager")>
    Public ReadOnly Property ServiceType_Manager As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' For a Guid? property Return Nothing yields a nullable with no value, which is what
            ' the Is Nothing test in ServiceType_Manager_Visible relies on.
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.Manager
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the manager depends on whether the Guid? holds a value, not on what that value
    ''' is.
    ''' </summary>
    Public ReadOnly Property ServiceType_Manager_Visible As Boolean
        Get
            Dim vCheckVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_Manager")
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.NoCheck Then Return False
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.Checked Then Return True
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                ' Is Nothing is true for a Guid? without a value, so in View mode both a missing
                ' manager and a missing lookup hide the field.
                If ServiceType_Manager Is Nothing Then
                    Return False
                Else
                    Return True
                End If
            Else : Return True
            End If
        End Get
    End Property

    ''' <summary>Display descriptor for [ServiceType_AssistantManager] (Assistant Manager) property. </summary>
    Public ReadOnly Property ServiceType_AssistantManager_Label As String
        Get
            Dim vLabel As String = ""
            ' Label override keyed by the property name, falling back to the AssistantManager
            ' language string.
            If UserGetLabelDsc(NameOf(ServiceType_AssistantManager), vLabel) Then Return vLabel Else Return XperiosLanguage.GetLanguageString("AssistantManager", "Assistant Manager")
        End Get
    End Property

    ''' <summary>Field editor for [ServiceType_AssistantManager] (Guid?) property. </summary>
    <VSEditor("tblServiceType", "AssistantManager")>
    Public ReadOnly Property ServiceType_AssistantManager As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' As with the manager, an absent lookup gives a Guid? without a value.
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.AssistantManager
        End Get
    End Property


    ''' <summary>
    ''' Same rule as the manager visibility, applied to the assistant manager.
    ''' </summary>
    Public ReadOnly Property ServiceType_AssistantManager_Visible As Boolean
        Get
            Dim vCheckVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_AssistantManager")
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.NoCheck Then Return False
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.Checked Then Return True
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                ' Hidden in View mode when the Guid? has no value; any stored Guid shows it.
                If ServiceType_AssistantManager Is Nothing Then
                    Return False
                Else
                    Return True
                End If
            Else : Return True
            End If
        End Get
    End Property

    ''' <summary>
    ''' Turns the numeric booking type into display text, letting UserGetFormattedValue override it
    ''' first; codes outside the known set give an empty string.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Formatted() As String
        Get
            Dim vResult As String = ""
            ' When the override reports True its text in vResult is returned as is, even if empty,
            ' and the Select Case is skipped.
            If Me.UserGetFormattedValue(NameOf(ServiceType_BookingType), vResult) Then Return vResult
            ' Example: 0 gives "Individual", 1 "Groups" and 2 "List"; 3 or a negative code matches
            ' no case and falls through.
            Select Case ServiceType_BookingType
                Case 0 : Return "Individual"
                Case 1 : Return "Groups"
                Case 2 : Return "List"
            End Select
            ' Reached for any code outside 0 to 2, since the Select Case has no Case Else.
            Return ""
        End Get
    End Property

    ''' <summary>Display descriptor for [ServiceType_BookingType] (Booking Type) property. </summary>
    Public ReadOnly Property ServiceType_BookingType_Label As String
        Get
            Dim vLabel As String = ""
            ' Label for the booking type, keyed by NameOf with the BookingType language string as
            ' fallback.
            If UserGetLabelDsc(NameOf(ServiceType_BookingType), vLabel) Then Return vLabel Else Return XperiosLanguage.GetLanguageString("BookingType", "Booking Type")
        End Get
    End Property

    ''' <summary>Field editor for [ServiceType_BookingType] (int) property. </summary>
    <VSEditor("tblServiceType", "BookingType")>
    Public ReadOnly Property ServiceType_BookingType As Integer
        Get
            ' Design mode returns 0, which ServiceType_BookingType_Formatted shows as Individual.
            If Bootstrapper.IsDesignMode Then Return 0
            ' CInt(Nothing) is 0, so an unloaded lookup gives the same number as the Individual
            ' code.
            If ServiceType_ServiceTypeLK Is Nothing Then Return CInt(Nothing)
            Return ServiceType_ServiceTypeLK.BookingType
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the booking-type field as a whole, separate from the per-option flags that
    ''' follow.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Visible As Boolean
        Get
            Dim vCheckVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_BookingType")
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.NoCheck Then Return False
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.Checked Then Return True
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                ' Because the test is = 0, in View mode the field is hidden both when no lookup is
                ' loaded and when the booking type is 0, which the formatted text calls
                ' Individual; codes 1 and 2 show it.
                If ServiceType_BookingType = 0 Then
                    Return False
                Else
                    Return True
                End If
            Else : Return True
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Individual option of the booking type, keyed separately from the field
    ''' itself so the user-code check can rule on this option alone; the current value is never
    ''' read.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Individual_Visible As Boolean
        Get
            Dim vCheckVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_BookingType_Individual")
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.NoCheck Then Return False
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.Checked Then Return True
            ' Both the View-mode line and the final line return True, so after the user-code check
            ' this option is shown in every mode.
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the Individual option, keyed by the Groups suffix.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Groups_Visible As Boolean
        Get
            Dim vCheckVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_BookingType_Groups")
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.NoCheck Then Return False
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.Checked Then Return True
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the List option; the three option keys end in the names
    ''' ServiceType_BookingType_Formatted returns for codes 0, 1 and 2.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_List_Visible As Boolean
        Get
            Dim vCheckVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_BookingType_List")
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.NoCheck Then Return False
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.Checked Then Return True
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
            Return True
        End Get
    End Property

    ''' <summary>Display descriptor for [ServiceType_DelegateType1] (Delegate Type 1) property. </summary>
    Public ReadOnly Property ServiceType_DelegateType1_Label As String
        Get
            Dim vLabel As String = ""
            ' Label for the first delegate type, keyed by NameOf with the DelegateType1 language
            ' string as fallback.
            If UserGetLabelDsc(NameOf(ServiceType_DelegateType1), vLabel) Then Return vLabel Else Return XperiosLanguage.GetLanguageString("DelegateType1", "Delegate Type 1")
        End Get
    End Property

    ''' <summary>Field editor for [ServiceType_DelegateType1] (string) property. </summary>
    <VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType1 As String
        Get
            ' Design-mode placeholder; the VSEditor attribute above declares a maximum length of
            ' 50, the same as the other delegate types.
            If Bootstrapper.IsDesignMode Then Return "(DelegateType1 Value)"
            ' No lookup gives Nothing, which the View-mode check in
            ' ServiceType_DelegateType1_Visible counts as empty.
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.DelegateType1
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the first delegate type, using the empty-text rule shared by the string
    ''' fields.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType1_Visible As Boolean
        Get
            Dim vCheckVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_DelegateType1")
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.NoCheck Then Return False
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.Checked Then Return True
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                ' An empty or Nothing delegate type hides the field in View mode; any other text,
                ' even a single space, shows it.
                If ServiceType_DelegateType1 = "" Then
                    Return False
                Else
                    Return True
                End If
            Else : Return True
            End If
        End Get
    End Property

    ''' <summary>Display descriptor for [ServiceType_DelegateType2] (Delegate Type 2) property. </summary>
    Public ReadOnly Property ServiceType_DelegateType2_Label As String
        Get
            Dim vLabel As String = ""
            ' Label for the second delegate type, following the same override-then-language
            ' pattern.
            If UserGetLabelDsc(NameOf(ServiceType_DelegateType2), vLabel) Then Return vLabel Else Return XperiosLanguage.GetLanguageString("DelegateType2", "Delegate Type 2")
        End Get
    End Property

    ''' <summary>Field editor for [ServiceType_DelegateType2] (string) property. </summary>
    <VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DelegateType2 Value)"
            ' Returns Nothing without a lookup, as for the first delegate type.
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.DelegateType2
        End Get
    End Property


    ''' <summary>
    ''' Same visibility rule as DelegateType1, applied to the second delegate type.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType2_Visible As Boolean
        Get
            Dim vCheckVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_DelegateType2")
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.NoCheck Then Return False
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.Checked Then Return True
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                ' A blank or absent second delegate type hides the field only in View mode.
                If ServiceType_DelegateType2 = "" Then
                    Return False
                Else
                    Return True
                End If
            Else : Return True
            End If
        End Get
    End Property

    ''' <summary>Display descriptor for [ServiceType_DelegateType3] (Delegate Type 3) property. </summary>
    Public ReadOnly Property ServiceType_DelegateType3_Label As String
        Get
            Dim vLabel As String = ""
            ' Label for the third delegate type, keyed by NameOf.
            If UserGetLabelDsc(NameOf(ServiceType_DelegateType3), vLabel) Then Return vLabel Else Return XperiosLanguage.GetLanguageString("DelegateType3", "Delegate Type 3")
        End Get
    End Property

    ''' <summary>Field editor for [ServiceType_DelegateType3] (string) property. </summary>
    <VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType3 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DelegateType3 Value)"
            ' Without a lookup the third delegate type is Nothing.
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.DelegateType3
        End Get
    End Property


    ''' <summary>
    ''' Same empty-text rule, keyed by the literal ServiceType_DelegateType3.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType3_Visible As Boolean
        Get
            Dim vCheckVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_DelegateType3")
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.NoCheck Then Return False
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.Checked Then Return True
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                ' Hidden in View mode when the third delegate type is Nothing or empty.
                If ServiceType_DelegateType3 = "" Then
                    Return False
                Else
                    Return True
                End If
            Else : Return True
            End If
        End Get
    End Property

    ''' <summary>Display descriptor for [ServiceType_DelegateType4] (Delegate Type 4) property. </summary>
    Public ReadOnly Property ServiceType_DelegateType4_Label As String
        Get
            Dim vLabel As String = ""
            ' Label for the fourth delegate type, with the DelegateType4 language string as
            ' fallback.
            If UserGetLabelDsc(NameOf(ServiceType_DelegateType4), vLabel) Then Return vLabel Else Return XperiosLanguage.GetLanguageString("DelegateType4", "Delegate Type 4")
        End Get
    End Property

    ''' <summary>Field editor for [ServiceType_DelegateType4] (string) property. </summary>
    <VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType4 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DelegateType4 Value)"
            ' Without a lookup the fourth delegate type is Nothing.
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.DelegateType4
        End Get
    End Property


    ''' <summary>
    ''' Last of the four delegate-type visibility checks, keyed by the literal
    ''' ServiceType_DelegateType4.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType4_Visible As Boolean
        Get
            Dim vCheckVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_DelegateType4")
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.NoCheck Then Return False
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.Checked Then Return True
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                ' Hidden in View mode when the fourth delegate type is Nothing or empty; shown
                ' otherwise.
                If ServiceType_DelegateType4 = "" Then
                    Return False
                Else
                    Return True
                End If
            Else : Return True
            End If
        End Get
    End Property

    ''' <summary>Display descriptor for [ServiceType_ShowInCatalog] (Show In Catalog) property. </summary>
    Public ReadOnly Property ServiceType_ShowInCatalog_Label As String
        Get
            Dim vLabel As String = ""
            ' Label for the catalog flag, keyed by NameOf with the ShowInCatalog language string
            ' as fallback.
            If UserGetLabelDsc(NameOf(ServiceType_ShowInCatalog), vLabel) Then Return vLabel Else Return XperiosLanguage.GetLanguageString("ShowInCatalog", "Show In Catalog")
        End Get
    End Property

    ''' <summary>Field editor for [ServiceType_ShowInCatalog] (bool) property. </summary>
    <VSEditor("tblServiceType", "ShowInCatalog")>
    Public ReadOnly Property ServiceType_ShowInCatalog As Boolean
        Get
            ' Design mode returns False, the same value an unloaded lookup gives.
            If Bootstrapper.IsDesignMode Then Return False
            ' CBool(Nothing) is False, so a missing lookup reads as not shown in the catalog.
            If ServiceType_ServiceTypeLK Is Nothing Then Return CBool(Nothing)
            Return ServiceType_ServiceTypeLK.ShowInCatalog
        End Get
    End Property


    ''' <summary>
    ''' A False value does not hide this field; both mode branches return True once the user-code
    ''' check has not decided.
    ''' </summary>
    Public ReadOnly Property ServiceType_ShowInCatalog_Visible As Boolean
        Get
            Dim vCheckVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_ShowInCatalog")
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.NoCheck Then Return False
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.Checked Then Return True
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                Return True
            Else : Return True
            End If
        End Get
    End Property

    ''' <summary>Display descriptor for [ServiceType_NoteOfInterestArea] (Note Of Interest Area) property. </summary>
    Public ReadOnly Property ServiceType_NoteOfInterestArea_Label As String
        Get
            Dim vLabel As String = ""
            ' Label for the note-of-interest area, keyed by NameOf.
            If UserGetLabelDsc(NameOf(ServiceType_NoteOfInterestArea), vLabel) Then Return vLabel Else Return XperiosLanguage.GetLanguageString("NoteOfInterestArea", "Note Of Interest Area")
        End Get
    End Property

    ''' <summary>Field editor for [ServiceType_NoteOfInterestArea] (Guid?) property. </summary>
    <VSEditor("tblServiceType", "NoteOfInterestArea")>
    Public ReadOnly Property ServiceType_NoteOfInterestArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Yields a Guid? with no value when the lookup is absent.
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.NoteOfInterestArea
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the note-of-interest area depends on whether the Guid? has a value.
    ''' </summary>
    Public ReadOnly Property ServiceType_NoteOfInterestArea_Visible As Boolean
        Get
            Dim vCheckVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_NoteOfInterestArea")
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.NoCheck Then Return False
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.Checked Then Return True
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                ' Hidden in View mode when the Guid? has no value, as for the manager fields.
                If ServiceType_NoteOfInterestArea Is Nothing Then
                    Return False
                Else
                    Return True
                End If
            Else : Return True
            End If
        End Get
    End Property

    ''' <summary>Display descriptor for [ServiceType_RequestAdditionalContactsIfAdult] (Request Additional Contacts If Adult) property. </summary>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Label As String
        Get
            Dim vLabel As String = ""
            ' Label for the additional-contacts flag, with the full caption as fallback text.
            If UserGetLabelDsc(NameOf(ServiceType_RequestAdditionalContactsIfAdult), vLabel) Then Return vLabel Else Return XperiosLanguage.GetLanguageString("RequestAdditionalContactsIfAdult", "Request Additional Contacts If Adult")
        End Get
    End Property

    ''' <summary>Field editor for [ServiceType_RequestAdditionalContactsIfAdult] (bool) property. </summary>
    <VSEditor("tblServiceType", "RequestAdditionalContactsIfAdult")>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Design mode and a missing lookup both read as False, the latter through
            ' CBool(Nothing).
            If ServiceType_ServiceTypeLK Is Nothing Then Return CBool(Nothing)
            Return ServiceType_ServiceTypeLK.RequestAdditionalContactsIfAdult
        End Get
    End Property


    ''' <summary>
    ''' Shown in every mode once the user-code check has not returned NoCheck or Checked.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Visible As Boolean
        Get
            Dim vCheckVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_RequestAdditionalContactsIfAdult")
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.NoCheck Then Return False
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.Checked Then Return True
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                Return True
            Else : Return True
            End If
        End Get
    End Property

    ''' <summary>
    ''' Maps the one-character discount code to display text after giving UserGetFormattedValue the
    ''' first say.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Formatted() As String
        Get
            Dim vResult As String = ""
            ' The override is keyed by NameOf the raw property, so a single override entry covers
            ' this formatted text.
            If Me.UserGetFormattedValue(NameOf(ServiceType_MultiActivityDiscountType), vResult) Then Return vResult
            ' Select Case on a String uses VB's = comparison, so Case Nothing matches both Nothing
            ' and an empty string. Example: "P" gives "Percentage" and "V" gives "Value".
            Select Case ServiceType_MultiActivityDiscountType
                Case Nothing : Return ""
                Case "N" : Return "None"
                Case "P" : Return "Percentage"
                Case "V" : Return "Value"
                ' Any code other than N, P or V, such as "X", returns an empty string.
                Case Else : Return ""
            End Select
        End Get
    End Property

    ''' <summary>Display descriptor for [ServiceType_MultiActivityDiscountType] (Multi Activity Discount Type) property. </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Label As String
        Get
            Dim vLabel As String = ""
            ' Label for the discount type, keyed by NameOf with the MultiActivityDiscountType
            ' language string as fallback.
            If UserGetLabelDsc(NameOf(ServiceType_MultiActivityDiscountType), vLabel) Then Return vLabel Else Return XperiosLanguage.GetLanguageString("MultiActivityDiscountType", "Multi Activity Discount Type")
        End Get
    End Property

    ''' <summary>Field editor for [ServiceType_MultiActivityDiscountType] (string) property. </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountType", MaxLength:=1)>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType As String
        Get
            ' Design mode returns N, which the formatted property shows as None.
            If Bootstrapper.IsDesignMode Then Return "N"
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            ' Read from the lookup unchanged; the VSEditor attribute declares a maximum length of
            ' 1 for this column.
            Return ServiceType_ServiceTypeLK.MultiActivityDiscountType
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the discount-type field as a whole, separate from the per-option flag below.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Visible As Boolean
        Get
            Dim vCheckVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType")
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.NoCheck Then Return False
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.Checked Then Return True
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                ' In View mode a Nothing or empty code hides the field, while N keeps it visible,
                ' so a None setting is still displayed.
                If ServiceType_MultiActivityDiscountType = "" Then
                    Return False
                Else
                    Return True
                End If
            Else : Return True
            End If
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the None option of the discount type, keyed by its own user-code name rather
    ''' than by the field's key.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_None_Visible As Boolean
        Get
            Dim vCheckVis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_None")
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.NoCheck Then Return False
            If vCheckVis = TortenixCoreEnums.CheckVisibilityEnum.Checked Then Return True
            ' After the user-code check this option is shown in every mode, whatever the current
            ' code.
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
            Return True
        End Get
    End Property
End Class
