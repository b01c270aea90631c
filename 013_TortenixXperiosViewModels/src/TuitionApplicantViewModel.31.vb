Option Explicit On
Option Infer On


Imports Tortenix.Xperios.Core



''' <summary>
''' View model for the tuition applicant screen. It exposes service type columns read from
''' ServiceType_ServiceTypeLK, each with a label, an optional formatted value and a visibility rule,
''' and adds nothing writable.
''' </summary>
Public Partial Class TuitionApplicantViewModel


#Region " Properties from aggregated table tblServiceType "


    <VSEditor("tblServiceType", "OfferOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferOpenPeriodText As String
        Get
            ' The design-time placeholder is non-empty, so the empty-value rule never hides this
            ' field while designing.
            If IsDesignMode Then Return "(OfferOpenPeriodText Value)"
            ' When the lookup is Nothing the null-conditional operator yields Nothing rather than
            ' throwing, so callers of the string properties must expect Nothing as well as "".
            Return ServiceType_ServiceTypeLK?.OfferOpenPeriodText
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferOpenPeriodText_Label As String
        Get
            ' do we need to check the code behind file - default to ""
            Dim _default As String = ""
            ' When the label hook reports True, whatever it left in _default is returned, even an
            ' empty string. The translation lookup below is then skipped.
            If UserGetLabelDsc("ServiceType_OfferOpenPeriodText", _default) = True Then Return _default
            ' The hook is asked with the prefixed field name, but the language table is keyed by
            ' the bare column name. The second argument is the English text passed alongside that
            ' key.
            Return XperiosLanguage.GetLanguageString("OfferOpenPeriodText", "Offer Open Period Text")
        End Get
    End Property

    ''' <summary>
    ''' Every visibility property follows the same order. The UseField answer decides first, and
    ''' only Notspecified falls through to the view mode rules. Keep that order so an explicit Show
    ''' or Hide always wins over the empty-value check.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferOpenPeriodText_Visible As Boolean
        Get
            ' check the field visibility passed in for field - default to notspecified
            Select Case UserCodeCheckVisibility("ServiceType_OfferOpenPeriodText")
                ' dont show this field - specifically set to hide from the code (UseField)
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                    ' show it then - specifically set to show from UseField
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                    ' doesn't get called unless isn't defined in UseField when returning value
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' View mode only matters here. When UseField has already returned Show or
                    ' Hide, an empty value in Normal view does not hide the field.
                    Select Case ViewMode

                            ' System View Mode - none of the normal field visibility rules apply.
                            ' This returns visible when we are on an apply redirect and should
                            ' not returning Nothing
                        Case TortenixCoreEnums.ViewModeEnum.SystemView
                            Return True

                            ' normal view mode - hide the field when it has no value
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' In Visual Basic a Nothing string compares equal to "", so this hides
                            ' the field in two cases: when the service type lookup is missing and
                            ' when the text is empty. A value made only of spaces is not empty and
                            ' stays visible.
                            If ServiceType_OfferOpenPeriodText = "" Then Return False Else Return True

                            ' all other cases return true unless hidden elsewhere
                        Case Else
                            Return True
                    End Select

                    ' return false if anything else
                Case Else
                    ' Any enum value other than Hide, Show or Notspecified hides the field, so a
                    ' new visibility value added later is hidden by default.
                    Return False

            End Select
        End Get
    End Property


    <VSEditor("tblServiceType", "OfferNotificationFrequency")>
    Public ReadOnly Property ServiceType_OfferNotificationFrequency As Byte
        Get
            ' The design-time value of 1 gives the designer a sample number to display.
            If IsDesignMode Then Return 1
            Return (ServiceType_ServiceTypeLK?.OfferNotificationFrequency).GetValueOrDefault()
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferNotificationFrequency_Label As String
        Get
            ' do we need to check the code behind file - default to ""
            Dim _default As String = ""
            If UserGetLabelDsc("ServiceType_OfferNotificationFrequency", _default) = True Then Return _default
            Return XperiosLanguage.GetLanguageString("OfferNotificationFrequency", "Offer Notification Frequency")
        End Get
    End Property

    ''' <summary>
    ''' There is no Normal view empty check for this field, so a frequency of 0 is still shown.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferNotificationFrequency_Visible As Boolean
        Get
            ' check the field visibility passed in for field - default to notspecified
            Select Case UserCodeCheckVisibility("ServiceType_OfferNotificationFrequency")
                ' dont show this field - specifically set to hide from the code (UseField)
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                    ' show it then - specifically set to show from UseField
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                    ' doesn't get called unless isn't defined in UseField when returning value
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                            ' System View Mode - none of the normal field visibility rules apply.
                            ' This returns visible when we are on an apply redirect and should
                            ' not returning Nothing
                        Case TortenixCoreEnums.ViewModeEnum.SystemView
                            Return True

                            ' all other cases return true unless hidden elsewhere
                        Case Else
                            Return True
                    End Select

                    ' return false if anything else
                Case Else
                    Return False

            End Select
        End Get
    End Property


    <VSEditor("tblServiceType", "DaysInvitesOpen")>
    Public ReadOnly Property ServiceType_DaysInvitesOpen As Byte
        Get
            If IsDesignMode Then Return 1
            Return (ServiceType_ServiceTypeLK?.DaysInvitesOpen).GetValueOrDefault()
        End Get
    End Property

    Public ReadOnly Property ServiceType_DaysInvitesOpen_Label As String
        Get
            ' do we need to check the code behind file - default to ""
            Dim _default As String = ""
            If UserGetLabelDsc("ServiceType_DaysInvitesOpen", _default) = True Then Return _default
            Return XperiosLanguage.GetLanguageString("DaysInvitesOpen", "Days Invites Open")
        End Get
    End Property

    ''' <summary>
    ''' As with the frequencies, a value of 0 days is still shown in Normal view; only UseField can
    ''' hide it.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysInvitesOpen_Visible As Boolean
        Get
            ' check the field visibility passed in for field - default to notspecified
            Select Case UserCodeCheckVisibility("ServiceType_DaysInvitesOpen")
                ' dont show this field - specifically set to hide from the code (UseField)
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                    ' show it then - specifically set to show from UseField
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                    ' doesn't get called unless isn't defined in UseField when returning value
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                            ' System View Mode - none of the normal field visibility rules apply.
                            ' This returns visible when we are on an apply redirect and should
                            ' not returning Nothing
                        Case TortenixCoreEnums.ViewModeEnum.SystemView
                            Return True

                            ' all other cases return true unless hidden elsewhere
                        Case Else
                            Return True
                    End Select

                    ' return false if anything else
                Case Else
                    Return False

            End Select
        End Get
    End Property


    <VSEditor("tblServiceType", "InviteOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText As String
        Get
            If IsDesignMode Then Return "(InviteOpenPeriodText Value)"
            Return ServiceType_ServiceTypeLK?.InviteOpenPeriodText
        End Get
    End Property

    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Label As String
        Get
            ' do we need to check the code behind file - default to ""
            Dim _default As String = ""
            If UserGetLabelDsc("ServiceType_InviteOpenPeriodText", _default) = True Then Return _default
            Return XperiosLanguage.GetLanguageString("InviteOpenPeriodText", "Invite Open Period Text")
        End Get
    End Property

    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Visible As Boolean
        Get
            ' check the field visibility passed in for field - default to notspecified
            Select Case UserCodeCheckVisibility("ServiceType_InviteOpenPeriodText")
                ' dont show this field - specifically set to hide from the code (UseField)
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                    ' show it then - specifically set to show from UseField
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                    ' doesn't get called unless isn't defined in UseField when returning value
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                            ' System View Mode - none of the normal field visibility rules apply.
                            ' This returns visible when we are on an apply redirect and should
                            ' not returning Nothing
                        Case TortenixCoreEnums.ViewModeEnum.SystemView
                            Return True

                            ' normal view mode - hide the field when it has no value
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' A missing lookup and an empty string both compare equal to "" here,
                            ' so either one hides the field.
                            If ServiceType_InviteOpenPeriodText = "" Then Return False Else Return True

                            ' all other cases return true unless hidden elsewhere
                        Case Else
                            Return True
                    End Select

                    ' return false if anything else
                Case Else
                    Return False

            End Select
        End Get
    End Property


    <VSEditor("tblServiceType", "InviteNotificationFrequency")>
    Public ReadOnly Property ServiceType_InviteNotificationFrequency As Byte
        Get
            If IsDesignMode Then Return 1
            Return (ServiceType_ServiceTypeLK?.InviteNotificationFrequency).GetValueOrDefault()
        End Get
    End Property

    Public ReadOnly Property ServiceType_InviteNotificationFrequency_Label As String
        Get
            ' do we need to check the code behind file - default to ""
            Dim _default As String = ""
            If UserGetLabelDsc("ServiceType_InviteNotificationFrequency", _default) = True Then Return _default
            Return XperiosLanguage.GetLanguageString("InviteNotificationFrequency", "Invite Notification Frequency")
        End Get
    End Property

    ''' <summary>
    ''' No empty-value rule applies, so 0 is displayed like any other frequency.
    ''' </summary>
    Public ReadOnly Property ServiceType_InviteNotificationFrequency_Visible As Boolean
        Get
            ' check the field visibility passed in for field - default to notspecified
            Select Case UserCodeCheckVisibility("ServiceType_InviteNotificationFrequency")
                ' dont show this field - specifically set to hide from the code (UseField)
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                    ' show it then - specifically set to show from UseField
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                    ' doesn't get called unless isn't defined in UseField when returning value
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                            ' System View Mode - none of the normal field visibility rules apply.
                            ' This returns visible when we are on an apply redirect and should
                            ' not returning Nothing
                        Case TortenixCoreEnums.ViewModeEnum.SystemView
                            Return True

                            ' all other cases return true unless hidden elsewhere
                        Case Else
                            Return True
                    End Select

                    ' return false if anything else
                Case Else
                    Return False

            End Select
        End Get
    End Property


    <VSEditor("tblServiceType", "Manager")>
    Public ReadOnly Property ServiceType_Manager As System.Guid?
        Get
            If IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ServiceType_ServiceTypeLK?.Manager
        End Get
    End Property

    Public ReadOnly Property ServiceType_Manager_Label As String
        Get
            ' do we need to check the code behind file - default to ""
            Dim _default As String = ""
            If UserGetLabelDsc("ServiceType_Manager", _default) = True Then Return _default
            Return XperiosLanguage.GetLanguageString("Manager", "Manager")
        End Get
    End Property

    Public ReadOnly Property ServiceType_Manager_Visible As Boolean
        Get
            ' check the field visibility passed in for field - default to notspecified
            Select Case UserCodeCheckVisibility("ServiceType_Manager")
                ' dont show this field - specifically set to hide from the code (UseField)
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                    ' show it then - specifically set to show from UseField
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                    ' doesn't get called unless isn't defined in UseField when returning value
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                            ' System View Mode - none of the normal field visibility rules apply.
                            ' This returns visible when we are on an apply redirect and should
                            ' not returning Nothing
                        Case TortenixCoreEnums.ViewModeEnum.SystemView
                            Return True

                            ' normal view mode - hide the field when it has no value
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' Visibility depends only on whether a manager value exists. Which
                            ' manager it is has no effect.
                            If ServiceType_Manager Is Nothing Then Return False Else Return True

                            ' all other cases return true unless hidden elsewhere
                        Case Else
                            Return True
                    End Select

                    ' return false if anything else
                Case Else
                    Return False

            End Select
        End Get
    End Property


    <VSEditor("tblServiceType", "AssistantManager")>
    Public ReadOnly Property ServiceType_AssistantManager As System.Guid?
        Get
            If IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ServiceType_ServiceTypeLK?.AssistantManager
        End Get
    End Property

    Public ReadOnly Property ServiceType_AssistantManager_Label As String
        Get
            ' do we need to check the code behind file - default to ""
            Dim _default As String = ""
            If UserGetLabelDsc("ServiceType_AssistantManager", _default) = True Then Return _default
            Return XperiosLanguage.GetLanguageString("AssistantManager", "Assistant Manager")
        End Get
    End Property

    Public ReadOnly Property ServiceType_AssistantManager_Visible As Boolean
        Get
            ' check the field visibility passed in for field - default to notspecified
            Select Case UserCodeCheckVisibility("ServiceType_AssistantManager")
                ' dont show this field - specifically set to hide from the code (UseField)
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                    ' show it then - specifically set to show from UseField
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                    ' doesn't get called unless isn't defined in UseField when returning value
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                            ' System View Mode - none of the normal field visibility rules apply.
                            ' This returns visible when we are on an apply redirect and should
                            ' not returning Nothing
                        Case TortenixCoreEnums.ViewModeEnum.SystemView
                            Return True

                            ' normal view mode - hide the field when it has no value
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' Hidden in Normal view only when no assistant manager is set. The
                            ' manager field has its own independent rule.
                            If ServiceType_AssistantManager Is Nothing Then Return False Else Return True

                            ' all other cases return true unless hidden elsewhere
                        Case Else
                            Return True
                    End Select

                    ' return false if anything else
                Case Else
                    Return False

            End Select
        End Get
    End Property


    <VSEditor("tblServiceType", "BookingType")>
    Public ReadOnly Property ServiceType_BookingType As Integer
        Get
            ' In design mode the value is 0, which the formatted property shows as "Individual".
            If IsDesignMode Then Return 0
            Return (ServiceType_ServiceTypeLK?.BookingType).GetValueOrDefault()
        End Get
    End Property
    Public ReadOnly Property ServiceType_BookingType_Formatted As String
        Get
            ' do we need to check the code behind file - default to ""
            Dim _default As String = ""
            ' The formatting hook is asked first, so a value supplied from code behind replaces
            ' the mapping below entirely, even when that value is empty.
            If UserGetFormattedValue("ServiceType_BookingType", _default) = True Then Return _default
            ' The stored integer maps to fixed English text: 0 gives "Individual", 1 gives
            ' "Groups", 2 gives "List". Any other number, for example 3, gives an empty string.
            Select Case ServiceType_BookingType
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
    Public ReadOnly Property ServiceType_BookingType_Label As String
        Get
            ' do we need to check the code behind file - default to ""
            Dim _default As String = ""
            If UserGetLabelDsc("ServiceType_BookingType", _default) = True Then Return _default
            Return XperiosLanguage.GetLanguageString("BookingType", "Booking Type")
        End Get
    End Property
    Public ReadOnly Property ServiceType_BookingType_Visible As Boolean
        Get
            ' check the field visibility passed in for field - default to notspecified
            Select Case UserCodeCheckVisibility("ServiceType_BookingType")
                ' dont show this field - specifically set to hide from the code (UseField)
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                    ' show it then - specifically set to show from UseField
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                    ' doesn't get called unless isn't defined in UseField when returning value
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                            ' System View Mode - none of the normal field visibility rules apply.
                            ' This returns visible when we are on an apply redirect and should
                            ' not returning Nothing
                        Case TortenixCoreEnums.ViewModeEnum.SystemView
                            Return True

                            ' normal view mode - hide the field when it has no value
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            If ServiceType_ServiceTypeLK Is Nothing Then Return False Else Return True

                            ' all other cases return true unless hidden elsewhere
                        Case Else
                            Return True
                    End Select

                    ' return false if anything else
                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Option-level visibility consults only UseField and never ViewMode or the current booking
    ''' type. Individual, Groups and List are each shown in every view mode unless specifically
    ''' hidden.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Individual_Visible As Boolean
        Get
            ' check the field visibility passed in for field - default to notspecified
            Select Case UserCodeCheckVisibility("ServiceType_BookingType_Individual")
                ' dont show this field - specifically set to hide from the code (UseField)
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                    ' show it then - specifically set to show from UseField
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                    ' doesn't get called unless isn't defined in UseField when returning value
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                    ' return false if anything else
                Case Else
                    Return False

            End Select
        End Get
    End Property
    ''' <summary>
    ''' Like the Individual option, this ignores ViewMode and the selected booking type. Only a Hide
    ''' from UseField or an unexpected enum value removes it.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Groups_Visible As Boolean
        Get
            ' check the field visibility passed in for field - default to notspecified
            Select Case UserCodeCheckVisibility("ServiceType_BookingType_Groups")
                ' dont show this field - specifically set to hide from the code (UseField)
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                    ' show it then - specifically set to show from UseField
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                    ' doesn't get called unless isn't defined in UseField when returning value
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                    ' return false if anything else
                Case Else
                    Return False

            End Select
        End Get
    End Property
    ''' <summary>
    ''' Shown in every view mode unless UseField hides it or returns a value other than the three
    ''' handled cases.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_List_Visible As Boolean
        Get
            ' check the field visibility passed in for field - default to notspecified
            Select Case UserCodeCheckVisibility("ServiceType_BookingType_List")
                ' dont show this field - specifically set to hide from the code (UseField)
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                    ' show it then - specifically set to show from UseField
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                    ' doesn't get called unless isn't defined in UseField when returning value
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                    ' return false if anything else
                Case Else
                    Return False

            End Select
        End Get
    End Property


    <VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType1 As String
        Get
            If IsDesignMode Then Return "(DelegateType1 Value)"
            Return ServiceType_ServiceTypeLK?.DelegateType1
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType1_Label As String
        Get
            ' do we need to check the code behind file - default to ""
            Dim _default As String = ""
            If UserGetLabelDsc("ServiceType_DelegateType1", _default) = True Then Return _default
            Return XperiosLanguage.GetLanguageString("DelegateType1", "Delegate Type 1")
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType1_Visible As Boolean
        Get
            ' check the field visibility passed in for field - default to notspecified
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType1")
                ' dont show this field - specifically set to hide from the code (UseField)
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                    ' show it then - specifically set to show from UseField
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                    ' doesn't get called unless isn't defined in UseField when returning value
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                            ' System View Mode - none of the normal field visibility rules apply.
                            ' This returns visible when we are on an apply redirect and should
                            ' not returning Nothing
                        Case TortenixCoreEnums.ViewModeEnum.SystemView
                            Return True

                            ' normal view mode - hide the field when it has no value
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' A missing lookup and an empty string both hide the field here. The
                            ' same rule applies to the other three delegate types, each on its
                            ' own.
                            If ServiceType_DelegateType1 = "" Then Return False Else Return True

                            ' all other cases return true unless hidden elsewhere
                        Case Else
                            Return True
                    End Select

                    ' return false if anything else
                Case Else
                    Return False

            End Select
        End Get
    End Property


    <VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType2 As String
        Get
            If IsDesignMode Then Return "(DelegateType2 Value)"
            Return ServiceType_ServiceTypeLK?.DelegateType2
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType2_Label As String
        Get
            ' do we need to check the code behind file - default to ""
            Dim _default As String = ""
            If UserGetLabelDsc("ServiceType_DelegateType2", _default) = True Then Return _default
            Return XperiosLanguage.GetLanguageString("DelegateType2", "Delegate Type 2")
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType2_Visible As Boolean
        Get
            ' check the field visibility passed in for field - default to notspecified
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType2")
                ' dont show this field - specifically set to hide from the code (UseField)
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                    ' show it then - specifically set to show from UseField
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                    ' doesn't get called unless isn't defined in UseField when returning value
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                            ' System View Mode - none of the normal field visibility rules apply.
                            ' This returns visible when we are on an apply redirect and should
                            ' not returning Nothing
                        Case TortenixCoreEnums.ViewModeEnum.SystemView
                            Return True

                            ' normal view mode - hide the field when it has no value
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' Each delegate type is hidden on its own, so delegate type 2 can be
                            ' hidden while types 1 and 3 show.
                            If ServiceType_DelegateType2 = "" Then Return False Else Return True

                            ' all other cases return true unless hidden elsewhere
                        Case Else
                            Return True
                    End Select

                    ' return false if anything else
                Case Else
                    Return False

            End Select
        End Get
    End Property


    <VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType3 As String
        Get
            If IsDesignMode Then Return "(DelegateType3 Value)"
            Return ServiceType_ServiceTypeLK?.DelegateType3
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType3_Label As String
        Get
            ' do we need to check the code behind file - default to ""
            Dim _default As String = ""
            If UserGetLabelDsc("ServiceType_DelegateType3", _default) = True Then Return _default
            Return XperiosLanguage.GetLanguageString("DelegateType3", "Delegate Type 3")
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType3_Visible As Boolean
        Get
            ' check the field visibility passed in for field - default to notspecified
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType3")
                ' dont show this field - specifically set to hide from the code (UseField)
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                    ' show it then - specifically set to show from UseField
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                    ' doesn't get called unless isn't defined in UseField when returning value
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                            ' System View Mode - none of the normal field visibility rules apply.
                            ' This returns visible when we are on an apply redirect and should
                            ' not returning Nothing
                        Case TortenixCoreEnums.ViewModeEnum.SystemView
                            Return True

                            ' normal view mode - hide the field when it has no value
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' A missing lookup or an empty value hides this field in Normal view.
                            If ServiceType_DelegateType3 = "" Then Return False Else Return True

                            ' all other cases return true unless hidden elsewhere
                        Case Else
                            Return True
                    End Select

                    ' return false if anything else
                Case Else
                    Return False

            End Select
        End Get
    End Property


    <VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType4 As String
        Get
            If IsDesignMode Then Return "(DelegateType4 Value)"
            Return ServiceType_ServiceTypeLK?.DelegateType4
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType4_Label As String
        Get
            ' do we need to check the code behind file - default to ""
            Dim _default As String = ""
            If UserGetLabelDsc("ServiceType_DelegateType4", _default) = True Then Return _default
            Return XperiosLanguage.GetLanguageString("DelegateType4", "Delegate Type 4")
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType4_Visible As Boolean
        Get
            ' check the field visibility passed in for field - default to notspecified
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType4")
                ' dont show this field - specifically set to hide from the code (UseField)
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                    ' show it then - specifically set to show from UseField
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                    ' doesn't get called unless isn't defined in UseField when returning value
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                            ' System View Mode - none of the normal field visibility rules apply.
                            ' This returns visible when we are on an apply redirect and should
                            ' not returning Nothing
                        Case TortenixCoreEnums.ViewModeEnum.SystemView
                            Return True

                            ' normal view mode - hide the field when it has no value
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' A missing lookup or an empty value hides this field in Normal view.
                            If ServiceType_DelegateType4 = "" Then Return False Else Return True

                            ' all other cases return true unless hidden elsewhere
                        Case Else
                            Return True
                    End Select

                    ' return false if anything else
                Case Else
                    Return False

            End Select
        End Get
    End Property


    <VSEditor("tblServiceType", "ShowInCatalog")>
    Public ReadOnly Property ServiceType_ShowInCatalog As Boolean
        Get
            ' The design-time value is False, which is still displayed, because this field has no
            ' empty-value rule.
            If IsDesignMode Then Return False
            Return (ServiceType_ServiceTypeLK?.ShowInCatalog).GetValueOrDefault()
        End Get
    End Property

    Public ReadOnly Property ServiceType_ShowInCatalog_Label As String
        Get
            ' do we need to check the code behind file - default to ""
            Dim _default As String = ""
            If UserGetLabelDsc("ServiceType_ShowInCatalog", _default) = True Then Return _default
            Return XperiosLanguage.GetLanguageString("ShowInCatalog", "Show In Catalog")
        End Get
    End Property

    ''' <summary>
    ''' There is no Normal view check, so a False value is shown just like True.
    ''' </summary>
    Public ReadOnly Property ServiceType_ShowInCatalog_Visible As Boolean
        Get
            ' check the field visibility passed in for field - default to notspecified
            Select Case UserCodeCheckVisibility("ServiceType_ShowInCatalog")
                ' dont show this field - specifically set to hide from the code (UseField)
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                    ' show it then - specifically set to show from UseField
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                    ' doesn't get called unless isn't defined in UseField when returning value
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                            ' System View Mode - none of the normal field visibility rules apply.
                            ' This returns visible when we are on an apply redirect and should
                            ' not returning Nothing
                        Case TortenixCoreEnums.ViewModeEnum.SystemView
                            Return True

                            ' all other cases return true unless hidden elsewhere
                        Case Else
                            Return True
                    End Select

                    ' return false if anything else
                Case Else
                    Return False

            End Select
        End Get
    End Property


    <VSEditor("tblServiceType", "NoteOfInterestArea")>
    Public ReadOnly Property ServiceType_NoteOfInterestArea As System.Guid?
        Get
            If IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ServiceType_ServiceTypeLK?.NoteOfInterestArea
        End Get
    End Property

    Public ReadOnly Property ServiceType_NoteOfInterestArea_Label As String
        Get
            ' do we need to check the code behind file - default to ""
            Dim _default As String = ""
            If UserGetLabelDsc("ServiceType_NoteOfInterestArea", _default) = True Then Return _default
            Return XperiosLanguage.GetLanguageString("NoteOfInterestArea", "Note Of Interest Area")
        End Get
    End Property

    Public ReadOnly Property ServiceType_NoteOfInterestArea_Visible As Boolean
        Get
            ' check the field visibility passed in for field - default to notspecified
            Select Case UserCodeCheckVisibility("ServiceType_NoteOfInterestArea")
                ' dont show this field - specifically set to hide from the code (UseField)
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                    ' show it then - specifically set to show from UseField
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                    ' doesn't get called unless isn't defined in UseField when returning value
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                            ' System View Mode - none of the normal field visibility rules apply.
                            ' This returns visible when we are on an apply redirect and should
                            ' not returning Nothing
                        Case TortenixCoreEnums.ViewModeEnum.SystemView
                            Return True

                            ' normal view mode - hide the field when it has no value
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' Hidden in Normal view only when no area is set.
                            If ServiceType_NoteOfInterestArea Is Nothing Then Return False Else Return True

                            ' all other cases return true unless hidden elsewhere
                        Case Else
                            Return True
                    End Select

                    ' return false if anything else
                Case Else
                    Return False

            End Select
        End Get
    End Property


    <VSEditor("tblServiceType", "RequestAdditionalContactsIfAdult")>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult As Boolean
        Get
            ' The design-time value is False; as with ShowInCatalog it does not hide the field.
            If IsDesignMode Then Return False
            Return (ServiceType_ServiceTypeLK?.RequestAdditionalContactsIfAdult).GetValueOrDefault()
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Label As String
        Get
            ' do we need to check the code behind file - default to ""
            Dim _default As String = ""
            If UserGetLabelDsc("ServiceType_RequestAdditionalContactsIfAdult", _default) = True Then Return _default
            Return XperiosLanguage.GetLanguageString("RequestAdditionalContactsIfAdult", "Request Additional Contacts If Adult")
        End Get
    End Property

    ''' <summary>
    ''' A False value is still shown in every view mode; only UseField can hide this field.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Visible As Boolean
        Get
            ' check the field visibility passed in for field - default to notspecified
            Select Case UserCodeCheckVisibility("ServiceType_RequestAdditionalContactsIfAdult")
                ' dont show this field - specifically set to hide from the code (UseField)
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                    ' show it then - specifically set to show from UseField
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                    ' doesn't get called unless isn't defined in UseField when returning value
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                            ' System View Mode - none of the normal field visibility rules apply.
                            ' This returns visible when we are on an apply redirect and should
                            ' not returning Nothing
                        Case TortenixCoreEnums.ViewModeEnum.SystemView
                            Return True

                            ' all other cases return true unless hidden elsewhere
                        Case Else
                            Return True
                    End Select

                    ' return false if anything else
                Case Else
                    Return False

            End Select
        End Get
    End Property


    <VSEditor("tblServiceType", "MultiActivityDiscountType", MaxLength:=1)>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType As String
        Get
            ' In design mode "N" formats as "None".
            If IsDesignMode Then Return "N"
            Return ServiceType_ServiceTypeLK?.MultiActivityDiscountType
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Formatted As String
        Get
            ' do we need to check the code behind file - default to ""
            Dim _default As String = ""
            ' A value supplied from code behind replaces the code mapping below, including the
            ' check for a missing code.
            If UserGetFormattedValue("ServiceType_MultiActivityDiscountType", _default) = True Then Return _default
            ' This returns early for a missing code. Together with Case Else below, a missing code
            ' and an unknown code both show as an empty string, so the two look the same on
            ' screen.
            If ServiceType_MultiActivityDiscountType Is Nothing Then Return ""
            ' Codes are matched as exact one-character strings, for example "P" gives
            ' "Percentage". The display text is fixed English and is not passed through
            ' XperiosLanguage the way the labels are.
            Select Case ServiceType_MultiActivityDiscountType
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
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Label As String
        Get
            ' do we need to check the code behind file - default to ""
            Dim _default As String = ""
            If UserGetLabelDsc("ServiceType_MultiActivityDiscountType", _default) = True Then Return _default
            Return XperiosLanguage.GetLanguageString("MultiActivityDiscountType", "Multi Activity Discount Type")
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Visible As Boolean
        Get
            ' check the field visibility passed in for field - default to notspecified
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType")
                ' dont show this field - specifically set to hide from the code (UseField)
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                    ' show it then - specifically set to show from UseField
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                    ' doesn't get called unless isn't defined in UseField when returning value
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                            ' System View Mode - none of the normal field visibility rules apply.
                            ' This returns visible when we are on an apply redirect and should
                            ' not returning Nothing
                        Case TortenixCoreEnums.ViewModeEnum.SystemView
                            Return True

                            ' normal view mode - hide the field when it has no value
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' A missing lookup or an empty code hides the field. A code outside N,
                            ' P and V still counts as a value and stays visible, even though its
                            ' formatted text is empty.
                            If ServiceType_MultiActivityDiscountType = "" Then Return False Else Return True

                            ' all other cases return true unless hidden elsewhere
                        Case Else
                            Return True
                    End Select

                    ' return false if anything else
                Case Else
                    Return False

            End Select
        End Get
    End Property
    ''' <summary>
    ''' Discount option visibility works like the booking type options. It depends only on UseField
    ''' and never on ViewMode or on which discount code is stored.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_None_Visible As Boolean
        Get
            ' check the field visibility passed in for field - default to notspecified
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_None")
                ' dont show this field - specifically set to hide from the code (UseField)
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                    ' show it then - specifically set to show from UseField
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                    ' doesn't get called unless isn't defined in UseField when returning value
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                    ' return false if anything else
                Case Else
                    Return False

            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visible whatever the stored discount code is, unless UseField hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Percentage_Visible As Boolean
        Get
            ' check the field visibility passed in for field - default to notspecified
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Percentage")
                ' dont show this field - specifically set to hide from the code (UseField)
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                    ' show it then - specifically set to show from UseField
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                    ' doesn't get called unless isn't defined in UseField when returning value
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                    ' return false if anything else
                Case Else
                    Return False

            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visible whatever the stored discount code is, unless UseField hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Value_Visible As Boolean
        Get
            ' check the field visibility passed in for field - default to notspecified
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Value")
                ' dont show this field - specifically set to hide from the code (UseField)
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                    ' show it then - specifically set to show from UseField
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                    ' doesn't get called unless isn't defined in UseField when returning value
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                    ' return false if anything else
                Case Else
                    Return False

            End Select
        End Get
    End Property


    <VSEditor("tblServiceType", "MultiActivityDiscountValue")>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue As Single
        Get
            ' In design mode the value is 1, which formats as "1" and is visible in Normal view.
            If IsDesignMode Then Return 1
            Return (ServiceType_ServiceTypeLK?.MultiActivityDiscountValue).GetValueOrDefault()
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Formatted As String
        Get
            ' do we need to check the code behind file - default to ""
            Dim _default As String = ""
            ' The formatting hook is asked first, so code behind can supply a culture or unit of
            ' its own.
            If UserGetFormattedValue("ServiceType_MultiActivityDiscountValue", _default) = True Then Return _default
            ' String.Format with "{0}" follows the current culture and adds no rounding, so 12.5
            ' shows as "12.5" or "12,5" depending on the culture. The text carries no percent sign
            ' or currency; whether it is a percentage or an amount comes only from
            ' MultiActivityDiscountType.
            Return String.Format("{0}", ServiceType_MultiActivityDiscountValue)
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Label As String
        Get
            ' do we need to check the code behind file - default to ""
            Dim _default As String = ""
            If UserGetLabelDsc("ServiceType_MultiActivityDiscountValue", _default) = True Then Return _default
            Return XperiosLanguage.GetLanguageString("MultiActivityDiscountValue", "Multi Activity Discount Value")
        End Get
    End Property
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Visible As Boolean
        Get
            ' check the field visibility passed in for field - default to notspecified
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountValue")
                ' dont show this field - specifically set to hide from the code (UseField)
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                    ' show it then - specifically set to show from UseField
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                    ' doesn't get called unless isn't defined in UseField when returning value
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                            ' System View Mode - none of the normal field visibility rules apply.
                            ' This returns visible when we are on an apply redirect and should
                            ' not returning Nothing
                        Case TortenixCoreEnums.ViewModeEnum.SystemView
                            Return True

                            ' normal view mode - hide the field when it has no value
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' A Single compared exactly with 0, so any non-zero discount such as
                            ' 0.01 keeps the field visible in Normal view. Negative zero is equal
                            ' to 0 and hides it.
                            If ServiceType_MultiActivityDiscountValue = 0 Then Return False Else Return True

                            ' all other cases return true unless hidden elsewhere
                        Case Else
                            Return True
                    End Select

                    ' return false if anything else
                Case Else
                    Return False

            End Select
        End Get
    End Property


#End Region

End Class
