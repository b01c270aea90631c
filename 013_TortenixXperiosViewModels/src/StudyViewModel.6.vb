' Exposes settings of the study's linked service type to the view as read-only properties, grouped
' per column: a value getter, a _Label getter and a _Visible getter, plus a _Formatted getter for
' ProgressPlansStatus and separate visibility flags for single options. Value getters read
' ServiceType_ServiceTypeLK, except under Bootstrapper.IsDesignMode, where each returns a fixed
' literal without touching the lookup. Label getters first ask UserGetLabelDsc for a user-defined
' label and otherwise ask XperiosLanguage for a string by key, passing English wording with it.
' Visibility getters turn the result of UserCodeCheckVisibility into a Boolean, and for some text
' and key fields they hide empty values when ViewMode is Observe. Every getter recomputes on each
' read and writes no shared state, so callers may read them in any order.
Imports Tortenix.Xperios.Core

Partial Public Class StudyViewModel
    Implements IPupilActivityParentViewModel, IActivityServiceViewModel


#Region "Properties (Fields StudyModel)"

    ''' <summary>
    ''' Label for the invoice frequency field. Every _Label property in this file uses the same
    ''' two-step lookup: the full ServiceType_ name is the key for the user label, and the bare
    ''' column name is the key for the language string.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Label As String
        Get


            ' Starts empty so the variable is defined whatever UserGetLabelDsc does with it. Its
            ' value is returned only when that call reports success.
            Dim strlabel As String = ""
            ' A True result means a user label exists for this key, and it wins over the language
            ' table. This holds even when the text left in strlabel is an empty string.
            If UserGetLabelDsc("ServiceType_InvoiceFrequency", strlabel) Then
                Return strlabel
            End If
            ' Reached only when no user label was reported. The key is the bare column name, and
            ' the English wording is passed as the second argument.
            Return XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the invoice frequency field is shown. Hide and Show from user code are
    ''' final. Notspecified leaves the choice to the view. In Observe mode the field shows only when
    ''' it holds text. In any other mode, control leaves the Select and reaches the final Return
    ''' True. Any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Visible As Boolean
        Get
            ' Uses the same key string as the label lookup above, so the label and the visibility
            ' rule for this field are addressed by one name.
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VB compares a Nothing string as equal to "". So both a missing and an empty
                    ' frequency make this return False, and the field is hidden while observing.
                    ' Any non-empty text returns True. Outside Observe mode this line returns
                    ' nothing, and execution continues after End Select.
                    If ViewMode = TortenixCoreEnums.ViewMode.Observe Then Return (ServiceType_InvoiceFrequency <> "")
                ' Only enum values other than the three handled above reach this branch. They are
                ' treated as hidden.
                Case Else
                    Return False
            End Select
            ' Reached only from the Notspecified branch when ViewMode is not Observe, because
            ' every other branch returns. VB Select Case never falls through, so this line is the
            ' default "visible" result.
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Termly choice inside the invoice frequency field, keyed by the option's
    ''' own name. Unlike the field-level flag, it has no view-mode rule: Notspecified simply means
    ''' visible, in Observe mode too.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Termly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Termly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' This branch is empty on purpose. A Notspecified result leaves the Select and
                ' reaches Return True below, instead of being caught by Case Else and hidden.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the Termly flag, for the Yearly choice. Only an explicit Hide or an
    ''' unrecognised enum value hides it. The field-level flag ServiceType_InvoiceFrequency_Visible
    ''' is not consulted here.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Yearly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Yearly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties this property to column AutoSchedule of tblServiceType. The value always
    ''' comes through ServiceType_ServiceTypeLK rather than a field of its own, so it follows
    ''' whichever service type is currently linked.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoSchedule")>
    Public ReadOnly Property ServiceType_AutoSchedule() As Boolean
        Get
            ' In design mode the getter returns a fixed False before ServiceType_ServiceTypeLK is
            ' read. Reading it in the designer therefore never depends on loaded data.
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' The If operator covers a study with no linked service type by taking the Nothing
            ' branch. When a lookup is present, its AutoSchedule value is returned unchanged.
            Return If(ServiceType_ServiceTypeLK Is Nothing, Nothing, ServiceType_ServiceTypeLK.AutoSchedule)
        End Get
    End Property

    ''' <summary>
    ''' Uses the user label stored under ServiceType_AutoSchedule when UserGetLabelDsc reports one;
    ''' otherwise it uses the AutoSchedule language string.
    ''' </summary>
    Public ReadOnly Property ServiceType_AutoSchedule_Label As String
        Get


            Dim strlabel As String = ""
            If UserGetLabelDsc("ServiceType_AutoSchedule", strlabel) Then
                Return strlabel
            End If
            Return XperiosLanguage.GetLanguageString("AutoSchedule", "Auto Schedule")
        End Get
    End Property

    ''' <summary>
    ''' For this Boolean flag, the Observe check under Notspecified returns True, the same as the
    ''' fall-through default. ViewMode therefore never changes the outcome; only Hide, Show and
    ''' unrecognised enum values do.
    ''' </summary>
    Public ReadOnly Property ServiceType_AutoSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AutoSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Observe Then Return True
                Case Else
                    Return False
            End Select
            Return True

        End Get
    End Property

    ''' <summary>
    ''' Same design-mode guard and lookup read as ServiceType_AutoSchedule, for the
    ''' ProgressActivitiesDiscountsReApply column of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesDiscountsReApply")>
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return If(ServiceType_ServiceTypeLK Is Nothing, Nothing, ServiceType_ServiceTypeLK.ProgressActivitiesDiscountsReApply)
        End Get
    End Property

    ''' <summary>
    ''' Same lookup order as the other labels. If a user label is reported it is used; otherwise the
    ''' ProgressActivitiesDiscountsReApply language key is used.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply_Label As String
        Get


            Dim strlabel As String = ""
            If UserGetLabelDsc("ServiceType_ProgressActivitiesDiscountsReApply", strlabel) Then
                Return strlabel
            End If
            Return XperiosLanguage.GetLanguageString("ProgressActivitiesDiscountsReApply", "Progress Activities Discounts Re Apply")
        End Get
    End Property

    ''' <summary>
    ''' Visible unless user code returns Hide or an unrecognised enum value. The Observe branch
    ''' returns the same True as the default, so the value of the flag itself is never checked.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesDiscountsReApply")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Observe Then Return True
                Case Else
                    Return False
            End Select
            Return True

        End Get
    End Property

    ''' <summary>
    ''' Reads IncludeTimeInOfferEmails from the linked service type. Design mode yields False, and a
    ''' missing lookup goes through the Nothing branch of the If operator.
    ''' </summary>
    <VSEditor("tblServiceType", "IncludeTimeInOfferEmails")>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return If(ServiceType_ServiceTypeLK Is Nothing, Nothing, ServiceType_ServiceTypeLK.IncludeTimeInOfferEmails)
        End Get
    End Property

    ''' <summary>
    ''' User label under ServiceType_IncludeTimeInOfferEmails first, then the
    ''' IncludeTimeInOfferEmails language string.
    ''' </summary>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Label As String
        Get


            Dim strlabel As String = ""
            If UserGetLabelDsc("ServiceType_IncludeTimeInOfferEmails", strlabel) Then
                Return strlabel
            End If
            Return XperiosLanguage.GetLanguageString("IncludeTimeInOfferEmails", "Include Time In Offer Emails")
        End Get
    End Property

    ''' <summary>
    ''' Like the other Boolean flags, this stays visible under Notspecified in every ViewMode. Only
    ''' Hide or an unknown enum value hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_IncludeTimeInOfferEmails")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Observe Then Return True
                Case Else
                    Return False
            End Select
            Return True

        End Get
    End Property

    ''' <summary>
    ''' AllowOrganisations column of tblServiceType, read through the linked lookup with the usual
    ''' design-mode guard.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowOrganisations")>
    Public ReadOnly Property ServiceType_AllowOrganisations() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return If(ServiceType_ServiceTypeLK Is Nothing, Nothing, ServiceType_ServiceTypeLK.AllowOrganisations)
        End Get
    End Property

    ''' <summary>
    ''' Label resolved by user key ServiceType_AllowOrganisations, else by language key
    ''' AllowOrganisations.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowOrganisations_Label As String
        Get


            Dim strlabel As String = ""
            If UserGetLabelDsc("ServiceType_AllowOrganisations", strlabel) Then
                Return strlabel
            End If
            Return XperiosLanguage.GetLanguageString("AllowOrganisations", "Allow Organisations")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for AllowOrganisations. The outcome does not depend on whether the flag is True
    ''' or False, only on the user-code result.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowOrganisations_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AllowOrganisations")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Observe Then Return True
                Case Else
                    Return False
            End Select
            Return True

        End Get
    End Property

    ''' <summary>
    ''' AllowIndividuals column, read the same way as AllowOrganisations. The two getters are
    ''' independent, and nothing here stops both from being False.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowIndividuals")>
    Public ReadOnly Property ServiceType_AllowIndividuals() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return If(ServiceType_ServiceTypeLK Is Nothing, Nothing, ServiceType_ServiceTypeLK.AllowIndividuals)
        End Get
    End Property

    ''' <summary>
    ''' Label resolved by user key ServiceType_AllowIndividuals, else by language key
    ''' AllowIndividuals.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowIndividuals_Label As String
        Get


            Dim strlabel As String = ""
            If UserGetLabelDsc("ServiceType_AllowIndividuals", strlabel) Then
                Return strlabel
            End If
            Return XperiosLanguage.GetLanguageString("AllowIndividuals", "Allow Individuals")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for AllowIndividuals follows the Boolean-flag rule: shown by default, and hidden
    ''' only by Hide or an unrecognised enum value.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowIndividuals_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AllowIndividuals")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Observe Then Return True
                Case Else
                    Return False
            End Select
            Return True

        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid read from the lookup's TeacherActivityType. In design mode a Guid is parsed
    ''' from a constant string on every read, instead of reading the lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "TeacherActivityType")>
    Public ReadOnly Property ServiceType_TeacherActivityType() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return If(ServiceType_ServiceTypeLK Is Nothing, Nothing, ServiceType_ServiceTypeLK.TeacherActivityType)
        End Get
    End Property

    ''' <summary>
    ''' User label under ServiceType_TeacherActivityType first, then the TeacherActivityType
    ''' language string.
    ''' </summary>
    Public ReadOnly Property ServiceType_TeacherActivityType_Label As String
        Get


            Dim strlabel As String = ""
            If UserGetLabelDsc("ServiceType_TeacherActivityType", strlabel) Then
                Return strlabel
            End If
            Return XperiosLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")
        End Get
    End Property

    ''' <summary>
    ''' Unlike the Boolean flags, this field depends on its value while observing. With Notspecified
    ''' and ViewMode Observe, it shows only when ServiceType_TeacherActivityType has a value. In
    ''' every other mode it is shown.
    ''' </summary>
    Public ReadOnly Property ServiceType_TeacherActivityType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TeacherActivityType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' IsNot Nothing on the Guid? is True only when a value is present. An unset
                    ' teacher activity type therefore hides the field in Observe mode.
                    If ViewMode = TortenixCoreEnums.ViewMode.Observe Then Return (ServiceType_TeacherActivityType IsNot Nothing)
                Case Else
                    Return False
            End Select
            Return True

        End Get
    End Property

    ''' <summary>
    ''' SendNewApplicationToTeacherEmail column, read through the linked lookup. Design mode returns
    ''' False.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return If(ServiceType_ServiceTypeLK Is Nothing, Nothing, ServiceType_ServiceTypeLK.SendNewApplicationToTeacherEmail)
        End Get
    End Property

    ''' <summary>
    ''' Label lookup keyed by ServiceType_SendNewApplicationToTeacherEmail, with the bare column
    ''' name as the language key.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Label As String
        Get


            Dim strlabel As String = ""
            If UserGetLabelDsc("ServiceType_SendNewApplicationToTeacherEmail", strlabel) Then
                Return strlabel
            End If
            Return XperiosLanguage.GetLanguageString("SendNewApplicationToTeacherEmail", "Send New Application To Teacher Email")
        End Get
    End Property

    ''' <summary>
    ''' Boolean-flag visibility: the Observe branch and the default both return True.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendNewApplicationToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Observe Then Return True
                Case Else
                    Return False
            End Select
            Return True

        End Get
    End Property

    ''' <summary>
    ''' SendScheduleChangeEmail column of tblServiceType, read the same way as the other Boolean
    ''' settings.
    ''' </summary>
    <VSEditor("tblServiceType", "SendScheduleChangeEmail")>
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return If(ServiceType_ServiceTypeLK Is Nothing, Nothing, ServiceType_ServiceTypeLK.SendScheduleChangeEmail)
        End Get
    End Property

    ''' <summary>
    ''' User label under ServiceType_SendScheduleChangeEmail first, then the SendScheduleChangeEmail
    ''' language string.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail_Label As String
        Get


            Dim strlabel As String = ""
            If UserGetLabelDsc("ServiceType_SendScheduleChangeEmail", strlabel) Then
                Return strlabel
            End If
            Return XperiosLanguage.GetLanguageString("SendScheduleChangeEmail", "Send Schedule Change Email")
        End Get
    End Property

    ''' <summary>
    ''' Shown unless user code returns Hide or an unrecognised enum value. Observe mode adds no
    ''' condition for this flag.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendScheduleChangeEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Observe Then Return True
                Case Else
                    Return False
            End Select
            Return True

        End Get
    End Property

    ''' <summary>
    ''' SendCancelEmail column, read through ServiceType_ServiceTypeLK. Design mode yields False.
    ''' </summary>
    <VSEditor("tblServiceType", "SendCancelEmail")>
    Public ReadOnly Property ServiceType_SendCancelEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return If(ServiceType_ServiceTypeLK Is Nothing, Nothing, ServiceType_ServiceTypeLK.SendCancelEmail)
        End Get
    End Property

    ''' <summary>
    ''' Label lookup for SendCancelEmail with the usual user-first order.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendCancelEmail_Label As String
        Get


            Dim strlabel As String = ""
            If UserGetLabelDsc("ServiceType_SendCancelEmail", strlabel) Then
                Return strlabel
            End If
            Return XperiosLanguage.GetLanguageString("SendCancelEmail", "Send Cancel Email")
        End Get
    End Property

    ''' <summary>
    ''' Boolean-flag visibility: ViewMode does not change the result under Notspecified.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendCancelEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendCancelEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Observe Then Return True
                Case Else
                    Return False
            End Select
            Return True

        End Get
    End Property

    ''' <summary>
    ''' SendNewApplicationEmail column. This getter is separate from
    ''' ServiceType_SendNewApplicationToTeacherEmail, which reads a different column.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return If(ServiceType_ServiceTypeLK Is Nothing, Nothing, ServiceType_ServiceTypeLK.SendNewApplicationEmail)
        End Get
    End Property

    ''' <summary>
    ''' User label under ServiceType_SendNewApplicationEmail first, then the SendNewApplicationEmail
    ''' language string.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNewApplicationEmail_Label As String
        Get


            Dim strlabel As String = ""
            If UserGetLabelDsc("ServiceType_SendNewApplicationEmail", strlabel) Then
                Return strlabel
            End If
            Return XperiosLanguage.GetLanguageString("SendNewApplicationEmail", "Send New Application Email")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for SendNewApplicationEmail follows the same Boolean-flag rule as the other email
    ''' settings.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNewApplicationEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendNewApplicationEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Observe Then Return True
                Case Else
                    Return False
            End Select
            Return True

        End Get
    End Property

    ''' <summary>
    ''' String column; the attribute gives it a MaxLength of 4000. Design mode returns a fixed
    ''' non-empty text, so the Observe check in the _Visible getter sees a value in the designer.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalRequestText",
      MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalRequestText() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WithdrawalRequestText Value)"
            End If
            ' Returns Nothing when no service type is linked. The _Visible getter below treats
            ' that the same as an empty string.
            Return If(ServiceType_ServiceTypeLK Is Nothing, Nothing, ServiceType_ServiceTypeLK.WithdrawalRequestText)
        End Get
    End Property

    ''' <summary>
    ''' Label for WithdrawalRequestText, resolved with user label first, then the language string.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalRequestText_Label As String
        Get


            Dim strlabel As String = ""
            If UserGetLabelDsc("ServiceType_WithdrawalRequestText", strlabel) Then
                Return strlabel
            End If
            Return XperiosLanguage.GetLanguageString("WithdrawalRequestText", "Withdrawal Request Text")
        End Get
    End Property

    ''' <summary>
    ''' While observing with no user rule, hides the field when the text is Nothing or "", because
    ''' VB string comparison treats the two alike. Any non-empty text, even a single space, keeps it
    ''' visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalRequestText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_WithdrawalRequestText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Observe Then Return (ServiceType_WithdrawalRequestText <> "")
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Same shape as ServiceType_WithdrawalRequestText, for the SignTandCsText column, also limited
    ''' to 4000 characters by the attribute.
    ''' </summary>
    <VSEditor("tblServiceType", "SignTandCsText",
      MaxLength:=4000)>
    Public ReadOnly Property ServiceType_SignTandCsText() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SignTandCsText Value)"
            End If
            Return If(ServiceType_ServiceTypeLK Is Nothing, Nothing, ServiceType_ServiceTypeLK.SignTandCsText)
        End Get
    End Property

    ''' <summary>
    ''' User label under ServiceType_SignTandCsText first, then the SignTandCsText language string.
    ''' </summary>
    Public ReadOnly Property ServiceType_SignTandCsText_Label As String
        Get


            Dim strlabel As String = ""
            If UserGetLabelDsc("ServiceType_SignTandCsText", strlabel) Then
                Return strlabel
            End If
            Return XperiosLanguage.GetLanguageString("SignTandCsText", "Sign Tand Cs Text")
        End Get
    End Property

    ''' <summary>
    ''' Same Observe rule as the withdrawal text: an empty or Nothing value hides the field only
    ''' when ViewMode is Observe and user code gave Notspecified.
    ''' </summary>
    Public ReadOnly Property ServiceType_SignTandCsText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SignTandCsText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Observe Then Return (ServiceType_SignTandCsText <> "")
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Requires2ndContact column of tblServiceType, read through the linked lookup with the
    ''' design-mode guard.
    ''' </summary>
    <VSEditor("tblServiceType", "Requires2ndContact")>
    Public ReadOnly Property ServiceType_Requires2ndContact() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return If(ServiceType_ServiceTypeLK Is Nothing, Nothing, ServiceType_ServiceTypeLK.Requires2ndContact)
        End Get
    End Property

    ''' <summary>
    ''' Label lookup for Requires2ndContact with the usual user-first order.
    ''' </summary>
    Public ReadOnly Property ServiceType_Requires2ndContact_Label As String
        Get


            Dim strlabel As String = ""
            If UserGetLabelDsc("ServiceType_Requires2ndContact", strlabel) Then
                Return strlabel
            End If
            Return XperiosLanguage.GetLanguageString("Requires2ndContact", "Requires 2nd Contact")
        End Get
    End Property

    ''' <summary>
    ''' Boolean-flag visibility: shown by default, hidden only by Hide or an unrecognised enum
    ''' value.
    ''' </summary>
    Public ReadOnly Property ServiceType_Requires2ndContact_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Requires2ndContact")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Observe Then Return True
                Case Else
                    Return False
            End Select
            Return True

        End Get
    End Property

    ''' <summary>
    ''' RequiresDoctorDetails column, read the same way as the other Boolean settings.
    ''' </summary>
    <VSEditor("tblServiceType", "RequiresDoctorDetails")>
    Public ReadOnly Property ServiceType_RequiresDoctorDetails() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return If(ServiceType_ServiceTypeLK Is Nothing, Nothing, ServiceType_ServiceTypeLK.RequiresDoctorDetails)
        End Get
    End Property

    ''' <summary>
    ''' User label under ServiceType_RequiresDoctorDetails first, then the RequiresDoctorDetails
    ''' language string.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Label As String
        Get


            Dim strlabel As String = ""
            If UserGetLabelDsc("ServiceType_RequiresDoctorDetails", strlabel) Then
                Return strlabel
            End If
            Return XperiosLanguage.GetLanguageString("RequiresDoctorDetails", "Requires Doctor Details")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for RequiresDoctorDetails does not depend on the flag's value or on ViewMode.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequiresDoctorDetails")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Observe Then Return True
                Case Else
                    Return False
            End Select
            Return True

        End Get
    End Property

    ''' <summary>
    ''' AutoGenerateCredits column of tblServiceType. Design mode yields False.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoGenerateCredits")>
    Public ReadOnly Property ServiceType_AutoGenerateCredits() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return If(ServiceType_ServiceTypeLK Is Nothing, Nothing, ServiceType_ServiceTypeLK.AutoGenerateCredits)
        End Get
    End Property

    ''' <summary>
    ''' Label lookup for AutoGenerateCredits with the usual user-first order.
    ''' </summary>
    Public ReadOnly Property ServiceType_AutoGenerateCredits_Label As String
        Get


            Dim strlabel As String = ""
            If UserGetLabelDsc("ServiceType_AutoGenerateCredits", strlabel) Then
                Return strlabel
            End If
            Return XperiosLanguage.GetLanguageString("AutoGenerateCredits", "Auto Generate Credits")
        End Get
    End Property

    ''' <summary>
    ''' Boolean-flag visibility for AutoGenerateCredits, with the same rule as the other flags.
    ''' </summary>
    Public ReadOnly Property ServiceType_AutoGenerateCredits_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AutoGenerateCredits")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Observe Then Return True
                Case Else
                    Return False
            End Select
            Return True

        End Get
    End Property

    ''' <summary>
    ''' Byte setting from the lookup, so its range is 0 to 255. In design mode the getter yields 1
    ''' without reading the lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsEmailsTrigger")>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return If(ServiceType_ServiceTypeLK Is Nothing, Nothing, ServiceType_ServiceTypeLK.PupilAbsentSessionsEmailsTrigger)
        End Get
    End Property

    ''' <summary>
    ''' User label under ServiceType_PupilAbsentSessionsEmailsTrigger first, then the language
    ''' string for the bare column name.
    ''' </summary>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger_Label As String
        Get


            Dim strlabel As String = ""
            If UserGetLabelDsc("ServiceType_PupilAbsentSessionsEmailsTrigger", strlabel) Then
                Return strlabel
            End If
            Return XperiosLanguage.GetLanguageString("PupilAbsentSessionsEmailsTrigger", "Pupil Absent Sessions Emails Trigger")
        End Get
    End Property

    ''' <summary>
    ''' The number itself is never checked here, so a value of 0 does not hide the field. Under
    ''' Notspecified it stays visible in every ViewMode, Observe included.
    ''' </summary>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_PupilAbsentSessionsEmailsTrigger")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Observe Then Return True
                Case Else
                    Return False
            End Select
            Return True

        End Get
    End Property

    ''' <summary>
    ''' Byte setting PupilAbsentSessionsMax, range 0 to 255. It is read independently of
    ''' PupilAbsentSessionsEmailsTrigger, and these getters enforce no relation between the two.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsMax")>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return If(ServiceType_ServiceTypeLK Is Nothing, Nothing, ServiceType_ServiceTypeLK.PupilAbsentSessionsMax)
        End Get
    End Property

    ''' <summary>
    ''' Label lookup for PupilAbsentSessionsMax with the usual user-first order.
    ''' </summary>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Label As String
        Get


            Dim strlabel As String = ""
            If UserGetLabelDsc("ServiceType_PupilAbsentSessionsMax", strlabel) Then
                Return strlabel
            End If
            Return XperiosLanguage.GetLanguageString("PupilAbsentSessionsMax", "Pupil Absent Sessions Max")
        End Get
    End Property

    ''' <summary>
    ''' Same visibility rule as the other Byte setting: Hide or an unrecognised enum value hides it,
    ''' and everything else shows it.
    ''' </summary>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_PupilAbsentSessionsMax")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Observe Then Return True
                Case Else
                    Return False
            End Select
            Return True

        End Get
    End Property

    ''' <summary>
    ''' RequestDOBIfAdult column, read through the linked lookup with the design-mode guard.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestDOBIfAdult")>
    Public ReadOnly Property ServiceType_RequestDOBIfAdult() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return If(ServiceType_ServiceTypeLK Is Nothing, Nothing, ServiceType_ServiceTypeLK.RequestDOBIfAdult)
        End Get
    End Property

    ''' <summary>
    ''' User label under ServiceType_RequestDOBIfAdult first, then the RequestDOBIfAdult language
    ''' string.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestDOBIfAdult_Label As String
        Get


            Dim strlabel As String = ""
            If UserGetLabelDsc("ServiceType_RequestDOBIfAdult", strlabel) Then
                Return strlabel
            End If
            Return XperiosLanguage.GetLanguageString("RequestDOBIfAdult", "Request DOBIf Adult")
        End Get
    End Property

    ''' <summary>
    ''' Boolean-flag visibility: the Observe branch returns the same True as the default.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestDOBIfAdult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestDOBIfAdult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Observe Then Return True
                Case Else
                    Return False
            End Select
            Return True

        End Get
    End Property

    ''' <summary>
    ''' Single-character code column (MaxLength 1). The _Formatted property below maps the codes C
    ''' and P to words.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPlansStatus",
      MaxLength:=1)>
    Public ReadOnly Property ServiceType_ProgressPlansStatus() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Because design mode returns "C", the designer shows "Confirmed" from
                ' ServiceType_ProgressPlansStatus_Formatted unless UserGetFormattedValue supplies
                ' another text.
                Return "C"
            End If
            Return If(ServiceType_ServiceTypeLK Is Nothing, Nothing, ServiceType_ServiceTypeLK.ProgressPlansStatus)
        End Get
    End Property

    ''' <summary>
    ''' Display text for the status code. Formatting supplied through UserGetFormattedValue takes
    ''' priority. Otherwise the code is mapped to a fixed English word; for example, "P" becomes
    ''' "Pending". Any unrecognised code yields an empty string.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Formatted As String
        Get
            ' Returned only when UserGetFormattedValue reports True. The empty start keeps the
            ' variable defined in the other case.
            Dim Ret As String = ""
            If Not UserGetFormattedValue("ServiceType_ProgressPlansStatus", Ret) Then
                ' A missing code, whether there is no linked service type or the column is
                ' Nothing, returns "" before the Select. The mapping below therefore never sees
                ' Nothing.
                If ServiceType_ProgressPlansStatus Is Nothing Then Return ""
                ' Each reference to ServiceType_ProgressPlansStatus runs its getter again,
                ' including the design-mode check and the lookup read.
                Select Case ServiceType_ProgressPlansStatus
                    Case "C"
                        Return "Confirmed"
                    Case "P"
                        Return "Pending"
                    ' Any other code, such as "" or an unlisted letter, gives "". That result
                    ' looks the same as a missing value in the view.
                    Case Else
                        Return ""
                End Select
            End If
            Return Ret
        End Get
    End Property

    ''' <summary>
    ''' Label lookup for ProgressPlansStatus with the usual user-first order.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Label As String
        Get


            Dim strlabel As String = ""
            If UserGetLabelDsc("ServiceType_ProgressPlansStatus", strlabel) Then
                Return strlabel
            End If
            Return XperiosLanguage.GetLanguageString("ProgressPlansStatus", "Progress Plans Status")
        End Get
    End Property

    ''' <summary>
    ''' Same Observe rule as the text fields, but it tests the raw code, not the formatted text. An
    ''' unrecognised code therefore keeps the field visible while observing, even though _Formatted
    ''' returns "" for it.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPlansStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.Observe Then Return (ServiceType_ProgressPlansStatus <> "")
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Option-level flag for the Confirmed choice, which _Formatted maps from code "C". It follows
    ''' the same rule as the invoice frequency option flags: Notspecified means visible whatever the
    ''' ViewMode.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Confirmed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPlansStatus_Confirmed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                ' Empty branch: Notspecified leaves the Select and reaches Return True, rather
                ' than being hidden by Case Else.
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

#End Region

End Class
