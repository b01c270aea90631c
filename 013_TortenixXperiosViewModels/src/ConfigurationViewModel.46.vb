' Exposes read-only display properties for service-type columns on two consent tabs. Each column
' usually has a value property, a caption, a visibility flag and sometimes formatted text. Values
' come from the tab's ServiceTypeLK lookup object, or from fixed sample values while
' Bootstrapper.IsDesignMode is set. Captions, formatted text and visibility first ask the
' user-code hooks (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility) and use
' built-in defaults only when the hook declines. Default visibility depends on ViewMode, so some
' empty columns are hidden while a record is being added. Nothing is cached; every getter
' recomputes from the lookup and the hooks on each read.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ConfigurationViewModel

#Region "Tab [PupilConsent - Service Alterations]"

#Region "Columns"

#Region "tblServiceType Columns"


#Region "[ServiceTypes].[ProgressPlansStatus]"
    ''' <summary>Against what to progress the plans</summary>
    <VSEditor("tblServiceType", "ProgressPlansStatus", MaxLength:=1)>
    ReadOnly Property PupilConsent5ServiceType_ProgressPlansStatus As String
        Get
            ' In design mode a fixed code is returned so the designer can render the field without
            ' a loaded lookup. "C" is one of the two codes the formatted property below maps to
            ' text.
            If Bootstrapper.IsDesignMode = True Then
                Return "C"
            Else
                ' The null-conditional yields Nothing when no service-type lookup is loaded, so
                ' outside design mode callers must expect a null string here.
                Return PupilConsent5ServiceType_ServiceTypeLK?.ProgressPlansStatus
            End If
        End Get
    End Property

    ''' <summary>
    ''' Turns the one-character status code into display text, giving a user-code override the first
    ''' chance before the built-in mapping.
    ''' </summary>
    ReadOnly Property PupilConsent5ServiceType_ProgressPlansStatus_Formatted As String
        Get
            Dim strValue As String = ""
            ' UserGetFormattedValue fills strValue by reference; when it returns True that
            ' override is returned as is and the mapping below is skipped.
            If UserGetFormattedValue("PupilConsent5ServiceType_ProgressPlansStatus", strValue) Then Return strValue
            ' No status, for example when the lookup is missing, gives empty text before the code
            ' mapping runs.
            If PupilConsent5ServiceType_ProgressPlansStatus Is Nothing Then Return ""
            ' Example: "P" maps to "Pending" and "C" to "Confirmed"; any other code falls to Case
            ' Else and is shown as empty text.
            Select Case PupilConsent5ServiceType_ProgressPlansStatus
                Case "C"
                    Return "Confirmed"
                Case "P"
                    Return "Pending"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Caption for the status field: a user-code caption wins, otherwise a language string looked
    ''' up by the column name.
    ''' </summary>
    ReadOnly Property PupilConsent5ServiceType_ProgressPlansStatus_Label As String
        Get
            Dim strValue As String = ""
            ' UserGetLabelDsc returns True when it has put its own caption into strValue; only
            ' when it returns False is the language lookup used.
            If UserGetLabelDsc("PupilConsent5ServiceType_ProgressPlansStatus", strValue) Then Return strValue
            ' The lookup key is the bare column name rather than the property name, and the
            ' English caption is passed as the second argument.
            Return XperiosLanguage.GetLanguageString("ProgressPlansStatus", "Progress Plans Status")
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the status field is shown, with the user-code hook taking precedence over
    ''' the default rule based on the view mode.
    ''' </summary>
    ReadOnly Property PupilConsent5ServiceType_ProgressPlansStatus_Visible As Boolean
        Get
            ' Hide and Show from the hook are final; only Notspecified falls through to the
            ' built-in rule based on ViewMode.
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_ProgressPlansStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' While adding a record an empty status is hidden; in every other view mode
                    ' the field is shown.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' VB string comparison treats Nothing as equal to "", so a null status
                            ' hides the field in Add mode just as an empty one does. For example,
                            ' "C" shows the field and Nothing hides it.
                            Return PupilConsent5ServiceType_ProgressPlansStatus <> ""
                        Case Else
                            Return True
                    End Select
                ' Any enum value other than the three handled above hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#Region "[ServiceTypes].[ProgressPlansStatus] Combobox Options Visibility"

    ''' <summary>
    ''' Visibility of the Confirmed entry in the status dropdown. Unlike the field itself it ignores
    ''' ViewMode, so it shows unless the hook returns Hide or an unhandled value.
    ''' </summary>
    ReadOnly Property PupilConsent5ServiceType_ProgressPlansStatus_Confirmed_Visible As Boolean
        Get
            ' The hook key is the field key with the option name appended, so each dropdown entry
            ' can be controlled separately from the field.
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_ProgressPlansStatus_Confirmed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' With no instruction from the hook the option is shown in every view mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Pending entry in the status dropdown. It follows the same rule as the
    ''' Confirmed entry but has its own hook key.
    ''' </summary>
    ReadOnly Property PupilConsent5ServiceType_ProgressPlansStatus_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_ProgressPlansStatus_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region "[ServiceTypes].[RequestChangeInfoText]"
    ''' <summary>Text to display to parents as a description to the change requests</summary>
    <VSEditor("tblServiceType", "RequestChangeInfoText", MaxLength:=4000)>
    ReadOnly Property PupilConsent5ServiceType_RequestChangeInfoText As String
        Get
            ' Placeholder text that names the column, so the designer shows where the value will
            ' appear.
            If Bootstrapper.IsDesignMode = True Then
                Return "(RequestChangeInfoText Value)"
            Else
                ' Nothing when no lookup is loaded; the Add-mode visibility check below treats
                ' this the same as empty text.
                Return PupilConsent5ServiceType_ServiceTypeLK?.RequestChangeInfoText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the change-request text, overridable by user code and otherwise taken from the
    ''' language strings by column name.
    ''' </summary>
    ReadOnly Property PupilConsent5ServiceType_RequestChangeInfoText_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("PupilConsent5ServiceType_RequestChangeInfoText", strValue) Then Return strValue
            Return XperiosLanguage.GetLanguageString("RequestChangeInfoText", "Request Change Info Text")
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the change-request text. The hook decides first, and when it does not, the
    ''' text is hidden only if it is empty during Add.
    ''' </summary>
    ReadOnly Property PupilConsent5ServiceType_RequestChangeInfoText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_RequestChangeInfoText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' A null or empty text hides the field while adding, because VB
                            ' compares Nothing equal to "".
                            Return PupilConsent5ServiceType_RequestChangeInfoText <> ""
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "[ServiceTypes].[SendServiceRequestAndChangeEmail]"
    ''' <summary>Flag when if true, the system will email the related service, Education and finance about any request. otherwise if false, will email only the education and services related to the category.</summary>
    <VSEditor("tblServiceType", "SendServiceRequestAndChangeEmail")>
    ReadOnly Property PupilConsent5ServiceType_SendServiceRequestAndChangeEmail As Boolean
        Get
            ' The designer always sees this flag as False.
            If Bootstrapper.IsDesignMode = True Then
                Return False ' fudge
            Else
                ' The null-conditional gives a Boolean? value, which is converted to this
                ' property's non-nullable Boolean return type.
                Return PupilConsent5ServiceType_ServiceTypeLK?.SendServiceRequestAndChangeEmail
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the email flag; a user-code caption replaces the language lookup.
    ''' </summary>
    ReadOnly Property PupilConsent5ServiceType_SendServiceRequestAndChangeEmail_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("PupilConsent5ServiceType_SendServiceRequestAndChangeEmail", strValue) Then Return strValue
            Return XperiosLanguage.GetLanguageString("SendServiceRequestAndChangeEmail", "Send Service Request And Change Email")
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the email flag, with the hook's Hide or Show taking precedence.
    ''' </summary>
    ReadOnly Property PupilConsent5ServiceType_SendServiceRequestAndChangeEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_SendServiceRequestAndChangeEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Case Else is present, so when the hook does not decide, this flag shows
                    ' in every view mode, including Add. A Boolean always has a value, so there is
                    ' no empty case to hide.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                ' Any enum value other than the three handled above hides the flag.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "[ServiceTypes].[AllowRequestWithdrawal]"
    ''' <summary>If True, this allows a parent to retract a change/withdrawa request that is still pending.</summary>
    <VSEditor("tblServiceType", "AllowRequestWithdrawal")>
    ReadOnly Property PupilConsent5ServiceType_AllowRequestWithdrawal As Boolean
        Get
            ' The designer always sees withdrawal as not allowed.
            If Bootstrapper.IsDesignMode = True Then
                Return False 'fudge
            Else
                ' The Boolean? from the null-conditional is converted to the non-nullable Boolean
                ' return type.
                Return PupilConsent5ServiceType_ServiceTypeLK?.AllowRequestWithdrawal
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the withdrawal flag, taken from the user-code hook first and from the language
    ''' strings otherwise.
    ''' </summary>
    ReadOnly Property PupilConsent5ServiceType_AllowRequestWithdrawal_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("PupilConsent5ServiceType_AllowRequestWithdrawal", strValue) Then Return strValue
            Return XperiosLanguage.GetLanguageString("AllowRequestWithdrawal", "Allow Request Withdrawal")
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as the other Boolean flags: the hook decides first, and otherwise the flag is
    ''' shown regardless of view mode.
    ''' </summary>
    ReadOnly Property PupilConsent5ServiceType_AllowRequestWithdrawal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_AllowRequestWithdrawal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No Add-mode test here, because a Boolean flag is never empty.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "[ServiceTypes].[AllowRequestModification]"
    ''' <summary>Allows to request a modification to any progressing plans the pupil has</summary>
    <VSEditor("tblServiceType", "AllowRequestModification")>
    ReadOnly Property PupilConsent5ServiceType_AllowRequestModification As Boolean
        Get
            ' The designer always sees modification as not allowed.
            If Bootstrapper.IsDesignMode = True Then
                Return False 'fudge
            Else
                ' Read from the same lookup as the other columns of this tab. The nullable result
                ' is converted to Boolean.
                Return PupilConsent5ServiceType_ServiceTypeLK?.AllowRequestModification
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the modification flag; the user-code caption wins over the language string.
    ''' </summary>
    ReadOnly Property PupilConsent5ServiceType_AllowRequestModification_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("PupilConsent5ServiceType_AllowRequestModification", strValue) Then Return strValue
            Return XperiosLanguage.GetLanguageString("AllowRequestModification", "Allow Request Modification")
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the modification flag, with the hook's answer taking precedence over the
    ''' default.
    ''' </summary>
    ReadOnly Property PupilConsent5ServiceType_AllowRequestModification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_AllowRequestModification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no hook instruction the flag shows in every view mode, Add included.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "[ServiceTypes].[SLABased]"
    ''' <summary>When true, Refer to SLA</summary>
    <VSEditor("tblServiceType", "SLABased")>
    ReadOnly Property PupilConsent5ServiceType_SLABased As Boolean
        Get
            ' The designer always sees the SLA flag as False.
            If Bootstrapper.IsDesignMode = True Then
                Return False ' fudge
            Else
                ' Read from the tab's lookup; the Boolean? from the null-conditional is converted
                ' to Boolean.
                Return PupilConsent5ServiceType_ServiceTypeLK?.SLABased
            End If
        End Get
    End Property

    ReadOnly Property PupilConsent5ServiceType_SLABased_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("PupilConsent5ServiceType_SLABased", strValue) Then Return strValue
            ' The key and the fallback caption are both "SLABased", so without a translation the
            ' caption reads exactly as the column name.
            Return XperiosLanguage.GetLanguageString("SLABased", "SLABased")
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the SLA flag: the hook decides first, otherwise the flag is always shown.
    ''' </summary>
    ReadOnly Property PupilConsent5ServiceType_SLABased_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_SLABased")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "[ServiceTypes].[Area]"
    ''' <summary>Refers to a support area or faculty</summary>
    <VSEditor("tblServiceType", "Area")>
    ReadOnly Property PupilConsent5ServiceType_Area As Guid?
        Get
            ' Design mode returns a parsed GUID rather than Nothing, so the Add-mode visibility
            ' check below treats the field as set in the designer.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000") 'fudge
            Else
                ' Nothing when the lookup is missing or its Area is unset; the property stays
                ' nullable so the two cases both reach callers as Nothing.
                Return PupilConsent5ServiceType_ServiceTypeLK?.Area
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the area reference, taken from the user-code hook or the language strings.
    ''' </summary>
    ReadOnly Property PupilConsent5ServiceType_Area_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("PupilConsent5ServiceType_Area", strValue) Then Return strValue
            Return XperiosLanguage.GetLanguageString("Area", "Area")
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the area reference. In Add mode it is hidden while no area is set.
    ''' </summary>
    ReadOnly Property PupilConsent5ServiceType_Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' For a nullable GUID, "empty" means Nothing. Any GUID value counts as
                            ' set and shows the field.
                            Return PupilConsent5ServiceType_Area IsNot Nothing
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "[ServiceTypes].[InvoiceFrom]"
    ''' <summary>If set, a flag to indicate when the service type is collected from, if left empty then the data is always collected.</summary>
    <VSEditor("tblServiceType", "InvoiceFrom")>
    ReadOnly Property PupilConsent5ServiceType_InvoiceFrom As Date?
        Get
            ' CDate parses this fixed sample date using the current culture, giving the designer a
            ' date to format.
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            Else
                ' Nothing when there is no lookup or no date; the formatted and visibility
                ' properties below both test for this.
                Return PupilConsent5ServiceType_ServiceTypeLK?.InvoiceFrom
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formats the invoice start date as day-month-year text, after giving user code the chance to
    ''' supply its own text.
    ''' </summary>
    ReadOnly Property PupilConsent5ServiceType_InvoiceFrom_Formatted As String
        Get
            Dim strValue As String = ""
            ' A True result from the hook means strValue already holds the text to display.
            If UserGetFormattedValue("PupilConsent5ServiceType_InvoiceFrom", strValue) Then Return strValue
            ' With no date, strValue is returned as is instead of formatting a null value.
            If PupilConsent5ServiceType_InvoiceFrom Is Nothing Then Return strValue
            ' Uses the UI culture's month names. For example, 1 January 2000 gives "01-Jan-00"
            ' under an English culture. A Date? that has a value boxes as a plain Date, so the
            ' custom format applies.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilConsent5ServiceType_InvoiceFrom)
        End Get
    End Property

    ''' <summary>
    ''' Caption for the invoice start date, with the user-code caption taking precedence.
    ''' </summary>
    ReadOnly Property PupilConsent5ServiceType_InvoiceFrom_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("PupilConsent5ServiceType_InvoiceFrom", strValue) Then Return strValue
            Return XperiosLanguage.GetLanguageString("InvoiceFrom", "Invoice From")
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the invoice start date. When the hook does not decide, a missing date hides it
    ''' only in Add mode.
    ''' </summary>
    ReadOnly Property PupilConsent5ServiceType_InvoiceFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_InvoiceFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' A null date hides the field while adding. Any date, including the
                            ' design-mode sample, shows it.
                            Return PupilConsent5ServiceType_InvoiceFrom IsNot Nothing
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "[ServiceTypes].[ProgressActivitiesToNewActivityPlan]"
    ''' <summary>When true. the system will try to progress any activities to the new plan if the activity code matches with a new activity code</summary>
    <VSEditor("tblServiceType", "ProgressActivitiesToNewActivityPlan")>
    ReadOnly Property PupilConsent5ServiceType_ProgressActivitiesToNewActivityPlan As Boolean
        Get
            ' The designer always sees activity progression as off.
            If Bootstrapper.IsDesignMode = True Then
                Return False 'fudge
            Else
                ' Read from the tab's lookup; the nullable result is converted to the Boolean
                ' return type.
                Return PupilConsent5ServiceType_ServiceTypeLK?.ProgressActivitiesToNewActivityPlan
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the activity progression flag, from user code or the language strings.
    ''' </summary>
    ReadOnly Property PupilConsent5ServiceType_ProgressActivitiesToNewActivityPlan_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("PupilConsent5ServiceType_ProgressActivitiesToNewActivityPlan", strValue) Then Return strValue
            Return XperiosLanguage.GetLanguageString("ProgressActivitiesToNewActivityPlan", "Progress Activities To New Activity Plan")
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the activity progression flag: the hook's answer is final, and otherwise the
    ''' flag is shown.
    ''' </summary>
    ReadOnly Property PupilConsent5ServiceType_ProgressActivitiesToNewActivityPlan_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_ProgressActivitiesToNewActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No Add-mode test here, because a Boolean flag is never empty.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "[ServiceTypes].[Archive]"

    ''' <summary>
    ''' The Archive column has only a caption and a visibility property in this region; no value
    ''' property for it is declared here.
    ''' </summary>
    ReadOnly Property PupilConsent5ServiceType_Archive_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("PupilConsent5ServiceType_Archive", strValue) Then Return strValue
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    ReadOnly Property PupilConsent5ServiceType_Archive_Visible As Boolean
        Get
            ' The hook decides, and otherwise the Archive column is shown in every view mode.
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#End Region

#End Region

#End Region

#Region "Tab [PupilConsent - Alteration Audits]"

#Region "Columns"

#Region "tblServiceType Columns"

#Region "[ServiceTypes].[ServiceTypeDsc]"
    ''' <summary>The name of the service</summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    ReadOnly Property PupilConsent6ServiceType_ServiceTypeDsc As String
        Get
            ' Properties for this second tab read through PupilConsent6ServiceType_ServiceTypeLK
            ' rather than the PupilConsent5 lookup used above.
            If Bootstrapper.IsDesignMode = True Then
                Return "(ServiceTypeDsc Value)"
            Else
                ' Nothing when the second tab has no lookup loaded.
                Return PupilConsent6ServiceType_ServiceTypeLK?.ServiceTypeDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the service name on the audit tab.
    ''' </summary>
    ReadOnly Property PupilConsent6ServiceType_ServiceTypeDsc_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_ServiceTypeDsc", strValue) Then Return strValue
            ' The fallback caption drops the "Dsc" suffix and shows "Service Type".
            Return XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the service name. With no hook instruction, a null or empty name hides it
    ''' during Add.
    ''' </summary>
    ReadOnly Property PupilConsent6ServiceType_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' Nothing compares equal to "" in VB, so a missing lookup also hides
                            ' the name while adding.
                            Return PupilConsent6ServiceType_ServiceTypeDsc <> ""
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "[ServiceTypes].[ServiceTypeTitle]"
    ''' <summary>The names or line1 of the service to be displayed when the service description is not able to be displayed.  This is a large text field, please add line breaks<../br> tag to add additional line for rendering.</summary>
    <VSEditor("tblServiceType", "ServiceTypeTitle", MaxLength:=100)>
    ReadOnly Property PupilConsent6ServiceType_ServiceTypeTitle As String
        Get
            ' Placeholder naming the column, shown by the designer in place of a real title.
            If Bootstrapper.IsDesignMode = True Then
                Return "(ServiceTypeTitle Value)"
            Else
                ' Nothing when the second tab's lookup is not loaded.
                Return PupilConsent6ServiceType_ServiceTypeLK?.ServiceTypeTitle
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the title line, taken from the user-code hook or the language strings.
    ''' </summary>
    ReadOnly Property PupilConsent6ServiceType_ServiceTypeTitle_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_ServiceTypeTitle", strValue) Then Return strValue
            Return XperiosLanguage.GetLanguageString("ServiceTypeTitle", "Service Type Title")
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the title. With no hook instruction, an empty title is hidden only while
    ''' adding.
    ''' </summary>
    ReadOnly Property PupilConsent6ServiceType_ServiceTypeTitle_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_ServiceTypeTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' A null or empty title hides the field in Add mode.
                            Return PupilConsent6ServiceType_ServiceTypeTitle <> ""
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "[ServiceTypes].[ServiceTypeSubTitle]"
    ''' <summary>The names or line2 of the service to be displayed when the service description is not able to be displayed. This is a large text field, please add line breaks <../br> tag to add additional line for rendering</summary>
    <VSEditor("tblServiceType", "ServiceTypeSubTitle", MaxLength:=100)>
    ReadOnly Property PupilConsent6ServiceType_ServiceTypeSubTitle As String
        Get
            ' Placeholder naming the column, shown in place of a real subtitle.
            If Bootstrapper.IsDesignMode = True Then
                Return "(ServiceTypeSubTitle Value)"
            Else
                ' Nothing when the lookup is missing; the visibility check treats that as empty.
                Return PupilConsent6ServiceType_ServiceTypeLK?.ServiceTypeSubTitle
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the subtitle line, taken from the user-code hook or the language strings.
    ''' </summary>
    ReadOnly Property PupilConsent6ServiceType_ServiceTypeSubTitle_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_ServiceTypeSubTitle", strValue) Then Return strValue
            Return XperiosLanguage.GetLanguageString("ServiceTypeSubTitle", "Service Type Sub Title")
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the subtitle, following the same empty-in-Add rule as the title above.
    ''' </summary>
    ReadOnly Property PupilConsent6ServiceType_ServiceTypeSubTitle_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_ServiceTypeSubTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' A null or empty subtitle hides the field while adding.
                            Return PupilConsent6ServiceType_ServiceTypeSubTitle <> ""
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "[ServiceTypes].[ServiceTypeCategory]"
    ''' <summary>Category Identification</summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    ReadOnly Property PupilConsent6ServiceType_ServiceTypeCategory As Byte
        Get
            ' The designer gets a fixed category number so the formatted caption below has a value
            ' to look up.
            If Bootstrapper.IsDesignMode = True Then
                Return 1 'fudge
            Else
                ' The null-conditional yields Byte?, which is converted to this property's
                ' non-nullable Byte return type.
                Return PupilConsent6ServiceType_ServiceTypeLK?.ServiceTypeCategory
            End If
        End Get
    End Property

    ''' <summary>
    ''' Produces the display text for the category number from the ServiceTypeCategoryEnum entries,
    ''' after giving user code the chance to supply its own text.
    ''' </summary>
    ReadOnly Property PupilConsent6ServiceType_ServiceTypeCategory_Formatted As String
        Get
            Dim strValue As String = ""
            If UserGetFormattedValue("PupilConsent6ServiceType_ServiceTypeCategory", strValue) Then Return strValue
            ' CoreFunctions.GetEnumList supplies the ServiceTypeCategoryEnum entries. They are
            ' ordered by Value, filtered to those whose Key equals the stored category, and the
            ' first match's Value is returned. Because ordering happens before filtering, it
            ' affects the result only when several entries share a key.
            Return CoreFunctions.GetEnumList(Of ServiceTypeModel.ServiceTypeCategoryEnum)().OrderBy(Function(x) x.Value).Where(Function(x) x.Key = PupilConsent6ServiceType_ServiceTypeCategory).FirstOrDefault().Value
        End Get
    End Property

    ''' <summary>
    ''' Caption for the category, with the user-code caption taking precedence.
    ''' </summary>
    ReadOnly Property PupilConsent6ServiceType_ServiceTypeCategory_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_ServiceTypeCategory", strValue) Then Return strValue
            Return XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the category. A Byte always has a value, so without a hook instruction the
    ''' category shows in every mode.
    ''' </summary>
    ReadOnly Property PupilConsent6ServiceType_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "[ServiceTypes].[ServiceTypeFullDsc]"
    ''' <summary>Service type description, this is a large text field describing the service and can contain html.</summary>
    <VSEditor("tblServiceType", "ServiceTypeFullDsc", MaxLength:=10000)>
    ReadOnly Property PupilConsent6ServiceType_ServiceTypeFullDsc As String
        Get
            ' Placeholder text for the designer; the real value can contain HTML and be much
            ' longer, up to the 10000 set by MaxLength.
            If Bootstrapper.IsDesignMode = True Then
                Return "(ServiceTypeFullDsc Value)"
            Else
                ' Nothing when the second tab's lookup is not loaded.
                Return PupilConsent6ServiceType_ServiceTypeLK?.ServiceTypeFullDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the full description. Its fallback caption drops the "Dsc" suffix.
    ''' </summary>
    ReadOnly Property PupilConsent6ServiceType_ServiceTypeFullDsc_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_ServiceTypeFullDsc", strValue) Then Return strValue
            Return XperiosLanguage.GetLanguageString("ServiceTypeFullDsc", "Service Type Full")
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the full description. When the hook does not decide, an empty description is
    ''' hidden during Add.
    ''' </summary>
    ReadOnly Property PupilConsent6ServiceType_ServiceTypeFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_ServiceTypeFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' Both null and "" count as empty here, so an unloaded lookup hides
                            ' the field while adding.
                            Return PupilConsent6ServiceType_ServiceTypeFullDsc <> ""
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "[ServiceTypes].[LedgerCode]"
    ''' <summary>When set, the Ledger Code in the Finance System needs to be progressed to this code.</summary>
    <VSEditor("tblServiceType", "LedgerCode")>
    ReadOnly Property PupilConsent6ServiceType_LedgerCode As Guid
        Get
            ' A fixed parsed GUID lets the designer render the ledger field.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000") 'fudge
            Else
                ' This property is a non-nullable Guid, unlike Area and Department, so If()
                ' substitutes an empty Guid when the lookup or its value is missing.
                Return If(PupilConsent6ServiceType_ServiceTypeLK?.LedgerCode, Guid.Empty)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the ledger code, from the user-code hook or the language strings.
    ''' </summary>
    ReadOnly Property PupilConsent6ServiceType_LedgerCode_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_LedgerCode", strValue) Then Return strValue
            Return XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the ledger code, with the hook's Hide or Show taking precedence.
    ''' </summary>
    ReadOnly Property PupilConsent6ServiceType_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No Add-mode test: a non-nullable Guid always has a value, so the column
                    ' shows unless the hook hides it.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "[ServiceTypes].[Department]"
    ''' <summary>A reference to a department option on a class dropdowns</summary>
    <VSEditor("tblServiceType", "Department")>
    ReadOnly Property PupilConsent6ServiceType_Department As Guid?
        Get
            ' A fixed parsed GUID lets the designer render the department field.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000") 'fudge
            Else
                ' The department reference stays nullable: Nothing when there is no lookup or no
                ' department. This region declares only the value property, with no caption or
                ' visibility.
                Return PupilConsent6ServiceType_ServiceTypeLK?.Department
            End If
        End Get
    End Property

#End Region

#End Region

#End Region

#End Region

End Class
