' Shows the hire's linked service type, read through ServiceType_ServiceTypeLK, as read-only view
' values, each with Label and Visible companions and, for two coded fields, a Formatted text. In
' design mode every value getter returns a fixed placeholder, so the designer never touches the
' lookup. Labels ask the UserGetLabelDsc hook first and fall back to XperiosLanguage. Visibility
' asks UserCodeCheckVisibility first, and only its Notspecified answer leads to the ViewMode
' default. Under that default some fields are hidden in Create mode while empty or zero, and the
' rest are always shown.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class HireViewModel

#Region " ServiceTypeApplication "

    ''' <summary>
    ''' Visibility for the application text: a Hide or Show answer from the user-code hook is final,
    ''' and only Notspecified falls through to the mode-based default.
    ''' </summary>
    Public ReadOnly Property ServiceType_ApplicationText_Visible As Boolean
        Get
            ' The key is a literal string, so renaming this property does not change the key the
            ' hook receives; each visibility property here follows the same
            ' property-name-without-suffix pattern.
            Select Case UserCodeCheckVisibility("ServiceType_ApplicationText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' No user-code rule for this field, so the decision rests on ViewMode and, when
                ' creating, on whether the text is empty.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnums.Create
                            ' VB string equality treats Nothing as equal to "", so a Nothing text
                            ' and an empty text both hide the field while creating.
                            If ServiceType_ApplicationText = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        ' In every mode other than Create the field is shown, even when it holds
                        ' no text.
                        Case Else
                            Return True
                    End Select
                ' Any enum value beyond Hide, Show and Notspecified hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties this property to column AcceptedText of tblServiceType with a MaxLength
    ''' of 4000.
    ''' </summary>
    <VSEditor("tblServiceType", "AcceptedText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AcceptedText As String
        Get

            'Design time values
            If Bootstrapper.IsDesignMode Then Return "(AcceptedText Value)"

            ' The null-conditional read yields Nothing when no service type is linked, so this
            ' returns Nothing rather than throwing.
            Return ServiceType_ServiceTypeLK?.AcceptedText

        End Get
    End Property

    ''' <summary>
    ''' Caption for the accepted text: a hook-supplied description wins, otherwise a language string
    ''' with an English default.
    ''' </summary>
    Public ReadOnly Property ServiceType_AcceptedText_Label As String
        Get
            ' str starts empty so it holds a defined value before it is handed to the hook.
            Dim str As String = ""
            ' When the hook returns True, str is returned exactly as the call left it, even if
            ' empty; only a False return leads to the language lookup.
            If UserGetLabelDsc("ServiceType_AcceptedText", str) = False Then
                ' The language key drops the ServiceType_ prefix that the hook key carries, and
                ' the second argument is the default text.
                str = XperiosLanguage.GetLanguageString("AcceptedText", "Accepted Text")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Example: in Create mode with no service type linked, the text is Nothing, Nothing = "" is
    ''' True, so False is returned; the same state in any other mode returns True.
    ''' </summary>
    Public ReadOnly Property ServiceType_AcceptedText_Visible As Boolean
        Get
            ' A Hide or Show rule from user code overrides the emptiness test entirely.
            Select Case UserCodeCheckVisibility("ServiceType_AcceptedText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnums.Create
                            ' Depends on the value getter, so in design mode the placeholder text
                            ' makes this test false and the field counts as filled.
                            If ServiceType_AcceptedText = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                ' Unhandled enum values fall back to hidden.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Column OfferAcceptanceInfo of tblServiceType, limited to 4000 characters.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferAcceptanceInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo As String
        Get

            'Design time values
            If Bootstrapper.IsDesignMode Then Return "(OfferAcceptanceInfo Value)"

            ' Nothing when no service type is linked, which the visibility rule below counts as
            ' empty.
            Return ServiceType_ServiceTypeLK?.OfferAcceptanceInfo

        End Get
    End Property

    ''' <summary>
    ''' The hook may replace the caption; otherwise the "OfferAcceptanceInfo" language key is used
    ''' with "Offer Acceptance Info" as default.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ServiceType_OfferAcceptanceInfo", str) = False Then
                str = XperiosLanguage.GetLanguageString("OfferAcceptanceInfo", "Offer Acceptance Info")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as the other text fields: hook first, then hidden in Create mode while the info
    ''' text is Nothing or empty.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferAcceptanceInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnums.Create
                            ' Nothing or "" hides the field only in Create mode; a non-empty text
                            ' shows it.
                            If ServiceType_OfferAcceptanceInfo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Outside Create mode the field is shown regardless of content.
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Column WithdrawalEmailText of tblServiceType, limited to 4000 characters.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalEmailText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalEmailText As String
        Get

            'Design time values
            If Bootstrapper.IsDesignMode Then Return "(WithdrawalEmailText Value)"

            ' Returns Nothing when ServiceType_ServiceTypeLK is Nothing.
            Return ServiceType_ServiceTypeLK?.WithdrawalEmailText

        End Get
    End Property

    ''' <summary>
    ''' Caption for the withdrawal email text, with the hook's value taking priority over the
    ''' language string.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ServiceType_WithdrawalEmailText", str) = False Then
                ' Language key "WithdrawalEmailText" with English default "Withdrawal Email Text".
                str = XperiosLanguage.GetLanguageString("WithdrawalEmailText", "Withdrawal Email Text")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Hook first; with no rule, hidden only while creating and the email text is empty or Nothing.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_WithdrawalEmailText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnums.Create
                            ' Example: Create mode with text "Dear parent" returns True; Create
                            ' mode with Nothing returns False.
                            If ServiceType_WithdrawalEmailText = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag from column DirectPurchase of tblServiceType; no MaxLength since it is not text.
    ''' </summary>
    <VSEditor("tblServiceType", "DirectPurchase")>
    Public ReadOnly Property ServiceType_DirectPurchase As Boolean
        Get

            'Design time values
            If Bootstrapper.IsDesignMode Then Return False

            ' Reads the DirectPurchase flag of the linked service type.
            Return ServiceType_ServiceTypeLK?.DirectPurchase

        End Get
    End Property

    ''' <summary>
    ''' Caption for the direct purchase flag, hook first, then the "DirectPurchase" language key.
    ''' </summary>
    Public ReadOnly Property ServiceType_DirectPurchase_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ServiceType_DirectPurchase", str) = False Then
                str = XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Boolean fields have no emptiness test: when the hook gives Notspecified the field is shown
    ''' in every mode, so a False flag still shows while creating.
    ''' </summary>
    Public ReadOnly Property ServiceType_DirectPurchase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DirectPurchase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select Case has only Case Else, so ViewMode is read but never
                    ' changes the outcome.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' Any enum value beyond the three handled hides the flag.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag from column UseOfferProcess of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "UseOfferProcess")>
    Public ReadOnly Property ServiceType_UseOfferProcess As Boolean
        Get

            'Design time values
            If Bootstrapper.IsDesignMode Then Return False

            ' Reads the UseOfferProcess flag of the linked service type.
            Return ServiceType_ServiceTypeLK?.UseOfferProcess

        End Get
    End Property

    ''' <summary>
    ''' Hook-supplied caption first, else the "UseOfferProcess" language key with default "Use Offer
    ''' Process".
    ''' </summary>
    Public ReadOnly Property ServiceType_UseOfferProcess_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ServiceType_UseOfferProcess", str) = False Then
                str = XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Only a Hide answer or an unhandled enum value hides this flag; Notspecified shows it in any
    ''' mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_UseOfferProcess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_UseOfferProcess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Flag from column ProgressSchedules of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressSchedules")>
    Public ReadOnly Property ServiceType_ProgressSchedules As Boolean
        Get

            'Design time values
            If Bootstrapper.IsDesignMode Then Return False

            ' Reads the ProgressSchedules flag of the linked service type.
            Return ServiceType_ServiceTypeLK?.ProgressSchedules

        End Get
    End Property

    ''' <summary>
    ''' Caption lookup: hook, then language key "ProgressSchedules".
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressSchedules_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ServiceType_ProgressSchedules", str) = False Then
                str = XperiosLanguage.GetLanguageString("ProgressSchedules", "Progress Schedules")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Shown unless the hook returns Hide or an unhandled value; ViewMode does not affect the
    ''' result.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressSchedules_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressSchedules")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag from column ProgressActivities of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivities")>
    Public ReadOnly Property ServiceType_ProgressActivities As Boolean
        Get

            'Design time values
            If Bootstrapper.IsDesignMode Then Return False

            ' Reads the ProgressActivities flag of the linked service type.
            Return ServiceType_ServiceTypeLK?.ProgressActivities

        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivities_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ServiceType_ProgressActivities", str) = False Then
                ' The language key stays "ProgressActivities" while its default text reads
                ' "Progress Pupils", so the on-screen wording differs from the property and column
                ' name.
                str = XperiosLanguage.GetLanguageString("ProgressActivities", "Progress Pupils")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Hook first; Notspecified shows the flag in every ViewMode.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivities_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivities")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag from column ProgressActivitiesAutomatically of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesAutomatically")>
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically As Boolean
        Get

            'Design time values
            If Bootstrapper.IsDesignMode Then Return False

            ' Reads the ProgressActivitiesAutomatically flag of the linked service type.
            Return ServiceType_ServiceTypeLK?.ProgressActivitiesAutomatically

        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ServiceType_ProgressActivitiesAutomatically", str) = False Then
                ' Default text again says "Pupils" where the key says "Activities".
                str = XperiosLanguage.GetLanguageString("ProgressActivitiesAutomatically", "Progress Pupils Automatically")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Same hook-then-always-shown rule as the other flags.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesAutomatically")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer from column ProgressActivitiesReminderPeriod; the design-time value is 1, so the
    ''' designer shows the field as filled.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesReminderPeriod")>
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod As Integer
        Get

            'Design time values
            If Bootstrapper.IsDesignMode Then Return 1

            ' Reads the reminder period of the linked service type.
            Return ServiceType_ServiceTypeLK?.ProgressActivitiesReminderPeriod

        End Get
    End Property

    ''' <summary>
    ''' Caption lookup: hook, then the "ProgressActivitiesReminderPeriod" key with default "Progress
    ''' Pupils Reminder Period".
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ServiceType_ProgressActivitiesReminderPeriod", str) = False Then
                str = XperiosLanguage.GetLanguageString("ProgressActivitiesReminderPeriod", "Progress Pupils Reminder Period")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' The numeric form of the emptiness rule: in Create mode a period of zero counts as empty and
    ''' hides the field.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesReminderPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnums.Create
                            ' Example: Create mode with period 0 returns False and with period 14
                            ' returns True; in any other mode even 0 returns True.
                            If ServiceType_ProgressActivitiesReminderPeriod = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Byte from column ProgressActivitiesTimeLimit, so the value lies in 0 to 255; the design-time
    ''' value is 1.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesTimeLimit")>
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit As Byte
        Get

            'Design time values
            If Bootstrapper.IsDesignMode Then Return 1

            ' Reads the time limit of the linked service type.
            Return ServiceType_ServiceTypeLK?.ProgressActivitiesTimeLimit

        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ServiceType_ProgressActivitiesTimeLimit", str) = False Then
                ' Default text "Progress Pupils Time Limit" under the key
                ' "ProgressActivitiesTimeLimit".
                str = XperiosLanguage.GetLanguageString("ProgressActivitiesTimeLimit", "Progress Pupils Time Limit")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Unlike the reminder period, a zero time limit is not hidden in Create mode; only the hook
    ''' can hide it.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesTimeLimit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Byte from column StartDateOption, used as a set of bit flags (1, 2 and 4) that the Formatted
    ''' property decodes.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOption")>
    Public ReadOnly Property ServiceType_StartDateOption As Byte
        Get

            'Design time values
            If Bootstrapper.IsDesignMode Then Return 1

            ' Reads the start date option bits of the linked service type.
            Return ServiceType_ServiceTypeLK?.StartDateOption

        End Get
    End Property
    ''' <summary>
    ''' Turns the option bits into readable text unless the hook supplies its own.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Formatted As String
        Get
            ' sh starts empty, so the " And " separator is added only before the second and later
            ' names.
            Dim sh As String = ""

            ' When the hook returns True, its text is used as is and no bits are decoded.
            If UserGetFormattedValue("ServiceType_StartDateOption", sh) = False Then
                ' Bit 1 adds "Start ASAP".
                If (ServiceType_StartDateOption And 1) <> 0 Then
                    ' A separator is needed only once some text is already present.
                    If sh <> "" Then sh &= " And "
                    sh &= "Start ASAP"
                End If
                ' Bit 2 adds "Start of Term or Half Term".
                If (ServiceType_StartDateOption And 2) <> 0 Then
                    If sh <> "" Then sh &= " And "
                    sh &= "Start of Term or Half Term"
                End If
                ' Bit 4 adds "Start Next Term". Example: 5 (bits 1 and 4) gives "Start ASAP And
                ' Start Next Term", 7 gives all three joined, and 0 or 8 gives "" because higher
                ' bits are ignored.
                If (ServiceType_StartDateOption And 4) <> 0 Then
                    If sh <> "" Then sh &= " And "
                    sh &= "Start Next Term"
                End If
            End If
            ' Either the hook's text or the decoded names, which is "" when no known bit is set.
            Return sh
        End Get
    End Property
    ''' <summary>
    ''' Caption lookup: hook, then the "StartDateOption" key with default "Start Date Option".
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ServiceType_StartDateOption", str) = False Then
                str = XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Hook first; Notspecified shows the option group in every mode, even when no bit is set.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of a single start option with no ViewMode fallback: only an explicit Hide or an
    ''' unhandled enum value hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartASAP_Visible As Boolean
        Get
            ' The key is the field key plus the option name, "StartASAP".
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartASAP")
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
    ''' Its key names StartNextHalfTerm, wording that does not appear in the Formatted text.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartNextHalfTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextHalfTerm")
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
    ''' Visible unless the hook answers Hide or returns an unhandled value.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartNextTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextTerm")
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
    ''' Byte from column StartDateOverrun of tblServiceType; the design-time value is 1.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOverrun")>
    Public ReadOnly Property ServiceType_StartDateOverrun As Byte
        Get

            'Design time values
            If Bootstrapper.IsDesignMode Then Return 1

            ' Reads the StartDateOverrun value of the linked service type.
            Return ServiceType_ServiceTypeLK?.StartDateOverrun

        End Get
    End Property

    ''' <summary>
    ''' Caption lookup: hook, then the "StartDateOverrun" key with default "Start Date Overrun".
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOverrun_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ServiceType_StartDateOverrun", str) = False Then
                str = XperiosLanguage.GetLanguageString("StartDateOverrun", "Start Date Overrun")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' A zero overrun is not hidden while creating; with Notspecified the field is always shown.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOverrun_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOverrun")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Single-character code from column InvoiceFrequency, limited by MaxLength 1; the design-time
    ''' "T" makes the Formatted text show "Termly" in the designer.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property ServiceType_InvoiceFrequency As String
        Get

            'Design time values
            If Bootstrapper.IsDesignMode Then Return "T"

            ' Returns Nothing when no service type is linked.
            Return ServiceType_ServiceTypeLK?.InvoiceFrequency

        End Get
    End Property
    ''' <summary>
    ''' Maps the one-letter code to display text unless the hook supplies its own.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Formatted As String
        Get
            Dim sh As String = ""

            ' A True return from the hook keeps its text and skips the mapping.
            If UserGetFormattedValue("ServiceType_InvoiceFrequency", sh) = False Then
                ' A missing code yields an empty string.
                If ServiceType_InvoiceFrequency Is Nothing Then
                    sh = ""
                Else
                    ' Example: "T" gives "Termly", "Y" gives "Yearly", and any other code such as
                    ' "M" gives "".
                    Select Case ServiceType_InvoiceFrequency
                        Case "T"
                            sh = "Termly"
                        Case "Y"
                            sh = "Yearly"
                        Case Else
                            sh = ""
                    End Select
                End If
            End If
            Return sh
        End Get
    End Property
    ''' <summary>
    ''' Caption lookup: hook, then the "InvoiceFrequency" key with default "Invoice Frequency".
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ServiceType_InvoiceFrequency", str) = False Then
                str = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Hook first; with no rule, hidden in Create mode while the code is Nothing or "", and shown
    ''' otherwise.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnums.Create
                            ' Compares the raw code, not the Formatted text, so an unmapped code
                            ' such as "M" still counts as filled.
                            If ServiceType_InvoiceFrequency = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the termly choice, decided by the hook alone with Notspecified meaning shown.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Termly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Termly")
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
    ''' Visibility of the yearly choice, with the same hook-only rule as the termly choice.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Yearly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Yearly")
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
    ''' Flag from column AutoSchedule of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoSchedule")>
    Public ReadOnly Property ServiceType_AutoSchedule As Boolean
        Get

            'Design time values
            If Bootstrapper.IsDesignMode Then Return False

            ' Reads the AutoSchedule flag of the linked service type.
            Return ServiceType_ServiceTypeLK?.AutoSchedule

        End Get
    End Property

    ''' <summary>
    ''' Caption lookup: hook, then the "AutoSchedule" key with default "Auto Schedule".
    ''' </summary>
    Public ReadOnly Property ServiceType_AutoSchedule_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ServiceType_AutoSchedule", str) = False Then
                str = XperiosLanguage.GetLanguageString("AutoSchedule", "Auto Schedule")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Shown unless the hook hides it; ViewMode never changes the result.
    ''' </summary>
    Public ReadOnly Property ServiceType_AutoSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AutoSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag from column ProgressActivitiesDiscountsReApply of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesDiscountsReApply")>
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply As Boolean
        Get

            'Design time values
            If Bootstrapper.IsDesignMode Then Return False

            ' Reads the discounts re-apply flag of the linked service type.
            Return ServiceType_ServiceTypeLK?.ProgressActivitiesDiscountsReApply

        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ServiceType_ProgressActivitiesDiscountsReApply", str) = False Then
                ' Default text "Progress Pupils Discounts Re Apply" under a key that says
                ' "Activities".
                str = XperiosLanguage.GetLanguageString("ProgressActivitiesDiscountsReApply", "Progress Pupils Discounts Re Apply")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Same hook-then-always-shown rule as the other flags.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesDiscountsReApply")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag from column IncludeTimeInOfferEmails of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "IncludeTimeInOfferEmails")>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails As Boolean
        Get

            'Design time values
            If Bootstrapper.IsDesignMode Then Return False

            ' Reads the IncludeTimeInOfferEmails flag of the linked service type.
            Return ServiceType_ServiceTypeLK?.IncludeTimeInOfferEmails

        End Get
    End Property

    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ServiceType_IncludeTimeInOfferEmails", str) = False Then
                ' Language key "IncludeTimeInOfferEmails" with default "Include Time In Offer
                ' Emails".
                str = XperiosLanguage.GetLanguageString("IncludeTimeInOfferEmails", "Include Time In Offer Emails")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Hook first; Notspecified shows the flag in any mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_IncludeTimeInOfferEmails")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag from column AllowOrganisations of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowOrganisations")>
    Public ReadOnly Property ServiceType_AllowOrganisations As Boolean
        Get

            'Design time values
            If Bootstrapper.IsDesignMode Then Return False

            ' Reads the AllowOrganisations flag of the linked service type.
            Return ServiceType_ServiceTypeLK?.AllowOrganisations

        End Get
    End Property

    ''' <summary>
    ''' Caption lookup: hook, then the "AllowOrganisations" key.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowOrganisations_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ServiceType_AllowOrganisations", str) = False Then
                str = XperiosLanguage.GetLanguageString("AllowOrganisations", "Allow Organisations")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Hidden only by a Hide answer or an unhandled enum value.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowOrganisations_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AllowOrganisations")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag from column AllowIndividuals of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowIndividuals")>
    Public ReadOnly Property ServiceType_AllowIndividuals As Boolean
        Get

            'Design time values
            If Bootstrapper.IsDesignMode Then Return False

            ' Reads the AllowIndividuals flag of the linked service type.
            Return ServiceType_ServiceTypeLK?.AllowIndividuals

        End Get
    End Property

    ''' <summary>
    ''' Caption lookup: hook, then the "AllowIndividuals" key with default "Allow Individuals".
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowIndividuals_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ServiceType_AllowIndividuals", str) = False Then
                str = XperiosLanguage.GetLanguageString("AllowIndividuals", "Allow Individuals")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Hook first; Notspecified shows the flag in every ViewMode, as for the other flags in this
    ''' region.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowIndividuals_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AllowIndividuals")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


End Class
