' Exposes settings of the service type linked to a service request as read-only properties on the
' request's view model, each read through ServiceType_ServiceTypeLK. Most settings come as a
' family: a value getter, a _Label whose text a user hook can override before a language-string
' default applies, and a _Visible whose result a user-code visibility check can override before a
' built-in rule applies. Coded settings also get a _Formatted text and a _Visible flag for each
' option. While Bootstrapper.IsDesignMode is True, every value getter returns a fixed sample. When
' no service type is linked, each getter returns a default (False, 0 or Nothing) instead of
' reading a missing lookup. The visibility rules that test a value call the value getter, so they
' inherit its design-mode and no-lookup behaviour.
Imports Tortenix.Xperios.Core

Partial Public Class ServiceRequestViewModel

#Region "ProgressActivitiesAutomatically"

    ''' <summary>
    ''' The attribute arguments pair this property with the tblServiceType column of the same name.
    ''' In design mode, Nothing converted to Boolean is False, so the designer sees an unticked box.
    ''' With no linked service type the result is also False, so a missing lookup reads the same as
    ''' an unset flag.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesAutomatically")>
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            ' The lookup is read once into a local, so the null test and the member read below use
            ' the same result.
            Dim vm = ServiceType_ServiceTypeLK
            If vm Is Nothing Then Return False
            Return vm.ProgressActivitiesAutomatically
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically_Label As String
        Get
            ' Label starts empty and is handed to UserGetLabelDsc. When that call returns True,
            ' whatever Label holds afterwards is the caption. Otherwise the language string keyed
            ' by the bare column name is used, with the English text as its fallback. The hook key
            ' carries the ServiceType_ prefix but the language key does not.
            Dim Label = ""
            If UserGetLabelDsc("ServiceType_ProgressActivitiesAutomatically", Label) = False Then
                Return XperiosLanguage.GetLanguageString("ProgressActivitiesAutomatically", "Progress Activities Automatically")
            Else
                Return Label
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically_Visible As Boolean
        Get
            ' The user-code check decides first: Hide and Show are final, and Notspecified falls
            ' through to the built-in rule. For this field the built-in rule shows it in every
            ' view mode, whatever the value. An enum value outside these three cases reaches the
            ' closing Return False.
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesAutomatically")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim tViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "ProgressActivitiesReminderPeriod"

    ''' <summary>
    ''' Integer setting; the value-dependent visibility rule further down hides it when it is 0 in
    ''' ViewMode.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesReminderPeriod")>
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod As Integer
        Get
            ' The design-mode sample is 1 rather than 0, so the ViewMode visibility rule below
            ' treats the field as filled in the designer.
            If Bootstrapper.IsDesignMode = True Then Return 1
            Dim vm = ServiceType_ServiceTypeLK
            ' Nothing converted to Integer is 0, so an unlinked service type reads as a period of
            ' 0.
            If vm Is Nothing Then Return Nothing
            Return vm.ProgressActivitiesReminderPeriod
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod_Label As String
        Get
            Dim Label = ""
            ' The same label pattern as the other settings, keyed on
            ' ServiceType_ProgressActivitiesReminderPeriod.
            If UserGetLabelDsc("ServiceType_ProgressActivitiesReminderPeriod", Label) = False Then
                Return XperiosLanguage.GetLanguageString("ProgressActivitiesReminderPeriod", "Progress Activities Reminder Period")
            Else
                Return Label
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesReminderPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only the read-only ViewMode makes visibility depend on the value. Every
                    ' other view mode shows the field whatever it holds.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' Comparing an Integer with Nothing compares it with 0. A period of 0
                            ' hides the field, including the 0 returned when no service type is
                            ' linked; for example, 0 gives False and 3 gives True. Returning
                            ' Nothing from this Boolean property yields False.
                            If ServiceType_ProgressActivitiesReminderPeriod = Nothing Then
                                Return Nothing
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "ProgressActivitiesTimeLimit"

    ''' <summary>
    ''' A Byte setting, so values range from 0 to 255. Its visibility does not depend on its value.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesTimeLimit")>
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit As Byte
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Dim vm = ServiceType_ServiceTypeLK
            ' Nothing converted to Byte is 0, so an unlinked service type reads as a time limit of
            ' 0.
            If vm Is Nothing Then Return Nothing
            Return vm.ProgressActivitiesTimeLimit
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit_Label As String
        Get
            Dim Label = ""
            If UserGetLabelDsc("ServiceType_ProgressActivitiesTimeLimit", Label) = False Then
                Return XperiosLanguage.GetLanguageString("ProgressActivitiesTimeLimit", "Progress Activities Time Limit")
            Else
                Return Label
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit_Visible As Boolean
        Get
            ' Unlike the reminder period, a zero time limit stays visible in ViewMode, because the
            ' Notspecified branch returns True without checking the value.
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesTimeLimit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim tViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "StartDateOption"

    ''' <summary>
    ''' A Byte holding bit flags that _Formatted below decodes: 1, 2 and 4 each add one phrase.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOption")>
    Public ReadOnly Property ServiceType_StartDateOption As Byte
        Get
            ' In design mode the sample 1 makes the designer's formatted text read "Start ASAP".
            If Bootstrapper.IsDesignMode = True Then Return 1
            Dim vm = ServiceType_ServiceTypeLK
            If vm Is Nothing Then Return Nothing
            Return vm.StartDateOption
        End Get
    End Property

    Public ReadOnly Property ServiceType_StartDateOption_Formatted As String
        Get
            ' formatted starts empty and is offered to UserGetFormattedValue. When that call
            ' returns True, whatever formatted holds afterwards is returned as is. Otherwise the
            ' text is built from the flag bits in ascending order, joined with " And ". For
            ' example, 5 (1 + 4) gives "Start ASAP And Start Next Term", and 0 gives an empty
            ' string.
            Dim formatted = ""
            If UserGetFormattedValue("ServiceType_StartDateOption", formatted) = False Then
                ' Testing each bit with And lets several options be combined in one value. Bits
                ' above 4 (8 and up) add no text.
                If (Me.ServiceType_StartDateOption And 1) > 0 Then
                    ' A separator is added only once some text already exists, so no leading " And
                    ' " appears.
                    If formatted <> "" Then formatted += " And "
                    formatted += "Start ASAP"
                End If

                ' Bit 2, tested after bit 1, so in combinations its phrase always follows "Start
                ' ASAP".
                If (Me.ServiceType_StartDateOption And 2) > 0 Then
                    If formatted <> "" Then formatted += " And "
                    formatted += "Start of Term or Half Term"
                End If

                ' Bit 4 is tested last, so its phrase always ends the joined text when set.
                If (Me.ServiceType_StartDateOption And 4) > 0 Then
                    If formatted <> "" Then formatted += " And "
                    formatted += "Start Next Term"
                End If

            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property ServiceType_StartDateOption_Label As String
        Get
            Dim Label = ""
            ' Label keyed on ServiceType_StartDateOption, falling back to the "StartDateOption"
            ' language string.
            If UserGetLabelDsc("ServiceType_StartDateOption", Label) = False Then
                Return XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
            Else
                Return Label
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_StartDateOption_Visible As Boolean
        Get
            ' The whole flag field follows the three-way rule, and Notspecified shows it in every
            ' view mode.
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim tViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for one flag choice, keyed on ServiceType_StartDateOption_StartASAP.
    ''' When the user-code check has nothing to say, the option is shown regardless of the stored
    ''' flags or the view mode.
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
            Return False
        End Get
    End Property

    Public ReadOnly Property ServiceType_StartDateOption_StartNextHalfTerm_Visible As Boolean
        Get
            ' The same three-way rule, keyed on ServiceType_StartDateOption_StartNextHalfTerm.
            ' Only this key ties the property to a choice; the body does not look at the flag
            ' bits.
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

    Public ReadOnly Property ServiceType_StartDateOption_StartNextTerm_Visible As Boolean
        Get
            ' The same per-option rule, keyed on ServiceType_StartDateOption_StartNextTerm.
            ' Notspecified again resolves to visible.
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

#End Region


#Region "StartDateOverrun"

    ''' <summary>
    ''' A Byte setting whose getter returns 1 in design mode and 0 when no service type is linked.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOverrun")>
    Public ReadOnly Property ServiceType_StartDateOverrun As Byte
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Dim vm = ServiceType_ServiceTypeLK
            If vm Is Nothing Then Return Nothing
            Return vm.StartDateOverrun
        End Get
    End Property

    Public ReadOnly Property ServiceType_StartDateOverrun_Label As String
        Get
            Dim Label = ""
            ' Label keyed on ServiceType_StartDateOverrun, with "Start Date Overrun" as the
            ' language fallback.
            If UserGetLabelDsc("ServiceType_StartDateOverrun", Label) = False Then
                Return XperiosLanguage.GetLanguageString("StartDateOverrun", "Start Date Overrun")
            Else
                Return Label
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_StartDateOverrun_Visible As Boolean
        Get
            ' Visible unless the user-code check returns Hide or a value outside the three handled
            ' cases. A zero value is not hidden in ViewMode.
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOverrun")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim tViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "InvoiceFrequency"

    ''' <summary>
    ''' A single-character code, as MaxLength:=1 on the attribute shows. _Formatted below maps the
    ''' code to display text.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property ServiceType_InvoiceFrequency As String
        Get
            ' The design-mode sample "T" makes the designer's formatted text read "Termly".
            If Bootstrapper.IsDesignMode = True Then Return "T"
            Dim vm = ServiceType_ServiceTypeLK
            ' For a String, Nothing stays a null reference rather than becoming an empty string.
            If vm Is Nothing Then Return Nothing
            Return vm.InvoiceFrequency
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrequency_Formatted As String
        Get
            Dim formatted = ""
            ' The user hook can supply the whole text. When it returns False, the code is mapped
            ' directly.
            If UserGetFormattedValue("ServiceType_InvoiceFrequency", formatted) = False Then
                ' A null code is answered with an empty string before the Select runs.
                If Me.ServiceType_InvoiceFrequency Is Nothing Then
                    Return ""
                Else
                    ' Only "T" and "Y" have display text; any other code, including an empty
                    ' string, formats as an empty string.
                    Select Case Me.ServiceType_InvoiceFrequency
                        Case "T" : Return "Termly"
                        Case "Y" : Return "Yearly"
                        Case Else
                            Return ""
                    End Select
                End If
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrequency_Label As String
        Get
            Dim Label = ""
            ' Label keyed on ServiceType_InvoiceFrequency, falling back to the "InvoiceFrequency"
            ' language string.
            If UserGetLabelDsc("ServiceType_InvoiceFrequency", Label) = False Then
                Return XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            Else
                Return Label
            End If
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
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' In Visual Basic, comparing a string with "" treats Nothing as equal
                            ' to the empty string. A null frequency, including the one returned
                            ' when no service type is linked, therefore hides the field in
                            ' ViewMode just as "" does. Any non-empty code shows it, even one that
                            ' formats to an empty string.
                            If ServiceType_InvoiceFrequency = "" Then
                                Return Nothing
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrequency_Termly_Visible As Boolean
        Get
            ' Per-option visibility keyed on ServiceType_InvoiceFrequency_Termly. It resolves to
            ' visible unless the check returns Hide or an unhandled value, whatever the stored
            ' code.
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

    Public ReadOnly Property ServiceType_InvoiceFrequency_Yearly_Visible As Boolean
        Get
            ' The same rule for the Yearly option, keyed on ServiceType_InvoiceFrequency_Yearly.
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

#End Region


#Region "AutoSchedule"

    ''' <summary>
    ''' A Boolean flag read from the lookup. Design mode and a missing service type both give False.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoSchedule")>
    Public ReadOnly Property ServiceType_AutoSchedule As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            Dim vm = ServiceType_ServiceTypeLK
            If vm Is Nothing Then Return False
            Return vm.AutoSchedule
        End Get
    End Property

    Public ReadOnly Property ServiceType_AutoSchedule_Label As String
        Get
            Dim Label = ""
            ' Label keyed on ServiceType_AutoSchedule, with "Auto Schedule" as the language
            ' fallback.
            If UserGetLabelDsc("ServiceType_AutoSchedule", Label) = False Then
                Return XperiosLanguage.GetLanguageString("AutoSchedule", "Auto Schedule")
            Else
                Return Label
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_AutoSchedule_Visible As Boolean
        Get
            ' Shown in all view modes unless the user-code check returns Hide. A False flag does
            ' not hide it.
            Select Case UserCodeCheckVisibility("ServiceType_AutoSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim tViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "ProgressActivitiesDiscountsReApply"

    ''' <summary>
    ''' A Boolean flag with the same defaults as the other flags: False in design mode and False
    ''' with no linked service type.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesDiscountsReApply")>
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            Dim vm = ServiceType_ServiceTypeLK
            If vm Is Nothing Then Return False
            Return vm.ProgressActivitiesDiscountsReApply
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply_Label As String
        Get
            Dim Label = ""
            ' Label keyed on ServiceType_ProgressActivitiesDiscountsReApply. The fallback text is
            ' the column name split into words.
            If UserGetLabelDsc("ServiceType_ProgressActivitiesDiscountsReApply", Label) = False Then
                Return XperiosLanguage.GetLanguageString("ProgressActivitiesDiscountsReApply", "Progress Activities Discounts Re Apply")
            Else
                Return Label
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply_Visible As Boolean
        Get
            ' The visibility does not depend on the flag's value; only the user-code check can
            ' hide it.
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesDiscountsReApply")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim tViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "IncludeTimeInOfferEmails"

    ''' <summary>
    ''' A Boolean flag; design mode and a missing lookup both give False.
    ''' </summary>
    <VSEditor("tblServiceType", "IncludeTimeInOfferEmails")>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            Dim vm = ServiceType_ServiceTypeLK
            If vm Is Nothing Then Return False
            Return vm.IncludeTimeInOfferEmails
        End Get
    End Property

    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Label As String
        Get
            Dim Label = ""
            ' Label keyed on ServiceType_IncludeTimeInOfferEmails, falling back to the
            ' "IncludeTimeInOfferEmails" language string.
            If UserGetLabelDsc("ServiceType_IncludeTimeInOfferEmails", Label) = False Then
                Return XperiosLanguage.GetLanguageString("IncludeTimeInOfferEmails", "Include Time In Offer Emails")
            Else
                Return Label
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Visible As Boolean
        Get
            ' Hide, Show, then a default of visible in every view mode.
            Select Case UserCodeCheckVisibility("ServiceType_IncludeTimeInOfferEmails")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim tViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "AllowOrganisations"

    ''' <summary>
    ''' A Boolean flag with the usual False defaults for design mode and for no linked service type.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowOrganisations")>
    Public ReadOnly Property ServiceType_AllowOrganisations As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            Dim vm = ServiceType_ServiceTypeLK
            If vm Is Nothing Then Return False
            Return vm.AllowOrganisations
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowOrganisations_Label As String
        Get
            Dim Label = ""
            ' Label keyed on ServiceType_AllowOrganisations, with "Allow Organisations" as the
            ' language fallback.
            If UserGetLabelDsc("ServiceType_AllowOrganisations", Label) = False Then
                Return XperiosLanguage.GetLanguageString("AllowOrganisations", "Allow Organisations")
            Else
                Return Label
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowOrganisations_Visible As Boolean
        Get
            ' Visibility comes from the user-code check alone; Notspecified shows the field.
            Select Case UserCodeCheckVisibility("ServiceType_AllowOrganisations")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim tViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "AllowIndividuals"

    ''' <summary>
    ''' A Boolean flag, read the same way as AllowOrganisations above, with the same False defaults.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowIndividuals")>
    Public ReadOnly Property ServiceType_AllowIndividuals As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            Dim vm = ServiceType_ServiceTypeLK
            If vm Is Nothing Then Return False
            Return vm.AllowIndividuals
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowIndividuals_Label As String
        Get
            Dim Label = ""
            ' Label keyed on ServiceType_AllowIndividuals, falling back to the "AllowIndividuals"
            ' language string.
            If UserGetLabelDsc("ServiceType_AllowIndividuals", Label) = False Then
                Return XperiosLanguage.GetLanguageString("AllowIndividuals", "Allow Individuals")
            Else
                Return Label
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowIndividuals_Visible As Boolean
        Get
            ' Hidden only by a Hide result or an unhandled enum value from the user-code check.
            Select Case UserCodeCheckVisibility("ServiceType_AllowIndividuals")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim tViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "TeacherActivityType"

    ''' <summary>
    ''' A nullable Guid, so an unset value is a Nullable without a value rather than a zero-like
    ''' default.
    ''' </summary>
    <VSEditor("tblServiceType", "TeacherActivityType")>
    Public ReadOnly Property ServiceType_TeacherActivityType As Guid?
        Get
            ' Design mode returns a parsed, non-null Guid, so the ViewMode rule below shows the
            ' field in the designer.
            If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim vm = ServiceType_ServiceTypeLK
            ' Here Nothing becomes an empty Guid?, which the Is Nothing test below detects.
            If vm Is Nothing Then Return Nothing
            Return vm.TeacherActivityType
        End Get
    End Property

    Public ReadOnly Property ServiceType_TeacherActivityType_Label As String
        Get
            Dim Label = ""
            ' Label keyed on ServiceType_TeacherActivityType, falling back to the
            ' "TeacherActivityType" language string.
            If UserGetLabelDsc("ServiceType_TeacherActivityType", Label) = False Then
                Return XperiosLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")
            Else
                Return Label
            End If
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
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' In ViewMode the field is hidden when no activity type is set,
                            ' including when no service type is linked. Returning Nothing from the
                            ' Boolean property yields False. Any Guid that has a value shows the
                            ' field.
                            If ServiceType_TeacherActivityType Is Nothing Then
                                Return Nothing
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "SendNewApplicationToTeacherEmail"

    ''' <summary>
    ''' A Boolean flag; False in design mode and when the lookup is missing.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            Dim vm = ServiceType_ServiceTypeLK
            If vm Is Nothing Then Return False
            Return vm.SendNewApplicationToTeacherEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Label As String
        Get
            Dim Label = ""
            ' Label keyed on ServiceType_SendNewApplicationToTeacherEmail, with the spaced column
            ' name as the language fallback.
            If UserGetLabelDsc("ServiceType_SendNewApplicationToTeacherEmail", Label) = False Then
                Return XperiosLanguage.GetLanguageString("SendNewApplicationToTeacherEmail", "Send New Application To Teacher Email")
            Else
                Return Label
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Visible As Boolean
        Get
            ' Shown unless the user-code check hides it; the flag's value plays no part.
            Select Case UserCodeCheckVisibility("ServiceType_SendNewApplicationToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim tViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "SendScheduleChangeEmail"

    ''' <summary>
    ''' A Boolean flag with the same False defaults as the other flags.
    ''' </summary>
    <VSEditor("tblServiceType", "SendScheduleChangeEmail")>
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            Dim vm = ServiceType_ServiceTypeLK
            If vm Is Nothing Then Return False
            Return vm.SendScheduleChangeEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendScheduleChangeEmail_Label As String
        Get
            Dim Label = ""
            ' Label keyed on ServiceType_SendScheduleChangeEmail, with "Send Schedule Change
            ' Email" as the fallback.
            If UserGetLabelDsc("ServiceType_SendScheduleChangeEmail", Label) = False Then
                Return XperiosLanguage.GetLanguageString("SendScheduleChangeEmail", "Send Schedule Change Email")
            Else
                Return Label
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendScheduleChangeEmail_Visible As Boolean
        Get
            ' The three-way rule with no value test: Notspecified always gives True.
            Select Case UserCodeCheckVisibility("ServiceType_SendScheduleChangeEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim tViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "SendCancelEmail"

    ''' <summary>
    ''' A Boolean flag; design mode and an unlinked service type give False.
    ''' </summary>
    <VSEditor("tblServiceType", "SendCancelEmail")>
    Public ReadOnly Property ServiceType_SendCancelEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            Dim vm = ServiceType_ServiceTypeLK
            If vm Is Nothing Then Return False
            Return vm.SendCancelEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendCancelEmail_Label As String
        Get
            Dim Label = ""
            ' Label keyed on ServiceType_SendCancelEmail, falling back to the "SendCancelEmail"
            ' language string.
            If UserGetLabelDsc("ServiceType_SendCancelEmail", Label) = False Then
                Return XperiosLanguage.GetLanguageString("SendCancelEmail", "Send Cancel Email")
            Else
                Return Label
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendCancelEmail_Visible As Boolean
        Get
            ' Hide gives False, while Show and Notspecified give True in every view mode.
            Select Case UserCodeCheckVisibility("ServiceType_SendCancelEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim tViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "SendNewApplicationEmail"

    ''' <summary>
    ''' A Boolean flag with the standard False defaults.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            Dim vm = ServiceType_ServiceTypeLK
            If vm Is Nothing Then Return False
            Return vm.SendNewApplicationEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendNewApplicationEmail_Label As String
        Get
            Dim Label = ""
            ' Label keyed on ServiceType_SendNewApplicationEmail, with "Send New Application
            ' Email" as the language fallback.
            If UserGetLabelDsc("ServiceType_SendNewApplicationEmail", Label) = False Then
                Return XperiosLanguage.GetLanguageString("SendNewApplicationEmail", "Send New Application Email")
            Else
                Return Label
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendNewApplicationEmail_Visible As Boolean
        Get
            ' Visibility is decided by the user-code check, defaulting to shown.
            Select Case UserCodeCheckVisibility("ServiceType_SendNewApplicationEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim tViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "WithdrawalRequestText"

    ''' <summary>
    ''' Free text of up to 4000 characters, per MaxLength on the attribute.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalRequestText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalRequestText As String
        Get
            ' The design-mode sample is a non-empty text naming the column, so the ViewMode rule
            ' below shows the field in the designer.
            If Bootstrapper.IsDesignMode = True Then Return "(WithdrawalRequestText Value)"
            Dim vm = ServiceType_ServiceTypeLK
            ' With no linked service type the text is Nothing, which the "" comparison below
            ' treats as empty.
            If vm Is Nothing Then Return Nothing
            Return vm.WithdrawalRequestText
        End Get
    End Property

    Public ReadOnly Property ServiceType_WithdrawalRequestText_Label As String
        Get
            Dim Label = ""
            ' Label keyed on ServiceType_WithdrawalRequestText, falling back to the
            ' "WithdrawalRequestText" language string.
            If UserGetLabelDsc("ServiceType_WithdrawalRequestText", Label) = False Then
                Return XperiosLanguage.GetLanguageString("WithdrawalRequestText", "Withdrawal Request Text")
            Else
                Return Label
            End If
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
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' Null and empty text both compare equal to "" in Visual Basic, so in
                            ' ViewMode the field shows only when some text exists. Whitespace
                            ' alone still counts as text.
                            If ServiceType_WithdrawalRequestText = "" Then
                                Return Nothing
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "SignTandCsText"

    ''' <summary>
    ''' Free text of up to 4000 characters, read the same way as WithdrawalRequestText, with its own
    ''' design-mode sample.
    ''' </summary>
    <VSEditor("tblServiceType", "SignTandCsText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_SignTandCsText As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(SignTandCsText Value)"
            Dim vm = ServiceType_ServiceTypeLK
            If vm Is Nothing Then Return Nothing
            Return vm.SignTandCsText
        End Get
    End Property

    Public ReadOnly Property ServiceType_SignTandCsText_Label As String
        Get
            Dim Label = ""
            If UserGetLabelDsc("ServiceType_SignTandCsText", Label) = False Then
                ' The fallback caption is the column name split at its capitals, so it reads "Sign
                ' Tand Cs Text".
                Return XperiosLanguage.GetLanguageString("SignTandCsText", "Sign Tand Cs Text")
            Else
                Return Label
            End If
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
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' The same empty-or-null test as the withdrawal text: hidden in
                            ' ViewMode when there is no text, and shown in every other mode.
                            If ServiceType_SignTandCsText = "" Then
                                Return Nothing
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "Requires2ndContact"

    ''' <summary>
    ''' This setting has only a value getter, with no _Label or _Visible of its own. Design mode and
    ''' a missing service type both give False.
    ''' </summary>
    <VSEditor("tblServiceType", "Requires2ndContact")>
    Public ReadOnly Property ServiceType_Requires2ndContact As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            Dim vm = ServiceType_ServiceTypeLK
            If vm Is Nothing Then Return False
            Return vm.Requires2ndContact
        End Get
    End Property

#End Region


End Class
