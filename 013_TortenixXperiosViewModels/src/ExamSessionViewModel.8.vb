' Exposes fields of the session's service type record, read through ServiceType_ServiceTypeLK, as
' flat read-only properties that views can bind to. Most fields come as a set of three: a value
' getter that reads through the lookup and returns a fixed sample in design mode, a _Label getter
' that asks the UserGetLabelDsc hook first and falls back to XperiosLanguage, and a _Visible
' getter that asks UserCodeCheckVisibility first and otherwise applies a default rule based on
' ViewMode and whether the value is empty. StartDateOption and InvoiceFrequency also get
' _Formatted getters that turn a flag byte or a one-letter code into text, plus per-option
' visibility properties. Nothing here stores state; each getter recomputes from the lookup,
' ViewMode and the hooks every time it is read.
#Region "Generated Code"

#Region "Imports"
Imports Tortenix.Xperios.Core
#End Region

Partial Public Class ExamSessionViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityServiceViewModel

#Region "Service Provider Properties"


#Region "Service Type Properties"


    ''' <summary>
    ''' The attribute names the source table and column for this value. The type is a nullable Guid,
    ''' so when the lookup is absent the getter yields a Guid with no value instead of a default
    ''' Guid.
    ''' </summary>
    <VSEditor("tblServiceType", "ResourceServiceType")>
    Public ReadOnly Property ServiceType_ResourceServiceType As Nullable(Of Guid)
        Get
            ' In design mode a fixed parsed Guid is returned before the lookup is touched, so a
            ' designer can show the field without any record being loaded.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The null-conditional operator returns Nothing when ServiceType_ServiceTypeLK is
            ' Nothing, which becomes an empty nullable Guid here.
            Return ServiceType_ServiceTypeLK?.ResourceServiceType
        End Get
    End Property
    ''' <summary>
    ''' Every _Label property in this file follows the same two-step pattern: a per-field override
    ''' through UserGetLabelDsc, then a language lookup keyed by the column name.
    ''' </summary>
    Public ReadOnly Property ServiceType_ResourceServiceType_Label As String
        Get
            Dim data As String = ""
            ' NameOf passes the value property's own name as the key, so renaming the property
            ' keeps the override key in step. If the hook returns True, whatever it left in data
            ' is returned unchanged, including an empty string.
            If Not UserGetLabelDsc(NameOf(ServiceType_ResourceServiceType), data) Then
                ' The first argument is the language key and the second is the English text used
                ' when the key has no translation.
                data = XperiosLanguage.GetLanguageString("ResourceServiceType", "Resource Service Type")
            End If
            Return data
        End Get
    End Property
    ''' <summary>
    ''' Every _Visible property resolves in this order: an explicit Hide or Show from
    ''' UserCodeCheckVisibility wins, and only Notspecified falls through to the default rule based
    ''' on view mode and value.
    ''' </summary>
    Public ReadOnly Property ServiceType_ResourceServiceType_Visible As Boolean
        Get
            ' The hook receives the same NameOf key as the label hook, so one field name drives
            ' both overrides.
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_ResourceServiceType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Default rule: in Display mode an empty value hides the field. In any other view
                ' mode the field is shown even when empty.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Display Then
                        ' An empty nullable Guid counts as empty here. Example: Display mode with
                        ' no lookup returns False, while the same record in a non-Display mode
                        ' returns True.
                        If Not Me.ServiceType_ResourceServiceType.HasValue Then Return False
                    End If
                    Return True
            End Select
            ' This is reached only when the hook returns an enum value other than the three
            ' handled cases, and such a field is hidden.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Text column with MaxLength 4000 in its editor attribute. The getter itself does not truncate
    ''' or check length.
    ''' </summary>
    <VSEditor("tblServiceType", "AssignmentInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AssignmentInfo As String
        Get
            ' A bracketed sample string stands in for the text in design mode, so layouts show a
            ' non-empty value.
            If Bootstrapper.IsDesignMode Then Return "(AssignmentInfo Value)"
            ' Returns Nothing when the lookup is absent, and the column text otherwise.
            Return ServiceType_ServiceTypeLK?.AssignmentInfo
        End Get
    End Property
    ''' <summary>
    ''' The label key matches the column name, with a spaced English fallback.
    ''' </summary>
    Public ReadOnly Property ServiceType_AssignmentInfo_Label As String
        Get
            Dim data As String = ""
            If Not UserGetLabelDsc(NameOf(ServiceType_AssignmentInfo), data) Then
                data = XperiosLanguage.GetLanguageString("AssignmentInfo", "Assignment Info")
            End If
            Return data
        End Get
    End Property
    Public ReadOnly Property ServiceType_AssignmentInfo_Visible As Boolean
        Get
            ' The same hook-first resolution as the other text fields. Only the Notspecified
            ' branch looks at the value.
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_AssignmentInfo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Display Then
                        ' Visual Basic string equality treats Nothing as equal to "", so a missing
                        ' lookup and an empty column both hide the field in Display mode. Example:
                        ' AssignmentInfo of Nothing in Display mode returns False; "Bring ID"
                        ' returns True.
                        If Me.ServiceType_AssignmentInfo = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Another 4000-length text column read straight from the lookup with no transformation.
    ''' </summary>
    <VSEditor("tblServiceType", "ApplicationText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_ApplicationText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ApplicationText Value)"
            ' Nothing when the lookup is absent.
            Return ServiceType_ServiceTypeLK?.ApplicationText
        End Get
    End Property
    Public ReadOnly Property ServiceType_ApplicationText_Label As String
        Get
            Dim data As String = ""
            If Not UserGetLabelDsc(NameOf(ServiceType_ApplicationText), data) Then
                data = XperiosLanguage.GetLanguageString("ApplicationText", "Application Text")
            End If
            Return data
        End Get
    End Property
    Public ReadOnly Property ServiceType_ApplicationText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_ApplicationText))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Display Then
                        ' Hidden in Display mode when the text is Nothing or "", following the
                        ' same rule as AssignmentInfo.
                        If Me.ServiceType_ApplicationText = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Text column read through the lookup, with a placeholder in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "AcceptedText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AcceptedText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AcceptedText Value)"
            Return ServiceType_ServiceTypeLK?.AcceptedText
        End Get
    End Property
    Public ReadOnly Property ServiceType_AcceptedText_Label As String
        Get
            Dim data As String = ""
            If Not UserGetLabelDsc(NameOf(ServiceType_AcceptedText), data) Then
                data = XperiosLanguage.GetLanguageString("AcceptedText", "Accepted Text")
            End If
            Return data
        End Get
    End Property
    Public ReadOnly Property ServiceType_AcceptedText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_AcceptedText))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Display Then
                        ' The empty check means Display mode never shows a blank AcceptedText row.
                        If Me.ServiceType_AcceptedText = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Text column. Its visibility follows the same empty-text rule as the other 4000-length
    ''' fields.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferAcceptanceInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(OfferAcceptanceInfo Value)"
            Return ServiceType_ServiceTypeLK?.OfferAcceptanceInfo
        End Get
    End Property
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Label As String
        Get
            Dim data As String = ""
            If Not UserGetLabelDsc(NameOf(ServiceType_OfferAcceptanceInfo), data) Then
                data = XperiosLanguage.GetLanguageString("OfferAcceptanceInfo", "Offer Acceptance Info")
            End If
            Return data
        End Get
    End Property
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_OfferAcceptanceInfo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Display Then
                        ' Nothing and "" both count as empty under Visual Basic string comparison.
                        If Me.ServiceType_OfferAcceptanceInfo = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Text column with the same design-mode placeholder pattern.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalEmailText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalEmailText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WithdrawalEmailText Value)"
            Return ServiceType_ServiceTypeLK?.WithdrawalEmailText
        End Get
    End Property
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Label As String
        Get
            Dim data As String = ""
            If Not UserGetLabelDsc(NameOf(ServiceType_WithdrawalEmailText), data) Then
                data = XperiosLanguage.GetLanguageString("WithdrawalEmailText", "Withdrawal Email Text")
            End If
            Return data
        End Get
    End Property
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_WithdrawalEmailText))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Display Then
                        ' Hidden in Display mode when there is no withdrawal text.
                        If Me.ServiceType_WithdrawalEmailText = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Boolean column. In design mode the getter returns False without reading the lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "DirectPurchase")>
    Public ReadOnly Property ServiceType_DirectPurchase As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' The lookup value is converted to the non-nullable Boolean return type.
            Return ServiceType_ServiceTypeLK?.DirectPurchase
        End Get
    End Property
    Public ReadOnly Property ServiceType_DirectPurchase_Label As String
        Get
            Dim data As String = ""
            If Not UserGetLabelDsc(NameOf(ServiceType_DirectPurchase), data) Then
                data = XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
            End If
            Return data
        End Get
    End Property
    ''' <summary>
    ''' For Boolean fields the visibility default has no empty state to test.
    ''' </summary>
    Public ReadOnly Property ServiceType_DirectPurchase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_DirectPurchase))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This Display-mode block is empty, so under Notspecified a Boolean field is
                    ' shown in every view mode, whether its value is True or False.
                    If ViewMode = TortenixCoreEnums.ViewMode.Display Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Boolean column that follows the DirectPurchase pattern.
    ''' </summary>
    <VSEditor("tblServiceType", "UseOfferProcess")>
    Public ReadOnly Property ServiceType_UseOfferProcess As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.UseOfferProcess
        End Get
    End Property
    Public ReadOnly Property ServiceType_UseOfferProcess_Label As String
        Get
            Dim data As String = ""
            If Not UserGetLabelDsc(NameOf(ServiceType_UseOfferProcess), data) Then
                data = XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
            End If
            Return data
        End Get
    End Property
    Public ReadOnly Property ServiceType_UseOfferProcess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_UseOfferProcess))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No value test, so under Notspecified the flag is shown in every view mode.
                    If ViewMode = TortenixCoreEnums.ViewMode.Display Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Boolean column read through the lookup, returning False in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressSchedules")>
    Public ReadOnly Property ServiceType_ProgressSchedules As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.ProgressSchedules
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressSchedules_Label As String
        Get
            Dim data As String = ""
            If Not UserGetLabelDsc(NameOf(ServiceType_ProgressSchedules), data) Then
                data = XperiosLanguage.GetLanguageString("ProgressSchedules", "Progress Schedules")
            End If
            Return data
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressSchedules_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_ProgressSchedules))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This Display-mode block is empty, so a False value is still shown.
                    If ViewMode = TortenixCoreEnums.ViewMode.Display Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Boolean column with the same design-mode and visibility behaviour as the other flags.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivities")>
    Public ReadOnly Property ServiceType_ProgressActivities As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.ProgressActivities
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivities_Label As String
        Get
            Dim data As String = ""
            If Not UserGetLabelDsc(NameOf(ServiceType_ProgressActivities), data) Then
                data = XperiosLanguage.GetLanguageString("ProgressActivities", "Progress Activities")
            End If
            Return data
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivities_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_ProgressActivities))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Display Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Boolean column. In design mode the getter returns False.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesAutomatically")>
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.ProgressActivitiesAutomatically
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically_Label As String
        Get
            Dim data As String = ""
            If Not UserGetLabelDsc(NameOf(ServiceType_ProgressActivitiesAutomatically), data) Then
                data = XperiosLanguage.GetLanguageString("ProgressActivitiesAutomatically", "Progress Activities Automatically")
            End If
            Return data
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_ProgressActivitiesAutomatically))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This Display-mode block is empty, so the flag is visible under Notspecified
                    ' in every mode.
                    If ViewMode = TortenixCoreEnums.ViewMode.Display Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Integer column. In design mode the getter returns 1, a non-zero sample, so the Display-mode
    ''' zero rule below does not hide it.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesReminderPeriod")>
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod As Int32
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' The lookup value is converted to the Int32 return type.
            Return ServiceType_ServiceTypeLK?.ProgressActivitiesReminderPeriod
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod_Label As String
        Get
            Dim data As String = ""
            If Not UserGetLabelDsc(NameOf(ServiceType_ProgressActivitiesReminderPeriod), data) Then
                data = XperiosLanguage.GetLanguageString("ProgressActivitiesReminderPeriod", "Progress Activities Reminder Period")
            End If
            Return data
        End Get
    End Property
    ''' <summary>
    ''' This is the only numeric field here whose default visibility depends on its value.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_ProgressActivitiesReminderPeriod))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Display Then
                        ' Zero counts as empty for this integer. Example: a period of 0 in Display
                        ' mode returns False, a period of 7 returns True, and a period of 0 in a
                        ' non-Display mode returns True.
                        If Me.ServiceType_ProgressActivitiesReminderPeriod = 0 Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Byte column. Unlike the reminder period, its visibility has no zero test, so a limit of 0 is
    ''' still shown in Display mode.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesTimeLimit")>
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit As [Byte]
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' The lookup value is converted to Byte.
            Return ServiceType_ServiceTypeLK?.ProgressActivitiesTimeLimit
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit_Label As String
        Get
            Dim data As String = ""
            If Not UserGetLabelDsc(NameOf(ServiceType_ProgressActivitiesTimeLimit), data) Then
                data = XperiosLanguage.GetLanguageString("ProgressActivitiesTimeLimit", "Progress Activities Time Limit")
            End If
            Return data
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_ProgressActivitiesTimeLimit))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This Display-mode block is empty, so the value never hides this field under
                    ' Notspecified.
                    If ViewMode = TortenixCoreEnums.ViewMode.Display Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Byte column read as a set of bit flags by ServiceType_StartDateOption_Formatted: bit 1, bit
    ''' 2 and bit 4 each add one phrase.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOption")>
    Public ReadOnly Property ServiceType_StartDateOption As [Byte]
        Get
            ' In design mode the getter returns 1, which formats as the single phrase for bit 1.
            If Bootstrapper.IsDesignMode Then Return 1
            Return ServiceType_ServiceTypeLK?.StartDateOption
        End Get
    End Property
    ''' <summary>
    ''' Builds display text from the flag byte unless UserGetFormattedValue supplies its own text
    ''' for this field.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Formatted As String
        Get
            Dim data As String = ""
            ' When the hook returns True, its text in data is returned and the bit decoding is
            ' skipped.
            If Not UserGetFormattedValue(NameOf(ServiceType_StartDateOption), data) Then
                ' The bitwise And yields a non-zero byte when the bit is set, and the If treats
                ' non-zero as True. Example: 5 (bits 1 and 4) gives "Start ASAP And Start Next
                ' Term"; 3 gives "Start ASAP And Start of Term or Half Term".
                If ServiceType_StartDateOption And 1 Then
                    ' The separator is added only when a phrase already exists, so a single flag
                    ' never gets a leading " And ".
                    If data <> "" Then data &= " And "
                    data &= "Start ASAP"
                End If
                ' Bit 2 adds its phrase after any bit-1 phrase, so phrases always follow bit
                ' order, not the order in which the flags were set.
                If ServiceType_StartDateOption And 2 Then
                    If data <> "" Then data &= " And "
                    data &= "Start of Term or Half Term"
                End If
                ' Bit 4 is the highest bit tested. Higher bits add nothing, so a value of 8 or 0
                ' formats as "".
                If ServiceType_StartDateOption And 4 Then
                    If data <> "" Then data &= " And "
                    data &= "Start Next Term"
                End If
            End If
            Return data
        End Get
    End Property
    Public ReadOnly Property ServiceType_StartDateOption_Label As String
        Get
            Dim data As String = ""
            If Not UserGetLabelDsc(NameOf(ServiceType_StartDateOption), data) Then
                data = XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
            End If
            Return data
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the whole option field. Its Display-mode block is empty, so a value of 0 does
    ''' not hide it.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_StartDateOption))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Display Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Per-option visibility uses a literal string key instead of NameOf, so the key text must
    ''' match exactly what the UserCodeCheckVisibility hook checks for.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartASAP_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartASAP")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Option-level properties have no view-mode or value check, so Notspecified
                    ' always shows the option.
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same pattern for another start-date option, keyed by its own literal string.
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
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same pattern for the next-term option. An unhandled hook result still falls through to
    ''' False.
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
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Byte column. In design mode it returns 1, and its visibility has no zero test.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOverrun")>
    Public ReadOnly Property ServiceType_StartDateOverrun As [Byte]
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return ServiceType_ServiceTypeLK?.StartDateOverrun
        End Get
    End Property
    Public ReadOnly Property ServiceType_StartDateOverrun_Label As String
        Get
            Dim data As String = ""
            If Not UserGetLabelDsc(NameOf(ServiceType_StartDateOverrun), data) Then
                data = XperiosLanguage.GetLanguageString("StartDateOverrun", "Start Date Overrun")
            End If
            Return data
        End Get
    End Property
    Public ReadOnly Property ServiceType_StartDateOverrun_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_StartDateOverrun))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This Display-mode block is empty, so a value of 0 stays visible.
                    If ViewMode = TortenixCoreEnums.ViewMode.Display Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' One-character code column. In design mode it returns "T", which
    ''' ServiceType_InvoiceFrequency_Formatted shows as "Termly".
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property ServiceType_InvoiceFrequency As String
        Get
            If Bootstrapper.IsDesignMode Then Return "T"
            ' Nothing when the lookup is absent. The code is returned as stored, without trimming.
            Return ServiceType_ServiceTypeLK?.InvoiceFrequency
        End Get
    End Property
    ''' <summary>
    ''' Maps the stored code to display text unless UserGetFormattedValue supplies text for this
    ''' field.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Formatted As String
        Get
            Dim data As String = ""
            If Not UserGetFormattedValue(NameOf(ServiceType_InvoiceFrequency), data) Then
                ' The Nothing check comes before the Select, so a missing lookup formats as ""
                ' instead of reaching the Case comparisons.
                If Me.ServiceType_InvoiceFrequency Is Nothing Then Return ""
                ' Exact matches only. Example: "T" gives "Termly" and "Y" gives "Yearly".
                Select Case Me.ServiceType_InvoiceFrequency
                    Case "T" : Return "Termly"
                    Case "Y" : Return "Yearly"
                End Select
                ' Any other code, including "", formats as "" instead of raising an error.
                Return ""
            End If
            ' Reached only when the hook returned True. The hook's text is passed through
            ' unchanged.
            Return data
        End Get
    End Property
    Public ReadOnly Property ServiceType_InvoiceFrequency_Label As String
        Get
            Dim data As String = ""
            If Not UserGetLabelDsc(NameOf(ServiceType_InvoiceFrequency), data) Then
                data = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            End If
            Return data
        End Get
    End Property
    Public ReadOnly Property ServiceType_InvoiceFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_InvoiceFrequency))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Display Then
                        ' In Display mode a Nothing or empty code hides the field. An unknown code
                        ' such as "M" stays visible even though its formatted text is "".
                        If Me.ServiceType_InvoiceFrequency = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Per-code visibility keyed by a literal string. Like the start-date options, it has no
    ''' dependence on view mode.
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
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The same pattern for the yearly code. Notspecified shows it and an unhandled enum value
    ''' hides it.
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
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Boolean column. In design mode it returns False without reading the lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoSchedule")>
    Public ReadOnly Property ServiceType_AutoSchedule As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.AutoSchedule
        End Get
    End Property
    Public ReadOnly Property ServiceType_AutoSchedule_Label As String
        Get
            Dim data As String = ""
            If Not UserGetLabelDsc(NameOf(ServiceType_AutoSchedule), data) Then
                data = XperiosLanguage.GetLanguageString("AutoSchedule", "Auto Schedule")
            End If
            Return data
        End Get
    End Property
    Public ReadOnly Property ServiceType_AutoSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_AutoSchedule))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This Display-mode block is empty, so the flag is shown in every mode under
                    ' Notspecified.
                    If ViewMode = TortenixCoreEnums.ViewMode.Display Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Boolean column with a spaced English label fallback built from its name.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesDiscountsReApply")>
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.ProgressActivitiesDiscountsReApply
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply_Label As String
        Get
            Dim data As String = ""
            If Not UserGetLabelDsc(NameOf(ServiceType_ProgressActivitiesDiscountsReApply), data) Then
                data = XperiosLanguage.GetLanguageString("ProgressActivitiesDiscountsReApply", "Progress Activities Discounts Re Apply")
            End If
            Return data
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_ProgressActivitiesDiscountsReApply))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This Display-mode block is empty, so under Notspecified this Boolean is
                    ' always visible, matching the other flags in this file.
                    If ViewMode = TortenixCoreEnums.ViewMode.Display Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

End Class

#End Region
