' Exposes fields of the applicant's linked service-type record to the view as read-only bindable
' properties, each usually in a set of three: the value, a label and a visibility flag, plus a
' formatted text for the coded fields. Every value getter reads through the null-conditional
' ServiceType_ServiceTypeLK, so a missing lookup gives Nothing, False or 0 rather than an
' exception, and in design mode it returns a fixed placeholder instead. Labels, formatted text and
' visibility each call a per-field user hook first and use the built-in rule only when the hook
' does not answer. The Browse-mode visibility rules read the value properties, so they share the
' same lookup.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Enums.Tuition

Partial Public Class TuitionApplicantViewModel

    ''' <summary>
    ''' Turns the StartDateOption bit flags into readable text by testing each known flag in a fixed
    ''' order and joining every match with " And ". For example, with StartASAP and StartNextTerm
    ''' both set and StartNextHalfTerm clear, rc becomes "Start ASAP", then "Start ASAP And Start
    ''' Next Term". With no known flag set, the result is an empty string.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Formatted As String
        Get
            Dim rc As String = ""
            ' The user hook is asked first; only when it returns False is the text built here,
            ' otherwise rc is returned as the hook call left it.
            If UserGetFormattedValue("ServiceType_StartDateOption", rc) = False Then
                ' A bitwise And isolates one flag, so several options can be set at once and each
                ' one is reported on its own.
                If (Me.ServiceType_StartDateOption And ServiceTypeModel.StartDateOptionEnum.StartASAP) <> 0 Then
                    ' The separator goes in only when earlier text exists, so a single option
                    ' never gets a leading " And ".
                    If rc <> "" Then
                        rc &= " And "
                    End If
                    rc &= "Start ASAP"
                End If
                ' The half-term flag is checked second, which fixes its place in the joined text
                ' between the ASAP text and the next-term text.
                If (Me.ServiceType_StartDateOption And ServiceTypeModel.StartDateOptionEnum.StartNextHalfTerm) <> 0 Then
                    If rc <> "" Then
                        rc &= " And "
                    End If
                    rc &= "Start of Term or Half Term"
                End If
                ' Checked last, so its text always comes at the end when several flags are set.
                If (Me.ServiceType_StartDateOption And ServiceTypeModel.StartDateOptionEnum.StartNextTerm) <> 0 Then
                    If rc <> "" Then
                        rc &= " And "
                    End If
                    rc &= "Start Next Term"
                End If
            End If
            ' Reached by both paths, so a hook-supplied value and the built-in text leave through
            ' the same return.
            Return rc
        End Get
    End Property
    ''' <summary>
    ''' Label text comes from the user hook when it returns True; otherwise it comes from the
    ''' language-string lookup, called with the field name without its ServiceType_ prefix and an
    ''' English caption.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Label As String
        Get
            Dim rc As String = ""
            If UserGetLabelDsc("ServiceType_StartDateOption", rc) = False Then
                rc = XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
            End If
            Return rc
        End Get
    End Property
    ''' <summary>
    ''' Visibility follows a three-way rule: the user hook's Hide or Show decides outright, and only
    ''' Notspecified falls through to the view-mode rule.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Visible As Boolean
        Get
            Dim ck = UserCodeCheckVisibility("ServiceType_StartDateOption")
            Select Case ck
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This inner Select has only a Case Else branch, so every view mode, Browse
                    ' included, shows the field when the hook leaves it unspecified.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when the hook returns a value other than Hide, Show or Notspecified; in
            ' that case the field is hidden.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the single StartASAP choice within the start-date options. Unlike the
    ''' field-level rule, Notspecified maps straight to True without consulting ViewMode.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartASAP_Visible As Boolean
        Get
            Dim ck = UserCodeCheckVisibility("ServiceType_StartDateOption_StartASAP")
            Select Case ck
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the half-term choice; its hook key adds the option name to the field name so
    ''' that each choice can be hidden on its own.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartNextHalfTerm_Visible As Boolean
        Get
            Dim ck = UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextHalfTerm")
            Select Case ck
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The next-term choice follows the same rule; any hook value outside the three listed ones
    ''' falls to the final False.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartNextTerm_Visible As Boolean
        Get
            Dim ck = UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextTerm")
            Select Case ck
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The editor attribute ties this property to the StartDateOverrun column of tblServiceType.
    ''' The Byte result is 0 when the lookup is missing, because the nullable result of the
    ''' null-conditional read is unwrapped with GetValueOrDefault.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOverrun")>
    Public ReadOnly Property ServiceType_StartDateOverrun As Byte
        Get
            ' In design mode a fixed 1 is returned so the designer shows a value without loading a
            ' service-type record.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' The null-conditional read gives a nullable Byte; GetValueOrDefault turns Nothing
                ' into 0, so callers never see a null here.
                Return (Me.ServiceType_ServiceTypeLK?.StartDateOverrun).GetValueOrDefault()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The label lookup uses the key StartDateOverrun, matching the column name in the editor
    ''' attribute.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOverrun_Label As String
        Get
            Dim rc As String = ""
            If UserGetLabelDsc("ServiceType_StartDateOverrun", rc) = False Then
                rc = XperiosLanguage.GetLanguageString("StartDateOverrun", "Start Date Overrun")
            End If
            Return rc
        End Get
    End Property
    ''' <summary>
    ''' There is no Browse-mode special case, so a 0 overrun is still shown when the hook is
    ''' unspecified.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOverrun_Visible As Boolean
        Get
            Dim ck = UserCodeCheckVisibility("ServiceType_StartDateOverrun")
            Select Case ck
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A one-character code, limited by MaxLength 1 in the editor attribute; in design mode "T" is
    ''' returned so the formatted text shows "Termly".
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property ServiceType_InvoiceFrequency As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "T"
            Else
                ' When the lookup is missing this yields Nothing rather than an empty string,
                ' which the formatter and the visibility rule both handle.
                Return Me.ServiceType_ServiceTypeLK?.InvoiceFrequency
            End If
        End Get
    End Property
    ''' <summary>
    ''' Maps the stored code to display text: "T" gives "Termly", "Y" gives "Yearly", and Nothing or
    ''' any other code gives an empty string, unless the user hook supplies the text.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Formatted As String
        Get
            Dim rc As String = ""
            If UserGetFormattedValue("ServiceType_InvoiceFrequency", rc) = False Then
                ' Nothing is handled before the Select so that a missing lookup returns an empty
                ' string right away.
                If Me.ServiceType_InvoiceFrequency Is Nothing Then rc = "" : Return rc
                Select Case Me.ServiceType_InvoiceFrequency
                    Case "T" : rc = "Termly" : Return rc
                    Case "Y" : rc = "Yearly" : Return rc
                    ' Unknown codes produce an empty string rather than the raw code, so the view
                    ' never shows an unmapped letter.
                    Case Else : rc = "" : Return rc
                End Select
            End If
            ' Reached only when the user hook returned True, since every branch of the built-in
            ' mapping returns early.
            Return rc
        End Get
    End Property
    Public ReadOnly Property ServiceType_InvoiceFrequency_Label As String
        Get
            Dim rc As String = ""
            If UserGetLabelDsc("ServiceType_InvoiceFrequency", rc) = False Then
                rc = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            End If
            Return rc
        End Get
    End Property
    ''' <summary>
    ''' In Browse mode an empty frequency hides the field; in every other view mode it stays visible
    ''' when the hook is unspecified.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Visible As Boolean
        Get
            Dim ck = UserCodeCheckVisibility("ServiceType_InvoiceFrequency")
            Select Case ck
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' In VB a Nothing string compares equal to "", so a missing lookup and an
                        ' empty code both hide the field while browsing.
                        Case ViewModeEnum.Browse : If Me.ServiceType_InvoiceFrequency = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the Termly choice; its hook key follows the field name plus the choice name,
    ''' and Notspecified shows it whatever the view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Termly_Visible As Boolean
        Get
            Dim ck = UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Termly")
            Select Case ck
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The Yearly choice uses the same three-way rule under its own hook key, so each choice can be
    ''' hidden apart from the other.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Yearly_Visible As Boolean
        Get
            Dim ck = UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Yearly")
            Select Case ck
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A Boolean read from the lookup; both design mode and a missing record yield False, so the
    ''' two cases look the same to the view.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoSchedule")>
    Public ReadOnly Property ServiceType_AutoSchedule As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                ' GetValueOrDefault turns the nullable result of the null-conditional read into
                ' False when there is no service-type record.
                Return (Me.ServiceType_ServiceTypeLK?.AutoSchedule).GetValueOrDefault()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The fallback label key drops the ServiceType_ prefix; the English caption is used only when
    ''' the hook gives no text.
    ''' </summary>
    Public ReadOnly Property ServiceType_AutoSchedule_Label As String
        Get
            Dim rc As String = ""
            If UserGetLabelDsc("ServiceType_AutoSchedule", rc) = False Then
                rc = XperiosLanguage.GetLanguageString("AutoSchedule", "Auto Schedule")
            End If
            Return rc
        End Get
    End Property
    ''' <summary>
    ''' Shown in every view mode when unspecified; there is no Browse check because a False flag
    ''' still counts as a value.
    ''' </summary>
    Public ReadOnly Property ServiceType_AutoSchedule_Visible As Boolean
        Get
            Dim ck = UserCodeCheckVisibility("ServiceType_AutoSchedule")
            Select Case ck
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' False is the result when no record is loaded, the same as an unset flag in the record.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesDiscountsReApply")>
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return (Me.ServiceType_ServiceTypeLK?.ProgressActivitiesDiscountsReApply).GetValueOrDefault()
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply_Label As String
        Get
            Dim rc As String = ""
            ' The hook key and the language key differ only by the ServiceType_ prefix, which
            ' holds for every label here.
            If UserGetLabelDsc("ServiceType_ProgressActivitiesDiscountsReApply", rc) = False Then
                rc = XperiosLanguage.GetLanguageString("ProgressActivitiesDiscountsReApply", "Progress Activities Discounts Re Apply")
            End If
            Return rc
        End Get
    End Property
    ''' <summary>
    ''' Follows the plain three-way rule with no view-mode exception.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply_Visible As Boolean
        Get
            Dim ck = UserCodeCheckVisibility("ServiceType_ProgressActivitiesDiscountsReApply")
            Select Case ck
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' As with the other flags, the design-mode value and the missing-record value are both False.
    ''' </summary>
    <VSEditor("tblServiceType", "IncludeTimeInOfferEmails")>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return (Me.ServiceType_ServiceTypeLK?.IncludeTimeInOfferEmails).GetValueOrDefault()
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Label As String
        Get
            Dim rc As String = ""
            If UserGetLabelDsc("ServiceType_IncludeTimeInOfferEmails", rc) = False Then
                rc = XperiosLanguage.GetLanguageString("IncludeTimeInOfferEmails", "Include Time In Offer Emails")
            End If
            Return rc
        End Get
    End Property
    ''' <summary>
    ''' The ViewMode Select has only Case Else, so this flag is visible in Browse mode too when the
    ''' hook is unspecified.
    ''' </summary>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Visible As Boolean
        Get
            Dim ck = UserCodeCheckVisibility("ServiceType_IncludeTimeInOfferEmails")
            Select Case ck
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A missing service-type record yields False through GetValueOrDefault rather than raising an
    ''' error.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowOrganisations")>
    Public ReadOnly Property ServiceType_AllowOrganisations As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return (Me.ServiceType_ServiceTypeLK?.AllowOrganisations).GetValueOrDefault()
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_AllowOrganisations_Label As String
        Get
            Dim rc As String = ""
            If UserGetLabelDsc("ServiceType_AllowOrganisations", rc) = False Then
                rc = XperiosLanguage.GetLanguageString("AllowOrganisations", "Allow Organisations")
            End If
            Return rc
        End Get
    End Property
    ''' <summary>
    ''' The hook decides first; Notspecified leaves the field visible in every view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowOrganisations_Visible As Boolean
        Get
            Dim ck = UserCodeCheckVisibility("ServiceType_AllowOrganisations")
            Select Case ck
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Read the same way as the organisations flag; the two are separate columns and nothing here
    ''' links them.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowIndividuals")>
    Public ReadOnly Property ServiceType_AllowIndividuals As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return (Me.ServiceType_ServiceTypeLK?.AllowIndividuals).GetValueOrDefault()
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_AllowIndividuals_Label As String
        Get
            Dim rc As String = ""
            If UserGetLabelDsc("ServiceType_AllowIndividuals", rc) = False Then
                rc = XperiosLanguage.GetLanguageString("AllowIndividuals", "Allow Individuals")
            End If
            Return rc
        End Get
    End Property
    ''' <summary>
    ''' Uses the default visibility rule, so a False value is still displayed while browsing.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowIndividuals_Visible As Boolean
        Get
            Dim ck = UserCodeCheckVisibility("ServiceType_AllowIndividuals")
            Select Case ck
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A nullable Guid passed through as it is, so Nothing means no record or no value; nothing
    ''' here turns it into a default Guid.
    ''' </summary>
    <VSEditor("tblServiceType", "TeacherActivityType")>
    Public ReadOnly Property ServiceType_TeacherActivityType As System.Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design mode returns a parsed, non-Nothing Guid, so the Browse-mode check below
                ' treats the field as present and shows it.
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.ServiceType_ServiceTypeLK?.TeacherActivityType
            End If
        End Get
    End Property
    ''' <summary>
    ''' The caption comes from the hook or, failing that, the language lookup with key
    ''' TeacherActivityType.
    ''' </summary>
    Public ReadOnly Property ServiceType_TeacherActivityType_Label As String
        Get
            Dim rc As String = ""
            If UserGetLabelDsc("ServiceType_TeacherActivityType", rc) = False Then
                rc = XperiosLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")
            End If
            Return rc
        End Get
    End Property
    ''' <summary>
    ''' While browsing, a Nothing Guid hides the field; in other view modes it stays visible when
    ''' the hook is unspecified.
    ''' </summary>
    Public ReadOnly Property ServiceType_TeacherActivityType_Visible As Boolean
        Get
            Dim ck = UserCodeCheckVisibility("ServiceType_TeacherActivityType")
            Select Case ck
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' Tested with Is Nothing, since the value is a nullable Guid rather than a
                        ' string.
                        Case ViewModeEnum.Browse : If Me.ServiceType_TeacherActivityType Is Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' False both in design mode and when the lookup has no record.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return (Me.ServiceType_ServiceTypeLK?.SendNewApplicationToTeacherEmail).GetValueOrDefault()
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Label As String
        Get
            Dim rc As String = ""
            If UserGetLabelDsc("ServiceType_SendNewApplicationToTeacherEmail", rc) = False Then
                rc = XperiosLanguage.GetLanguageString("SendNewApplicationToTeacherEmail", "Send New Application To Teacher Email")
            End If
            Return rc
        End Get
    End Property
    ''' <summary>
    ''' No Browse-mode exception; the flag shows whether True or False.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Visible As Boolean
        Get
            Dim ck = UserCodeCheckVisibility("ServiceType_SendNewApplicationToTeacherEmail")
            Select Case ck
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The null-conditional read followed by GetValueOrDefault yields False when the service-type
    ''' record is missing.
    ''' </summary>
    <VSEditor("tblServiceType", "SendScheduleChangeEmail")>
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return (Me.ServiceType_ServiceTypeLK?.SendScheduleChangeEmail).GetValueOrDefault()
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail_Label As String
        Get
            Dim rc As String = ""
            If UserGetLabelDsc("ServiceType_SendScheduleChangeEmail", rc) = False Then
                rc = XperiosLanguage.GetLanguageString("SendScheduleChangeEmail", "Send Schedule Change Email")
            End If
            Return rc
        End Get
    End Property
    ''' <summary>
    ''' The plain three-way rule; Notspecified shows it in all view modes.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail_Visible As Boolean
        Get
            Dim ck = UserCodeCheckVisibility("ServiceType_SendScheduleChangeEmail")
            Select Case ck
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Unwrapped to False when there is no lookup record, like the other email flags.
    ''' </summary>
    <VSEditor("tblServiceType", "SendCancelEmail")>
    Public ReadOnly Property ServiceType_SendCancelEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return (Me.ServiceType_ServiceTypeLK?.SendCancelEmail).GetValueOrDefault()
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendCancelEmail_Label As String
        Get
            Dim rc As String = ""
            If UserGetLabelDsc("ServiceType_SendCancelEmail", rc) = False Then
                rc = XperiosLanguage.GetLanguageString("SendCancelEmail", "Send Cancel Email")
            End If
            Return rc
        End Get
    End Property
    ''' <summary>
    ''' The hook can hide or show it; otherwise it is visible in every view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendCancelEmail_Visible As Boolean
        Get
            Dim ck = UserCodeCheckVisibility("ServiceType_SendCancelEmail")
            Select Case ck
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' False in design mode and for a missing record, so the view cannot tell those two cases
    ''' apart.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return (Me.ServiceType_ServiceTypeLK?.SendNewApplicationEmail).GetValueOrDefault()
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendNewApplicationEmail_Label As String
        Get
            Dim rc As String = ""
            If UserGetLabelDsc("ServiceType_SendNewApplicationEmail", rc) = False Then
                rc = XperiosLanguage.GetLanguageString("SendNewApplicationEmail", "Send New Application Email")
            End If
            Return rc
        End Get
    End Property
    ''' <summary>
    ''' Shown in every view mode unless the hook says Hide or returns an unlisted value.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNewApplicationEmail_Visible As Boolean
        Get
            Dim ck = UserCodeCheckVisibility("ServiceType_SendNewApplicationEmail")
            Select Case ck
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Free text of up to 4000 characters according to the editor attribute; in design mode a
    ''' bracketed placeholder is returned so a bound text box has visible content.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalRequestText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalRequestText As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(WithdrawalRequestText Value)"
            Else
                ' No GetValueOrDefault is needed for a string; a missing lookup gives Nothing.
                Return Me.ServiceType_ServiceTypeLK?.WithdrawalRequestText
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_WithdrawalRequestText_Label As String
        Get
            Dim rc As String = ""
            If UserGetLabelDsc("ServiceType_WithdrawalRequestText", rc) = False Then
                rc = XperiosLanguage.GetLanguageString("WithdrawalRequestText", "Withdrawal Request Text")
            End If
            Return rc
        End Get
    End Property
    ''' <summary>
    ''' In Browse mode the field is hidden when the text is Nothing or empty, so read-only views
    ''' skip blank texts.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalRequestText_Visible As Boolean
        Get
            Dim ck = UserCodeCheckVisibility("ServiceType_WithdrawalRequestText")
            Select Case ck
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' The = "" comparison covers both Nothing and an empty string in VB.
                        Case ViewModeEnum.Browse : If Me.ServiceType_WithdrawalRequestText = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same shape as the withdrawal text: a long string, a placeholder in design mode, and Nothing
    ''' when the lookup is missing.
    ''' </summary>
    <VSEditor("tblServiceType", "SignTandCsText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_SignTandCsText As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(SignTandCsText Value)"
            Else
                Return Me.ServiceType_ServiceTypeLK?.SignTandCsText
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_SignTandCsText_Label As String
        Get
            Dim rc As String = ""
            If UserGetLabelDsc("ServiceType_SignTandCsText", rc) = False Then
                ' The English fallback caption is built from the key's word parts as they stand.
                rc = XperiosLanguage.GetLanguageString("SignTandCsText", "Sign Tand Cs Text")
            End If
            Return rc
        End Get
    End Property
    ''' <summary>
    ''' Hidden while browsing when blank, through the same Nothing-or-empty comparison as the
    ''' withdrawal text.
    ''' </summary>
    Public ReadOnly Property ServiceType_SignTandCsText_Visible As Boolean
        Get
            Dim ck = UserCodeCheckVisibility("ServiceType_SignTandCsText")
            Select Case ck
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Browse : If Me.ServiceType_SignTandCsText = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The flag defaults to False when there is no service-type record.
    ''' </summary>
    <VSEditor("tblServiceType", "Requires2ndContact")>
    Public ReadOnly Property ServiceType_Requires2ndContact As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return (Me.ServiceType_ServiceTypeLK?.Requires2ndContact).GetValueOrDefault()
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_Requires2ndContact_Label As String
        Get
            Dim rc As String = ""
            If UserGetLabelDsc("ServiceType_Requires2ndContact", rc) = False Then
                rc = XperiosLanguage.GetLanguageString("Requires2ndContact", "Requires 2nd Contact")
            End If
            Return rc
        End Get
    End Property
    ''' <summary>
    ''' The default rule shows this flag in every view mode when the hook is unspecified.
    ''' </summary>
    Public ReadOnly Property ServiceType_Requires2ndContact_Visible As Boolean
        Get
            Dim ck = UserCodeCheckVisibility("ServiceType_Requires2ndContact")
            Select Case ck
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' GetValueOrDefault yields False when the record is missing.
    ''' </summary>
    <VSEditor("tblServiceType", "RequiresDoctorDetails")>
    Public ReadOnly Property ServiceType_RequiresDoctorDetails As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return (Me.ServiceType_ServiceTypeLK?.RequiresDoctorDetails).GetValueOrDefault()
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Label As String
        Get
            Dim rc As String = ""
            If UserGetLabelDsc("ServiceType_RequiresDoctorDetails", rc) = False Then
                rc = XperiosLanguage.GetLanguageString("RequiresDoctorDetails", "Requires Doctor Details")
            End If
            Return rc
        End Get
    End Property
    ''' <summary>
    ''' Hook first, then visible in all view modes; an unlisted hook value hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Visible As Boolean
        Get
            Dim ck = UserCodeCheckVisibility("ServiceType_RequiresDoctorDetails")
            Select Case ck
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A missing record and design mode both give False.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoGenerateCredits")>
    Public ReadOnly Property ServiceType_AutoGenerateCredits As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return (Me.ServiceType_ServiceTypeLK?.AutoGenerateCredits).GetValueOrDefault()
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_AutoGenerateCredits_Label As String
        Get
            Dim rc As String = ""
            If UserGetLabelDsc("ServiceType_AutoGenerateCredits", rc) = False Then
                rc = XperiosLanguage.GetLanguageString("AutoGenerateCredits", "Auto Generate Credits")
            End If
            Return rc
        End Get
    End Property
    ''' <summary>
    ''' No view-mode exception; a False value is still shown while browsing.
    ''' </summary>
    Public ReadOnly Property ServiceType_AutoGenerateCredits_Visible As Boolean
        Get
            Dim ck = UserCodeCheckVisibility("ServiceType_AutoGenerateCredits")
            Select Case ck
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A Byte read like StartDateOverrun: 1 in design mode and 0 when there is no service-type
    ''' record, through GetValueOrDefault.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsEmailsTrigger")>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger As Byte
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' A 0 here can mean either a stored zero or a missing lookup; this property does
                ' not tell the two apart.
                Return (Me.ServiceType_ServiceTypeLK?.PupilAbsentSessionsEmailsTrigger).GetValueOrDefault()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The label key matches the column name in the editor attribute, with an English caption as
    ''' the fallback.
    ''' </summary>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger_Label As String
        Get
            Dim rc As String = ""
            If UserGetLabelDsc("ServiceType_PupilAbsentSessionsEmailsTrigger", rc) = False Then
                rc = XperiosLanguage.GetLanguageString("PupilAbsentSessionsEmailsTrigger", "Pupil Absent Sessions Emails Trigger")
            End If
            Return rc
        End Get
    End Property
    ''' <summary>
    ''' Uses the default rule, so unlike the string fields it stays visible in Browse mode even when
    ''' the value is 0.
    ''' </summary>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger_Visible As Boolean
        Get
            Dim ck = UserCodeCheckVisibility("ServiceType_PupilAbsentSessionsEmailsTrigger")
            Select Case ck
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
End Class
