' Exposes settings from the group's linked service-type lookup to bound views as read-only
' properties. Most settings come as a set of value, _Label and _Visible properties, and the two
' coded fields also get _Formatted text. Each value getter returns a fixed sample in design mode;
' otherwise it reads ServiceType_ServiceTypeLK once and falls back to the property type's default
' when that lookup is missing. Labels and formatted text first ask the user override hooks and
' build their own text only when the hook returns False. Visibility asks UserCodeCheckVisibility
' first, and when nothing is specified it defers to ViewMode, where five fields are hidden in Edit
' mode when empty or zero.
Imports System.Data.Common
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityServiceViewModel

    ''' <summary>
    ''' Label text comes from a user override when UserGetLabelDsc returns True. Otherwise it comes
    ''' from the language store, with the English text passed as the default. Every _Label property
    ''' in this class follows this two-step pattern, so a change to the lookup order belongs in all
    ''' of them.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod_Label As String
        Get
            Dim UserLabel As String = ""
            ' The override key keeps the ServiceType_ prefix, while the language key in the next
            ' step drops it. The two lookups therefore use different names for the same field, and
            ' renaming one does not rename the other.
            If UserGetLabelDsc("ServiceType_ProgressActivitiesReminderPeriod", UserLabel) = False Then
                ' Reached only when no override label exists; the second argument is the English
                ' default text passed for the ProgressActivitiesReminderPeriod key.
                UserLabel = XperiosLanguage.GetLanguageString("ProgressActivitiesReminderPeriod", "Progress Pupils Reminder Period")
            End If
            Return UserLabel
        End Get
    End Property
    ''' <summary>
    ''' Visibility resolves in two stages. An explicit Hide or Show from UserCodeCheckVisibility
    ''' wins outright, and only Notspecified falls through to the ViewMode rule.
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
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' In Edit mode this field is hidden when the reminder period is zero:
                            ' a value of 0 hides it, while 3 shows it. Every other view mode shows
                            ' it whatever the value.
                            Return ServiceType_ProgressActivitiesReminderPeriod <> 0 'HideEmpty
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when UserCodeCheckVisibility returns something other than Hide, Show or
            ' Notspecified; such a result hides the field.
            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "ProgressActivitiesTimeLimit")>
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit As Byte
        Get
            ' In design mode this returns a fixed 1 without touching the lookup at all.
            If Bootstrapper.IsDesignMode = True Then Return 1
            ' The lookup is read once into a local. The null test and the member access then use
            ' the same instance, and the lookup getter runs only once per call.
            Dim lkModel = ServiceType_ServiceTypeLK
            ' The property type is Byte, so the Nothing branch converts to 0. A missing lookup and
            ' a stored 0 therefore look the same to callers.
            Return If(lkModel Is Nothing, Nothing, lkModel.ProgressActivitiesTimeLimit)
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit_Label As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("ServiceType_ProgressActivitiesTimeLimit", UserLabel) = False Then
                UserLabel = XperiosLanguage.GetLanguageString("ProgressActivitiesTimeLimit", "Progress Pupils Time Limit")
            End If
            Return UserLabel
        End Get
    End Property
    ''' <summary>
    ''' Unlike the reminder period, both view-mode branches here return True. When no user rule
    ''' applies, this field is shown in every mode, even when it is zero.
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
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True 'HideEmpty
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblServiceType", "StartDateOption")>
    Public ReadOnly Property ServiceType_StartDateOption As Byte
        Get
            ' The design-mode sample 1 sets only the lowest flag bit. If no override text applies,
            ' the formatted text in the designer reads Start ASAP.
            If Bootstrapper.IsDesignMode = True Then Return 1
            Dim lkModel = ServiceType_ServiceTypeLK
            ' For a Byte, Nothing becomes 0, which sets no flag bits. With no lookup, the
            ' formatted text is therefore empty unless an override supplies one.
            Return If(lkModel Is Nothing, Nothing, lkModel.StartDateOption)
        End Get
    End Property

    ''' <summary>
    ''' Treats the byte as bit flags: 1 is ASAP, 2 is term or half term, and 4 is next term. Set
    ''' flags are joined with And in that fixed order. For 5 (bits 1 and 4) the result is Start ASAP
    ''' And Start Next Term, and for 0 it is empty. Bits 8 and above are never tested, so 9 gives
    ''' only Start ASAP.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Formatted As String
        Get
                Dim UserValue As String = ""
                ' When the override hook returns True, UserValue is returned as it stands after
                ' the call, and none of the flag tests run.
                If UserGetFormattedValue("ServiceType_StartDateOption", UserValue) = False Then
                    ' Each flag test reads ServiceType_StartDateOption again, so the lookup getter
                    ' runs once per test.
                    If (ServiceType_StartDateOption And 1) <> 0 Then
                        ' The separator is added only when earlier text exists, so a single set
                        ' flag produces no leading And.
                        If UserValue <> "" Then
                            UserValue = UserValue & " And "
                        End If
                        UserValue = UserValue & "Start ASAP"
                    End If
                    ' Value 2 alone gives just Start of Term or Half Term, and 3 gives Start ASAP
                    ' And Start of Term or Half Term.
                    If (ServiceType_StartDateOption And 2) <> 0 Then
                        If UserValue <> "" Then
                            UserValue = UserValue & " And "
                        End If
                        UserValue = UserValue & "Start of Term or Half Term"
                    End If
                    ' Bit 4 is tested last, so its text always comes after any text from bits 1
                    ' and 2. For example, 6 gives Start of Term or Half Term And Start Next Term,
                    ' and 7 joins all three phrases.
                    If (ServiceType_StartDateOption And 4) <> 0 Then
                        If UserValue <> "" Then
                            UserValue = UserValue & " And "
                        End If
                        UserValue = UserValue & "Start Next Term"
                    End If
                End If
                Return UserValue
        End Get
    End Property
    Public ReadOnly Property ServiceType_StartDateOption_Label As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("ServiceType_StartDateOption", UserLabel) = False Then
                UserLabel = XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
            End If
            Return UserLabel
        End Get
    End Property
    ''' <summary>
    ''' This is the visibility of the whole option group. For Notspecified it shows in every view
    ''' mode, because both branches return True.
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
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True 'HideEmpty
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This is the visibility of the ASAP choice alone, the one matching flag 1 in the formatted
    ''' text. It has no ViewMode stage, so Notspecified shows it directly, whatever the current flag
    ''' value.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartASAP_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartASAP")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' As in the other visibility getters, an unrecognised result from
            ' UserCodeCheckVisibility hides this choice.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The half-term choice follows the same rule: shown on Show or Notspecified, in every view
    ''' mode, and whether or not flag 2 is set.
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
    ''' The next-term choice ignores the current StartDateOption bits, so it shows even when flag 4
    ''' is clear, unless the user rule says Hide.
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

    <VSEditor("tblServiceType", "StartDateOverrun")>
    Public ReadOnly Property ServiceType_StartDateOverrun As Byte
        Get
            ' In design mode this returns the sample 1. Outside it, a missing lookup reads as 0
            ' through the Byte conversion.
            If Bootstrapper.IsDesignMode = True Then Return 1
            Dim lkModel = ServiceType_ServiceTypeLK
            Return If(lkModel Is Nothing, Nothing, lkModel.StartDateOverrun)
        End Get
    End Property
    Public ReadOnly Property ServiceType_StartDateOverrun_Label As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("ServiceType_StartDateOverrun", UserLabel) = False Then
                UserLabel = XperiosLanguage.GetLanguageString("StartDateOverrun", "Start Date Overrun")
            End If
            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_StartDateOverrun_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOverrun")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Edit mode shows this field even when it is 0. The reminder period behaves
                    ' differently: it hides on 0.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True 'HideEmpty
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The one-character maximum on the attribute matches the single-letter codes T and Y that the
    ''' formatter below recognises.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property ServiceType_InvoiceFrequency As String
        Get
            ' The design-mode sample T formats as Termly, provided no override text applies.
            If Bootstrapper.IsDesignMode = True Then Return "T"
            Dim lkModel = ServiceType_ServiceTypeLK
            ' For a String property the Nothing branch stays Nothing, not an empty string, so
            ' callers receive a null code when no lookup is loaded.
            Return If(lkModel Is Nothing, Nothing, lkModel.InvoiceFrequency)
        End Get
    End Property

    ''' <summary>
    ''' Maps the stored code to display text: T gives Termly and Y gives Yearly. Any other code, an
    ''' empty string or Nothing gives an empty string.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Formatted As String
        Get
            Dim UserValue As String = ""
            If UserGetFormattedValue("ServiceType_InvoiceFrequency", UserValue) = False Then
                If ServiceType_InvoiceFrequency Is Nothing Then
                    UserValue = ""
                Else
                    ' Select Case evaluates ServiceType_InvoiceFrequency once and compares that
                    ' single value against each case.
                    Select Case ServiceType_InvoiceFrequency
                        Case "T" : UserValue = "Termly"
                        Case "Y" : UserValue = "Yearly"
                        ' An unlisted code such as M produces empty text rather than the raw code,
                        ' so it displays nothing.
                        Case Else : UserValue = ""
                    End Select
                End If
            End If
            Return UserValue
        End Get
    End Property
    Public ReadOnly Property ServiceType_InvoiceFrequency_Label As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("ServiceType_InvoiceFrequency", UserLabel) = False Then
                UserLabel = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            End If
            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_InvoiceFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' VB string comparison treats Nothing as equal to an empty string. In
                            ' Edit mode, a missing code and an empty code both hide the field,
                            ' while T or Y shows it.
                            Return ServiceType_InvoiceFrequency <> "" 'HideEmpty
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This is the visibility of the Termly choice alone. It skips the ViewMode stage, so
    ''' Notspecified shows it whatever code is currently stored.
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
    ''' The Yearly choice follows the same rule: shown on Show or Notspecified, and hidden on Hide
    ''' or any other result.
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

    <VSEditor("tblServiceType", "AutoSchedule")>
    Public ReadOnly Property ServiceType_AutoSchedule As Boolean
        Get
            ' Boolean settings return False in design mode. Outside it, the Nothing branch
            ' converts to False, so a missing lookup reads as the setting being off.
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim lkModel = ServiceType_ServiceTypeLK
            Return If(lkModel Is Nothing, Nothing, lkModel.AutoSchedule)
        End Get
    End Property
    Public ReadOnly Property ServiceType_AutoSchedule_Label As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("ServiceType_AutoSchedule", UserLabel) = False Then
                UserLabel = XperiosLanguage.GetLanguageString("AutoSchedule", "Auto Schedule")
            End If
            Return UserLabel
        End Get
    End Property
    ''' <summary>
    ''' Both the Edit branch and the other branch return True, so with no user rule this field is
    ''' always shown; only a user Hide or an unrecognised result removes it.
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
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True 'HideEmpty
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "ProgressActivitiesDiscountsReApply")>
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply As Boolean
        Get
            ' A missing lookup reads as False here, which callers cannot tell apart from a lookup
            ' whose setting is off.
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim lkModel = ServiceType_ServiceTypeLK
            Return If(lkModel Is Nothing, Nothing, lkModel.ProgressActivitiesDiscountsReApply)
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply_Label As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("ServiceType_ProgressActivitiesDiscountsReApply", UserLabel) = False Then
                UserLabel = XperiosLanguage.GetLanguageString("ProgressActivitiesDiscountsReApply", "Progress Pupils Discounts Re Apply")
            End If
            Return UserLabel
        End Get
    End Property
    ''' <summary>
    ''' With no user rule, this field shows in all view modes, whether the value is True or False.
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
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True 'HideEmpty
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "IncludeTimeInOfferEmails")>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim lkModel = ServiceType_ServiceTypeLK
            ' The local copy of the lookup means the null test and the property read see the same
            ' object, even if ServiceType_ServiceTypeLK changes between reads.
            Return If(lkModel Is Nothing, Nothing, lkModel.IncludeTimeInOfferEmails)
        End Get
    End Property
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Label As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("ServiceType_IncludeTimeInOfferEmails", UserLabel) = False Then
                UserLabel = XperiosLanguage.GetLanguageString("IncludeTimeInOfferEmails", "Include Time In Offer Emails")
            End If
            Return UserLabel
        End Get
    End Property
    ''' <summary>
    ''' The visibility rule matches the other Boolean settings: Hide and Show are explicit, and
    ''' Notspecified shows the field in any view mode.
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
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True 'HideEmpty
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblServiceType", "AllowOrganisations")>
    Public ReadOnly Property ServiceType_AllowOrganisations As Boolean
        Get
            ' Outside design mode, a group with no service-type lookup reports False for this
            ' setting.
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim lkModel = ServiceType_ServiceTypeLK
            Return If(lkModel Is Nothing, Nothing, lkModel.AllowOrganisations)
        End Get
    End Property
    Public ReadOnly Property ServiceType_AllowOrganisations_Label As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("ServiceType_AllowOrganisations", UserLabel) = False Then
                UserLabel = XperiosLanguage.GetLanguageString("AllowOrganisations", "Allow Organisations")
            End If
            Return UserLabel
        End Get
    End Property
    ''' <summary>
    ''' No empty check applies in Edit mode, because a Boolean always has a value to show.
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
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True 'HideEmpty
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblServiceType", "AllowIndividuals")>
    Public ReadOnly Property ServiceType_AllowIndividuals As Boolean
        Get
            ' Same read pattern as the other Boolean settings: design mode gives False, and a
            ' missing lookup gives False through conversion.
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim lkModel = ServiceType_ServiceTypeLK
            Return If(lkModel Is Nothing, Nothing, lkModel.AllowIndividuals)
        End Get
    End Property
    Public ReadOnly Property ServiceType_AllowIndividuals_Label As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("ServiceType_AllowIndividuals", UserLabel) = False Then
                UserLabel = XperiosLanguage.GetLanguageString("AllowIndividuals", "Allow Individuals")
            End If
            Return UserLabel
        End Get
    End Property
    ''' <summary>
    ''' Shown in every view mode unless the user rule says Hide, or returns a value this Select does
    ''' not handle.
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
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True 'HideEmpty
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblServiceType", "TeacherActivityType")>
    Public ReadOnly Property ServiceType_TeacherActivityType As Guid?
        Get
            ' Design mode returns a fixed parsed Guid rather than Nothing. In the designer, the
            ' Edit-mode empty test below therefore sees a value and shows the field.
            If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lkModel = ServiceType_ServiceTypeLK
            Return If(lkModel Is Nothing, Nothing, lkModel.TeacherActivityType)
        End Get
    End Property
    Public ReadOnly Property ServiceType_TeacherActivityType_Label As String
        Get
            Dim UserLabel As String = ""
            ' The override key again carries the ServiceType_ prefix, while the language key
            ' TeacherActivityType does not.
            If UserGetLabelDsc("ServiceType_TeacherActivityType", UserLabel) = False Then
                UserLabel = XperiosLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")
            End If
            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_TeacherActivityType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TeacherActivityType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' For a Guid?, the IsNot Nothing test checks whether a value is
                            ' present. Edit mode hides the field only when no Guid is set.
                            Return ServiceType_TeacherActivityType IsNot Nothing 'HideEmpty
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "SendNewApplicationToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail As Boolean
        Get
            ' Design mode and a missing lookup both give False, the same as a lookup with the
            ' email option switched off.
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim lkModel = ServiceType_ServiceTypeLK
            Return If(lkModel Is Nothing, Nothing, lkModel.SendNewApplicationToTeacherEmail)
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Label As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("ServiceType_SendNewApplicationToTeacherEmail", UserLabel) = False Then
                UserLabel = XperiosLanguage.GetLanguageString("SendNewApplicationToTeacherEmail", "Send New Application To Teacher Email")
            End If
            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Visible As Boolean
        Get
            ' Hide and Show override everything else, while Notspecified shows the field in both
            ' view-mode branches.
            Select Case UserCodeCheckVisibility("ServiceType_SendNewApplicationToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True 'HideEmpty
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "SendScheduleChangeEmail")>
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim lkModel = ServiceType_ServiceTypeLK
            ' The Nothing branch converts to False for this Boolean property, so callers never
            ' receive a null here.
            Return If(lkModel Is Nothing, Nothing, lkModel.SendScheduleChangeEmail)
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail_Label As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("ServiceType_SendScheduleChangeEmail", UserLabel) = False Then
                UserLabel = XperiosLanguage.GetLanguageString("SendScheduleChangeEmail", "Send Schedule Change Email")
            End If
            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail_Visible As Boolean
        Get
            ' The same two-stage rule as the other email settings, with no Edit-mode empty check.
            Select Case UserCodeCheckVisibility("ServiceType_SendScheduleChangeEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True 'HideEmpty
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblServiceType", "SendCancelEmail")>
    Public ReadOnly Property ServiceType_SendCancelEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim lkModel = ServiceType_ServiceTypeLK
            ' A missing lookup reports False, so code that tests this setting will treat a group
            ' without a service type as having the email off.
            Return If(lkModel Is Nothing, Nothing, lkModel.SendCancelEmail)
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendCancelEmail_Label As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("ServiceType_SendCancelEmail", UserLabel) = False Then
                UserLabel = XperiosLanguage.GetLanguageString("SendCancelEmail", "Send Cancel Email")
            End If
            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendCancelEmail_Visible As Boolean
        Get
            ' Shown unless the user rule says Hide, or returns a value outside the three handled
            ' cases.
            Select Case UserCodeCheckVisibility("ServiceType_SendCancelEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True 'HideEmpty
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "SendNewApplicationEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim lkModel = ServiceType_ServiceTypeLK
            ' As with the other flags, the value is read from the lookup instance captured on the
            ' line above.
            Return If(lkModel Is Nothing, Nothing, lkModel.SendNewApplicationEmail)
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendNewApplicationEmail_Label As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("ServiceType_SendNewApplicationEmail", UserLabel) = False Then
                UserLabel = XperiosLanguage.GetLanguageString("SendNewApplicationEmail", "Send New Application Email")
            End If
            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendNewApplicationEmail_Visible As Boolean
        Get
            ' No view mode hides this field on its own; only the user rule can.
            Select Case UserCodeCheckVisibility("ServiceType_SendNewApplicationEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True 'HideEmpty
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "WithdrawalRequestText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalRequestText As String
        Get
            ' Design mode returns a bracketed placeholder naming the field instead of reading the
            ' lookup.
            If Bootstrapper.IsDesignMode = True Then Return "(WithdrawalRequestText Value)"
            Dim lkModel = ServiceType_ServiceTypeLK
            ' A missing lookup leaves this text as Nothing, and the visibility check below treats
            ' that the same as an empty string.
            Return If(lkModel Is Nothing, Nothing, lkModel.WithdrawalRequestText)
        End Get
    End Property
    Public ReadOnly Property ServiceType_WithdrawalRequestText_Label As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("ServiceType_WithdrawalRequestText", UserLabel) = False Then
                ' The English default is passed alongside the key WithdrawalRequestText, and an
                ' override label from UserGetLabelDsc takes precedence over both.
                UserLabel = XperiosLanguage.GetLanguageString("WithdrawalRequestText", "Withdrawal Request Text")
            End If
            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_WithdrawalRequestText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_WithdrawalRequestText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' In VB, an empty text and Nothing both compare equal to an empty
                            ' string, so Edit mode hides the field in both cases. Any non-empty
                            ' text, even a single space, shows it.
                            Return ServiceType_WithdrawalRequestText <> "" 'HideEmpty
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The 4000 maximum on the attribute matches the withdrawal text above. Both long-text fields
    ''' share the same design-mode placeholder pattern and Edit-mode empty rule.
    ''' </summary>
    <VSEditor("tblServiceType", "SignTandCsText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_SignTandCsText As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(SignTandCsText Value)"
            Dim lkModel = ServiceType_ServiceTypeLK
            Return If(lkModel Is Nothing, Nothing, lkModel.SignTandCsText)
        End Get
    End Property
    Public ReadOnly Property ServiceType_SignTandCsText_Label As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("ServiceType_SignTandCsText", UserLabel) = False Then
                ' The default text is the key split into words as it stands. Either an override
                ' label or a language entry replaces it when present.
                UserLabel = XperiosLanguage.GetLanguageString("SignTandCsText", "Sign Tand Cs Text")
            End If
            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_SignTandCsText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SignTandCsText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' An empty or missing text hides this field in Edit mode, as with the
                            ' withdrawal text. Other view modes show it even when empty.
                            Return ServiceType_SignTandCsText <> "" 'HideEmpty
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblServiceType", "Requires2ndContact")>
    Public ReadOnly Property ServiceType_Requires2ndContact As Boolean
        Get
            ' Design mode gives False, and outside it a missing lookup gives False through the
            ' Boolean conversion of Nothing.
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim lkModel = ServiceType_ServiceTypeLK
            Return If(lkModel Is Nothing, Nothing, lkModel.Requires2ndContact)
        End Get
    End Property
    Public ReadOnly Property ServiceType_Requires2ndContact_Label As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("ServiceType_Requires2ndContact", UserLabel) = False Then
                UserLabel = XperiosLanguage.GetLanguageString("Requires2ndContact", "Requires 2nd Contact")
            End If
            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_Requires2ndContact_Visible As Boolean
        Get
            ' Only an explicit Hide, or an unhandled result, hides this field; both view-mode
            ' branches show it.
            Select Case UserCodeCheckVisibility("ServiceType_Requires2ndContact")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True 'HideEmpty
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblServiceType", "RequiresDoctorDetails")>
    Public ReadOnly Property ServiceType_RequiresDoctorDetails As Boolean
        Get
            ' Same read pattern as the other Boolean settings: one read of the lookup into a
            ' local, then a null test before the member access.
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim lkModel = ServiceType_ServiceTypeLK
            Return If(lkModel Is Nothing, Nothing, lkModel.RequiresDoctorDetails)
        End Get
    End Property
    ''' <summary>
    ''' The label uses the same override-then-language lookup as the others: the override key has
    ''' the ServiceType_ prefix, and the language key RequiresDoctorDetails does not.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Label As String
        Get
            Dim UserLabel As String = ""
            If UserGetLabelDsc("ServiceType_RequiresDoctorDetails", UserLabel) = False Then
                UserLabel = XperiosLanguage.GetLanguageString("RequiresDoctorDetails", "Requires Doctor Details")
            End If
            Return UserLabel
        End Get
    End Property
End Class
