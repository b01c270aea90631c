' Exposes read-only, per-field views of the service type record reached through
' PupilConsent4ServiceType_ServiceTypeLK, so a view can bind each field's value, caption,
' visibility and, for coded fields, display text. Value getters return fixed sample data when
' Bootstrapper.IsDesignMode is set. Otherwise they read the lookup again on every access and fall
' back to the type's default when no lookup is present. Caption getters ask UserGetLabelDsc first
' and fall back to XperiosLanguage; formatted getters ask UserGetFormattedValue first and fall
' back to a built-in code-to-text mapping. Visibility getters take a per-field answer from
' UserCodeCheckVisibility and apply a default rule only on Notspecified, some of them hiding an
' empty value while ViewMode is Edit. Nothing is stored here: every result depends on the lookup,
' the view mode and those hooks at the moment it is read.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.Models

Partial Public Class ConfigurationViewModel

#Region "Field_Properties_INotifyPropertyChanged"

    ''' <summary>
    ''' Visibility of the reminder period. An explicit Hide or Show from UserCodeCheckVisibility
    ''' always wins over the field's value. With Notspecified, the field is hidden only while
    ''' editing and only when the period equals 0, so a zero period is still shown in any other view
    ''' mode.
    ''' </summary>
    Public ReadOnly Property [PupilConsent4ServiceType_ProgressActivitiesReminderPeriod_Visible] As Boolean
        Get
            ' Version 4
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_ProgressActivitiesReminderPeriod")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    ' The zero test applies only in Edit mode. For example, ViewMode Edit with a
                    ' period of 0 gives False, and the same period in any other mode falls through
                    ' to True.
                    If Me.ViewMode = ViewModeEnum.Edit Then
                        If PupilConsent4ServiceType_ProgressActivitiesReminderPeriod = 0 Then Return False
                    End If
                    Return True
            End Select

            ' Reached only when UserCodeCheckVisibility returns a value other than Hide, Show or
            ' Notspecified, so any unrecognised answer hides the field rather than showing it.
            Return False
        End Get

    End Property

    ''' <summary>
    ''' VSEditor ties this property to the ProgressActivitiesTimeLimit column of tblServiceType.
    ''' There is no setter: the value is re-read from the selected service type on each access, and
    ''' this class offers no way to change it.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesTimeLimit")>
    Public ReadOnly Property [PupilConsent4ServiceType_ProgressActivitiesTimeLimit] As Byte
        Get
            ' The designer preview gets the constant 1, so bound controls show a value without a
            ' loaded record or lookup.
            If (Bootstrapper.IsDesignMode) Then
                Return 1
            Else
                Dim LookupValue = Me.[PupilConsent4ServiceType_ServiceTypeLK]
                ' With no service type selected, Return Nothing in a Byte property yields 0, so
                ' callers cannot tell a missing lookup from a stored limit of 0.
                If (LookupValue Is Nothing) Then
                    Return Nothing
                End If
                Return LookupValue.[ProgressActivitiesTimeLimit]
            End If

        End Get

    End Property

    ''' <summary>
    ''' Caption lookup. UserGetLabelDsc gets the first chance to supply the text through tmplabel.
    ''' Only when it reports False is the language string for key ProgressActivitiesTimeLimit used,
    ''' with the English text passed alongside it.
    ''' </summary>
    Public ReadOnly Property [PupilConsent4ServiceType_ProgressActivitiesTimeLimit_Label] As String
        Get
            Dim tmplabel As String = ""
            If Me.UserGetLabelDsc("PupilConsent4ServiceType_ProgressActivitiesTimeLimit", tmplabel) = False Then
                Return XperiosLanguage.GetLanguageString("ProgressActivitiesTimeLimit", "Progress Activities Time Limit")
            End If
            ' tmplabel starts as an empty string, so a hook that reports True without assigning it
            ' produces an empty caption rather than the language fallback.
            Return tmplabel
        End Get

    End Property

    ''' <summary>
    ''' Unlike the reminder period, the time limit has no empty-value rule: on Notspecified it is
    ''' shown whatever ViewMode holds and whatever the limit is.
    ''' </summary>
    Public ReadOnly Property [PupilConsent4ServiceType_ProgressActivitiesTimeLimit_Visible] As Boolean
        Get
            ' Version 4
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_ProgressActivitiesTimeLimit")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Dim tmpMode As ViewModeEnum = Me.ViewMode
                    Return True
            End Select

            Return False
        End Get

    End Property

    ''' <summary>
    ''' StartDateOption is a set of bit flags held in a Byte; the _Formatted property below tests
    ''' bits 1, 2 and 4. Design mode returns 1, which formats as the first choice only.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOption")>
    Public ReadOnly Property [PupilConsent4ServiceType_StartDateOption] As Byte
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return 1
            Else
                Dim LookupValue = Me.[PupilConsent4ServiceType_ServiceTypeLK]
                ' A missing lookup reads as 0, meaning no bits are set, so the formatted text for
                ' that case is an empty string.
                If (LookupValue Is Nothing) Then
                    Return Nothing
                End If
                Return LookupValue.[StartDateOption]
            End If

        End Get

    End Property

    ''' <summary>
    ''' Builds display text from the StartDateOption bits unless UserGetFormattedValue supplies it.
    ''' Each set bit adds its phrase in the fixed order 1, 2, 4, joined by " And ". Example: 5 (bits
    ''' 1 and 4) gives "Start ASAP And Start Next Term", and 6 gives "Start of Term or Half Term And
    ''' Start Next Term". Both 0 and 8 give an empty string, because no bit above 4 is tested.
    ''' </summary>
    Public ReadOnly Property [PupilConsent4ServiceType_StartDateOption_Formatted] As String
        Get
            Dim lRet As String = ""
            ' The bit phrases are appended to whatever lRet holds after the hook call, so text
            ' left there by a hook that still returns False is kept and followed by the separator.
            If UserGetFormattedValue("PupilConsent4ServiceType_StartDateOption", lRet) = False Then
                If (Me.PupilConsent4ServiceType_StartDateOption And 1) <> 0 Then
                    ' The separator is added only once lRet is non-empty, so the result never
                    ' starts with " And ".
                    If lRet <> "" Then lRet = lRet & " And "
                    lRet = lRet & "Start ASAP"
                End If
                ' Each bit test reads the StartDateOption property again, and with it the lookup,
                ' so one call reads the service type three times.
                If (Me.PupilConsent4ServiceType_StartDateOption And 2) <> 0 Then
                    If lRet <> "" Then lRet = lRet & " And "
                    lRet = lRet & "Start of Term or Half Term"
                End If
                If (Me.PupilConsent4ServiceType_StartDateOption And 4) <> 0 Then
                    If lRet <> "" Then lRet = lRet & " And "
                    lRet = lRet & "Start Next Term"
                End If
            End If
            Return lRet
        End Get
    End Property

    ''' <summary>
    ''' The caption resolves independently of the value, so it still returns text in design mode or
    ''' when no service type is selected.
    ''' </summary>
    Public ReadOnly Property [PupilConsent4ServiceType_StartDateOption_Label] As String
        Get
            Dim tmplabel As String = ""
            If Me.UserGetLabelDsc("PupilConsent4ServiceType_StartDateOption", tmplabel) = False Then
                Return XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
            End If
            Return tmplabel
        End Get

    End Property

    ''' <summary>
    ''' On Notspecified the option group is always shown, even when no bits are set, unlike the
    ''' fields that hide an empty value in Edit mode.
    ''' </summary>
    Public ReadOnly Property [PupilConsent4ServiceType_StartDateOption_Visible] As Boolean
        Get
            ' Version 4
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_StartDateOption")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Dim tmpMode As ViewModeEnum = Me.ViewMode
                    Return True
            End Select

            Return False
        End Get

    End Property

    ''' <summary>
    ''' Visibility of a single start date choice. It uses its own UserCodeCheckVisibility key,
    ''' formed by adding a suffix to the field name, and defaults to visible. A hook can therefore
    ''' hide one choice without hiding the whole StartDateOption field.
    ''' </summary>
    Public ReadOnly Property [PupilConsent4ServiceType_StartDateOption_StartASAP_Visible] As Boolean
        Get
            ' Version 4
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_StartDateOption_StartASAP")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get

    End Property

    ''' <summary>
    ''' The result does not depend on the StartDateOption value: only the hook key decides, and
    ''' nothing here tests a bit.
    ''' </summary>
    Public ReadOnly Property [PupilConsent4ServiceType_StartDateOption_StartNextHalfTerm_Visible] As Boolean
        Get
            ' Version 4
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_StartDateOption_StartNextHalfTerm")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get

    End Property

    ''' <summary>
    ''' Like the other choices, this defaults to visible, and ViewMode is not consulted at all.
    ''' </summary>
    Public ReadOnly Property [PupilConsent4ServiceType_StartDateOption_StartNextTerm_Visible] As Boolean
        Get
            ' Version 4
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_StartDateOption_StartNextTerm")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get

    End Property

    ''' <summary>
    ''' StartDateOverrun is passed through as a Byte with no decoding. Design mode shows 1, and a
    ''' missing lookup gives 0.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOverrun")>
    Public ReadOnly Property [PupilConsent4ServiceType_StartDateOverrun] As Byte
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return 1
            Else
                Dim LookupValue = Me.[PupilConsent4ServiceType_ServiceTypeLK]
                If (LookupValue Is Nothing) Then
                    Return Nothing
                End If
                Return LookupValue.[StartDateOverrun]
            End If

        End Get

    End Property

    Public ReadOnly Property [PupilConsent4ServiceType_StartDateOverrun_Label] As String
        Get
            Dim tmplabel As String = ""
            If Me.UserGetLabelDsc("PupilConsent4ServiceType_StartDateOverrun", tmplabel) = False Then
                Return XperiosLanguage.GetLanguageString("StartDateOverrun", "Start Date Overrun")
            End If
            Return tmplabel
        End Get

    End Property

    ''' <summary>
    ''' On Notspecified the field is shown in every mode, including when the overrun is 0.
    ''' </summary>
    Public ReadOnly Property [PupilConsent4ServiceType_StartDateOverrun_Visible] As Boolean
        Get
            ' Version 4
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_StartDateOverrun")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Dim tmpMode As ViewModeEnum = Me.ViewMode
                    Return True
            End Select

            Return False
        End Get

    End Property

    ''' <summary>
    ''' InvoiceFrequency is a one-character code, matching MaxLength 1, and the _Formatted property
    ''' maps "T" and "Y". Unlike the Byte and Boolean fields, a missing lookup returns a real
    ''' Nothing string here. Design mode shows "T", which formats as Termly.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property [PupilConsent4ServiceType_InvoiceFrequency] As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "T"
            Else
                Dim LookupValue = Me.[PupilConsent4ServiceType_ServiceTypeLK]
                If (LookupValue Is Nothing) Then
                    Return Nothing
                End If
                Return LookupValue.[InvoiceFrequency]
            End If

        End Get

    End Property

    ''' <summary>
    ''' Maps the code to display text unless UserGetFormattedValue handles it. "T" gives "Termly",
    ''' "Y" gives "Yearly", and Nothing or any other code gives an empty string.
    ''' </summary>
    Public ReadOnly Property [PupilConsent4ServiceType_InvoiceFrequency_Formatted] As String
        Get
            Dim lRet As String = ""
            If UserGetFormattedValue("PupilConsent4ServiceType_InvoiceFrequency", lRet) = False Then
                ' Testing for Nothing first means a missing lookup and an unrecognised code both
                ' end up as an empty string, never as Nothing.
                If Me.PupilConsent4ServiceType_InvoiceFrequency Is Nothing Then
                    lRet = ""
                Else
                    ' Each Case compares the whole string, so a multi-character value such as "TY"
                    ' matches neither case and falls to Case Else.
                    Select Case Me.PupilConsent4ServiceType_InvoiceFrequency
                        Case "T" : lRet = "Termly"
                        Case "Y" : lRet = "Yearly"
                        Case Else : lRet = ""
                    End Select
                End If
            End If
            Return lRet
        End Get
    End Property

    Public ReadOnly Property [PupilConsent4ServiceType_InvoiceFrequency_Label] As String
        Get
            Dim tmplabel As String = ""
            If Me.UserGetLabelDsc("PupilConsent4ServiceType_InvoiceFrequency", tmplabel) = False Then
                Return XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            End If
            Return tmplabel
        End Get

    End Property

    ''' <summary>
    ''' In Edit mode the field is hidden when the code is empty. VB's "=" string comparison treats
    ''' Nothing as equal to "", so a missing lookup also hides it. Example: Edit mode with no
    ''' service type gives False, and the same state in any other mode gives True.
    ''' </summary>
    Public ReadOnly Property [PupilConsent4ServiceType_InvoiceFrequency_Visible] As Boolean
        Get
            ' Version 4
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_InvoiceFrequency")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Edit Then
                        If PupilConsent4ServiceType_InvoiceFrequency = "" Then Return False
                    End If
                    Return True
            End Select

            Return False
        End Get

    End Property

    ''' <summary>
    ''' Visibility of the Termly choice alone. Its own hook key decides, and otherwise it is always
    ''' shown, regardless of the current code.
    ''' </summary>
    Public ReadOnly Property [PupilConsent4ServiceType_InvoiceFrequency_Termly_Visible] As Boolean
        Get
            ' Version 4
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_InvoiceFrequency_Termly")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get

    End Property

    ''' <summary>
    ''' Mirrors the Termly choice with its own key, so each invoice choice can be hidden separately.
    ''' </summary>
    Public ReadOnly Property [PupilConsent4ServiceType_InvoiceFrequency_Yearly_Visible] As Boolean
        Get
            ' Version 4
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_InvoiceFrequency_Yearly")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get

    End Property

    ''' <summary>
    ''' Boolean fields follow one pattern. Design mode reports False, and a missing lookup also
    ''' reads as False through Return Nothing, so callers see "not set" in both cases.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoSchedule")>
    Public ReadOnly Property [PupilConsent4ServiceType_AutoSchedule] As Boolean
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return False
            Else
                Dim LookupValue = Me.[PupilConsent4ServiceType_ServiceTypeLK]
                If (LookupValue Is Nothing) Then
                    Return Nothing
                End If
                Return LookupValue.[AutoSchedule]
            End If

        End Get

    End Property

    Public ReadOnly Property [PupilConsent4ServiceType_AutoSchedule_Label] As String
        Get
            Dim tmplabel As String = ""
            If Me.UserGetLabelDsc("PupilConsent4ServiceType_AutoSchedule", tmplabel) = False Then
                Return XperiosLanguage.GetLanguageString("AutoSchedule", "Auto Schedule")
            End If
            Return tmplabel
        End Get

    End Property

    ''' <summary>
    ''' Shown by default even when the flag is False; only the hook can hide it.
    ''' </summary>
    Public ReadOnly Property [PupilConsent4ServiceType_AutoSchedule_Visible] As Boolean
        Get
            ' Version 4
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_AutoSchedule")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Dim tmpMode As ViewModeEnum = Me.ViewMode
                    Return True
            End Select

            Return False
        End Get

    End Property

    ''' <summary>
    ''' Read straight from the lookup on each access. A False here can mean the record's flag is off
    ''' or that no service type is selected.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesDiscountsReApply")>
    Public ReadOnly Property [PupilConsent4ServiceType_ProgressActivitiesDiscountsReApply] As Boolean
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return False
            Else
                Dim LookupValue = Me.[PupilConsent4ServiceType_ServiceTypeLK]
                If (LookupValue Is Nothing) Then
                    Return Nothing
                End If
                Return LookupValue.[ProgressActivitiesDiscountsReApply]
            End If

        End Get

    End Property

    Public ReadOnly Property [PupilConsent4ServiceType_ProgressActivitiesDiscountsReApply_Label] As String
        Get
            Dim tmplabel As String = ""
            If Me.UserGetLabelDsc("PupilConsent4ServiceType_ProgressActivitiesDiscountsReApply", tmplabel) = False Then
                Return XperiosLanguage.GetLanguageString("ProgressActivitiesDiscountsReApply", "Progress Activities Discounts Re Apply")
            End If
            Return tmplabel
        End Get

    End Property

    ''' <summary>
    ''' No value-based rule applies: on Notspecified the field is visible in every view mode.
    ''' </summary>
    Public ReadOnly Property [PupilConsent4ServiceType_ProgressActivitiesDiscountsReApply_Visible] As Boolean
        Get
            ' Version 4
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_ProgressActivitiesDiscountsReApply")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Dim tmpMode As ViewModeEnum = Me.ViewMode
                    Return True
            End Select

            Return False
        End Get

    End Property

    ''' <summary>
    ''' Same Boolean pattern: False in the designer, False when no service type is selected, and the
    ''' stored flag otherwise.
    ''' </summary>
    <VSEditor("tblServiceType", "IncludeTimeInOfferEmails")>
    Public ReadOnly Property [PupilConsent4ServiceType_IncludeTimeInOfferEmails] As Boolean
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return False
            Else
                Dim LookupValue = Me.[PupilConsent4ServiceType_ServiceTypeLK]
                If (LookupValue Is Nothing) Then
                    Return Nothing
                End If
                Return LookupValue.[IncludeTimeInOfferEmails]
            End If

        End Get

    End Property

    Public ReadOnly Property [PupilConsent4ServiceType_IncludeTimeInOfferEmails_Label] As String
        Get
            Dim tmplabel As String = ""
            If Me.UserGetLabelDsc("PupilConsent4ServiceType_IncludeTimeInOfferEmails", tmplabel) = False Then
                Return XperiosLanguage.GetLanguageString("IncludeTimeInOfferEmails", "Include Time In Offer Emails")
            End If
            Return tmplabel
        End Get

    End Property

    Public ReadOnly Property [PupilConsent4ServiceType_IncludeTimeInOfferEmails_Visible] As Boolean
        Get
            ' Version 4
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_IncludeTimeInOfferEmails")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Dim tmpMode As ViewModeEnum = Me.ViewMode
                    Return True
            End Select

            Return False
        End Get

    End Property

    ''' <summary>
    ''' Read-only projection of AllowOrganisations, re-evaluated on every access, so a change of
    ''' selected service type is seen on the next read.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowOrganisations")>
    Public ReadOnly Property [PupilConsent4ServiceType_AllowOrganisations] As Boolean
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return False
            Else
                Dim LookupValue = Me.[PupilConsent4ServiceType_ServiceTypeLK]
                If (LookupValue Is Nothing) Then
                    Return Nothing
                End If
                Return LookupValue.[AllowOrganisations]
            End If

        End Get

    End Property

    Public ReadOnly Property [PupilConsent4ServiceType_AllowOrganisations_Label] As String
        Get
            Dim tmplabel As String = ""
            If Me.UserGetLabelDsc("PupilConsent4ServiceType_AllowOrganisations", tmplabel) = False Then
                Return XperiosLanguage.GetLanguageString("AllowOrganisations", "Allow Organisations")
            End If
            Return tmplabel
        End Get

    End Property

    Public ReadOnly Property [PupilConsent4ServiceType_AllowOrganisations_Visible] As Boolean
        Get
            ' Version 4
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_AllowOrganisations")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Dim tmpMode As ViewModeEnum = Me.ViewMode
                    Return True
            End Select

            Return False
        End Get

    End Property

    ''' <summary>
    ''' Read independently of AllowOrganisations. Nothing here links or checks the two flags against
    ''' each other.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowIndividuals")>
    Public ReadOnly Property [PupilConsent4ServiceType_AllowIndividuals] As Boolean
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return False
            Else
                Dim LookupValue = Me.[PupilConsent4ServiceType_ServiceTypeLK]
                If (LookupValue Is Nothing) Then
                    Return Nothing
                End If
                Return LookupValue.[AllowIndividuals]
            End If

        End Get

    End Property

    Public ReadOnly Property [PupilConsent4ServiceType_AllowIndividuals_Label] As String
        Get
            Dim tmplabel As String = ""
            If Me.UserGetLabelDsc("PupilConsent4ServiceType_AllowIndividuals", tmplabel) = False Then
                Return XperiosLanguage.GetLanguageString("AllowIndividuals", "Allow Individuals")
            End If
            Return tmplabel
        End Get

    End Property

    ''' <summary>
    ''' On Notspecified it is always visible, so both the individuals and organisations fields can
    ''' be shown together.
    ''' </summary>
    Public ReadOnly Property [PupilConsent4ServiceType_AllowIndividuals_Visible] As Boolean
        Get
            ' Version 4
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_AllowIndividuals")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Dim tmpMode As ViewModeEnum = Me.ViewMode
                    Return True
            End Select

            Return False
        End Get

    End Property

    ''' <summary>
    ''' A nullable Guid, so unlike the Boolean and Byte fields, a missing lookup is reported as
    ''' Nothing rather than as a default value. Design mode returns a fixed Guid, so designer
    ''' bindings see a non-null value.
    ''' </summary>
    <VSEditor("tblServiceType", "TeacherActivityType")>
    Public ReadOnly Property [PupilConsent4ServiceType_TeacherActivityType] As Guid?
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            Else
                Dim LookupValue = Me.[PupilConsent4ServiceType_ServiceTypeLK]
                If (LookupValue Is Nothing) Then
                    Return Nothing
                End If
                Return LookupValue.[TeacherActivityType]
            End If

        End Get

    End Property

    Public ReadOnly Property [PupilConsent4ServiceType_TeacherActivityType_Label] As String
        Get
            Dim tmplabel As String = ""
            If Me.UserGetLabelDsc("PupilConsent4ServiceType_TeacherActivityType", tmplabel) = False Then
                Return XperiosLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")
            End If
            Return tmplabel
        End Get

    End Property

    ''' <summary>
    ''' In Edit mode the field is hidden when no teacher activity type is set, tested with Is
    ''' Nothing because the value is a Guid?. In other modes, or when the hook answers Show, it is
    ''' shown even when empty.
    ''' </summary>
    Public ReadOnly Property [PupilConsent4ServiceType_TeacherActivityType_Visible] As Boolean
        Get
            ' Version 4
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_TeacherActivityType")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Edit Then
                        If PupilConsent4ServiceType_TeacherActivityType Is Nothing Then Return False
                    End If
                    Return True
            End Select

            Return False
        End Get

    End Property

    ''' <summary>
    ''' This email switch is read from the service type. Its caption and visibility each have their
    ''' own key, so hooks can treat it apart from the other email switches.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationToTeacherEmail")>
    Public ReadOnly Property [PupilConsent4ServiceType_SendNewApplicationToTeacherEmail] As Boolean
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return False
            Else
                Dim LookupValue = Me.[PupilConsent4ServiceType_ServiceTypeLK]
                If (LookupValue Is Nothing) Then
                    Return Nothing
                End If
                Return LookupValue.[SendNewApplicationToTeacherEmail]
            End If

        End Get

    End Property

    Public ReadOnly Property [PupilConsent4ServiceType_SendNewApplicationToTeacherEmail_Label] As String
        Get
            Dim tmplabel As String = ""
            If Me.UserGetLabelDsc("PupilConsent4ServiceType_SendNewApplicationToTeacherEmail", tmplabel) = False Then
                Return XperiosLanguage.GetLanguageString("SendNewApplicationToTeacherEmail", "Send New Application To Teacher Email")
            End If
            Return tmplabel
        End Get

    End Property

    Public ReadOnly Property [PupilConsent4ServiceType_SendNewApplicationToTeacherEmail_Visible] As Boolean
        Get
            ' Version 4
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_SendNewApplicationToTeacherEmail")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Dim tmpMode As ViewModeEnum = Me.ViewMode
                    Return True
            End Select

            Return False
        End Get

    End Property

    ''' <summary>
    ''' Another independent email switch. Design mode and a missing lookup both give False.
    ''' </summary>
    <VSEditor("tblServiceType", "SendScheduleChangeEmail")>
    Public ReadOnly Property [PupilConsent4ServiceType_SendScheduleChangeEmail] As Boolean
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return False
            Else
                Dim LookupValue = Me.[PupilConsent4ServiceType_ServiceTypeLK]
                If (LookupValue Is Nothing) Then
                    Return Nothing
                End If
                Return LookupValue.[SendScheduleChangeEmail]
            End If

        End Get

    End Property

    Public ReadOnly Property [PupilConsent4ServiceType_SendScheduleChangeEmail_Label] As String
        Get
            Dim tmplabel As String = ""
            If Me.UserGetLabelDsc("PupilConsent4ServiceType_SendScheduleChangeEmail", tmplabel) = False Then
                Return XperiosLanguage.GetLanguageString("SendScheduleChangeEmail", "Send Schedule Change Email")
            End If
            Return tmplabel
        End Get

    End Property

    Public ReadOnly Property [PupilConsent4ServiceType_SendScheduleChangeEmail_Visible] As Boolean
        Get
            ' Version 4
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_SendScheduleChangeEmail")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Dim tmpMode As ViewModeEnum = Me.ViewMode
                    Return True
            End Select

            Return False
        End Get

    End Property

    ''' <summary>
    ''' Independent of the other email switches; nothing here checks whether they agree.
    ''' </summary>
    <VSEditor("tblServiceType", "SendCancelEmail")>
    Public ReadOnly Property [PupilConsent4ServiceType_SendCancelEmail] As Boolean
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return False
            Else
                Dim LookupValue = Me.[PupilConsent4ServiceType_ServiceTypeLK]
                If (LookupValue Is Nothing) Then
                    Return Nothing
                End If
                Return LookupValue.[SendCancelEmail]
            End If

        End Get

    End Property

    Public ReadOnly Property [PupilConsent4ServiceType_SendCancelEmail_Label] As String
        Get
            Dim tmplabel As String = ""
            If Me.UserGetLabelDsc("PupilConsent4ServiceType_SendCancelEmail", tmplabel) = False Then
                Return XperiosLanguage.GetLanguageString("SendCancelEmail", "Send Cancel Email")
            End If
            Return tmplabel
        End Get

    End Property

    Public ReadOnly Property [PupilConsent4ServiceType_SendCancelEmail_Visible] As Boolean
        Get
            ' Version 4
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_SendCancelEmail")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Dim tmpMode As ViewModeEnum = Me.ViewMode
                    Return True
            End Select

            Return False
        End Get

    End Property

    ''' <summary>
    ''' Same pattern. The value comes from the lookup at read time, so it follows whichever service
    ''' type is currently selected.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationEmail")>
    Public ReadOnly Property [PupilConsent4ServiceType_SendNewApplicationEmail] As Boolean
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return False
            Else
                Dim LookupValue = Me.[PupilConsent4ServiceType_ServiceTypeLK]
                If (LookupValue Is Nothing) Then
                    Return Nothing
                End If
                Return LookupValue.[SendNewApplicationEmail]
            End If

        End Get

    End Property

    Public ReadOnly Property [PupilConsent4ServiceType_SendNewApplicationEmail_Label] As String
        Get
            Dim tmplabel As String = ""
            If Me.UserGetLabelDsc("PupilConsent4ServiceType_SendNewApplicationEmail", tmplabel) = False Then
                Return XperiosLanguage.GetLanguageString("SendNewApplicationEmail", "Send New Application Email")
            End If
            Return tmplabel
        End Get

    End Property

    ''' <summary>
    ''' On Notspecified the field is always shown; ViewMode and the flag's value do not affect the
    ''' result.
    ''' </summary>
    Public ReadOnly Property [PupilConsent4ServiceType_SendNewApplicationEmail_Visible] As Boolean
        Get
            ' Version 4
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_SendNewApplicationEmail")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Dim tmpMode As ViewModeEnum = Me.ViewMode
                    Return True
            End Select

            Return False
        End Get

    End Property

    ''' <summary>
    ''' Long text field with MaxLength 4000. Design mode supplies a bracketed placeholder naming the
    ''' field, so the designer shows readable text.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalRequestText", MaxLength:=4000)>
    Public ReadOnly Property [PupilConsent4ServiceType_WithdrawalRequestText] As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(WithdrawalRequestText Value)"
            Else
                Dim LookupValue = Me.[PupilConsent4ServiceType_ServiceTypeLK]
                If (LookupValue Is Nothing) Then
                    Return Nothing
                End If
                Return LookupValue.[WithdrawalRequestText]
            End If

        End Get

    End Property

    Public ReadOnly Property [PupilConsent4ServiceType_WithdrawalRequestText_Label] As String
        Get
            Dim tmplabel As String = ""
            If Me.UserGetLabelDsc("PupilConsent4ServiceType_WithdrawalRequestText", tmplabel) = False Then
                Return XperiosLanguage.GetLanguageString("WithdrawalRequestText", "Withdrawal Request Text")
            End If
            Return tmplabel
        End Get

    End Property

    ''' <summary>
    ''' In Edit mode the field is hidden when the text is Nothing or empty, which VB's "=" treats
    ''' alike. A whitespace-only text is not equal to "" and stays visible.
    ''' </summary>
    Public ReadOnly Property [PupilConsent4ServiceType_WithdrawalRequestText_Visible] As Boolean
        Get
            ' Version 4
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_WithdrawalRequestText")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Edit Then
                        If PupilConsent4ServiceType_WithdrawalRequestText = "" Then Return False
                    End If
                    Return True
            End Select

            Return False
        End Get

    End Property

    ''' <summary>
    ''' Same text pattern as WithdrawalRequestText: a placeholder in design mode, and Nothing when
    ''' no service type is selected.
    ''' </summary>
    <VSEditor("tblServiceType", "SignTandCsText", MaxLength:=4000)>
    Public ReadOnly Property [PupilConsent4ServiceType_SignTandCsText] As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(SignTandCsText Value)"
            Else
                Dim LookupValue = Me.[PupilConsent4ServiceType_ServiceTypeLK]
                If (LookupValue Is Nothing) Then
                    Return Nothing
                End If
                Return LookupValue.[SignTandCsText]
            End If

        End Get

    End Property

    Public ReadOnly Property [PupilConsent4ServiceType_SignTandCsText_Label] As String
        Get
            Dim tmplabel As String = ""
            If Me.UserGetLabelDsc("PupilConsent4ServiceType_SignTandCsText", tmplabel) = False Then
                Return XperiosLanguage.GetLanguageString("SignTandCsText", "Sign Tand Cs Text")
            End If
            Return tmplabel
        End Get

    End Property

    ''' <summary>
    ''' Hidden while editing only when the text is empty or missing. Outside Edit mode it is shown
    ''' even when empty, unless the hook answers Hide.
    ''' </summary>
    Public ReadOnly Property [PupilConsent4ServiceType_SignTandCsText_Visible] As Boolean
        Get
            ' Version 4
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_SignTandCsText")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Edit Then
                        If PupilConsent4ServiceType_SignTandCsText = "" Then Return False
                    End If
                    Return True
            End Select

            Return False
        End Get

    End Property

    ''' <summary>
    ''' The value and caption for Requires2ndContact. Design mode and a missing lookup both read as
    ''' False.
    ''' </summary>
    <VSEditor("tblServiceType", "Requires2ndContact")>
    Public ReadOnly Property [PupilConsent4ServiceType_Requires2ndContact] As Boolean
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return False
            Else
                Dim LookupValue = Me.[PupilConsent4ServiceType_ServiceTypeLK]
                If (LookupValue Is Nothing) Then
                    Return Nothing
                End If
                Return LookupValue.[Requires2ndContact]
            End If

        End Get

    End Property

    ''' <summary>
    ''' As with every caption here, the hook's result takes precedence. The language string is
    ''' fetched only when UserGetLabelDsc returns False.
    ''' </summary>
    Public ReadOnly Property [PupilConsent4ServiceType_Requires2ndContact_Label] As String
        Get
            Dim tmplabel As String = ""
            If Me.UserGetLabelDsc("PupilConsent4ServiceType_Requires2ndContact", tmplabel) = False Then
                Return XperiosLanguage.GetLanguageString("Requires2ndContact", "Requires 2nd Contact")
            End If
            Return tmplabel
        End Get

    End Property

#End Region


End Class
