' Exposes read-only, display-ready views of the service type linked to a booking line, with one
' group of properties per service-type column. Each value getter reads from
' ServiceType_ServiceTypeLK, returns a fixed sample in design mode, and returns a type default
' when no lookup is loaded. The _Label getters take a user override from UserGetLabelDsc before
' falling back to a language string, and the _Formatted getters turn coded values into text. The
' _Visible getters let UserCodeCheckVisibility decide first and only then apply ViewMode rules.
' The properties keep no state of their own, so each read reflects the current lookup and user
' settings.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Language
Imports Tortenix.Xperios.Models
Partial Public Class BookingLineViewModel


#Region "LK_ServiceType"

    ''' <summary>
    ''' Visibility is decided in two stages. An explicit Hide or Show from UserCodeCheckVisibility
    ''' wins outright, and only Notspecified falls through to the ViewMode rules. Here the ViewMode
    ''' stage has no special case, so Notspecified means visible in every mode. The other
    ''' field-level _Visible getters in this region use the same shape with their own key.
    ''' </summary>
    Public ReadOnly Property ServiceType_UseOfferProcess_Visible As Boolean
        Get
            ' The key is the property name without the _Visible suffix, the same name used for
            ' UserGetLabelDsc, so per-user settings address a field's label and visibility by one
            ' name.
            Select Case UserCodeCheckVisibility("ServiceType_UseOfferProcess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This Select holds only Case Else, so it always yields True. It has the same
                    ' shape as the getters for the reminder period, invoice frequency and teacher
                    ' activity type, which put an Add-mode case ahead of Case Else.
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                ' Any result other than the three named members hides the field, so an unexpected
                ' enum value resolves to hidden rather than shown.
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Value getters in this region share one shape. In design mode they return a fixed sample,
    ''' with no lookup they return the type's default, and otherwise they pass the lookup's column
    ''' through unchanged. The attribute names tblServiceType and the column each getter mirrors.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressSchedules")>
    Public ReadOnly Property ServiceType_ProgressSchedules As Boolean '@(XperiosType="Check")
        Get
            ' The design-mode check comes first, so in a designer the lookup is never read and
            ' cannot be the cause of a failure there.
            If Bootstrapper.IsDesignMode Then Return False
            ' For Boolean columns both fallbacks are False, so a missing service type reads the
            ' same as an unticked box.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return Me.ServiceType_ServiceTypeLK.ProgressSchedules
        End Get
    End Property
    ''' <summary>
    ''' A user-specific label from UserGetLabelDsc takes priority. When there is none, the text
    ''' comes from XperiosLanguage, keyed by the column name without the ServiceType_ prefix, with
    ''' the English phrase as the default. The override key keeps the prefix, so the two lookups use
    ''' different keys for the same field.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressSchedules_Label As String
        Get
            Dim lb As String = ""
            ' lb is handed to the call and is returned only when the call answers True; otherwise
            ' its value is discarded and the language string is used.
            If Me.UserGetLabelDsc("ServiceType_ProgressSchedules", lb) Then Return lb
            Return XperiosLanguage.GetLanguageString("ProgressSchedules", "Progress Schedules")
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressSchedules_Visible As Boolean '@(XperiosType="Check")
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressSchedules")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "ProgressActivities")>
    Public ReadOnly Property ServiceType_ProgressActivities As Boolean '@(XperiosType="Check")
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return Me.ServiceType_ServiceTypeLK.ProgressActivities
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivities_Label As String
        Get
            Dim lb As String = ""
            If Me.UserGetLabelDsc("ServiceType_ProgressActivities", lb) Then Return lb
            Return XperiosLanguage.GetLanguageString("ProgressActivities", "Progress Activities")
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivities_Visible As Boolean '@(XperiosType="Check")
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivities")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' In design mode this returns False like the other Boolean columns, so designer previews show
    ''' the box unticked whatever the data holds.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesAutomatically")>
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically As Boolean '@(XperiosType="Check")
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return Me.ServiceType_ServiceTypeLK.ProgressActivitiesAutomatically
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically_Label As String
        Get
            Dim lb As String = ""
            If Me.UserGetLabelDsc("ServiceType_ProgressActivitiesAutomatically", lb) Then Return lb
            Return XperiosLanguage.GetLanguageString("ProgressActivitiesAutomatically", "Progress Activities Automatically")
        End Get
    End Property
    ''' <summary>
    ''' This is decided on its own key and does not depend on
    ''' ServiceType_ProgressActivities_Visible, so this box can be shown while the
    ''' ProgressActivities box is hidden.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically_Visible As Boolean  '@(XperiosType="Check")
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesAutomatically")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Because the type is Integer, this getter cannot carry Nothing. Return Nothing yields 0, so a
    ''' missing lookup and a stored period of zero look the same to callers. Design mode returns 1,
    ''' a non-zero sample.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesReminderPeriod")>
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod As Integer '@(XperiosType="integer")
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Example: with no service type loaded, this returns 0, which the matching _Visible
            ' getter then treats as empty in Add mode.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.ProgressActivitiesReminderPeriod
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod_Label As String
        Get
            Dim lb As String = ""
            If Me.UserGetLabelDsc("ServiceType_ProgressActivitiesReminderPeriod", lb) Then Return lb
            Return XperiosLanguage.GetLanguageString("ProgressActivitiesReminderPeriod", "Progress Activities Reminder Period")
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesReminderPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' In Add mode the field is hidden when the period equals Nothing, which
                        ' for an Integer means 0. Example: no lookup gives 0, so the field is
                        ' hidden, while a period of 7 shows it. In every other mode it is shown.
                        ' An explicit Show or Hide from UserCodeCheckVisibility is returned before
                        ' this rule is reached.
                        Case TortenixCoreEnums.ViewModeEnum.Add : If Me.ServiceType_ProgressActivitiesReminderPeriod = Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The type is Byte, so Return Nothing becomes 0 when no lookup exists, and callers see the
    ''' same 0 for a stored zero. Design mode supplies 1.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesTimeLimit")>
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit As Byte '@(XperiosType="select")
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.ProgressActivitiesTimeLimit
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit_Label As String
        Get
            Dim lb As String = ""
            If Me.UserGetLabelDsc("ServiceType_ProgressActivitiesTimeLimit", lb) Then Return lb
            Return XperiosLanguage.GetLanguageString("ProgressActivitiesTimeLimit", "Progress Activities Time Limit")
        End Get
    End Property
    ''' <summary>
    ''' There is no Add-mode rule here, so a zero time limit stays visible in every view mode,
    ''' unlike the reminder period.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit_Visible As Boolean '@(XperiosType="select")
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesTimeLimit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' StartDateOption holds a bit set that the _Formatted getter tests with And against
    ''' ServiceTypeModel.StartDateOptionEnum members. Returning Nothing yields 0, so a missing
    ''' lookup reads as no flags set. Design mode supplies 1, a non-zero value for the formatter to
    ''' render.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOption")>
    Public ReadOnly Property ServiceType_StartDateOption As Byte '@(XperiosType="flags")
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.StartDateOption
        End Get
    End Property
    ''' <summary>
    ''' A user-supplied formatted value wins. Otherwise the text tests three flags in a fixed order,
    ''' ASAP, half term and next term, and joins each one that is set with " And ". Example: with
    ''' the StartASAP and StartNextTerm bits set, the result is "Start ASAP And Start Next Term". A
    ''' value of 0 or a missing lookup gives no phrases, and bits outside the three flags are
    ''' ignored. Unlike the labels, these phrases are not passed through XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Formatted As String
        Get
            Dim lb As String = ""
            If Me.UserGetFormattedValue("ServiceType_StartDateOption", lb) Then Return lb
            ' The text is built on lb rather than on a fresh string, so the separator checks below
            ' depend on whatever lb holds at this point.
            Dim str_StartDateOption As String = lb
            If (Me.ServiceType_StartDateOption And ServiceTypeModel.StartDateOptionEnum.StartASAP) <> 0 Then
                ' The separator is added only after something is already in the string, so a
                ' single set flag gives its phrase with no leading " And ".
                If str_StartDateOption <> "" Then str_StartDateOption += " And "
                str_StartDateOption += "Start ASAP"
            End If
            If (Me.ServiceType_StartDateOption And ServiceTypeModel.StartDateOptionEnum.StartNextHalfTerm) <> 0 Then
                If str_StartDateOption <> "" Then str_StartDateOption += " And "
                str_StartDateOption += "Start of Term or Half Term"
            End If
            If (Me.ServiceType_StartDateOption And ServiceTypeModel.StartDateOptionEnum.StartNextTerm) <> 0 Then
                If str_StartDateOption <> "" Then str_StartDateOption += " And "
                str_StartDateOption += "Start Next Term"
            End If
            Return str_StartDateOption
        End Get
    End Property
    Public ReadOnly Property ServiceType_StartDateOption_Label As String
        Get
            Dim lb As String = ""
            If Me.UserGetLabelDsc("ServiceType_StartDateOption", lb) Then Return lb
            Return XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
        End Get
    End Property
    ''' <summary>
    ''' This getter governs the field as a whole. The three per-option getters below are checked on
    ''' their own keys, and a Hide here does not change their results.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Visible As Boolean '@(XperiosType="flags")
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The per-option getters for the three start dates have no ViewMode stage. Notspecified always
    ''' shows the option, and only Hide or an unrecognised result removes it. Each option uses its
    ''' own key, so one option can be hidden while the others stay visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartASAP_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartASAP")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ServiceType_StartDateOption_StartNextHalfTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextHalfTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ServiceType_StartDateOption_StartNextTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This is a Byte column, so a missing lookup returns 0 through Nothing, and the design-mode
    ''' sample is 1.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOverrun")>
    Public ReadOnly Property ServiceType_StartDateOverrun As Byte '@(XperiosType="select")
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.StartDateOverrun
        End Get
    End Property
    Public ReadOnly Property ServiceType_StartDateOverrun_Label As String
        Get
            Dim lb As String = ""
            If Me.UserGetLabelDsc("ServiceType_StartDateOverrun", lb) Then Return lb
            Return XperiosLanguage.GetLanguageString("StartDateOverrun", "Start Date Overrun")
        End Get
    End Property
    Public ReadOnly Property ServiceType_StartDateOverrun_Visible As Boolean '@(XperiosType="select")
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOverrun")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This is a string column limited to one character by the attribute's MaxLength. Unlike the
    ''' numeric getters, Return Nothing here gives a real Nothing reference, which the _Formatted
    ''' and _Visible getters each handle.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property ServiceType_InvoiceFrequency As String '@(XperiosType="select" MaxLength="1")
        Get
            ' The design-mode sample "T" is one of the two codes the _Formatted getter translates,
            ' so previews show Termly.
            If Bootstrapper.IsDesignMode Then Return "T"
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.InvoiceFrequency
        End Get
    End Property
    ''' <summary>
    ''' After any user override, the one-character code maps to text: T gives Termly, Y gives
    ''' Yearly, and any other value, including an empty string, gives an empty result. Like the
    ''' start-date text, these words are fixed in code rather than looked up through
    ''' XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Formatted As String
        Get
            Dim lb As String = ""
            If Me.UserGetFormattedValue("ServiceType_InvoiceFrequency", lb) Then Return lb
            ' This early return makes a missing lookup yield "" before the code is examined.
            If Me.ServiceType_InvoiceFrequency Is Nothing Then Return ""
            Select Case Me.ServiceType_InvoiceFrequency
                Case "T" : Return "Termly"
                Case "Y" : Return "Yearly"
                Case Else : Return ""
            End Select
        End Get
    End Property
    Public ReadOnly Property ServiceType_InvoiceFrequency_Label As String
        Get
            Dim lb As String = ""
            If Me.UserGetLabelDsc("ServiceType_InvoiceFrequency", lb) Then Return lb
            Return XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
        End Get
    End Property
    Public ReadOnly Property ServiceType_InvoiceFrequency_Visible As Boolean '@(XperiosType="select" MaxLength="1")
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' In Add mode the field is hidden when the code equals "". Because VB
                        ' string comparison treats Nothing as equal to "", a missing lookup hides
                        ' it too. Example: the code "Y" shows the field, and no service type hides
                        ' it. Outside Add mode the field is always shown.
                        Case TortenixCoreEnums.ViewModeEnum.Add : If Me.ServiceType_InvoiceFrequency = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The Termly and Yearly per-choice getters mirror the start-date option getters: there is no
    ''' ViewMode stage, so each choice is visible unless UserCodeCheckVisibility returns Hide or a
    ''' value outside Show and Notspecified.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Termly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Termly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ServiceType_InvoiceFrequency_Yearly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Yearly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "AutoSchedule")>
    Public ReadOnly Property ServiceType_AutoSchedule As Boolean '@(XperiosType="Check")
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return Me.ServiceType_ServiceTypeLK.AutoSchedule
        End Get
    End Property
    Public ReadOnly Property ServiceType_AutoSchedule_Label As String
        Get
            Dim lb As String = ""
            If Me.UserGetLabelDsc("ServiceType_AutoSchedule", lb) Then Return lb
            Return XperiosLanguage.GetLanguageString("AutoSchedule", "Auto Schedule")
        End Get
    End Property
    Public ReadOnly Property ServiceType_AutoSchedule_Visible As Boolean '@(XperiosType="Check")
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AutoSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "ProgressActivitiesDiscountsReApply")>
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply As Boolean '@(XperiosType="Check")
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return Me.ServiceType_ServiceTypeLK.ProgressActivitiesDiscountsReApply
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply_Label As String
        Get
            Dim lb As String = ""
            If Me.UserGetLabelDsc("ServiceType_ProgressActivitiesDiscountsReApply", lb) Then Return lb
            Return XperiosLanguage.GetLanguageString("ProgressActivitiesDiscountsReApply", "Progress Activities Discounts Re Apply")
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply_Visible As Boolean '@(XperiosType="Check")
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesDiscountsReApply")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "IncludeTimeInOfferEmails")>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails As Boolean '@(XperiosType="Check")
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return Me.ServiceType_ServiceTypeLK.IncludeTimeInOfferEmails
        End Get
    End Property
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Label As String
        Get
            Dim lb As String = ""
            If Me.UserGetLabelDsc("ServiceType_IncludeTimeInOfferEmails", lb) Then Return lb
            Return XperiosLanguage.GetLanguageString("IncludeTimeInOfferEmails", "Include Time In Offer Emails")
        End Get
    End Property
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Visible As Boolean '@(XperiosType="Check")
        Get
            Select Case UserCodeCheckVisibility("ServiceType_IncludeTimeInOfferEmails")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' AllowOrganisations and AllowIndividuals are read independently from the lookup. Nothing here
    ''' relates them, so both can be True or both False at once.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowOrganisations")>
    Public ReadOnly Property ServiceType_AllowOrganisations As Boolean '@(XperiosType="Check")
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return Me.ServiceType_ServiceTypeLK.AllowOrganisations
        End Get
    End Property
    Public ReadOnly Property ServiceType_AllowOrganisations_Label As String
        Get
            Dim lb As String = ""
            If Me.UserGetLabelDsc("ServiceType_AllowOrganisations", lb) Then Return lb
            Return XperiosLanguage.GetLanguageString("AllowOrganisations", "Allow Organisations")
        End Get
    End Property
    Public ReadOnly Property ServiceType_AllowOrganisations_Visible As Boolean '@(XperiosType="Check")
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AllowOrganisations")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "AllowIndividuals")>
    Public ReadOnly Property ServiceType_AllowIndividuals As Boolean '@(XperiosType="Check")
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return Me.ServiceType_ServiceTypeLK.AllowIndividuals
        End Get
    End Property
    Public ReadOnly Property ServiceType_AllowIndividuals_Label As String
        Get
            Dim lb As String = ""
            If Me.UserGetLabelDsc("ServiceType_AllowIndividuals", lb) Then Return lb
            Return XperiosLanguage.GetLanguageString("AllowIndividuals", "Allow Individuals")
        End Get
    End Property
    Public ReadOnly Property ServiceType_AllowIndividuals_Visible As Boolean '@(XperiosType="Check")
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AllowIndividuals")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The type is Nullable(Of Guid), so, unlike the Integer and Byte getters, a missing lookup
    ''' yields a genuine Nothing. The lookup's own value passes through unchanged, whether it holds
    ''' a Guid or Nothing. Design mode returns a parsed Guid rather than Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "TeacherActivityType")>
    Public ReadOnly Property ServiceType_TeacherActivityType As System.Nullable(Of Guid) '@(XperiosType="select")
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.TeacherActivityType
        End Get
    End Property
    Public ReadOnly Property ServiceType_TeacherActivityType_Label As String
        Get
            Dim lb As String = ""
            If Me.UserGetLabelDsc("ServiceType_TeacherActivityType", lb) Then Return lb
            Return XperiosLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")
        End Get
    End Property
    Public ReadOnly Property ServiceType_TeacherActivityType_Visible As Boolean '@(XperiosType="select")
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TeacherActivityType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' Here the Add-mode test is Is Nothing, which covers both a missing lookup
                        ' and a lookup whose TeacherActivityType is unset; any Guid value shows
                        ' the field. Outside Add mode the field is always shown.
                        Case TortenixCoreEnums.ViewModeEnum.Add : If Me.ServiceType_TeacherActivityType Is Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Each email flag in this group is read straight from the lookup with no link to the others.
    ''' SendNewApplicationToTeacherEmail and SendNewApplicationEmail come from separate columns, so
    ''' one being True says nothing about the other.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail As Boolean '@(XperiosType="Check")
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return Me.ServiceType_ServiceTypeLK.SendNewApplicationToTeacherEmail
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Label As String
        Get
            Dim lb As String = ""
            If Me.UserGetLabelDsc("ServiceType_SendNewApplicationToTeacherEmail", lb) Then Return lb
            Return XperiosLanguage.GetLanguageString("SendNewApplicationToTeacherEmail", "Send New Application To Teacher Email")
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Visible As Boolean '@(XperiosType="Check")
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendNewApplicationToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "SendScheduleChangeEmail")>
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail As Boolean '@(XperiosType="Check")
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return Me.ServiceType_ServiceTypeLK.SendScheduleChangeEmail
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail_Label As String
        Get
            Dim lb As String = ""
            If Me.UserGetLabelDsc("ServiceType_SendScheduleChangeEmail", lb) Then Return lb
            Return XperiosLanguage.GetLanguageString("SendScheduleChangeEmail", "Send Schedule Change Email")
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail_Visible As Boolean '@(XperiosType="Check")
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendScheduleChangeEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Like the other Boolean getters, this falls back to False both in design mode and when no
    ''' service type is loaded, so callers cannot tell a missing lookup from a cleared flag.
    ''' </summary>
    <VSEditor("tblServiceType", "SendCancelEmail")>
    Public ReadOnly Property ServiceType_SendCancelEmail As Boolean '@(XperiosType="Check")
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return Me.ServiceType_ServiceTypeLK.SendCancelEmail
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendCancelEmail_Label As String
        Get
            Dim lb As String = ""
            If Me.UserGetLabelDsc("ServiceType_SendCancelEmail", lb) Then Return lb
            Return XperiosLanguage.GetLanguageString("SendCancelEmail", "Send Cancel Email")
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendCancelEmail_Visible As Boolean '@(XperiosType="Check")
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendCancelEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "SendNewApplicationEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationEmail As Boolean '@(XperiosType="Check")
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return Me.ServiceType_ServiceTypeLK.SendNewApplicationEmail
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendNewApplicationEmail_Label As String
        Get
            Dim lb As String = ""
            If Me.UserGetLabelDsc("ServiceType_SendNewApplicationEmail", lb) Then Return lb
            Return XperiosLanguage.GetLanguageString("SendNewApplicationEmail", "Send New Application Email")
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendNewApplicationEmail_Visible As Boolean '@(XperiosType="Check")
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendNewApplicationEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute caps this HTML text at 4000 characters. Design mode returns a placeholder
    ''' naming the column, a missing lookup returns Nothing, and otherwise the text is returned
    ''' exactly as the lookup holds it, with no formatting step in between.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalRequestText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalRequestText As String '@(XperiosType="html" MaxLength="4000")
        Get
            If Bootstrapper.IsDesignMode Then Return "(WithdrawalRequestText Value)"
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.WithdrawalRequestText
        End Get
    End Property

#End Region


End Class
