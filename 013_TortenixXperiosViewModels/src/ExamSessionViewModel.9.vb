' Exposes each setting of the exam session's service type as a read-only property, read through
' the lookup view model returned by ServiceType_ServiceTypeLK. Each field has a value getter, a
' _Label getter and a _Visible getter, and ProgressPlansStatus also has a _Formatted getter and
' visibility for each of its options. A value getter returns a fixed placeholder under
' Bootstrapper.IsDesignMode, a type default when the lookup is Nothing, and otherwise the lookup's
' own value. Labels and visibility first ask the UserGetLabelDsc and UserCodeCheckVisibility
' hooks, keyed by property name, and fall back to language strings and to showing the field. No
' getter stores anything, so each call reads the lookup again.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class ExamSessionViewModel
    Implements IPupilActivityParentViewModel, IActivityServiceViewModel

#Region " Properties generated from Database Schema "

#Region " tblServiceType "


#Region " tblServiceType Service ServiceType ServiceTypeLK.tblServiceType.IncludeTimeInOfferEmails (System.Boolean) " 


    ''' <summary>
    ''' GET: ServiceType ServiceTypeLK.tblServiceType.IncludeTimeInOfferEmails
    ''' </summary>
    <VSEditor("tblServiceType", "IncludeTimeInOfferEmails")> _
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails As Boolean
        Get
            ' The value assigned to the implicit return variable here is the design-time default.
            ' Each branch below then ends in its own Return, and that Return decides what the
            ' caller gets.
            ServiceType_IncludeTimeInOfferEmails = False
            ' Design mode is tested before the lookup is touched, so the designer never evaluates
            ' ServiceType_ServiceTypeLK for this flag and always shows False.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' The lookup is read once into a local. The Nothing test and the field read then
                ' use the same instance within this call, and ServiceType_ServiceTypeLK is
                ' evaluated only once per read.
                Dim v As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                ' A session with no resolved service type reads as False, which is also the
                ' designer value. From this property alone, callers cannot tell "flag off" apart
                ' from "no service type".
                If v Is Nothing Then
                    Return False
                Else
                    Return v.IncludeTimeInOfferEmails
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the IncludeTimeInOfferEmails setting. It is resolved on every read, so a change
    ''' in the hook's answer or the language shows up the next time the binding asks.
    ''' </summary>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Label As String
        Get
            ServiceType_IncludeTimeInOfferEmails_Label = ""
            ' The override hook is keyed by the full prefixed property name and receives the
            ' getter's own return variable. When it answers True, the getter returns that variable
            ' as the call leaves it. Otherwise the localised text below replaces it.
            If UserGetLabelDsc("ServiceType_IncludeTimeInOfferEmails", ServiceType_IncludeTimeInOfferEmails_Label) = False Then
                ' The language lookup uses the bare field name without the ServiceType_ prefix,
                ' paired with a spaced-out English caption. The hook and the language table are
                ' therefore keyed differently for the same field.
                ServiceType_IncludeTimeInOfferEmails_Label = XperiosLanguage.GetLanguageString("IncludeTimeInOfferEmails", "Include Time In Offer Emails")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility is resolved in a fixed order. An explicit Hide or Show from the hook wins
    ''' outright, and only Notspecified falls through to the field's own default rule.
    ''' </summary>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_IncludeTimeInOfferEmails")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For this Boolean field the ViewMode test has an empty body. Notspecified
                    ' therefore yields True in every view mode, including NotSet.
                    If ViewMode = EditModeEnum.NotSet Then
                    End If
                    Return True
            End Select
            ' Reached only when the hook returns a value other than the three handled members, and
            ' then the field is hidden.
            Return False
        End Get
    End Property


#End Region

#Region " tblServiceType Service ServiceType ServiceTypeLK.tblServiceType.AllowOrganisations (System.Boolean) " 


    ''' <summary>
    ''' GET: ServiceType ServiceTypeLK.tblServiceType.AllowOrganisations
    ''' </summary>
    <VSEditor("tblServiceType", "AllowOrganisations")> _
    Public ReadOnly Property ServiceType_AllowOrganisations As Boolean
        Get
            ' Same default as the other Boolean settings: False both in the designer and when the
            ' lookup is missing.
            ServiceType_AllowOrganisations = False
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' No copy is kept here, so each read of AllowOrganisations goes back through
                ' ServiceType_ServiceTypeLK.
                Dim v As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If v Is Nothing Then
                    Return False
                Else
                    ' The lookup's AllowOrganisations value is returned as is, with no combination
                    ' with AllowIndividuals or any other flag in this getter.
                    Return v.AllowOrganisations
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowOrganisations_Label As String
        Get
            ServiceType_AllowOrganisations_Label = ""
            ' Hook key "ServiceType_AllowOrganisations" versus language key "AllowOrganisations".
            ' A user override must use the prefixed form to take effect.
            If UserGetLabelDsc("ServiceType_AllowOrganisations", ServiceType_AllowOrganisations_Label) = False Then
                ServiceType_AllowOrganisations_Label = XperiosLanguage.GetLanguageString("AllowOrganisations", "Allow Organisations")
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowOrganisations_Visible As Boolean
        Get
            ' Hide returns False and Show returns True; Notspecified shows the field whatever the
            ' flag's value, so a False flag is still displayed.
            Select Case UserCodeCheckVisibility("ServiceType_AllowOrganisations")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = EditModeEnum.NotSet Then
                    End If
                    Return True
            End Select
            ' Fallback for hook results outside Hide, Show and Notspecified, which hides the
            ' field.
            Return False
        End Get
    End Property


#End Region

#Region " tblServiceType Service ServiceType ServiceTypeLK.tblServiceType.AllowIndividuals (System.Boolean) " 


    ''' <summary>
    ''' GET: ServiceType ServiceTypeLK.tblServiceType.AllowIndividuals
    ''' </summary>
    <VSEditor("tblServiceType", "AllowIndividuals")> _
    Public ReadOnly Property ServiceType_AllowIndividuals As Boolean
        Get
            ' Initial design-time default, matching the False returned in the design-mode branch
            ' below.
            ServiceType_AllowIndividuals = False
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim v As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                ' As with the other Boolean settings, a missing lookup and a stored False both
                ' reach the caller as False.
                If v Is Nothing Then
                    Return False
                Else
                    ' The lookup's AllowIndividuals value is passed straight through.
                    Return v.AllowIndividuals
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowIndividuals_Label As String
        Get
            ServiceType_AllowIndividuals_Label = ""
            If UserGetLabelDsc("ServiceType_AllowIndividuals", ServiceType_AllowIndividuals_Label) = False Then
                ' The fallback caption comes from XperiosLanguage only when the hook reports
                ' False.
                ServiceType_AllowIndividuals_Label = XperiosLanguage.GetLanguageString("AllowIndividuals", "Allow Individuals")
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowIndividuals_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AllowIndividuals")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example: the hook returns Notspecified while ViewMode is NotSet. The empty
                    ' If is skipped and the getter returns True, the same result as in any other
                    ' view mode.
                    If ViewMode = EditModeEnum.NotSet Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


#End Region

#Region " tblServiceType Service ServiceType ServiceTypeLK.tblServiceType.TeacherActivityType (System.Nullable(Of System.Guid)) " 


    ''' <summary>
    ''' GET: ServiceType ServiceTypeLK.tblServiceType.TeacherActivityType
    ''' </summary>
    <VSEditor("tblServiceType", "TeacherActivityType")> _
    Public ReadOnly Property ServiceType_TeacherActivityType As System.Nullable(Of System.Guid)
        Get
            ' Starting value for the implicit return variable, parsed from a fixed literal. Every
            ' path below still ends in its own Return.
            ServiceType_TeacherActivityType = Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a non-null Guid parsed from a fixed literal, so the field
                ' has a value in the designer and the NotSet visibility rule below keeps it shown
                ' there.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim v As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If v Is Nothing Then
                    ' Unlike the Boolean fields, a missing lookup gives an empty Nullable(Of Guid)
                    ' rather than a default value. That empty value is exactly what the NotSet
                    ' visibility rule tests for.
                    Return Nothing
                Else
                    ' The lookup's TeacherActivityType is returned as the nullable Guid this
                    ' property declares.
                    Return v.TeacherActivityType
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_TeacherActivityType_Label As String
        Get
            ServiceType_TeacherActivityType_Label = ""
            If UserGetLabelDsc("ServiceType_TeacherActivityType", ServiceType_TeacherActivityType_Label) = False Then
                ' Fallback caption for the TeacherActivityType setting, used when the hook reports
                ' False.
                ServiceType_TeacherActivityType_Label = XperiosLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")
            End If
        End Get
    End Property

    ''' <summary>
    ''' This is one of the few _Visible getters whose Notspecified branch depends on the field's
    ''' value, and only when ViewMode is NotSet.
    ''' </summary>
    Public ReadOnly Property ServiceType_TeacherActivityType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TeacherActivityType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = EditModeEnum.NotSet Then
                        ' Under NotSet the field is shown only when it has a value. If the lookup
                        ' is missing, the value is Nothing and the result is False. If a Guid is
                        ' present, the result is True. In any other ViewMode this test is skipped
                        ' and True is returned.
                        If ServiceType_TeacherActivityType Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            ' Fallback for hook results outside the three handled members, which hides the field.
            Return False
        End Get
    End Property


#End Region

#Region " tblServiceType Service ServiceType ServiceTypeLK.tblServiceType.SendNewApplicationToTeacherEmail (System.Boolean) " 


    ''' <summary>
    ''' GET: ServiceType ServiceTypeLK.tblServiceType.SendNewApplicationToTeacherEmail
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationToTeacherEmail")> _
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail As Boolean
        Get
            ' Design-time default; the getter follows the same False-unless-present pattern as the
            ' other Boolean flags.
            ServiceType_SendNewApplicationToTeacherEmail = False
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' The lookup is read once, and a Nothing result short-circuits to False before any
                ' member access, so a session without a service type does not throw here.
                Dim v As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If v Is Nothing Then
                    Return False
                Else
                    ' The lookup's SendNewApplicationToTeacherEmail flag is passed straight
                    ' through.
                    Return v.SendNewApplicationToTeacherEmail
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Label As String
        Get
            ServiceType_SendNewApplicationToTeacherEmail_Label = ""
            If UserGetLabelDsc("ServiceType_SendNewApplicationToTeacherEmail", ServiceType_SendNewApplicationToTeacherEmail_Label) = False Then
                ' The spaced English caption is built from the field name word by word and is used
                ' only when neither the hook nor a translation supplies one.
                ServiceType_SendNewApplicationToTeacherEmail_Label = XperiosLanguage.GetLanguageString("SendNewApplicationToTeacherEmail", "Send New Application To Teacher Email")
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendNewApplicationToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The empty NotSet block leaves Notspecified showing this flag in every view
                    ' mode.
                    If ViewMode = EditModeEnum.NotSet Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


#End Region

#Region " tblServiceType Service ServiceType ServiceTypeLK.tblServiceType.SendScheduleChangeEmail (System.Boolean) " 


    ''' <summary>
    ''' GET: ServiceType ServiceTypeLK.tblServiceType.SendScheduleChangeEmail
    ''' </summary>
    <VSEditor("tblServiceType", "SendScheduleChangeEmail")> _
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail As Boolean
        Get
            ServiceType_SendScheduleChangeEmail = False
            If Bootstrapper.IsDesignMode Then
                ' The designer always sees False for SendScheduleChangeEmail.
                Return False
            Else
                Dim v As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If v Is Nothing Then
                    Return False
                Else
                    ' The lookup's SendScheduleChangeEmail flag is returned unchanged, with no
                    ' combination with the other email flags in this getter.
                    Return v.SendScheduleChangeEmail
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendScheduleChangeEmail_Label As String
        Get
            ServiceType_SendScheduleChangeEmail_Label = ""
            If UserGetLabelDsc("ServiceType_SendScheduleChangeEmail", ServiceType_SendScheduleChangeEmail_Label) = False Then
                ServiceType_SendScheduleChangeEmail_Label = XperiosLanguage.GetLanguageString("SendScheduleChangeEmail", "Send Schedule Change Email")
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendScheduleChangeEmail_Visible As Boolean
        Get
            ' Hook key "ServiceType_SendScheduleChangeEmail"; an explicit Hide here overrides the
            ' default of showing the flag.
            Select Case UserCodeCheckVisibility("ServiceType_SendScheduleChangeEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = EditModeEnum.NotSet Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


#End Region

#Region " tblServiceType Service ServiceType ServiceTypeLK.tblServiceType.SendCancelEmail (System.Boolean) " 


    ''' <summary>
    ''' GET: ServiceType ServiceTypeLK.tblServiceType.SendCancelEmail
    ''' </summary>
    <VSEditor("tblServiceType", "SendCancelEmail")> _
    Public ReadOnly Property ServiceType_SendCancelEmail As Boolean
        Get
            ServiceType_SendCancelEmail = False
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' The missing-lookup case falls back to False, the same as the designer value.
                Dim v As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If v Is Nothing Then
                    Return False
                Else
                    ' The lookup's SendCancelEmail value is returned as is.
                    Return v.SendCancelEmail
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendCancelEmail_Label As String
        Get
            ServiceType_SendCancelEmail_Label = ""
            If UserGetLabelDsc("ServiceType_SendCancelEmail", ServiceType_SendCancelEmail_Label) = False Then
                ' Fallback caption when UserGetLabelDsc reports no override.
                ServiceType_SendCancelEmail_Label = XperiosLanguage.GetLanguageString("SendCancelEmail", "Send Cancel Email")
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendCancelEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendCancelEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = EditModeEnum.NotSet Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


#End Region

#Region " tblServiceType Service ServiceType ServiceTypeLK.tblServiceType.SendNewApplicationEmail (System.Boolean) " 


    ''' <summary>
    ''' GET: ServiceType ServiceTypeLK.tblServiceType.SendNewApplicationEmail
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationEmail")> _
    Public ReadOnly Property ServiceType_SendNewApplicationEmail As Boolean
        Get
            ServiceType_SendNewApplicationEmail = False
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' The read goes through the lookup local; a missing lookup returns False without
                ' touching SendNewApplicationEmail.
                Dim v As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If v Is Nothing Then
                    Return False
                Else
                    ' This is a separate flag from SendNewApplicationToTeacherEmail; each is read
                    ' independently from the lookup.
                    Return v.SendNewApplicationEmail
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendNewApplicationEmail_Label As String
        Get
            ServiceType_SendNewApplicationEmail_Label = ""
            If UserGetLabelDsc("ServiceType_SendNewApplicationEmail", ServiceType_SendNewApplicationEmail_Label) = False Then
                ServiceType_SendNewApplicationEmail_Label = XperiosLanguage.GetLanguageString("SendNewApplicationEmail", "Send New Application Email")
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendNewApplicationEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendNewApplicationEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = EditModeEnum.NotSet Then
                    End If
                    ' Notspecified shows the flag regardless of ViewMode, because the NotSet test
                    ' above has no body.
                    Return True
            End Select
            Return False
        End Get
    End Property


#End Region

#Region " tblServiceType Service ServiceType ServiceTypeLK.tblServiceType.WithdrawalRequestText (System.String) " 


    ''' <summary>
    ''' GET: ServiceType ServiceTypeLK.tblServiceType.WithdrawalRequestText
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalRequestText", MaxLength:=4000)> _
    Public ReadOnly Property ServiceType_WithdrawalRequestText As String
        Get
            ' The string placeholder names the field in brackets, which makes design-time bindings
            ' easy to recognise in the designer.
            ServiceType_WithdrawalRequestText = "(WithdrawalRequestText Value)"
            If Bootstrapper.IsDesignMode Then
                ' The placeholder is non-empty, so under the NotSet rule below the field stays
                ' visible in the designer.
                Return "(WithdrawalRequestText Value)"
            Else
                Dim v As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If v Is Nothing Then
                    ' Returns Nothing rather than an empty string. VB's = "" comparison treats
                    ' Nothing as equal to an empty string, so the visibility rule hides the field
                    ' in both cases.
                    Return Nothing
                Else
                    ' The text is passed through unchanged. MaxLength:=4000 sits on the attribute
                    ' as metadata, and nothing in this getter trims the text or checks its length.
                    Return v.WithdrawalRequestText
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_WithdrawalRequestText_Label As String
        Get
            ServiceType_WithdrawalRequestText_Label = ""
            If UserGetLabelDsc("ServiceType_WithdrawalRequestText", ServiceType_WithdrawalRequestText_Label) = False Then
                ' Fallback caption for the withdrawal request text when the hook reports False.
                ServiceType_WithdrawalRequestText_Label = XperiosLanguage.GetLanguageString("WithdrawalRequestText", "Withdrawal Request Text")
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
                    If ViewMode = EditModeEnum.NotSet Then
                        ' With ViewMode NotSet, text that is "" or Nothing gives False, and any
                        ' non-empty text gives True. In any other ViewMode this test is skipped
                        ' and the field is shown even when empty.
                        If ServiceType_WithdrawalRequestText = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


#End Region

#Region " tblServiceType Service ServiceType ServiceTypeLK.tblServiceType.SignTandCsText (System.String) " 


    ''' <summary>
    ''' GET: ServiceType ServiceTypeLK.tblServiceType.SignTandCsText
    ''' </summary>
    <VSEditor("tblServiceType", "SignTandCsText", MaxLength:=4000)> _
    Public ReadOnly Property ServiceType_SignTandCsText As String
        Get
            ' Same placeholder scheme as the other long-text fields: a bracketed field name that
            ' is only ever the design-time value.
            ServiceType_SignTandCsText = "(SignTandCsText Value)"
            If Bootstrapper.IsDesignMode Then
                Return "(SignTandCsText Value)"
            Else
                Dim v As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                ' A missing lookup yields Nothing, and the NotSet visibility rule treats that as
                ' empty.
                If v Is Nothing Then
                    Return Nothing
                Else
                    ' The lookup's SignTandCsText is returned without length handling, even though
                    ' the attribute declares MaxLength:=4000.
                    Return v.SignTandCsText
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_SignTandCsText_Label As String
        Get
            ServiceType_SignTandCsText_Label = ""
            If UserGetLabelDsc("ServiceType_SignTandCsText", ServiceType_SignTandCsText_Label) = False Then
                ' The English fallback is derived mechanically from the field name.
                ServiceType_SignTandCsText_Label = XperiosLanguage.GetLanguageString("SignTandCsText", "Sign Tand Cs Text")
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
                    If ViewMode = EditModeEnum.NotSet Then
                        ' Hides the terms text under NotSet when it is empty or Nothing. Example:
                        ' a service type with no terms text is hidden while ViewMode is NotSet but
                        ' shown in other view modes.
                        If ServiceType_SignTandCsText = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


#End Region

#Region " tblServiceType Service ServiceType ServiceTypeLK.tblServiceType.Requires2ndContact (System.Boolean) " 


    ''' <summary>
    ''' GET: ServiceType ServiceTypeLK.tblServiceType.Requires2ndContact
    ''' </summary>
    <VSEditor("tblServiceType", "Requires2ndContact")> _
    Public ReadOnly Property ServiceType_Requires2ndContact As Boolean
        Get
            ' Boolean default of False for both design mode and a missing lookup.
            ServiceType_Requires2ndContact = False
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim v As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If v Is Nothing Then
                    Return False
                Else
                    ' The lookup's Requires2ndContact flag is passed straight through.
                    Return v.Requires2ndContact
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_Requires2ndContact_Label As String
        Get
            ServiceType_Requires2ndContact_Label = ""
            If UserGetLabelDsc("ServiceType_Requires2ndContact", ServiceType_Requires2ndContact_Label) = False Then
                ' Caption fallback used only when the hook leaves the label to the language table.
                ServiceType_Requires2ndContact_Label = XperiosLanguage.GetLanguageString("Requires2ndContact", "Requires 2nd Contact")
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_Requires2ndContact_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Requires2ndContact")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = EditModeEnum.NotSet Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


#End Region

#Region " tblServiceType Service ServiceType ServiceTypeLK.tblServiceType.RequiresDoctorDetails (System.Boolean) " 


    ''' <summary>
    ''' GET: ServiceType ServiceTypeLK.tblServiceType.RequiresDoctorDetails
    ''' </summary>
    <VSEditor("tblServiceType", "RequiresDoctorDetails")> _
    Public ReadOnly Property ServiceType_RequiresDoctorDetails As Boolean
        Get
            ' As with the other flags, False covers both the designer and a missing service type.
            ServiceType_RequiresDoctorDetails = False
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim v As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If v Is Nothing Then
                    Return False
                Else
                    ' The lookup's RequiresDoctorDetails value is returned unchanged.
                    Return v.RequiresDoctorDetails
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Label As String
        Get
            ServiceType_RequiresDoctorDetails_Label = ""
            If UserGetLabelDsc("ServiceType_RequiresDoctorDetails", ServiceType_RequiresDoctorDetails_Label) = False Then
                ServiceType_RequiresDoctorDetails_Label = XperiosLanguage.GetLanguageString("RequiresDoctorDetails", "Requires Doctor Details")
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Visible As Boolean
        Get
            ' An explicit Show or Hide from the hook for "ServiceType_RequiresDoctorDetails"
            ' decides visibility outright.
            Select Case UserCodeCheckVisibility("ServiceType_RequiresDoctorDetails")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = EditModeEnum.NotSet Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


#End Region

#Region " tblServiceType Service ServiceType ServiceTypeLK.tblServiceType.AutoGenerateCredits (System.Boolean) " 


    ''' <summary>
    ''' GET: ServiceType ServiceTypeLK.tblServiceType.AutoGenerateCredits
    ''' </summary>
    <VSEditor("tblServiceType", "AutoGenerateCredits")> _
    Public ReadOnly Property ServiceType_AutoGenerateCredits As Boolean
        Get
            ' The designer preview always shows this flag as False.
            ServiceType_AutoGenerateCredits = False
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim v As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If v Is Nothing Then
                    Return False
                Else
                    ' The lookup's AutoGenerateCredits flag is returned as is.
                    Return v.AutoGenerateCredits
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_AutoGenerateCredits_Label As String
        Get
            ServiceType_AutoGenerateCredits_Label = ""
            If UserGetLabelDsc("ServiceType_AutoGenerateCredits", ServiceType_AutoGenerateCredits_Label) = False Then
                ServiceType_AutoGenerateCredits_Label = XperiosLanguage.GetLanguageString("AutoGenerateCredits", "Auto Generate Credits")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Notspecified always shows this flag, because its NotSet block has no rule.
    ''' </summary>
    Public ReadOnly Property ServiceType_AutoGenerateCredits_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AutoGenerateCredits")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = EditModeEnum.NotSet Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


#End Region

#Region " tblServiceType Service ServiceType ServiceTypeLK.tblServiceType.PupilAbsentSessionsEmailsTrigger (System.Byte) " 


    ''' <summary>
    ''' GET: ServiceType ServiceTypeLK.tblServiceType.PupilAbsentSessionsEmailsTrigger
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsEmailsTrigger")> _
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger As Byte
        Get
            ' For this Byte field the design-time value is 1 rather than 0.
            ServiceType_PupilAbsentSessionsEmailsTrigger = CByte(1)
            If Bootstrapper.IsDesignMode Then
                ' The designer shows 1, but a runtime session with no service type reads 0, so the
                ' preview and a session without a lookup differ.
                Return CByte(1)
            Else
                Dim v As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If v Is Nothing Then
                    ' The literal 0 is a constant within Byte range, so it converts implicitly to
                    ' the Byte return type. This value also stands for "no lookup", which callers
                    ' cannot tell apart from a stored 0.
                    Return 0
                Else
                    ' The lookup's PupilAbsentSessionsEmailsTrigger value is returned directly as
                    ' a Byte, so it is always in 0 to 255.
                    Return v.PupilAbsentSessionsEmailsTrigger
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger_Label As String
        Get
            ServiceType_PupilAbsentSessionsEmailsTrigger_Label = ""
            If UserGetLabelDsc("ServiceType_PupilAbsentSessionsEmailsTrigger", ServiceType_PupilAbsentSessionsEmailsTrigger_Label) = False Then
                ServiceType_PupilAbsentSessionsEmailsTrigger_Label = XperiosLanguage.GetLanguageString("PupilAbsentSessionsEmailsTrigger", "Pupil Absent Sessions Emails Trigger")
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_PupilAbsentSessionsEmailsTrigger")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This Byte field has no empty-value rule, so a value of 0 under NotSet is
                    ' still shown, unlike the string and Guid fields.
                    If ViewMode = EditModeEnum.NotSet Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


#End Region

#Region " tblServiceType Service ServiceType ServiceTypeLK.tblServiceType.PupilAbsentSessionsMax (System.Byte) " 


    ''' <summary>
    ''' GET: ServiceType ServiceTypeLK.tblServiceType.PupilAbsentSessionsMax
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsMax")> _
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax As Byte
        Get
            ' Same design-time value of 1 as the trigger field above.
            ServiceType_PupilAbsentSessionsMax = CByte(1)
            If Bootstrapper.IsDesignMode Then
                Return CByte(1)
            Else
                Dim v As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If v Is Nothing Then
                    ' A missing lookup gives 0, which is also a legitimate stored maximum.
                    Return 0
                Else
                    ' This getter does not compare the maximum with
                    ' PupilAbsentSessionsEmailsTrigger; each value is read independently.
                    Return v.PupilAbsentSessionsMax
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Label As String
        Get
            ServiceType_PupilAbsentSessionsMax_Label = ""
            If UserGetLabelDsc("ServiceType_PupilAbsentSessionsMax", ServiceType_PupilAbsentSessionsMax_Label) = False Then
                ' Fallback caption used when the hook reports False.
                ServiceType_PupilAbsentSessionsMax_Label = XperiosLanguage.GetLanguageString("PupilAbsentSessionsMax", "Pupil Absent Sessions Max")
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_PupilAbsentSessionsMax")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = EditModeEnum.NotSet Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


#End Region

#Region " tblServiceType Service ServiceType ServiceTypeLK.tblServiceType.RequestDOBIfAdult (System.Boolean) " 


    ''' <summary>
    ''' GET: ServiceType ServiceTypeLK.tblServiceType.RequestDOBIfAdult
    ''' </summary>
    <VSEditor("tblServiceType", "RequestDOBIfAdult")> _
    Public ReadOnly Property ServiceType_RequestDOBIfAdult As Boolean
        Get
            ServiceType_RequestDOBIfAdult = False
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim v As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If v Is Nothing Then
                    Return False
                Else
                    ' The lookup's RequestDOBIfAdult flag is returned as is, with False whenever
                    ' the lookup is absent.
                    Return v.RequestDOBIfAdult
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestDOBIfAdult_Label As String
        Get
            ServiceType_RequestDOBIfAdult_Label = ""
            If UserGetLabelDsc("ServiceType_RequestDOBIfAdult", ServiceType_RequestDOBIfAdult_Label) = False Then
                ' The English fallback caption is taken exactly as written here and shown when no
                ' translation or hook label applies.
                ServiceType_RequestDOBIfAdult_Label = XperiosLanguage.GetLanguageString("RequestDOBIfAdult", "Request DOBIf Adult")
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestDOBIfAdult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestDOBIfAdult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = EditModeEnum.NotSet Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


#End Region

#Region " tblServiceType Service ServiceType ServiceTypeLK.tblServiceType.ProgressPlansStatus (System.String) " 


    ''' <summary>
    ''' GET: ServiceType ServiceTypeLK.tblServiceType.ProgressPlansStatus
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPlansStatus", MaxLength:=1)> _
    Public ReadOnly Property ServiceType_ProgressPlansStatus As String
        Get
            ' The design-time code is "C", which the formatter below renders as Confirmed.
            ServiceType_ProgressPlansStatus = "C"
            If Bootstrapper.IsDesignMode Then
                Return "C"
            Else
                Dim v As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If v Is Nothing Then
                    ' Nothing when there is no lookup. The formatter maps that to an empty string,
                    ' and the NotSet rule hides the field.
                    Return Nothing
                Else
                    ' A one-character code. MaxLength:=1 on the attribute records that width, but
                    ' this getter does not enforce it.
                    Return v.ProgressPlansStatus
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Turns the stored code into display text, reading ServiceType_ProgressPlansStatus, and
    ''' therefore the lookup, on each evaluation.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Formatted As String
        Get
            ServiceType_ProgressPlansStatus_Formatted = ""
            ' A UserGetFormattedValue hook keyed by the property name may supply the display text.
            ' The built-in code mapping runs only when the hook reports False.
            If UserGetFormattedValue("ServiceType_ProgressPlansStatus", ServiceType_ProgressPlansStatus_Formatted) = False Then
                ' A missing code formats as an empty string before any code matching is attempted.
                If ServiceType_ProgressPlansStatus Is Nothing Then
                    ServiceType_ProgressPlansStatus_Formatted = ""
                Else
                    ' "C" becomes Confirmed and "P" becomes Pending. Any other code, such as "X"
                    ' or "", becomes an empty string. These words are fixed text and are not
                    ' passed through XperiosLanguage, unlike the labels.
                    Select Case ServiceType_ProgressPlansStatus
                        Case "C"
                            ServiceType_ProgressPlansStatus_Formatted = "Confirmed"
                        Case "P"
                            ServiceType_ProgressPlansStatus_Formatted = "Pending"
                        Case Else
                            ServiceType_ProgressPlansStatus_Formatted = ""
                    End Select
                End If
            End If

        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Label As String
        Get
            ServiceType_ProgressPlansStatus_Label = ""
            ' The label key is the field name; the _Formatted text above is resolved separately
            ' and is not affected by this hook.
            If UserGetLabelDsc("ServiceType_ProgressPlansStatus", ServiceType_ProgressPlansStatus_Label) = False Then
                ServiceType_ProgressPlansStatus_Label = XperiosLanguage.GetLanguageString("ProgressPlansStatus", "Progress Plans Status")
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPlansStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPlansStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = EditModeEnum.NotSet Then
                        ' Under NotSet the field is hidden when the code is "" or Nothing and
                        ' shown for any other code, including unmapped ones that format as empty.
                        If ServiceType_ProgressPlansStatus = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property ServiceType_ProgressPlansStatus_Confirmed_Visible As Boolean
        Get
            ' Visibility for the Confirmed option alone, keyed as the property name plus the
            ' option name. It has no ViewMode or value rule, so Notspecified always shows it.
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPlansStatus_Confirmed")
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

    Public ReadOnly Property ServiceType_ProgressPlansStatus_Pending_Visible As Boolean
        Get
            ' The same rule applies to Pending. Hiding one option does not change the other option
            ' or the field's own _Visible result.
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPlansStatus_Pending")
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

#Region " tblServiceType Service ServiceType ServiceTypeLK.tblServiceType.RequestChangeInfoText (System.String) " 


    ''' <summary>
    ''' GET: ServiceType ServiceTypeLK.tblServiceType.RequestChangeInfoText
    ''' </summary>
    <VSEditor("tblServiceType", "RequestChangeInfoText", MaxLength:=4000)> _
    Public ReadOnly Property ServiceType_RequestChangeInfoText As String
        Get
            ' Long-text field with a bracketed placeholder as its design-time default.
            ServiceType_RequestChangeInfoText = "(RequestChangeInfoText Value)"
            If Bootstrapper.IsDesignMode Then
                Return "(RequestChangeInfoText Value)"
            Else
                Dim v As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If v Is Nothing Then
                    ' A missing lookup returns Nothing, which the = "" test below treats as empty.
                    Return Nothing
                Else
                    ' The lookup's RequestChangeInfoText is returned unchanged, with no length
                    ' handling despite MaxLength:=4000 on the attribute.
                    Return v.RequestChangeInfoText
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestChangeInfoText_Label As String
        Get
            ServiceType_RequestChangeInfoText_Label = ""
            If UserGetLabelDsc("ServiceType_RequestChangeInfoText", ServiceType_RequestChangeInfoText_Label) = False Then
                ServiceType_RequestChangeInfoText_Label = XperiosLanguage.GetLanguageString("RequestChangeInfoText", "Request Change Info Text")
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestChangeInfoText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestChangeInfoText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = EditModeEnum.NotSet Then
                        ' With ViewMode NotSet, empty or missing change-info text is hidden. In
                        ' every other ViewMode the field is shown regardless of its content.
                        If ServiceType_RequestChangeInfoText = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


#End Region

#Region " tblServiceType Service ServiceType ServiceTypeLK.tblServiceType.SendServiceRequestAndChangeEmail (System.Boolean) " 


    ''' <summary>
    ''' GET: ServiceType ServiceTypeLK.tblServiceType.SendServiceRequestAndChangeEmail
    ''' </summary>
    <VSEditor("tblServiceType", "SendServiceRequestAndChangeEmail")> _
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail As Boolean
        Get
            ServiceType_SendServiceRequestAndChangeEmail = False
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' The lookup is read once; without it the getter returns False and never reads
                ' SendServiceRequestAndChangeEmail.
                Dim v As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If v Is Nothing Then
                    Return False
                Else
                    Return v.SendServiceRequestAndChangeEmail
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail_Label As String
        Get
            ServiceType_SendServiceRequestAndChangeEmail_Label = ""
            If UserGetLabelDsc("ServiceType_SendServiceRequestAndChangeEmail", ServiceType_SendServiceRequestAndChangeEmail_Label) = False Then
                ' Fallback caption used when the hook supplies none.
                ServiceType_SendServiceRequestAndChangeEmail_Label = XperiosLanguage.GetLanguageString("SendServiceRequestAndChangeEmail", "Send Service Request And Change Email")
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendServiceRequestAndChangeEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = EditModeEnum.NotSet Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


#End Region

#Region " tblServiceType Service ServiceType ServiceTypeLK.tblServiceType.AllowRequestWithdrawal (System.Boolean) " 


    ''' <summary>
    ''' GET: ServiceType ServiceTypeLK.tblServiceType.AllowRequestWithdrawal
    ''' </summary>
    <VSEditor("tblServiceType", "AllowRequestWithdrawal")> _
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal As Boolean
        Get
            ' Design-time default for the last setting in this region, following the same
            ' False-unless-present pattern.
            ServiceType_AllowRequestWithdrawal = False
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim v As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If v Is Nothing Then
                    Return False
                Else
                    ' The lookup's AllowRequestWithdrawal flag is returned independently of
                    ' WithdrawalRequestText; this getter does not check whether any text exists.
                    Return v.AllowRequestWithdrawal
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowRequestWithdrawal_Label As String
        Get
            ServiceType_AllowRequestWithdrawal_Label = ""
            If UserGetLabelDsc("ServiceType_AllowRequestWithdrawal", ServiceType_AllowRequestWithdrawal_Label) = False Then
                ServiceType_AllowRequestWithdrawal_Label = XperiosLanguage.GetLanguageString("AllowRequestWithdrawal", "Allow Request Withdrawal")
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowRequestWithdrawal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AllowRequestWithdrawal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = EditModeEnum.NotSet Then
                    End If
                    ' As with the other Boolean settings, Notspecified shows the flag in every
                    ' view mode, because the NotSet block above has no rule.
                    Return True
            End Select
            Return False
        End Get
    End Property


#End Region


#End Region

#End Region


End Class
