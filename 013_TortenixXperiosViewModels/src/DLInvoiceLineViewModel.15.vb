' Exposes the fields of the service type linked to an invoice line to the editor as read-only
' properties. Each field has a value, a label and a visibility flag, and ProgressPlansStatus also
' has formatted text and per-option flags. Each value property reads the lookup model
' ServiceType_ServiceTypeLK. It returns a fixed placeholder in design mode and a default when no
' lookup model is loaded. Labels and visibility let user code answer first (UserGetLabelDsc,
' UserCodeCheckVisibility) and use built-in rules only when user code gives no answer.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class DLInvoiceLineViewModel

    ''' <summary>
    ''' Visibility flag for the IncludeTimeInOfferEmails field. User code decides first. If user
    ''' code leaves it unspecified, the field shows in every view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Visible As Boolean
        Get
            ' The key passed to UserCodeCheckVisibility is this property's name without the
            ' _Visible suffix. User code must match that exact string to override the flag.
            Select Case UserCodeCheckVisibility("ServiceType_IncludeTimeInOfferEmails")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Every ViewMode branch here returns True, and the Return True after the inner
                    ' Select covers any mode not listed. So a Notspecified answer always shows
                    ' this field.
                    Select Case ViewMode
                        Case VerticalSectionViewModel.VSViewMode.Append
                            Return True
                        Case VerticalSectionViewModel.VSViewMode.Edit
                            Return True
                        Case VerticalSectionViewModel.VSViewMode.View
                            Return True
                    End Select
                    Return True
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value other than Hide, Show or
            ' Notspecified. Such a value hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute names the tblServiceType table and its AllowOrganisations column as
    ''' the source this property reflects.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowOrganisations")>
    Public ReadOnly Property ServiceType_AllowOrganisations As Boolean
        Get
            ' In design mode a placeholder is returned before the lookup is touched. Nothing
            ' converted to Boolean is False, so the designer sees an unchecked flag.
            If Bootstrapper.IsDesignMode Then Return Nothing
            ' The lookup model is read once into a local, so the null check and the field read use
            ' the same object even if the property would return a different one later.
            Dim mdl = ServiceType_ServiceTypeLK
            ' With no service type linked to the line, the flag reads as False instead of throwing
            ' on a null model.
            If mdl Is Nothing Then Return False
            Return mdl.AllowOrganisations
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowOrganisations_Label As String
        Get
            ' s starts empty and is filled by UserGetLabelDsc only when user code supplies a
            ' caption for this field.
            Dim s As String = ""
            ' When UserGetLabelDsc reports no user caption, XperiosLanguage is asked with the key
            ' AllowOrganisations, and the English words are passed as the default text for that
            ' key.
            If UserGetLabelDsc("ServiceType_AllowOrganisations", s) = False Then
                Return XperiosLanguage.GetLanguageString("AllowOrganisations", "Allow Organisations")
            End If
            ' Reached only when UserGetLabelDsc returned True. The user's text is used as is, even
            ' if it is empty.
            Return s
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowOrganisations_Visible As Boolean
        Get
            ' Same three-step rule as the other flags. An explicit Hide or Show from user code
            ' wins over the view mode, and Notspecified falls through to the ViewMode check.
            Select Case UserCodeCheckVisibility("ServiceType_AllowOrganisations")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VerticalSectionViewModel.VSViewMode.Append
                            Return True
                        Case VerticalSectionViewModel.VSViewMode.Edit
                            Return True
                        Case VerticalSectionViewModel.VSViewMode.View
                            Return True
                    End Select
                    Return True
            End Select
            ' Catches any visibility answer outside the three handled values.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reflects the AllowIndividuals column of tblServiceType through the lookup model, in the same
    ''' way as AllowOrganisations.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowIndividuals")>
    Public ReadOnly Property ServiceType_AllowIndividuals As Boolean
        Get
            ' Design-mode placeholder; Nothing becomes False for a Boolean return type.
            If Bootstrapper.IsDesignMode Then Return Nothing
            Dim mdl = ServiceType_ServiceTypeLK
            ' A line with no linked service type reports False here, not an error.
            If mdl Is Nothing Then Return False
            Return mdl.AllowIndividuals
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowIndividuals_Label As String
        Get
            Dim s As String = ""
            ' The user caption takes priority. Otherwise the language lookup runs with key
            ' AllowIndividuals and its English default.
            If UserGetLabelDsc("ServiceType_AllowIndividuals", s) = False Then
                Return XperiosLanguage.GetLanguageString("AllowIndividuals", "Allow Individuals")
            End If
            Return s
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
                    ' None of the view modes add a condition for this field. Once user code is
                    ' silent, it is always shown.
                    Select Case ViewMode
                        Case VerticalSectionViewModel.VSViewMode.Append
                            Return True
                        Case VerticalSectionViewModel.VSViewMode.Edit
                            Return True
                        Case VerticalSectionViewModel.VSViewMode.View
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The result is a nullable Guid, so "no activity type" can be told apart from a stored value.
    ''' The Append visibility rule below depends on that difference.
    ''' </summary>
    <VSEditor("tblServiceType", "TeacherActivityType")>
    Public ReadOnly Property ServiceType_TeacherActivityType As System.Nullable(Of System.Guid)
        Get
            ' Design mode returns a Nullable that holds a value. HasValue is therefore True, and
            ' the designer shows the field even in Append mode.
            If Bootstrapper.IsDesignMode Then Return New System.Nullable(Of System.Guid)(System.Guid.Parse("00000000-0000-0000-0000-000000000000"))
            Dim mdl = ServiceType_ServiceTypeLK
            ' Without a lookup model the result is an empty Nullable, which the Append rule in the
            ' _Visible property treats as no value.
            If mdl Is Nothing Then Return Nothing
            Return mdl.TeacherActivityType
        End Get
    End Property

    Public ReadOnly Property ServiceType_TeacherActivityType_Label As String
        Get
            Dim s As String = ""
            ' The caption comes from user code if it gives one. Otherwise the language string for
            ' TeacherActivityType is used.
            If UserGetLabelDsc("ServiceType_TeacherActivityType", s) = False Then
                Return XperiosLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")
            End If
            Return s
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
                    ' This is one of the fields whose default visibility depends on the mode. Only
                    ' Append adds a condition; Edit and View show it unconditionally.
                    Select Case ViewMode
                        Case VerticalSectionViewModel.VSViewMode.Append
                            ' While appending, the field shows only if the service type has an
                            ' activity type. For example, no lookup model gives an empty Nullable,
                            ' HasValue is False, and the field is hidden. A stored value shows it.
                            If ServiceType_TeacherActivityType.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case VerticalSectionViewModel.VSViewMode.Edit
                            Return True
                        Case VerticalSectionViewModel.VSViewMode.View
                            Return True
                    End Select
                    Return True
            End Select
            ' Any visibility answer outside Hide, Show and Notspecified hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reflects SendNewApplicationToTeacherEmail from tblServiceType. Like the other Boolean flags,
    ''' it is False whenever no service type is linked.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail As Boolean
        Get
            ' Placeholder for the designer; Nothing converts to False.
            If Bootstrapper.IsDesignMode Then Return Nothing
            Dim mdl = ServiceType_ServiceTypeLK
            If mdl Is Nothing Then Return False
            Return mdl.SendNewApplicationToTeacherEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Label As String
        Get
            Dim s As String = ""
            ' The key and default text follow the column name; user code can replace the caption
            ' through UserGetLabelDsc.
            If UserGetLabelDsc("ServiceType_SendNewApplicationToTeacherEmail", s) = False Then
                Return XperiosLanguage.GetLanguageString("SendNewApplicationToTeacherEmail", "Send New Application To Teacher Email")
            End If
            Return s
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
                    ' Shown in all modes once user code is silent, including Append, where some
                    ' text fields are hidden when empty.
                    Select Case ViewMode
                        Case VerticalSectionViewModel.VSViewMode.Append
                            Return True
                        Case VerticalSectionViewModel.VSViewMode.Edit
                            Return True
                        Case VerticalSectionViewModel.VSViewMode.View
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reflects SendScheduleChangeEmail from the linked service type.
    ''' </summary>
    <VSEditor("tblServiceType", "SendScheduleChangeEmail")>
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            Dim mdl = ServiceType_ServiceTypeLK
            ' No linked service type means False.
            If mdl Is Nothing Then Return False
            Return mdl.SendScheduleChangeEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendScheduleChangeEmail_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ServiceType_SendScheduleChangeEmail", s) = False Then
                Return XperiosLanguage.GetLanguageString("SendScheduleChangeEmail", "Send Schedule Change Email")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendScheduleChangeEmail_Visible As Boolean
        Get
            ' User code may force Hide or Show. Without such an answer the flag is visible in
            ' every view mode.
            Select Case UserCodeCheckVisibility("ServiceType_SendScheduleChangeEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VerticalSectionViewModel.VSViewMode.Append
                            Return True
                        Case VerticalSectionViewModel.VSViewMode.Edit
                            Return True
                        Case VerticalSectionViewModel.VSViewMode.View
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reflects SendCancelEmail from the linked service type record.
    ''' </summary>
    <VSEditor("tblServiceType", "SendCancelEmail")>
    Public ReadOnly Property ServiceType_SendCancelEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            Dim mdl = ServiceType_ServiceTypeLK
            ' Defaults to False when the lookup model is Nothing, so callers never need their own
            ' null check.
            If mdl Is Nothing Then Return False
            Return mdl.SendCancelEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendCancelEmail_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ServiceType_SendCancelEmail", s) = False Then
                Return XperiosLanguage.GetLanguageString("SendCancelEmail", "Send Cancel Email")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendCancelEmail_Visible As Boolean
        Get
            ' Standard visibility rule for a Boolean flag: user override first, otherwise always
            ' visible.
            Select Case UserCodeCheckVisibility("ServiceType_SendCancelEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VerticalSectionViewModel.VSViewMode.Append
                            Return True
                        Case VerticalSectionViewModel.VSViewMode.Edit
                            Return True
                        Case VerticalSectionViewModel.VSViewMode.View
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reflects SendNewApplicationEmail. It is separate from the teacher-specific flag above, and
    ''' each reads its own column.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            Dim mdl = ServiceType_ServiceTypeLK
            ' False when there is no lookup model.
            If mdl Is Nothing Then Return False
            Return mdl.SendNewApplicationEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendNewApplicationEmail_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ServiceType_SendNewApplicationEmail", s) = False Then
                Return XperiosLanguage.GetLanguageString("SendNewApplicationEmail", "Send New Application Email")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendNewApplicationEmail_Visible As Boolean
        Get
            ' Visible in all modes unless user code returns Hide or an unhandled value.
            Select Case UserCodeCheckVisibility("ServiceType_SendNewApplicationEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VerticalSectionViewModel.VSViewMode.Append
                            Return True
                        Case VerticalSectionViewModel.VSViewMode.Edit
                            Return True
                        Case VerticalSectionViewModel.VSViewMode.View
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 4000 on the attribute records the column's character limit alongside the table and
    ''' column names.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalRequestText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalRequestText As String
        Get
            ' Design mode returns a readable non-empty placeholder. Because it is not empty, the
            ' Append rule below also shows the field in the designer.
            If Bootstrapper.IsDesignMode Then Return "(WithdrawalRequestText Value)"
            Dim mdl = ServiceType_ServiceTypeLK
            ' Returns Nothing, not an empty string, when no lookup model exists.
            If mdl Is Nothing Then Return Nothing
            Return mdl.WithdrawalRequestText
        End Get
    End Property

    Public ReadOnly Property ServiceType_WithdrawalRequestText_Label As String
        Get
            Dim s As String = ""
            ' The user caption is used first. Otherwise the language lookup runs with key
            ' WithdrawalRequestText.
            If UserGetLabelDsc("ServiceType_WithdrawalRequestText", s) = False Then
                Return XperiosLanguage.GetLanguageString("WithdrawalRequestText", "Withdrawal Request Text")
            End If
            Return s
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
                        Case VerticalSectionViewModel.VSViewMode.Append
                            ' In VB, string = treats Nothing as equal to "". Appending with no
                            ' lookup model therefore gives Nothing = "", which is True, and the
                            ' field is hidden. Text such as "abc" shows it. Edit and View ignore
                            ' the text.
                            If ServiceType_WithdrawalRequestText = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case VerticalSectionViewModel.VSViewMode.Edit
                            Return True
                        Case VerticalSectionViewModel.VSViewMode.View
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A 4000-character text column, handled like WithdrawalRequestText, including the
    ''' empty-while-appending rule in its _Visible property.
    ''' </summary>
    <VSEditor("tblServiceType", "SignTandCsText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_SignTandCsText As String
        Get
            ' The placeholder is non-empty, so the field is visible in the designer in every mode.
            If Bootstrapper.IsDesignMode Then Return "(SignTandCsText Value)"
            Dim mdl = ServiceType_ServiceTypeLK
            ' Nothing when the line has no linked service type.
            If mdl Is Nothing Then Return Nothing
            Return mdl.SignTandCsText
        End Get
    End Property

    Public ReadOnly Property ServiceType_SignTandCsText_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ServiceType_SignTandCsText", s) = False Then
                Return XperiosLanguage.GetLanguageString("SignTandCsText", "Sign Tand Cs Text")
            End If
            Return s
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
                        Case VerticalSectionViewModel.VSViewMode.Append
                            ' Hidden while appending if the text is Nothing or empty, because VB
                            ' string equality compares both equal to "". Shown in Edit and View
                            ' regardless.
                            If ServiceType_SignTandCsText = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case VerticalSectionViewModel.VSViewMode.Edit
                            Return True
                        Case VerticalSectionViewModel.VSViewMode.View
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reflects Requires2ndContact from the linked service type.
    ''' </summary>
    <VSEditor("tblServiceType", "Requires2ndContact")>
    Public ReadOnly Property ServiceType_Requires2ndContact As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            Dim mdl = ServiceType_ServiceTypeLK
            ' A missing lookup model reads as False.
            If mdl Is Nothing Then Return False
            Return mdl.Requires2ndContact
        End Get
    End Property

    Public ReadOnly Property ServiceType_Requires2ndContact_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ServiceType_Requires2ndContact", s) = False Then
                Return XperiosLanguage.GetLanguageString("Requires2ndContact", "Requires 2nd Contact")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ServiceType_Requires2ndContact_Visible As Boolean
        Get
            ' No mode-specific condition; user code alone can hide it.
            Select Case UserCodeCheckVisibility("ServiceType_Requires2ndContact")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VerticalSectionViewModel.VSViewMode.Append
                            Return True
                        Case VerticalSectionViewModel.VSViewMode.Edit
                            Return True
                        Case VerticalSectionViewModel.VSViewMode.View
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reflects RequiresDoctorDetails from the linked service type.
    ''' </summary>
    <VSEditor("tblServiceType", "RequiresDoctorDetails")>
    Public ReadOnly Property ServiceType_RequiresDoctorDetails As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            Dim mdl = ServiceType_ServiceTypeLK
            ' A missing lookup model reads as False.
            If mdl Is Nothing Then Return False
            Return mdl.RequiresDoctorDetails
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ServiceType_RequiresDoctorDetails", s) = False Then
                Return XperiosLanguage.GetLanguageString("RequiresDoctorDetails", "Requires Doctor Details")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Visible As Boolean
        Get
            ' Default visibility is True in every mode when user code gives no answer.
            Select Case UserCodeCheckVisibility("ServiceType_RequiresDoctorDetails")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VerticalSectionViewModel.VSViewMode.Append
                            Return True
                        Case VerticalSectionViewModel.VSViewMode.Edit
                            Return True
                        Case VerticalSectionViewModel.VSViewMode.View
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reflects AutoGenerateCredits from the linked service type.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoGenerateCredits")>
    Public ReadOnly Property ServiceType_AutoGenerateCredits As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            Dim mdl = ServiceType_ServiceTypeLK
            ' A missing lookup model reads as False.
            If mdl Is Nothing Then Return False
            Return mdl.AutoGenerateCredits
        End Get
    End Property

    Public ReadOnly Property ServiceType_AutoGenerateCredits_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ServiceType_AutoGenerateCredits", s) = False Then
                Return XperiosLanguage.GetLanguageString("AutoGenerateCredits", "Auto Generate Credits")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ServiceType_AutoGenerateCredits_Visible As Boolean
        Get
            ' User override first, otherwise shown in every view mode.
            Select Case UserCodeCheckVisibility("ServiceType_AutoGenerateCredits")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VerticalSectionViewModel.VSViewMode.Append
                            Return True
                        Case VerticalSectionViewModel.VSViewMode.Edit
                            Return True
                        Case VerticalSectionViewModel.VSViewMode.View
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Byte-valued setting from the service type; values range 0 to 255.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsEmailsTrigger")>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger As Byte
        Get
            ' Design mode shows 1 so the designer displays a non-zero number.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim mdl = ServiceType_ServiceTypeLK
            ' Nothing converted to Byte is 0, so a line with no service type reports 0.
            If mdl Is Nothing Then Return Nothing
            Return mdl.PupilAbsentSessionsEmailsTrigger
        End Get
    End Property

    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger_Label As String
        Get
            Dim s As String = ""
            ' The caption falls back to the language string keyed
            ' PupilAbsentSessionsEmailsTrigger.
            If UserGetLabelDsc("ServiceType_PupilAbsentSessionsEmailsTrigger", s) = False Then
                Return XperiosLanguage.GetLanguageString("PupilAbsentSessionsEmailsTrigger", "Pupil Absent Sessions Emails Trigger")
            End If
            Return s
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
                    ' Even a 0 value does not hide this field while appending; only the text and
                    ' Guid fields have that rule.
                    Select Case ViewMode
                        Case VerticalSectionViewModel.VSViewMode.Append
                            Return True
                        Case VerticalSectionViewModel.VSViewMode.Edit
                            Return True
                        Case VerticalSectionViewModel.VSViewMode.View
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Byte-valued maximum taken from the service type record.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsMax")>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax As Byte
        Get
            ' Placeholder value 1 for the designer.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim mdl = ServiceType_ServiceTypeLK
            ' Returns an explicit 0, which is the same result the Nothing used in the trigger
            ' property gives for a Byte.
            If mdl Is Nothing Then Return 0
            Return mdl.PupilAbsentSessionsMax
        End Get
    End Property

    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ServiceType_PupilAbsentSessionsMax", s) = False Then
                Return XperiosLanguage.GetLanguageString("PupilAbsentSessionsMax", "Pupil Absent Sessions Max")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Visible As Boolean
        Get
            ' Visible in every mode unless user code hides it.
            Select Case UserCodeCheckVisibility("ServiceType_PupilAbsentSessionsMax")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VerticalSectionViewModel.VSViewMode.Append
                            Return True
                        Case VerticalSectionViewModel.VSViewMode.Edit
                            Return True
                        Case VerticalSectionViewModel.VSViewMode.View
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reflects RequestDOBIfAdult from the linked service type.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestDOBIfAdult")>
    Public ReadOnly Property ServiceType_RequestDOBIfAdult As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            Dim mdl = ServiceType_ServiceTypeLK
            ' A missing lookup model reads as False.
            If mdl Is Nothing Then Return False
            Return mdl.RequestDOBIfAdult
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestDOBIfAdult_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ServiceType_RequestDOBIfAdult", s) = False Then
                ' The English default is produced mechanically from the column name, so its
                ' spacing follows capital letters. A translation or user caption can replace it.
                Return XperiosLanguage.GetLanguageString("RequestDOBIfAdult", "Request DOBIf Adult")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestDOBIfAdult_Visible As Boolean
        Get
            ' Standard flag visibility: user override, otherwise always shown.
            Select Case UserCodeCheckVisibility("ServiceType_RequestDOBIfAdult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VerticalSectionViewModel.VSViewMode.Append
                            Return True
                        Case VerticalSectionViewModel.VSViewMode.Edit
                            Return True
                        Case VerticalSectionViewModel.VSViewMode.View
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' One-character status code. MaxLength 1 matches the single letters that the _Formatted
    ''' property maps to text.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPlansStatus", MaxLength:=1)>
    Public ReadOnly Property ServiceType_ProgressPlansStatus As String
        Get
            ' The design-mode code "C" makes the _Formatted property show Confirmed in the
            ' designer.
            If Bootstrapper.IsDesignMode Then Return "C"
            Dim mdl = ServiceType_ServiceTypeLK
            ' Nothing when no service type is linked; the _Formatted and _Visible properties both
            ' handle that case.
            If mdl Is Nothing Then Return Nothing
            Return mdl.ProgressPlansStatus
        End Get
    End Property

    ''' <summary>
    ''' Turns the stored status letter into display text, unless user code formats it first.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Formatted As String
        Get
            Dim s As String = ""
            ' UserGetFormattedValue gets the first chance; on False the built-in mapping below is
            ' used, and on True the text it put in s is returned.
            If UserGetFormattedValue("ServiceType_ProgressPlansStatus", s) = False Then
                ' Guard for a missing lookup model, so the Select below never compares against
                ' Nothing.
                If ServiceType_ProgressPlansStatus Is Nothing Then Return ""
                ' Maps codes to text, for example "C" to Confirmed and "P" to Pending. Any other
                ' letter, such as "X", gives an empty string rather than the raw code.
                Select Case ServiceType_ProgressPlansStatus
                    Case "C"
                        Return "Confirmed"
                    Case "P"
                        Return "Pending"
                    Case Else
                        Return ""
                End Select
            End If
            ' Reached only when user code formatted the value itself.
            Return s
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPlansStatus_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ServiceType_ProgressPlansStatus", s) = False Then
                Return XperiosLanguage.GetLanguageString("ProgressPlansStatus", "Progress Plans Status")
            End If
            Return s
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
                    Select Case ViewMode
                        Case VerticalSectionViewModel.VSViewMode.Append
                            ' While appending, the status is hidden when it is Nothing or empty;
                            ' VB string equality treats both as "". Any letter, even one the
                            ' formatter does not recognise, keeps it visible.
                            If ServiceType_ProgressPlansStatus = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case VerticalSectionViewModel.VSViewMode.Edit
                            Return True
                        Case VerticalSectionViewModel.VSViewMode.View
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for the Confirmed choice. Unlike the field flags, it ignores ViewMode
    ''' and is shown unless user code answers Hide or an unhandled value.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Confirmed_Visible As Boolean
        Get
            ' The option key is the field key plus the option name, so user code can hide single
            ' options without hiding the field.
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

    ''' <summary>
    ''' Same per-option rule for the Pending choice, keyed ServiceType_ProgressPlansStatus_Pending.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Pending_Visible As Boolean
        Get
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

    ''' <summary>
    ''' Another 4000-character text column from the service type, with the same design placeholder
    ''' and empty-while-appending behaviour as the other long texts.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestChangeInfoText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_RequestChangeInfoText As String
        Get
            ' A non-empty placeholder keeps the field visible in the designer.
            If Bootstrapper.IsDesignMode Then Return "(RequestChangeInfoText Value)"
            Dim mdl = ServiceType_ServiceTypeLK
            ' Nothing when no lookup model exists, which the Append rule below counts as empty.
            If mdl Is Nothing Then Return Nothing
            Return mdl.RequestChangeInfoText
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestChangeInfoText_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ServiceType_RequestChangeInfoText", s) = False Then
                Return XperiosLanguage.GetLanguageString("RequestChangeInfoText", "Request Change Info Text")
            End If
            Return s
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
                    Select Case ViewMode
                        Case VerticalSectionViewModel.VSViewMode.Append
                            ' Hidden while appending if there is no text. For example, Nothing or
                            ' "" both compare equal to "" here. Edit and View always show it.
                            If ServiceType_RequestChangeInfoText = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case VerticalSectionViewModel.VSViewMode.Edit
                            Return True
                        Case VerticalSectionViewModel.VSViewMode.View
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reflects SendServiceRequestAndChangeEmail from the linked service type.
    ''' </summary>
    <VSEditor("tblServiceType", "SendServiceRequestAndChangeEmail")>
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            Dim mdl = ServiceType_ServiceTypeLK
            ' A missing lookup model reads as False.
            If mdl Is Nothing Then Return False
            Return mdl.SendServiceRequestAndChangeEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ServiceType_SendServiceRequestAndChangeEmail", s) = False Then
                Return XperiosLanguage.GetLanguageString("SendServiceRequestAndChangeEmail", "Send Service Request And Change Email")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail_Visible As Boolean
        Get
            ' Visible in all view modes when user code is silent.
            Select Case UserCodeCheckVisibility("ServiceType_SendServiceRequestAndChangeEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VerticalSectionViewModel.VSViewMode.Append
                            Return True
                        Case VerticalSectionViewModel.VSViewMode.Edit
                            Return True
                        Case VerticalSectionViewModel.VSViewMode.View
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reflects AllowRequestWithdrawal from the service type. It is a separate column from the
    ''' WithdrawalRequestText shown above.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowRequestWithdrawal")>
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            Dim mdl = ServiceType_ServiceTypeLK
            ' A missing lookup model reads as False.
            If mdl Is Nothing Then Return False
            Return mdl.AllowRequestWithdrawal
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowRequestWithdrawal_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ServiceType_AllowRequestWithdrawal", s) = False Then
                Return XperiosLanguage.GetLanguageString("AllowRequestWithdrawal", "Allow Request Withdrawal")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowRequestWithdrawal_Visible As Boolean
        Get
            ' User override first, then shown in every view mode.
            Select Case UserCodeCheckVisibility("ServiceType_AllowRequestWithdrawal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VerticalSectionViewModel.VSViewMode.Append
                            Return True
                        Case VerticalSectionViewModel.VSViewMode.Edit
                            Return True
                        Case VerticalSectionViewModel.VSViewMode.View
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reflects SLABased from the linked service type.
    ''' </summary>
    <VSEditor("tblServiceType", "SLABased")>
    Public ReadOnly Property ServiceType_SLABased As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            Dim mdl = ServiceType_ServiceTypeLK
            ' A missing lookup model reads as False.
            If mdl Is Nothing Then Return False
            Return mdl.SLABased
        End Get
    End Property

    Public ReadOnly Property ServiceType_SLABased_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ServiceType_SLABased", s) = False Then
                ' Here the language key and the English default are the same string, so without a
                ' translation or user caption the column name itself is shown.
                Return XperiosLanguage.GetLanguageString("SLABased", "SLABased")
            End If
            Return s
        End Get
    End Property

End Class
