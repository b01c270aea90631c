' Exposes read-only, display-ready fields from the applicant's linked service type, subject and
' subsidy records so views can bind to them. Each field comes as a set. A value property reads
' through the matching lookup (ServiceType_ServiceTypeLK, Subject_SubjectLK or Subsidy_SubsidyLK)
' and returns a fixed sample in design mode. A _Label and a _Visible property go with it, plus a
' _Formatted property for coded or dated fields. Label, format and visibility each ask a user hook
' first, keyed by the property name, and use the built-in text or rules only when the hook
' declines. Nothing here writes to the lookups, so every value follows whatever those lookup
' properties currently hold.
Imports Tortenix.Xperios.Core
Imports System.Threading
Imports SkiaSharp


Imports System.Text.RegularExpressions
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class TuitionApplicantViewModel

#Region "Service Type"

    ''' <summary>
    ''' The VSEditor attribute links the property to the PupilAbsentSessionsMax column of
    ''' tblServiceType. In design mode the getter returns the sample 1 so the designer has something
    ''' to show without a loaded lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsMax")>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' The null-conditional read gives a nullable Byte, and GetValueOrDefault turns a
            ' missing lookup into 0. For example, when ServiceType_ServiceTypeLK is Nothing the
            ' property returns 0, not an error.
            Return (Me.ServiceType_ServiceTypeLK?.PupilAbsentSessionsMax).GetValueOrDefault()
        End Get
    End Property

    ''' <summary>
    ''' Labels are resolved in two stages. UserGetLabelDsc is asked first with the full property
    ''' name and fills labeldsc when it returns True. Otherwise XperiosLanguage looks up the bare
    ''' column key, with the English text as its fallback.
    ''' </summary>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Label As String
        Get
            Dim labeldsc As String = ""
            ' Only a True result from the hook is trusted. If it returns False, anything it wrote
            ' into labeldsc is ignored and the language lookup is used instead.
            If UserGetLabelDsc("ServiceType_PupilAbsentSessionsMax", labeldsc) = True Then
                Return labeldsc
            Else
                Return XperiosLanguage.GetLanguageString("PupilAbsentSessionsMax", "Pupil Absent Sessions Max")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility starts with UserCodeCheckVisibility under the property's own name. An explicit
    ''' Hide or Show wins outright, and the view-mode rules below apply only when the hook reports
    ''' Notspecified.
    ''' </summary>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_PupilAbsentSessionsMax")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' Every listed view mode returns True, and so does Case Else. With no hook
                        ' decision this field is therefore shown in every mode.
                        Case ViewModes.Amendview, ViewModes.Createview, ViewModes.Editview, ViewModes.Deleteview, ViewModes.Readview, ViewModes.Dataview : Return True
                        Case Else : Return True
                    End Select
            End Select
            ' This is reached only when the hook returns a value not matched by any Case above. In
            ' that situation the field is hidden.
            Return False
        End Get
    End Property


    ''' <summary>
    ''' RequestDOBIfAdult is a Boolean column. In design mode the sample is False.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestDOBIfAdult")>
    Public ReadOnly Property ServiceType_RequestDOBIfAdult As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' GetValueOrDefault makes a missing lookup read as False, so callers can't tell "no
            ' service type" apart from a service type with the flag off.
            Return (Me.ServiceType_ServiceTypeLK?.RequestDOBIfAdult).GetValueOrDefault()
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestDOBIfAdult_Label As String
        Get
            Dim labeldsc As String = ""
            ' The hook key carries the ServiceType_ prefix, while the language key below uses only
            ' the column name. Other tables with the same column name would therefore share the
            ' translation.
            If UserGetLabelDsc("ServiceType_RequestDOBIfAdult", labeldsc) = True Then
                Return labeldsc
            Else
                Return XperiosLanguage.GetLanguageString("RequestDOBIfAdult", "Request DOBIf Adult")
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestDOBIfAdult_Visible As Boolean
        Get
            ' Same three-step visibility rule as the other ServiceType fields. The hook decides
            ' first, and with Notspecified every view mode shows the field.
            Select Case UserCodeCheckVisibility("ServiceType_RequestDOBIfAdult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.Amendview, ViewModes.Createview, ViewModes.Editview, ViewModes.Deleteview, ViewModes.Readview, ViewModes.Dataview : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' ProgressPlansStatus is a one-character code (MaxLength 1). The _Formatted and
    ''' option-visibility properties below interpret it.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPlansStatus", MaxLength:=1)>
    Public ReadOnly Property ServiceType_ProgressPlansStatus As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "C"
            End If
            ' String is a reference type, so no default is applied here. A missing lookup returns
            ' Nothing rather than an empty string.
            Return Me.ServiceType_ServiceTypeLK?.ProgressPlansStatus
        End Get
    End Property

    ''' <summary>
    ''' The display text is produced by UserGetFormattedValue if it returns True. Otherwise the code
    ''' is mapped to fixed English text: "C" becomes "Confirmed", "P" becomes "Pending", and any
    ''' other value, Nothing included, becomes "". This text does not pass through XperiosLanguage,
    ''' unlike the labels.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Formatted As String
        Get
            Dim valueformatted As String = ""
            If UserGetFormattedValue("ServiceType_ProgressPlansStatus", valueformatted) = True Then
                Return valueformatted
            Else
                ' Matching is on the raw stored code. For example, a stored "P" selects the second
                ' case and yields "Pending".
                Select Case Me.ServiceType_ProgressPlansStatus
                    Case "C" : Return "Confirmed"
                    Case "P" : Return "Pending"

                    Case Else
                        Return ""
                End Select
            End If
        End Get
    End Property


    Public ReadOnly Property ServiceType_ProgressPlansStatus_Label As String
        Get
            Dim labeldsc As String = ""
            If UserGetLabelDsc("ServiceType_ProgressPlansStatus", labeldsc) = True Then
                Return labeldsc
            Else
                Return XperiosLanguage.GetLanguageString("ProgressPlansStatus", "Progress Plans Status")
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPlansStatus_Visible As Boolean
        Get
            ' The hook key here is the field name. The two option-level properties below use their
            ' own suffixed keys, so a hook can hide the whole field or just one choice.
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPlansStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' In read view an empty status is hidden rather than shown blank. VB's =
                        ' treats Nothing as equal to "", so a missing lookup also hides the field,
                        ' while every editing mode still shows it.
                        Case ViewModes.Readview : Return If(Me.ServiceType_ProgressPlansStatus = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Controls visibility of the "Confirmed" choice of ProgressPlansStatus, keyed by the field
    ''' name plus "_Confirmed". Unlike the field-level rule, there is no view-mode check: without a
    ''' hook decision the choice is always shown.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Confirmed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPlansStatus_Confirmed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Same rule as the Confirmed option, for the "Pending" choice. The hook key ends in
    ''' "_Pending", matching the text that _Formatted produces for code "P".
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPlansStatus_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' RequestChangeInfoText allows up to 4000 characters according to its VSEditor attribute. In
    ''' design mode it returns a placeholder that names the column.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestChangeInfoText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_RequestChangeInfoText As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(RequestChangeInfoText Value)"
            End If
            ' Returns Nothing when the service type lookup is absent, which the read-view
            ' visibility check below treats as empty.
            Return Me.ServiceType_ServiceTypeLK?.RequestChangeInfoText
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestChangeInfoText_Label As String
        Get
            Dim labeldsc As String = ""
            If UserGetLabelDsc("ServiceType_RequestChangeInfoText", labeldsc) = True Then
                Return labeldsc
            Else
                Return XperiosLanguage.GetLanguageString("RequestChangeInfoText", "Request Change Info Text")
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestChangeInfoText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestChangeInfoText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' In read view the text is shown only when it has content. Both Nothing
                        ' and "" hide it, while other modes always show it so it can be edited.
                        Case ViewModes.Readview : Return If(Me.ServiceType_RequestChangeInfoText = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' SendServiceRequestAndChangeEmail is a Boolean column flag. In design mode the sample is
    ''' False, like the other flags in this region.
    ''' </summary>
    <VSEditor("tblServiceType", "SendServiceRequestAndChangeEmail")>
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' A missing lookup reads as False through GetValueOrDefault.
            Return (Me.ServiceType_ServiceTypeLK?.SendServiceRequestAndChangeEmail).GetValueOrDefault()
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail_Label As String
        Get
            Dim labeldsc As String = ""
            If UserGetLabelDsc("ServiceType_SendServiceRequestAndChangeEmail", labeldsc) = True Then
                Return labeldsc
            Else
                Return XperiosLanguage.GetLanguageString("SendServiceRequestAndChangeEmail", "Send Service Request And Change Email")
            End If
        End Get
    End Property

    ''' <summary>
    ''' With no hook decision every view mode shows this flag, including read view, so a False value
    ''' is still displayed rather than hidden.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendServiceRequestAndChangeEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.Amendview, ViewModes.Createview, ViewModes.Editview, ViewModes.Deleteview, ViewModes.Readview, ViewModes.Dataview : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' AllowRequestWithdrawal is a Boolean column flag, read the same way as the other ServiceType
    ''' flags.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowRequestWithdrawal")>
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' A missing service type yields False, so anything gated on this property sees
            ' withdrawal as not allowed.
            Return (Me.ServiceType_ServiceTypeLK?.AllowRequestWithdrawal).GetValueOrDefault()
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowRequestWithdrawal_Label As String
        Get
            Dim labeldsc As String = ""
            If UserGetLabelDsc("ServiceType_AllowRequestWithdrawal", labeldsc) = True Then
                Return labeldsc
            Else
                Return XperiosLanguage.GetLanguageString("AllowRequestWithdrawal", "Allow Request Withdrawal")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same visibility rule as the other flags: the hook decides first, otherwise it is shown in
    ''' every view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AllowRequestWithdrawal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.Amendview, ViewModes.Createview, ViewModes.Editview, ViewModes.Deleteview, ViewModes.Readview, ViewModes.Dataview : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' AllowRequestModification is a Boolean column flag. In design mode the sample is False.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowRequestModification")>
    Public ReadOnly Property ServiceType_AllowRequestModification As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' A missing lookup gives False, as with AllowRequestWithdrawal.
            Return (Me.ServiceType_ServiceTypeLK?.AllowRequestModification).GetValueOrDefault()
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowRequestModification_Label As String
        Get
            Dim labeldsc As String = ""
            If UserGetLabelDsc("ServiceType_AllowRequestModification", labeldsc) = True Then
                Return labeldsc
            Else
                Return XperiosLanguage.GetLanguageString("AllowRequestModification", "Allow Request Modification")
            End If
        End Get
    End Property

    ''' <summary>
    ''' With no hook decision this flag is shown in every view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowRequestModification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AllowRequestModification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.Amendview, ViewModes.Createview, ViewModes.Editview, ViewModes.Deleteview, ViewModes.Readview, ViewModes.Dataview : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' SLABased is a Boolean column flag. A missing lookup reads as False through GetValueOrDefault
    ''' below.
    ''' </summary>
    <VSEditor("tblServiceType", "SLABased")>
    Public ReadOnly Property ServiceType_SLABased As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return (Me.ServiceType_ServiceTypeLK?.SLABased).GetValueOrDefault()
        End Get
    End Property

    Public ReadOnly Property ServiceType_SLABased_Label As String
        Get
            Dim labeldsc As String = ""
            If UserGetLabelDsc("ServiceType_SLABased", labeldsc) = True Then
                Return labeldsc
            Else
                ' The fallback English text equals the key itself, so without a translation the
                ' label reads exactly "SLABased".
                Return XperiosLanguage.GetLanguageString("SLABased", "SLABased")
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_SLABased_Visible As Boolean
        Get
            ' Same visibility rule as the other flags: the hook decides first, otherwise it is
            ' shown in every mode.
            Select Case UserCodeCheckVisibility("ServiceType_SLABased")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.Amendview, ViewModes.Createview, ViewModes.Editview, ViewModes.Deleteview, ViewModes.Readview, ViewModes.Dataview : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Area is a nullable Guid. The design-mode sample is parsed from a fixed literal so the
    ''' property has a value in the designer.
    ''' </summary>
    <VSEditor("tblServiceType", "Area")>
    Public ReadOnly Property ServiceType_Area As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' No default is applied, so a missing lookup or an empty Area column both come back as
            ' a Guid? with no value.
            Return Me.ServiceType_ServiceTypeLK?.Area
        End Get
    End Property

    Public ReadOnly Property ServiceType_Area_Label As String
        Get
            Dim labeldsc As String = ""
            If UserGetLabelDsc("ServiceType_Area", labeldsc) = True Then
                Return labeldsc
            Else
                Return XperiosLanguage.GetLanguageString("Area", "Area")
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' In read view the field appears only when Area has a value. HasValue
                        ' covers both a missing lookup and a null column.
                        Case ViewModes.Readview : Return If(Not Me.ServiceType_Area.HasValue, False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' InvoiceFrom is a nullable date. In design mode the string literal is turned into a Date by
    ''' VB's implicit conversion, so the designer shows a sample date.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrom")>
    Public ReadOnly Property ServiceType_InvoiceFrom As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If
            ' Returns a Date? with no value when either the lookup or the column is empty. The
            ' _Formatted and _Visible properties both check for this.
            Return Me.ServiceType_ServiceTypeLK?.InvoiceFrom
        End Get
    End Property


    ''' <summary>
    ''' The branches are ordered differently from the code-mapping formatters. If
    ''' UserGetFormattedValue returns True, its text in myStr is returned. If it returns False and a
    ''' date is present, the date is formatted. Otherwise the result falls through to myStr.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrom_Formatted As String
        Get
            Dim myStr As String = ""
            If UserGetFormattedValue("ServiceType_InvoiceFrom", myStr) = False Then
                If Me.ServiceType_InvoiceFrom.HasValue Then
                    ' Formats with the current thread's UI culture using dd-MMM-yy. That gives a
                    ' two-digit day, the culture's abbreviated month name and a two-digit year,
                    ' joined by hyphens, so month names follow the user's language.
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ServiceType_InvoiceFrom)
                End If
            Else
                Return myStr
            End If
            ' Reached when the hook declined and there is no date. myStr starts as "", so an empty
            ' InvoiceFrom normally formats to an empty string.
            Return myStr
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrom_Label As String
        Get
            Dim labeldsc As String = ""
            If UserGetLabelDsc("ServiceType_InvoiceFrom", labeldsc) = True Then
                Return labeldsc
            Else
                Return XperiosLanguage.GetLanguageString("InvoiceFrom", "Invoice From")
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' In read view the field is hidden when there is no date. Other modes show
                        ' it so a date can be entered.
                        Case ViewModes.Readview : Return If(Not Me.ServiceType_InvoiceFrom.HasValue, False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' ProgressActivitiesToNewActivityPlan is a Boolean column flag. In design mode the sample is
    ''' False.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesToNewActivityPlan")>
    Public ReadOnly Property ServiceType_ProgressActivitiesToNewActivityPlan As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' A missing service type reads as False through GetValueOrDefault.
            Return (Me.ServiceType_ServiceTypeLK?.ProgressActivitiesToNewActivityPlan).GetValueOrDefault()
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivitiesToNewActivityPlan_Label As String
        Get
            Dim labeldsc As String = ""
            If UserGetLabelDsc("ServiceType_ProgressActivitiesToNewActivityPlan", labeldsc) = True Then
                Return labeldsc
            Else
                Return XperiosLanguage.GetLanguageString("ProgressActivitiesToNewActivityPlan", "Progress Activities To New Activity Plan")
            End If
        End Get
    End Property

    ''' <summary>
    ''' With no hook decision this flag is shown in every view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesToNewActivityPlan_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesToNewActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.Amendview, ViewModes.Createview, ViewModes.Editview, ViewModes.Deleteview, ViewModes.Readview, ViewModes.Dataview : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Only a label and a visibility property exist here for Archive. The language key "Archive" is
    ''' also used by Subject_Archive_Label, so both share one translation unless a hook overrides
    ''' one by its prefixed key.
    ''' </summary>
    Public ReadOnly Property ServiceType_Archive_Label As String
        Get
            Dim labeldsc As String = ""
            If UserGetLabelDsc("ServiceType_Archive", labeldsc) = True Then
                Return labeldsc
            Else
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_Archive_Visible As Boolean
        Get
            ' With no hook decision the Archive field is shown in every view mode.
            Select Case UserCodeCheckVisibility("ServiceType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.Amendview, ViewModes.Createview, ViewModes.Editview, ViewModes.Deleteview, ViewModes.Readview, ViewModes.Dataview : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Subject"
    ''' <summary>
    ''' The Subject region reads from Subject_SubjectLK and follows the same pattern as ServiceType.
    ''' SubjectDsc allows up to 30 characters.
    ''' </summary>
    <VSEditor("tblSubject", "SubjectDsc", MaxLength:=30)>
    Public ReadOnly Property Subject_SubjectDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SubjectDsc Value)"
            End If
            ' Returns Nothing when no subject lookup is loaded.
            Return Me.Subject_SubjectLK?.SubjectDsc
        End Get
    End Property

    Public ReadOnly Property Subject_SubjectDsc_Label As String
        Get
            Dim labeldsc As String = ""
            If UserGetLabelDsc("Subject_SubjectDsc", labeldsc) = True Then
                Return labeldsc
            Else
                ' The language key is the column name, but the fallback English text is shortened
                ' to "Subject" rather than spelled out from the key.
                Return XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")
            End If
        End Get
    End Property

    Public ReadOnly Property Subject_SubjectDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject_SubjectDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' Read view hides an empty subject description. Nothing counts as empty
                        ' under VB's string =, so a missing lookup also hides it.
                        Case ViewModes.Readview : Return If(Me.Subject_SubjectDsc = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' ResourceGroup is a nullable Guid from tblSubject. The design-mode sample is parsed from a
    ''' fixed literal.
    ''' </summary>
    <VSEditor("tblSubject", "ResourceGroup")>
    Public ReadOnly Property Subject_ResourceGroup As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Gives a Guid? with no value when the subject lookup is missing or the column is
            ' null.
            Return Me.Subject_SubjectLK?.ResourceGroup
        End Get
    End Property

    Public ReadOnly Property Subject_ResourceGroup_Label As String
        Get
            Dim labeldsc As String = ""
            If UserGetLabelDsc("Subject_ResourceGroup", labeldsc) = True Then
                Return labeldsc
            Else
                Return XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
        End Get
    End Property

    Public ReadOnly Property Subject_ResourceGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject_ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' In read view the field is shown only when a resource group is set.
                        ' Editing modes always show it.
                        Case ViewModes.Readview : Return If(Not Me.Subject_ResourceGroup.HasValue, False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Shares the "Archive" language key with ServiceType_Archive_Label. The hook key
    ''' "Subject_Archive" still lets the two labels differ.
    ''' </summary>
    Public ReadOnly Property Subject_Archive_Label As String
        Get
            Dim labeldsc As String = ""
            If UserGetLabelDsc("Subject_Archive", labeldsc) = True Then
                Return labeldsc
            Else
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
        End Get
    End Property

    Public ReadOnly Property Subject_Archive_Visible As Boolean
        Get
            ' With no hook decision the subject's Archive field is shown in every view mode.
            Select Case UserCodeCheckVisibility("Subject_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.Amendview, ViewModes.Createview, ViewModes.Editview, ViewModes.Deleteview, ViewModes.Readview, ViewModes.Dataview : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Subsidy"

    ''' <summary>
    ''' The Subsidy region reads from Subsidy_SubsidyLK. SubsidyDsc allows up to 50 characters.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyDsc", MaxLength:=50)>
    Public ReadOnly Property Subsidy_SubsidyDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SubsidyDsc Value)"
            End If
            ' Returns Nothing when no subsidy lookup is loaded.
            Return Me.Subsidy_SubsidyLK?.SubsidyDsc
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyDsc_Label As String
        Get
            Dim labeldsc As String = ""
            If UserGetLabelDsc("Subsidy_SubsidyDsc", labeldsc) = True Then
                Return labeldsc
            Else
                ' The fallback English label is "Subsidy", not derived word by word from the key.
                Return XperiosLanguage.GetLanguageString("SubsidyDsc", "Subsidy")
            End If
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' In read view an empty or missing subsidy description hides the field.
                        Case ViewModes.Readview : Return If(Me.Subsidy_SubsidyDsc = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' SubsidyFullDsc is the longer description, with up to 500 characters.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyFullDsc", MaxLength:=500)>
    Public ReadOnly Property Subsidy_SubsidyFullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SubsidyFullDsc Value)"
            End If
            ' Returns Nothing when the subsidy lookup is absent.
            Return Me.Subsidy_SubsidyLK?.SubsidyFullDsc
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyFullDsc_Label As String
        Get
            Dim labeldsc As String = ""
            If UserGetLabelDsc("Subsidy_SubsidyFullDsc", labeldsc) = True Then
                Return labeldsc
            Else
                Return XperiosLanguage.GetLanguageString("SubsidyFullDsc", "Subsidy Full")
            End If
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' Like the short description, the full description is hidden in read view
                        ' when it is empty or missing.
                        Case ViewModes.Readview : Return If(Me.Subsidy_SubsidyFullDsc = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' SchoolID is declared as a plain Guid. The design-mode sample is parsed from a fixed literal.
    ''' </summary>
    <VSEditor("tblSubsidy", "SchoolID")>
    Public ReadOnly Property Subsidy_SchoolID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Me.Subsidy_SubsidyLK?.SchoolID
        End Get
    End Property

    Public ReadOnly Property Subsidy_SchoolID_Label As String
        Get
            Dim labeldsc As String = ""
            If UserGetLabelDsc("Subsidy_SchoolID", labeldsc) = True Then
                Return labeldsc
            Else
                Return XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            End If
        End Get
    End Property

    ''' <summary>
    ''' SchoolID visibility never depends on its value. With no hook decision every view mode shows
    ''' it, read view included.
    ''' </summary>
    Public ReadOnly Property Subsidy_SchoolID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SchoolID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModes.Amendview, ViewModes.Createview, ViewModes.Editview, ViewModes.Deleteview, ViewModes.Readview, ViewModes.Dataview : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' SubsidyType is a one-character code (MaxLength 1). The design-mode sample "P" makes
    ''' _Formatted show "Percentage Subsidy" in the designer.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyType", MaxLength:=1)>
    Public ReadOnly Property Subsidy_SubsidyType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "P"
            End If
            Return Me.Subsidy_SubsidyLK?.SubsidyType
        End Get
    End Property

    ''' <summary>
    ''' A True result from the hook supplies the text. Otherwise "P" maps to "Percentage Subsidy",
    ''' "V" maps to "Value Subsidy", and anything else, including Nothing, maps to "".
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_Formatted As String
        Get
            Dim valueformatted As String = ""
            If UserGetFormattedValue("Subsidy_SubsidyType", valueformatted) = True Then
                Return valueformatted
            Else
                ' For example, a stored "V" selects the second case and returns "Value Subsidy". A
                ' code outside P and V displays as blank rather than raising an error.
                Select Case Me.Subsidy_SubsidyType
                    Case "P" : Return "Percentage Subsidy"
                    Case "V" : Return "Value Subsidy"

                    Case Else
                        Return ""
                End Select
            End If
        End Get
    End Property


    Public ReadOnly Property Subsidy_SubsidyType_Label As String
        Get
            Dim labeldsc As String = ""
            If UserGetLabelDsc("Subsidy_SubsidyType", labeldsc) = True Then
                Return labeldsc
            Else
                Return XperiosLanguage.GetLanguageString("SubsidyType", "Subsidy Type")
            End If
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' Read view hides the type when the code is empty or the lookup is
                        ' missing, since Nothing equals "" under VB's string comparison.
                        Case ViewModes.Readview : Return If(Me.Subsidy_SubsidyType = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Controls the "P" choice of SubsidyType through the hook key suffixed "_PercentageSubsidy".
    ''' Without a hook decision it is shown in every mode, because no view-mode rule applies at
    ''' option level.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_PercentageSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyType_PercentageSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same option-level rule for the "V" choice, under the hook key suffixed "_ValueSubsidy". Any
    ''' unmatched hook result falls through to False.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_ValueSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyType_ValueSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region


End Class
