Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' A viewmodel for DL Adjustments
''' </summary>
Partial Public Class DLAdjustmentViewModel
    Inherits ContactLedgerViewModel

    Public ReadOnly Property ServiceType_ProgressPupils_Visible As Boolean
        Get
            Dim result As Boolean
            ' Every Visible property here follows this rule. A user override of Hidden or
            ' Visible wins, UseDefault shows the field, and any other enum value hides it. The
            ' key is a string literal, so renaming the property does not rename the key used
            ' for overrides.
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupils")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    result = True
                ' Any enum value other than the three handled above falls through to hidden.
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    <VSEditor("tblServiceType", "ProgressPupilsAutomatically")>
    Public ReadOnly Property ServiceType_ProgressPupilsAutomatically As Boolean
        Get
            Dim result As Boolean
            ' In design mode the lookup is never read, and a fixed sample value is returned
            ' instead.
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                ' The lookup is read once into a local, so the Nothing check and the member
                ' read use the same instance.
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    ' A missing service type reads as False, the same as an unset flag.
                    ' Callers cannot tell the two apart.
                    result = False
                Else
                    result = lookup.ProgressPupilsAutomatically
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupilsAutomatically_Label As String
        Get
            Dim result As String = ""
            ' A user-defined label for this key takes priority. Otherwise the translation key
            ' is the same name without the "ServiceType_" prefix, with the English text passed
            ' as the default.
            If Not Me.UserGetLabelDsc("ServiceType_ProgressPupilsAutomatically", result) Then
                result = XperiosLanguage.GetLanguageString("ProgressPupilsAutomatically", "Progress Pupils Automatically")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupilsAutomatically_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsAutomatically")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    <VSEditor("tblServiceType", "ProgressPupilsReminderPeriod")>
    Public ReadOnly Property ServiceType_ProgressPupilsReminderPeriod As Integer
        Get
            Dim result As Integer
            If Bootstrapper.IsDesignMode Then
                ' The design sample is the non-zero value 1, so the View-mode rule keeps the
                ' field visible in the designer.
                result = 1
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    ' 0 stands for both "no linked service type" and a stored period of 0. The
                    ' View-mode visibility rule hides either one.
                    result = 0
                Else
                    result = lookup.ProgressPupilsReminderPeriod
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupilsReminderPeriod_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_ProgressPupilsReminderPeriod", result) Then
                result = XperiosLanguage.GetLanguageString("ProgressPupilsReminderPeriod", "Progress Pupils Reminder Period")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupilsReminderPeriod_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsReminderPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Only View mode hides an empty value. Under UseDefault, every other view
                    ' mode always shows the field, even when the value is 0.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' With no linked service type the period reads 0. In View mode a
                        ' missing lookup therefore hides the field exactly as a stored 0 does.
                        If ServiceType_ProgressPupilsReminderPeriod = 0 Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The value is a Byte, so it ranges from 0 to 255.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPupilsTimeLimit")>
    Public ReadOnly Property ServiceType_ProgressPupilsTimeLimit As Byte
        Get
            Dim result As Byte
            If Bootstrapper.IsDesignMode Then
                ' The design sample is 1.
                result = 1
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    ' With no linked service type the limit reads 0. Its visibility does not
                    ' depend on the value, so the field still shows in View mode.
                    result = 0
                Else
                    result = lookup.ProgressPupilsTimeLimit
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupilsTimeLimit_Label As String
        Get
            Dim result As String = ""
            ' A user-defined label wins. Otherwise the translation key drops the
            ' "ServiceType_" prefix, with the English text as the default.
            If Not Me.UserGetLabelDsc("ServiceType_ProgressPupilsTimeLimit", result) Then
                result = XperiosLanguage.GetLanguageString("ProgressPupilsTimeLimit", "Progress Pupils Time Limit")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupilsTimeLimit_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsTimeLimit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The visibility of this flag ignores its value, so False and a missing service type both
    ''' show the field.
    ''' </summary>
    <VSEditor("tblServiceType", "ShowSLAsByTerm")>
    Public ReadOnly Property ServiceType_ShowSLAsByTerm As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    result = False
                Else
                    result = lookup.ShowSLAsByTerm
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_ShowSLAsByTerm_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_ShowSLAsByTerm", result) Then
                result = XperiosLanguage.GetLanguageString("ShowSLAsByTerm", "Show SLAs By Term")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_ShowSLAsByTerm_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_ShowSLAsByTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The value is a Byte of flags. Only bits 1, 2 and 4 are decoded in
    ''' ServiceType_StartDateOption_Formatted.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOption")>
    Public ReadOnly Property ServiceType_StartDateOption As Byte
        Get
            Dim result As Byte
            ' The design sample 1 formats as "Start ASAP".
            If Bootstrapper.IsDesignMode Then
                result = 1
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    ' With no linked service type the value is 0, which formats as an empty
                    ' string.
                    result = 0
                Else
                    result = lookup.StartDateOption
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Formats the StartDateOption flags as text, or returns the user's formatted value when
    ''' one exists.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Formatted As String
        Get
            Dim result As String = ""
            ' A user-supplied formatted value takes priority. The flag decoding below runs
            ' only when UserGetFormattedValue reports that none exists.
            If Not Me.UserGetFormattedValue("ServiceType_StartDateOption", result) Then
                ' StartDateOption is a bit set. 1 is "Start ASAP", 2 is "Start of Term or Half
                ' Term" and 4 is "Start Next Term". The bits are tested in that order, so the
                ' text always lists them in that order. For example, 5 (1 + 4) gives "Start
                ' ASAP And Start Next Term", and 7 gives all three joined by " And ". Bits
                ' above 4 are ignored, so 8 alone gives "". A value of 0 also leaves the
                ' result empty.
                If (ServiceType_StartDateOption And 1) <> 0 Then
                    ' The separator is added only once some text has been written, so a single
                    ' flag never starts with " And ".
                    If result <> "" Then
                        result &= " And "
                    End If
                    result &= "Start ASAP"
                End If
                If (ServiceType_StartDateOption And 2) <> 0 Then
                    If result <> "" Then
                        result &= " And "
                    End If
                    result &= "Start of Term or Half Term"
                End If
                If (ServiceType_StartDateOption And 4) <> 0 Then
                    If result <> "" Then
                        result &= " And "
                    End If
                    result &= "Start Next Term"
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_StartDateOption_Label As String
        Get
            Dim result As String = ""
            ' A user-defined label wins. Otherwise the translation key drops the
            ' "ServiceType_" prefix, with the English text as the default.
            If Not Me.UserGetLabelDsc("ServiceType_StartDateOption", result) Then
                result = XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_StartDateOption_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_StartDateOption_StartASAP_Visible As Boolean
        Get
            Dim result As Boolean
            ' Each option has its own key, made by appending the option name to
            ' "ServiceType_StartDateOption". These keys are checked separately from the
            ' field's own key, so hiding the field does not hide its options, and hiding an
            ' option does not hide the field.
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartASAP")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_StartDateOption_StartNextHalfTerm_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextHalfTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_StartDateOption_StartNextTerm_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The value is a Byte. A missing service type reads as 0, and the field stays visible in
    ''' every mode.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOverrun")>
    Public ReadOnly Property ServiceType_StartDateOverrun As Byte
        Get
            Dim result As Byte
            If Bootstrapper.IsDesignMode Then
                ' The design sample is 1.
                result = 1
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    result = 0
                Else
                    result = lookup.StartDateOverrun
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_StartDateOverrun_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_StartDateOverrun", result) Then
                result = XperiosLanguage.GetLanguageString("StartDateOverrun", "Start Date Overrun")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_StartDateOverrun_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOverrun")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 1 matches the single-letter codes decoded in
    ''' ServiceType_InvoiceFrequency_Formatted.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property ServiceType_InvoiceFrequency As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                ' The design-time sample is "T", so the designer shows "Termly" as the
                ' formatted text.
                result = "T"
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    ' With no linked service type this returns Nothing rather than "". The
                    ' formatted and visibility getters treat the two the same.
                    result = Nothing
                Else
                    result = lookup.InvoiceFrequency
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Maps the stored single-letter code to readable text unless the user has supplied a
    ''' formatted value.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Formatted As String
        Get
            Dim result As String = ""
            If Not Me.UserGetFormattedValue("ServiceType_InvoiceFrequency", result) Then
                ' With no linked service type the getter returns Nothing, and that formats as
                ' an empty string.
                If ServiceType_InvoiceFrequency Is Nothing Then
                    result = ""
                Else
                    ' Only the exact codes "T" and "Y" map to text. Any other code formats as
                    ' "" rather than showing the raw code.
                    Select Case ServiceType_InvoiceFrequency
                        Case "T"
                            result = "Termly"
                        Case "Y"
                            result = "Yearly"
                        Case Else
                            result = ""
                    End Select
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrequency_Label As String
        Get
            Dim result As String = ""
            ' A user-defined label wins. Otherwise the translation key drops the
            ' "ServiceType_" prefix, with the English text as the default.
            If Not Me.UserGetLabelDsc("ServiceType_InvoiceFrequency", result) Then
                result = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrequency_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In Visual Basic, a Nothing string compares equal to "". So in View
                        ' mode this hides the field both when the code is empty and when there
                        ' is no linked service type at all.
                        If ServiceType_InvoiceFrequency = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The Termly and Yearly option keys are checked independently of
    ''' "ServiceType_InvoiceFrequency". Each one decides only its own option.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Termly_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Termly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrequency_Yearly_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Yearly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A missing service type reads as False, and UseDefault still shows the field.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoSchedule")>
    Public ReadOnly Property ServiceType_AutoSchedule As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    result = False
                Else
                    result = lookup.AutoSchedule
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_AutoSchedule_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_AutoSchedule", result) Then
                result = XperiosLanguage.GetLanguageString("AutoSchedule", "Auto Schedule")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_AutoSchedule_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_AutoSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The flag defaults to False in design mode and when there is no linked service type.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPupilsDiscountsReApply")>
    Public ReadOnly Property ServiceType_ProgressPupilsDiscountsReApply As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    result = False
                Else
                    result = lookup.ProgressPupilsDiscountsReApply
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupilsDiscountsReApply_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_ProgressPupilsDiscountsReApply", result) Then
                result = XperiosLanguage.GetLanguageString("ProgressPupilsDiscountsReApply", "Progress Pupils Discounts Re Apply")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupilsDiscountsReApply_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsDiscountsReApply")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The flag defaults to False in design mode and when there is no linked service type.
    ''' </summary>
    <VSEditor("tblServiceType", "IncludeTimeInOfferEmails")>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    result = False
                Else
                    result = lookup.IncludeTimeInOfferEmails
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_IncludeTimeInOfferEmails", result) Then
                result = XperiosLanguage.GetLanguageString("IncludeTimeInOfferEmails", "Include Time In Offer Emails")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_IncludeTimeInOfferEmails")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' AllowOrganisations and AllowIndividuals are read independently, so both can be True or
    ''' both False.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowOrganisations")>
    Public ReadOnly Property ServiceType_AllowOrganisations As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    result = False
                Else
                    result = lookup.AllowOrganisations
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowOrganisations_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_AllowOrganisations", result) Then
                result = XperiosLanguage.GetLanguageString("AllowOrganisations", "Allow Organisations")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowOrganisations_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_AllowOrganisations")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    <VSEditor("tblServiceType", "AllowIndividuals")>
    Public ReadOnly Property ServiceType_AllowIndividuals As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    result = False
                Else
                    result = lookup.AllowIndividuals
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowIndividuals_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_AllowIndividuals", result) Then
                result = XperiosLanguage.GetLanguageString("AllowIndividuals", "Allow Individuals")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowIndividuals_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_AllowIndividuals")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The result is Nothing when there is no linked service type. The View-mode rule hides the
    ''' field in that case.
    ''' </summary>
    <VSEditor("tblServiceType", "TeacherActivityType")>
    Public ReadOnly Property ServiceType_TeacherActivityType As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a non-Nothing placeholder, so HasValue is True and the
                ' View-mode rule below shows the field.
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.TeacherActivityType
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_TeacherActivityType_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_TeacherActivityType", result) Then
                result = XperiosLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_TeacherActivityType_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_TeacherActivityType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Only a Nothing value hides the field in View mode. The design-mode
                        ' placeholder is non-Nothing, so the field stays visible in the
                        ' designer.
                        If Not ServiceType_TeacherActivityType.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The flag defaults to False in design mode and when there is no linked service type.
    ''' </summary>
    <VSEditor("tblServiceType", "UseGenericEmailForSLA")>
    Public ReadOnly Property ServiceType_UseGenericEmailForSLA As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    result = False
                Else
                    result = lookup.UseGenericEmailForSLA
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_UseGenericEmailForSLA_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_UseGenericEmailForSLA", result) Then
                result = XperiosLanguage.GetLanguageString("UseGenericEmailForSLA", "Use Generic Email For SLA")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_UseGenericEmailForSLA_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_UseGenericEmailForSLA")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 200 is declared here, but this getter passes the lookup value through without
    ''' trimming it.
    ''' </summary>
    <VSEditor("tblServiceType", "SLASignRequestSubject", MaxLength:=200)>
    Public ReadOnly Property ServiceType_SLASignRequestSubject As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                ' The design sample text is non-empty, so the View-mode rule shows the field
                ' in the designer.
                result = "(SLASignRequestSubject Value)"
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    ' Nothing here compares equal to "" in the visibility check below, so in
                    ' View mode the field is hidden.
                    result = Nothing
                Else
                    result = lookup.SLASignRequestSubject
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_SLASignRequestSubject_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_SLASignRequestSubject", result) Then
                result = XperiosLanguage.GetLanguageString("SLASignRequestSubject", "SLASign Request Subject")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_SLASignRequestSubject_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_SLASignRequestSubject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A Nothing subject compares equal to "" here. So in View mode a
                        ' missing service type hides the field just as an empty subject does.
                        If ServiceType_SLASignRequestSubject = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' An Integer period. It is 1 in design mode and 0 when there is no linked service type.
    ''' </summary>
    <VSEditor("tblServiceType", "SLASignRequestReminderPeriod")>
    Public ReadOnly Property ServiceType_SLASignRequestReminderPeriod As Integer
        Get
            Dim result As Integer
            If Bootstrapper.IsDesignMode Then
                result = 1
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    ' 0 stands for both a missing service type and a stored period of 0.
                    result = 0
                Else
                    result = lookup.SLASignRequestReminderPeriod
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_SLASignRequestReminderPeriod_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_SLASignRequestReminderPeriod", result) Then
                ' A user-defined label wins. Otherwise the translation key drops the
                ' "ServiceType_" prefix, with the English text as the default.
                result = XperiosLanguage.GetLanguageString("SLASignRequestReminderPeriod", "SLASign Request Reminder Period")
            End If
            Return result
        End Get
    End Property

End Class
