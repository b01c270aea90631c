' Presents the fields of a service type record to a bound view as groups of properties: a stored
' value plus derived Label, Visible, ToolTip and, for some fields, Formatted or IsChecked members.
' Each value getter reads from ItemModel when it is set, then from LKServiceTypeViewModel by field
' name, and otherwise yields the type's default. Setters write only through ItemModel. Each
' captures the old value, hands the new one to ChangePropertyValue, raises notifications for the
' value and its dependent members when that call reports a change, and then passes the old value
' to PropertyModified. Label, ToolTip, Formatted and Visible members ask the User* hooks first and
' fall back to built-in rules or XperiosLanguage strings only when a hook declines.
Imports System.ComponentModel
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core

Partial Public Class ServiceTypeViewModel

    ''' <summary>
    ''' The label comes from UserGetLabelDsc when that call returns True, using the text it leaves
    ''' in value. Otherwise XperiosLanguage is asked for the key "AssignmentInfo", with "Assignment
    ''' Info" passed as the fallback text.
    ''' </summary>
    Public ReadOnly Property AssignmentInfo_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("AssignmentInfo", value) Then
                Return value
            End If
            Return XperiosLanguage.GetLanguageString("AssignmentInfo", "Assignment Info")
        End Get
    End Property

    ''' <summary>
    ''' UserCodeCheckVisibility decides first. Hide gives False, Show gives True, and any result
    ''' outside the three listed members also gives False. Only Notspecified falls through to the
    ''' built-in rule.
    ''' </summary>
    Public ReadOnly Property AssignmentInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignmentInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Filter view the field is shown only when it already holds text. Nothing
                    ' compares equal to "" under VB's = operator, so both an empty and a missing
                    ' AssignmentInfo hide it. In every other view mode it is shown.
                    If Me.ViewMode = eRecordCardView.Filter Then
                        If Me.AssignmentInfo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A non-empty result from UserDefinedToolTip wins. An empty result, or Nothing, which = also
    ''' treats as "", falls back to the localized "AssignmentInfo_ToolTip" string.
    ''' </summary>
    Public ReadOnly Property AssignmentInfo_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("AssignmentInfo")
            If s = "" Then
                Return XperiosLanguage.GetLanguageString("AssignmentInfo_ToolTip", "Enter Assignment Info")
            Else
                Return s
            End If
        End Get
    End Property

    ''' <summary>
    ''' Holds the selected assistant manager's Guid, or no value when none is chosen. The VSEditor
    ''' attribute ties it to the AssistantManager column of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "AssistantManager")> _
    Public Property AssistantManager As Guid?
        Get
            ' Reads follow a fixed priority: the editable ItemModel, then the lookup view model
            ' queried by the field name, then Nothing. For a Guid? that Nothing means HasValue is
            ' False.
            If ItemModel IsNot Nothing Then
                Return ItemModel.AssistantManager
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                Return LKServiceTypeViewModel.GetValue(Of Guid?)("AssistantManager")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Without an ItemModel there is nowhere to store the value, so the assignment is
            ' dropped even while LKServiceTypeViewModel is supplying reads. Neither a notification
            ' nor PropertyModified follows.
            If ItemModel Is Nothing Then
                Return
            End If

            ' The old value is read before ChangePropertyValue runs, because that call receives
            ' ItemModel.AssistantManager and the prior value is still needed afterwards for
            ' PropertyModified.
            Dim oldVal As Guid? = ItemModel.AssistantManager
            ' Notifications are raised only when ChangePropertyValue reports a change.
            ' AssistantManager_Visible depends on HasValue in Filter view, and
            ' AssistantManager_AssistantManagerLK is announced as well, so bound controls re-read
            ' all three.
            If ChangePropertyValue(ItemModel.AssistantManager, value, "AssistantManager") Then
                Me.RaisePropertyChanged("AssistantManager")
                Me.RaisePropertyChanged("AssistantManager_Visible")

                Me.RaisePropertyChanged("AssistantManager_AssistantManagerLK")
            End If

            ' This is reached whether or not the value changed, so PropertyModified sees every
            ' assignment attempted while an ItemModel exists.
            PropertyModified("AssistantManager", oldVal)
        End Set
    End Property

    ''' <summary>
    ''' The text this returns also becomes part of the message title shown by
    ''' AssistantManager_IsChecked when no users are available.
    ''' </summary>
    Public ReadOnly Property AssistantManager_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("AssistantManager", value) Then
                Return value
            End If
            Return XperiosLanguage.GetLanguageString("AssistantManager", "Assistant Manager")
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of AssistantManager: it is checked exactly when a value is assigned. Setting
    ''' it either clears the value or picks a default user.
    ''' </summary>
    Public Property AssistantManager_IsChecked As Boolean
        Get
            Return Me.AssistantManager.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before any change, so PropertyModified receives the earlier checkbox state.
            ' For example, it is False when the box is being ticked on an empty field.
            Dim oldValue = Me.AssistantManager.HasValue

            If value = False Then
                ' Unchecking goes through the AssistantManager setter. Clearing therefore also
                ' triggers that setter's own notifications and its PropertyModified call, in
                ' addition to the ones below.
                Me.AssistantManager = CType(Nothing, Guid?)
            Else
                ' Checking needs a candidate user. With an empty AvailableUserLK a message is
                ' shown and nothing is assigned, so the getter keeps returning False.
                If Me.AvailableUserLK.Count = 0 Then
                    DisplayMessage("Select " & AssistantManager_Label, "No 'Users' found. Please close this form and define at least one 'User' in order to select this option")
                Else
                    ' When candidates exist, the first entry of AvailableUserLK becomes the
                    ' selection through AssistantManager_UserLK, and that member's change is
                    ' announced explicitly.
                    Me.AssistantManager_UserLK = Me.AvailableUserLK(0)
                    Me.RaisePropertyChanged("AssistantManager_UserLK")
                End If
            End If

            ' These are raised unconditionally, even when nothing changed. A box ticked with no
            ' users available is therefore re-read by the view and shows as unchecked again.
            Me.RaisePropertyChanged("AssistantManager_IsChecked")
            Me.RaisePropertyChanged("AssistantManager_Visible")

            ' The property name passed here is the checkbox's own name rather than
            ' AssistantManager's, and the old value is the Boolean captured at the start.
            PropertyModified("AssistantManager_IsChecked", oldValue)
        End Set
    End Property

    Public ReadOnly Property AssistantManager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssistantManager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Filter view an unset AssistantManager hides the field and an assigned one
                    ' shows it. Outside Filter view the Notspecified case always shows it.
                    If Me.ViewMode = eRecordCardView.Filter Then
                        If Me.AssistantManager.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AssistantManager_ToolTip As String
        Get
            ' The fallback text is looked up under "AssistantManager_ToolTip" and is used only
            ' when the hook's tooltip compares equal to "".
            Dim s As String = UserDefinedToolTip("AssistantManager")
            If s = "" Then
                Return XperiosLanguage.GetLanguageString("AssistantManager_ToolTip", "Enter Assistant Manager")
            Else
                Return s
            End If
        End Get
    End Property

    ''' <summary>
    ''' A Boolean column of tblServiceType. No _Visible member depends on its value, so a change
    ''' raises only its own notification.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoGenerateCredits")> _
    Public Property AutoGenerateCredits As Boolean
        Get
            If ItemModel IsNot Nothing Then
                Return ItemModel.AutoGenerateCredits
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                Return LKServiceTypeViewModel.GetValue(Of Boolean)("AutoGenerateCredits")
            Else
                ' Returning Nothing from a Boolean getter yields False, so with neither ItemModel
                ' nor LKServiceTypeViewModel present the flag reads as unset.
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            If ItemModel Is Nothing Then
                Return
            End If

            ' Being a value type, the captured old value is an independent copy, unaffected by
            ' what ChangePropertyValue does to ItemModel.
            Dim oldVal As Boolean = ItemModel.AutoGenerateCredits
            If ChangePropertyValue(ItemModel.AutoGenerateCredits, value, "AutoGenerateCredits") Then
                Me.RaisePropertyChanged("AutoGenerateCredits")
            End If

            PropertyModified("AutoGenerateCredits", oldVal)
        End Set
    End Property

    Public ReadOnly Property AutoGenerateCredits_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("AutoGenerateCredits", value) Then
                Return value
            End If
            Return XperiosLanguage.GetLanguageString("AutoGenerateCredits", "Auto Generate Credits")
        End Get
    End Property

    Public ReadOnly Property AutoGenerateCredits_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AutoGenerateCredits")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The Filter-mode block contains no rule. For Notspecified this flag is
                    ' therefore shown in every view mode, whatever its value.
                    If Me.ViewMode = eRecordCardView.Filter Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AutoGenerateCredits_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("AutoGenerateCredits")
            If s = "" Then
                Return XperiosLanguage.GetLanguageString("AutoGenerateCredits_ToolTip", "Enter Auto Generate Credits")
            Else
                Return s
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the same read priority and ItemModel-only write path as AutoGenerateCredits. The two
    ''' flags are independent, and neither setter notifies the other.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoSchedule")> _
    Public Property AutoSchedule As Boolean
        Get
            If ItemModel IsNot Nothing Then
                Return ItemModel.AutoSchedule
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                Return LKServiceTypeViewModel.GetValue(Of Boolean)("AutoSchedule")
            Else
                ' As with the other Boolean fields, Nothing converts to False here.
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            If ItemModel Is Nothing Then
                Return
            End If

            Dim oldVal As Boolean = ItemModel.AutoSchedule
            If ChangePropertyValue(ItemModel.AutoSchedule, value, "AutoSchedule") Then
                Me.RaisePropertyChanged("AutoSchedule")
            End If

            PropertyModified("AutoSchedule", oldVal)
        End Set
    End Property

    Public ReadOnly Property AutoSchedule_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("AutoSchedule", value) Then
                Return value
            End If
            Return XperiosLanguage.GetLanguageString("AutoSchedule", "Auto Schedule")
        End Get
    End Property

    Public ReadOnly Property AutoSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AutoSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no rule inside the Filter check, Notspecified always resolves to True
                    ' for this flag.
                    If Me.ViewMode = eRecordCardView.Filter Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AutoSchedule_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("AutoSchedule")
            If s = "" Then
                Return XperiosLanguage.GetLanguageString("AutoSchedule_ToolTip", "Enter Auto Schedule")
            Else
                Return s
            End If
        End Get
    End Property

    ''' <summary>
    ''' An Integer? expected to hold one of the eBookingType members. BookingType_Formatted is
    ''' derived from it, which is why both are notified when it changes.
    ''' </summary>
    <VSEditor("tblServiceType", "BookingType")> _
    Public Property BookingType As Integer?
        Get
            If ItemModel IsNot Nothing Then
                Return ItemModel.BookingType
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                Return LKServiceTypeViewModel.GetValue(Of Integer?)("BookingType")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer?)
            If ItemModel Is Nothing Then
                Return
            End If

            ' Assigning Nothing is ignored before the old value is read. A booking type therefore
            ' cannot be cleared through this setter, and that attempt produces no PropertyModified
            ' call.
            If value.HasValue = False Then Exit Property

            Dim oldVal As Integer? = ItemModel.BookingType
            ' ChangePropertyValue gets an explicit Of Integer type argument here, while the other
            ' setters let the type be inferred from the arguments.
            If ChangePropertyValue(Of Integer)(ItemModel.BookingType, value, "BookingType") Then
                Me.RaisePropertyChanged("BookingType")
                Me.RaisePropertyChanged("BookingType_Formatted")
            End If

            PropertyModified("BookingType", oldVal)
        End Set
    End Property

    ''' <summary>
    ''' Display text for BookingType. A value supplied by UserGetFormattedValue wins, and otherwise
    ''' each known eBookingType member maps to a fixed English word rather than an XperiosLanguage
    ''' lookup.
    ''' </summary>
    Public ReadOnly Property BookingType_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("BookingType", value) Then
                Return value
            End If
            ' Select Case compares the nullable value against each member. With no value, none of
            ' those comparisons is True, so Case Else returns "", just as it does for any integer
            ' outside the three members.
            Select Case Me.BookingType
                Case eBookingType.Individual
                    Return "Individual"
                Case eBookingType.Groups
                    Return "Groups"
                Case eBookingType.List
                    Return "List"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property BookingType_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("BookingType", value) Then
                Return value
            End If
            Return XperiosLanguage.GetLanguageString("BookingType", "Booking Type")
        End Get
    End Property

    Public ReadOnly Property BookingType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BookingType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Filter view the Individual type hides the field, while Groups, List or
                    ' any other number show it. With no value, comparing Nothing to the enum gives
                    ' Nothing, which If treats as False, so the Else branch shows the field.
                    If Me.ViewMode = eRecordCardView.Filter Then
                        If Me.BookingType = eBookingType.Individual Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for the booking choices. The hook is asked under the field name plus
    ''' the option suffix, and the option is shown unless the hook answers Hide or an unlisted
    ''' value. Unlike the field itself, it has no Filter-mode rule.
    ''' </summary>
    Public ReadOnly Property BookingType_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BookingType_Individual")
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
    ''' Same rule as the Individual option, keyed on "BookingType_Groups".
    ''' </summary>
    Public ReadOnly Property BookingType_Groups_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BookingType_Groups")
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
    ''' Same rule again, keyed on "BookingType_List".
    ''' </summary>
    Public ReadOnly Property BookingType_List_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BookingType_List")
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

    Public ReadOnly Property BookingType_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("BookingType")
            If s = "" Then
                ' The built-in wording describes the three choices and is returned only when
                ' UserDefinedToolTip gives an empty result.
                Return XperiosLanguage.GetLanguageString("BookingType_ToolTip", "Select the booking type i.e. Individual, Group or Delgate list")
            Else
                Return s
            End If
        End Get
    End Property

    ''' <summary>
    ''' A count of days stored as a Byte, so it is limited to 0 through 255. With no data source,
    ''' the getter's Nothing becomes 0.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysInvitesOpen")> _
    Public Property DaysInvitesOpen As Byte
        Get
            If ItemModel IsNot Nothing Then
                Return ItemModel.DaysInvitesOpen
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                Return LKServiceTypeViewModel.GetValue(Of Byte)("DaysInvitesOpen")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Byte)
            If ItemModel Is Nothing Then
                Return
            End If

            ' The old value is captured so PropertyModified can compare or record it. As a Byte it
            ' is held by value, for example 7 before an assignment of 10.
            Dim oldVal As Byte = ItemModel.DaysInvitesOpen
            If ChangePropertyValue(ItemModel.DaysInvitesOpen, value, "DaysInvitesOpen") Then
                Me.RaisePropertyChanged("DaysInvitesOpen")
            End If

            PropertyModified("DaysInvitesOpen", oldVal)
        End Set
    End Property

    Public ReadOnly Property DaysInvitesOpen_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("DaysInvitesOpen", value) Then
                Return value
            End If
            Return XperiosLanguage.GetLanguageString("DaysInvitesOpen", "Days Invites Open")
        End Get
    End Property

    Public ReadOnly Property DaysInvitesOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DaysInvitesOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No Filter-mode rule applies, so a day count of 0 is still shown when
                    ' filtering. The string and Guid fields in this class, by contrast, hide when
                    ' they are empty.
                    If Me.ViewMode = eRecordCardView.Filter Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DaysInvitesOpen_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("DaysInvitesOpen")
            If s = "" Then
                Return XperiosLanguage.GetLanguageString("DaysInvitesOpen_ToolTip", "Enter Days Invites Open")
            Else
                Return s
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same Byte range, read priority and write path as DaysInvitesOpen. The two are separate
    ''' columns, and neither setter notifies the other.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysOffersOpen")> _
    Public Property DaysOffersOpen As Byte
        Get
            If ItemModel IsNot Nothing Then
                Return ItemModel.DaysOffersOpen
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                Return LKServiceTypeViewModel.GetValue(Of Byte)("DaysOffersOpen")
            Else
                ' Nothing converts to 0 for a Byte, so a missing source reads as zero days.
                Return Nothing
            End If
        End Get
        Set(value As Byte)
            If ItemModel Is Nothing Then
                Return
            End If

            Dim oldVal As Byte = ItemModel.DaysOffersOpen
            If ChangePropertyValue(ItemModel.DaysOffersOpen, value, "DaysOffersOpen") Then
                Me.RaisePropertyChanged("DaysOffersOpen")
            End If

            PropertyModified("DaysOffersOpen", oldVal)
        End Set
    End Property

    Public ReadOnly Property DaysOffersOpen_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("DaysOffersOpen", value) Then
                Return value
            End If
            Return XperiosLanguage.GetLanguageString("DaysOffersOpen", "Days Offers Open")
        End Get
    End Property

    Public ReadOnly Property DaysOffersOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DaysOffersOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with DaysInvitesOpen, the empty Filter block leaves Notspecified
                    ' resolving to True.
                    If Me.ViewMode = eRecordCardView.Filter Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DaysOffersOpen_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("DaysOffersOpen")
            If s = "" Then
                Return XperiosLanguage.GetLanguageString("DaysOffersOpen_ToolTip", "Enter Days Offers Open")
            Else
                Return s
            End If
        End Get
    End Property

    ''' <summary>
    ''' A text column whose attribute carries MaxLength 50. The setter itself neither trims nor
    ''' checks the length of what it stores.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)> _
    Public Property DelegateType1 As String
        Get
            If ItemModel IsNot Nothing Then
                Return ItemModel.DelegateType1
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                Return LKServiceTypeViewModel.GetValue(Of String)("DelegateType1")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If ItemModel Is Nothing Then
                Return
            End If

            ' VB's = treats Nothing as equal to "", so both Nothing and an empty string are
            ' ignored here. A delegate type can be replaced with other text but cannot be blanked
            ' through this setter.
            If value = Nothing Then Exit Property

            Dim oldVal As String = ItemModel.DelegateType1
            ' The notification is raised only on a reported change. The Filter-mode result of
            ' DelegateType1_Visible is not re-announced here.
            If ChangePropertyValue(ItemModel.DelegateType1, value, "DelegateType1") Then
                Me.RaisePropertyChanged("DelegateType1")
            End If

            PropertyModified("DelegateType1", oldVal)
        End Set
    End Property

    Public ReadOnly Property DelegateType1_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("DelegateType1", value) Then
                Return value
            End If
            Return XperiosLanguage.GetLanguageString("DelegateType1", "Delegate Type 1")
        End Get
    End Property

    Public ReadOnly Property DelegateType1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DelegateType1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eRecordCardView.Filter Then
                        ' In Filter view the field shows only when it has text. Because the setter
                        ' refuses blanks, an empty value here comes from the stored record or from
                        ' the lookup source.
                        If Me.DelegateType1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DelegateType1_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("DelegateType1")
            If s = "" Then
                Return XperiosLanguage.GetLanguageString("DelegateType1_ToolTip", "Enter Delegate Type 1")
            Else
                Return s
            End If
        End Get
    End Property

    ''' <summary>
    ''' The second of four parallel delegate-type text columns, each capped at MaxLength 50 by its
    ''' attribute.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)> _
    Public Property DelegateType2 As String
        Get
            If ItemModel IsNot Nothing Then
                Return ItemModel.DelegateType2
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                Return LKServiceTypeViewModel.GetValue(Of String)("DelegateType2")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If ItemModel Is Nothing Then
                Return
            End If

            ' Same blank-value rule as DelegateType1: assigning "" or Nothing returns before the
            ' old value is read, so PropertyModified is not called.
            If value = Nothing Then Exit Property

            Dim oldVal As String = ItemModel.DelegateType2
            If ChangePropertyValue(ItemModel.DelegateType2, value, "DelegateType2") Then
                Me.RaisePropertyChanged("DelegateType2")
            End If

            PropertyModified("DelegateType2", oldVal)
        End Set
    End Property

    Public ReadOnly Property DelegateType2_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("DelegateType2", value) Then
                Return value
            End If
            Return XperiosLanguage.GetLanguageString("DelegateType2", "Delegate Type 2")
        End Get
    End Property

    Public ReadOnly Property DelegateType2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DelegateType2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eRecordCardView.Filter Then
                        ' Filter view hides this field while it is empty or Nothing and shows it
                        ' once it holds text.
                        If Me.DelegateType2 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DelegateType2_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("DelegateType2")
            If s = "" Then
                Return XperiosLanguage.GetLanguageString("DelegateType2_ToolTip", "Enter Delegate Type 2")
            Else
                Return s
            End If
        End Get
    End Property

    ''' <summary>
    ''' Third delegate-type text column. It reads and writes exactly like DelegateType1 and
    ''' DelegateType2, under its own column name.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)> _
    Public Property DelegateType3 As String
        Get
            If ItemModel IsNot Nothing Then
                Return ItemModel.DelegateType3
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                Return LKServiceTypeViewModel.GetValue(Of String)("DelegateType3")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If ItemModel Is Nothing Then
                Return
            End If

            ' A blank assignment is ignored here too, so clearing this field has to happen outside
            ' this setter.
            If value = Nothing Then Exit Property

            Dim oldVal As String = ItemModel.DelegateType3
            If ChangePropertyValue(ItemModel.DelegateType3, value, "DelegateType3") Then
                Me.RaisePropertyChanged("DelegateType3")
            End If

            PropertyModified("DelegateType3", oldVal)
        End Set
    End Property

    Public ReadOnly Property DelegateType3_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("DelegateType3", value) Then
                Return value
            End If
            Return XperiosLanguage.GetLanguageString("DelegateType3", "Delegate Type 3")
        End Get
    End Property

    Public ReadOnly Property DelegateType3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DelegateType3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eRecordCardView.Filter Then
                        ' The Filter-mode rule matches the other delegate types: text shows the
                        ' field, and "" or Nothing hides it.
                        If Me.DelegateType3 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DelegateType3_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("DelegateType3")
            If s = "" Then
                Return XperiosLanguage.GetLanguageString("DelegateType3_ToolTip", "Enter Delegate Type 3")
            Else
                Return s
            End If
        End Get
    End Property

    ''' <summary>
    ''' Fourth delegate-type text column, with the same 50-character attribute and the same fallback
    ''' to LKServiceTypeViewModel when no ItemModel is present.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)> _
    Public Property DelegateType4 As String
        Get
            If ItemModel IsNot Nothing Then
                Return ItemModel.DelegateType4
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                Return LKServiceTypeViewModel.GetValue(Of String)("DelegateType4")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If ItemModel Is Nothing Then
                Return
            End If

            ' Nothing and "" both end the setter here, leaving the stored value and
            ' PropertyModified untouched.
            If value = Nothing Then Exit Property

            Dim oldVal As String = ItemModel.DelegateType4
            If ChangePropertyValue(ItemModel.DelegateType4, value, "DelegateType4") Then
                Me.RaisePropertyChanged("DelegateType4")
            End If

            PropertyModified("DelegateType4", oldVal)
        End Set
    End Property

    Public ReadOnly Property DelegateType4_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("DelegateType4", value) Then
                Return value
            End If
            Return XperiosLanguage.GetLanguageString("DelegateType4", "Delegate Type 4")
        End Get
    End Property

    Public ReadOnly Property DelegateType4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DelegateType4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = eRecordCardView.Filter Then
                        ' Filter view shows this field only when DelegateType4 has non-empty text.
                        If Me.DelegateType4 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DelegateType4_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("DelegateType4")
            If s = "" Then
                Return XperiosLanguage.GetLanguageString("DelegateType4_ToolTip", "Enter Delegate Type 4")
            Else
                Return s
            End If
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid like AssistantManager. A change announces Department_Visible and the lookup
    ''' member Department_DepartmentLK along with the value.
    ''' </summary>
    <VSEditor("tblServiceType", "Department")> _
    Public Property Department As Guid?
        Get
            If ItemModel IsNot Nothing Then
                Return ItemModel.Department
            ElseIf LKServiceTypeViewModel IsNot Nothing Then
                Return LKServiceTypeViewModel.GetValue(Of Guid?)("Department")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Unlike the string and BookingType setters, a Guid? with no value is accepted, so the
            ' department can be cleared while an ItemModel exists.
            If ItemModel Is Nothing Then
                Return
            End If

            Dim oldVal As Guid? = ItemModel.Department
            If ChangePropertyValue(ItemModel.Department, value, "Department") Then
                Me.RaisePropertyChanged("Department")
                Me.RaisePropertyChanged("Department_Visible")

                Me.RaisePropertyChanged("Department_DepartmentLK")
            End If

            ' Called with the previous Guid? even when ChangePropertyValue detected no change.
            PropertyModified("Department", oldVal)
        End Set
    End Property

End Class
