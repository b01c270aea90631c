' Exposes read-only, display-ready fields from the group's linked service type and teacher records
' as flat properties that a view can bind to directly. Each field follows one pattern: a value
' getter reads from a lookup view model (ServiceType_ServiceTypeLK or TeacherID_TeacherLK),
' returning fixed sample data in design mode and a default when the lookup is Nothing. A _Label
' getter asks UserGetLabelDsc for an override before going to XperiosLanguage, and a _Visible
' getter lets UserCodeCheckVisibility force Hide or Show, falling back to ViewMode rules only on
' Notspecified. Some fields add a _Formatted getter that tries UserGetFormattedValue before
' built-in formatting. No getter here stores state or raises change notification; each read
' recomputes from the lookups.
Imports System.ComponentModel
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.Bootstrapper
Imports SkiaSharp

Partial Public Class GroupViewModel
    Implements IPupilActivityParentViewModel, IActivityServiceViewModel


#Region "Nested fields"
    ''' <summary>
    ''' UserCodeCheckVisibility gets first say, keyed by the property name through NameOf so a
    ''' rename keeps the key in step. Hide and Show win outright; only Notspecified reaches the
    ''' ViewMode rules, and for this Boolean field every mode yields True. An enum value outside the
    ''' three listed cases falls out of the Select and the getter returns False, Boolean's default.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_RequiresDoctorDetails))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ShowDetail, AddNew/Edit and any other mode are split out even though all
                    ' return True, so a mode-specific rule can be changed in one branch without
                    ' touching the others.
                    Select Case ViewMode
                        Case ViewModeEnum.ShowDetail
                            Return True
                        Case ViewModeEnum.AddNew, ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute carries the source table and column names for this field; the getter itself
    ''' only reads the already-loaded lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoGenerateCredits")>
    Public ReadOnly Property ServiceType_AutoGenerateCredits As Boolean '(value) Auto Generate Credits (tblServiceType)
        Get
            ' The design-mode check comes first so the designer never touches the lookup, which is
            ' unlikely to be populated there.
            If Bootstrapper.IsDesignMode Then Return False
            ' The lookup property is read once into a local, so the Nothing check and the member
            ' read see the same object.
            Dim LK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            ' With no linked service type the flag reads False, so "no service type" and "flag
            ' off" look the same to bindings.
            If LK Is Nothing Then Return False
            Return LK.AutoGenerateCredits
        End Get
    End Property

    ''' <summary>
    ''' Label resolution runs in two steps: a user-supplied label for this exact field key wins;
    ''' otherwise the language table is asked.
    ''' </summary>
    Public ReadOnly Property ServiceType_AutoGenerateCredits_Label As String
        Get
            Dim LabelValue As String = ""
            ' The key is a literal string, not NameOf, so renaming the property does not update
            ' it. When the call reports True, LabelValue as it stands after the call is what gets
            ' returned.
            Dim FieldHasLabel As Boolean = UserGetLabelDsc("ServiceType_AutoGenerateCredits", LabelValue)
            If Not FieldHasLabel Then
                ' The first argument is the bare column name, the second a spaced-out display
                ' text; both are independent of the user override key above.
                Return XperiosLanguage.GetLanguageString("AutoGenerateCredits", "Auto Generate Credits")
            End If
            Return LabelValue
        End Get
    End Property

    ''' <summary>
    ''' Same precedence as the other visibility getters; a False Boolean value still shows, because
    ''' no mode tests the value here.
    ''' </summary>
    Public ReadOnly Property ServiceType_AutoGenerateCredits_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_AutoGenerateCredits))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ShowDetail
                            Return True
                        Case ViewModeEnum.AddNew, ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Byte-typed field; the attribute ties it to its column the same way as the Boolean fields
    ''' above.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsEmailsTrigger")>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger As Byte '(value) Pupil Absent Sessions Emails Trigger (tblServiceType)
        Get
            ' Design mode yields 1 while a missing lookup yields 0, so designer previews and
            ' runtime "no service type" differ for this field.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim LK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If LK Is Nothing Then Return 0
            Return LK.PupilAbsentSessionsEmailsTrigger
        End Get
    End Property

    ''' <summary>
    ''' Override key is the full ServiceType_ prefixed name; the language key drops the prefix.
    ''' </summary>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger_Label As String
        Get
            Dim LabelValue As String = ""
            Dim FieldHasLabel As Boolean = UserGetLabelDsc("ServiceType_PupilAbsentSessionsEmailsTrigger", LabelValue)
            If Not FieldHasLabel Then
                Return XperiosLanguage.GetLanguageString("PupilAbsentSessionsEmailsTrigger", "Pupil Absent Sessions Emails Trigger")
            End If
            Return LabelValue
        End Get
    End Property

    ''' <summary>
    ''' A trigger of 0 is still visible in every mode under Notspecified, since only strings, dates
    ''' and Guids are tested for emptiness in this file.
    ''' </summary>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_PupilAbsentSessionsEmailsTrigger))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ShowDetail
                            Return True
                        Case ViewModeEnum.AddNew, ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Read-through of the lookup's maximum; the value is passed on untouched, with no range check
    ''' in this getter.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsMax")>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax As Byte '(value) Pupil Absent Sessions Max (tblServiceType)
        Get
            ' Same 1-in-designer, 0-when-unlinked split as the trigger field above.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim LK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If LK Is Nothing Then Return 0
            Return LK.PupilAbsentSessionsMax
        End Get
    End Property

    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Label As String
        Get
            Dim LabelValue As String = ""
            Dim FieldHasLabel As Boolean = UserGetLabelDsc("ServiceType_PupilAbsentSessionsMax", LabelValue)
            If Not FieldHasLabel Then
                Return XperiosLanguage.GetLanguageString("PupilAbsentSessionsMax", "Pupil Absent Sessions Max")
            End If
            Return LabelValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_PupilAbsentSessionsMax))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ShowDetail
                            Return True
                        Case ViewModeEnum.AddNew, ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Boolean flag read from the service type lookup; False when design mode is on or no service
    ''' type is linked.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestDOBIfAdult")>
    Public ReadOnly Property ServiceType_RequestDOBIfAdult As Boolean '(value) Request DOBIf Adult (tblServiceType)
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim LK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If LK Is Nothing Then Return False
            Return LK.RequestDOBIfAdult
        End Get
    End Property

    ''' <summary>
    ''' The default display text keeps the spacing exactly as written, so any translation must be
    ''' keyed on the bare column name.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestDOBIfAdult_Label As String
        Get
            Dim LabelValue As String = ""
            Dim FieldHasLabel As Boolean = UserGetLabelDsc("ServiceType_RequestDOBIfAdult", LabelValue)
            If Not FieldHasLabel Then
                Return XperiosLanguage.GetLanguageString("RequestDOBIfAdult", "Request DOBIf Adult")
            End If
            Return LabelValue
        End Get
    End Property

    ''' <summary>
    ''' Always visible under Notspecified regardless of the flag's value.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestDOBIfAdult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_RequestDOBIfAdult))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ShowDetail
                            Return True
                        Case ViewModeEnum.AddNew, ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    ''' <summary>
    ''' MaxLength of 1 matches the single-letter codes that the _Formatted getter decodes.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPlansStatus", MaxLength:=1)>
    Public ReadOnly Property ServiceType_ProgressPlansStatus As String  '(value) Progress Plans Status (tblServiceType)
        Get
            ' Design mode returns "C", so the designer preview of the formatted field reads
            ' "Confirmed".
            If Bootstrapper.IsDesignMode Then Return "C"
            Dim LK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            ' Returns Nothing rather than an empty string when unlinked; the visibility and
            ' formatting getters treat both alike.
            If LK Is Nothing Then Return Nothing
            Return LK.ProgressPlansStatus
        End Get
    End Property

    ''' <summary>
    ''' Turns the one-letter code into text unless a user formatter exists. Trace: "P" gives
    ''' "Pending", "C" gives "Confirmed", any other letter or Nothing gives an empty string.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Formatted As String
        Get
            Dim FormattedValue As String = ""
            Dim HasFormatter As Boolean = UserGetFormattedValue("ServiceType_ProgressPlansStatus", FormattedValue)
            If Not HasFormatter Then
                ' Each mention of ServiceType_ProgressPlansStatus re-runs its getter and so
                ' re-reads the lookup; the Nothing test here and the Select below are separate
                ' reads.
                If Me.ServiceType_ProgressPlansStatus Is Nothing Then Return ""
                ' Matching is on the exact strings "C" and "P"; only those two codes have text.
                Select Case Me.ServiceType_ProgressPlansStatus
                    Case "C" : Return "Confirmed"
                    Case "P" : Return "Pending"
                    Case Else : Return ""
                End Select
            End If
            ' Reached only when UserGetFormattedValue reported a formatter, so the built-in
            ' mapping is skipped entirely in that case.
            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Override key ServiceType_ProgressPlansStatus; language key ProgressPlansStatus.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Label As String
        Get
            Dim LabelValue As String = ""
            Dim FieldHasLabel As Boolean = UserGetLabelDsc("ServiceType_ProgressPlansStatus", LabelValue)
            If Not FieldHasLabel Then
                Return XperiosLanguage.GetLanguageString("ProgressPlansStatus", "Progress Plans Status")
            End If
            Return LabelValue
        End Get
    End Property

    ''' <summary>
    ''' In ShowDetail the field hides when it has no code, so read-only views skip empty rows while
    ''' edit forms still offer the input.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_ProgressPlansStatus))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ShowDetail
                            ' VB string "=" treats Nothing as equal to "", so both a missing
                            ' lookup (Nothing) and an empty code hide the field here.
                            If ServiceType_ProgressPlansStatus = "" Then Return False
                            Return True
                        Case ViewModeEnum.AddNew, ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the "Confirmed" choice within the status field; keyed by a literal name, with
    ''' no ViewMode rules. Notspecified shows it, and any unlisted enum value hides it explicitly
    ''' through Case Else.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Confirmed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPlansStatus_Confirmed")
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

    ''' <summary>
    ''' Same as the Confirmed option: literal key, Notspecified shows, anything unlisted hides.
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
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Free text up to 4000 characters, read through from the service type lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestChangeInfoText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_RequestChangeInfoText As String  '(value) Request Change Info Text (tblServiceType)
        Get
            ' Design mode returns a bracketed sample string so the bound control has visible text
            ' in the designer.
            If Bootstrapper.IsDesignMode Then Return "(RequestChangeInfoText Value)"
            Dim LK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            ' Nothing when unlinked; the ShowDetail rule below hides the field in that case.
            If LK Is Nothing Then Return Nothing
            Return LK.RequestChangeInfoText
        End Get
    End Property

    ''' <summary>
    ''' Override first, then the language table with RequestChangeInfoText as key.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestChangeInfoText_Label As String
        Get
            Dim LabelValue As String = ""
            Dim FieldHasLabel As Boolean = UserGetLabelDsc("ServiceType_RequestChangeInfoText", LabelValue)
            If Not FieldHasLabel Then
                Return XperiosLanguage.GetLanguageString("RequestChangeInfoText", "Request Change Info Text")
            End If
            Return LabelValue
        End Get
    End Property

    ''' <summary>
    ''' Follows the ProgressPlansStatus rule: in ShowDetail, Nothing or "" hides; add/edit and other
    ''' modes always show.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestChangeInfoText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_RequestChangeInfoText))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ShowDetail
                            ' Both Nothing and "" compare equal to "" here, so a missing lookup
                            ' also hides the text in detail view.
                            If ServiceType_RequestChangeInfoText = "" Then Return False
                            Return True
                        Case ViewModeEnum.AddNew, ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Boolean flag from the service type lookup; False in design mode and when no lookup is
    ''' present.
    ''' </summary>
    <VSEditor("tblServiceType", "SendServiceRequestAndChangeEmail")>
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail As Boolean  '(value) Send Service Request And Change Email (tblServiceType)
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim LK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If LK Is Nothing Then Return False
            Return LK.SendServiceRequestAndChangeEmail
        End Get
    End Property

    ''' <summary>
    ''' Override key uses the full prefixed name; language lookup uses the bare column name.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail_Label As String
        Get
            Dim LabelValue As String = ""
            Dim FieldHasLabel As Boolean = UserGetLabelDsc("ServiceType_SendServiceRequestAndChangeEmail", LabelValue)
            If Not FieldHasLabel Then
                Return XperiosLanguage.GetLanguageString("SendServiceRequestAndChangeEmail", "Send Service Request And Change Email")
            End If
            Return LabelValue
        End Get
    End Property

    ''' <summary>
    ''' Unconditionally visible under Notspecified; only UserCodeCheckVisibility can hide it.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_SendServiceRequestAndChangeEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ShowDetail
                            Return True
                        Case ViewModeEnum.AddNew, ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Read-through Boolean; the same False is returned whether unlinked or switched off.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowRequestWithdrawal")>
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal As Boolean  '(value) Allow Request Withdrawal (tblServiceType)
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim LK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If LK Is Nothing Then Return False
            Return LK.AllowRequestWithdrawal
        End Get
    End Property

    ''' <summary>
    ''' Two-step label: override, then language string with a spaced default.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal_Label As String
        Get
            Dim LabelValue As String = ""
            Dim FieldHasLabel As Boolean = UserGetLabelDsc("ServiceType_AllowRequestWithdrawal", LabelValue)
            If Not FieldHasLabel Then
                Return XperiosLanguage.GetLanguageString("AllowRequestWithdrawal", "Allow Request Withdrawal")
            End If
            Return LabelValue
        End Get
    End Property

    ''' <summary>
    ''' No ViewMode distinction in practice; every mode shows the field when UserCodeCheckVisibility
    ''' is silent.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_AllowRequestWithdrawal))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ShowDetail
                            Return True
                        Case ViewModeEnum.AddNew, ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Boolean flag from the service type lookup, False when unavailable.
    ''' </summary>
    <VSEditor("tblServiceType", "SLABased")>
    Public ReadOnly Property ServiceType_SLABased As Boolean '(value) SLABased  (tblServiceType)
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim LK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If LK Is Nothing Then Return False
            Return LK.SLABased
        End Get
    End Property

    Public ReadOnly Property ServiceType_SLABased_Label As String
        Get
            Dim LabelValue As String = ""
            Dim FieldHasLabel As Boolean = UserGetLabelDsc("ServiceType_SLABased", LabelValue)
            If Not FieldHasLabel Then
                ' Language key and default text are identical here, so the untranslated label is
                ' the raw column name.
                Return XperiosLanguage.GetLanguageString("SLABased", "SLABased")
            End If
            Return LabelValue
        End Get
    End Property

    ''' <summary>
    ''' Always shown under Notspecified, whatever the flag's value.
    ''' </summary>
    Public ReadOnly Property ServiceType_SLABased_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_SLABased))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ShowDetail
                            Return True
                        Case ViewModeEnum.AddNew, ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid from the service type lookup; Nothing when the lookup is absent or the value
    ''' is unset.
    ''' </summary>
    <VSEditor("tblServiceType", "Area")>
    Public ReadOnly Property ServiceType_Area As System.Guid? '(value) Area (tblServiceType)
        Get
            ' Design mode returns a fixed parsed Guid rather than Nothing, so the ShowDetail rule
            ' below treats the designer as having a value and shows the field.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If LK Is Nothing Then Return Nothing
            Return LK.Area
        End Get
    End Property

    ''' <summary>
    ''' Override first, then the language table keyed Area.
    ''' </summary>
    Public ReadOnly Property ServiceType_Area_Label As String
        Get
            Dim LabelValue As String = ""
            Dim FieldHasLabel As Boolean = UserGetLabelDsc("ServiceType_Area", LabelValue)
            If Not FieldHasLabel Then
                Return XperiosLanguage.GetLanguageString("Area", "Area")
            End If
            Return LabelValue
        End Get
    End Property

    ''' <summary>
    ''' In ShowDetail an unset Area hides the field; other modes always show it.
    ''' </summary>
    Public ReadOnly Property ServiceType_Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_Area))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ShowDetail
                            ' For a Guid?, Is Nothing is true when the nullable has no value, so
                            ' both "no lookup" and "lookup with no Area" hide here.
                            If ServiceType_Area Is Nothing Then Return False
                            Return True
                        Case ViewModeEnum.AddNew, ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable date from the service type lookup; the _Formatted getter below renders it.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrom")>
    Public ReadOnly Property ServiceType_InvoiceFrom As Date? '(value) Invoice From (tblServiceType)
        Get
            ' CDate parses the literal, so design mode always has a non-Nothing date and the
            ' formatted preview is never empty.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim LK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If LK Is Nothing Then Return Nothing
            Return LK.InvoiceFrom
        End Get
    End Property

    ''' <summary>
    ''' Renders the date as two-digit day, abbreviated month and two-digit year unless a user
    ''' formatter exists; a day of 5 prints as 05.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrom_Formatted As String
        Get
            Dim FormattedValue As String = ""
            Dim HasFormatter As Boolean = UserGetFormattedValue("ServiceType_InvoiceFrom", FormattedValue)
            If Not HasFormatter Then
                If ServiceType_InvoiceFrom IsNot Nothing Then
                    ' Formatting uses CurrentUICulture, so the month abbreviation follows the UI
                    ' language rather than the regional format culture.
                    Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ServiceType_InvoiceFrom)
                End If
            End If
            ' With no formatter and no date, this returns FormattedValue, which starts as an empty
            ' string.
            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Label lookup for the invoice-from date: override key first, language key InvoiceFrom second.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrom_Label As String
        Get
            Dim LabelValue As String = ""
            Dim FieldHasLabel As Boolean = UserGetLabelDsc("ServiceType_InvoiceFrom", LabelValue)
            If Not FieldHasLabel Then
                Return XperiosLanguage.GetLanguageString("InvoiceFrom", "Invoice From")
            End If
            Return LabelValue
        End Get
    End Property

    ''' <summary>
    ''' Detail view hides an unset date; add/edit shows the input so it can be filled.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_InvoiceFrom))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ShowDetail
                            If ServiceType_InvoiceFrom Is Nothing Then Return False
                            Return True
                        Case ViewModeEnum.AddNew, ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Only a label and a visibility getter exist for Archive in this part of the class; both key
    ''' on the literal ServiceType_Archive.
    ''' </summary>
    Public ReadOnly Property ServiceType_Archive_Label As String
        Get
            Dim LabelValue As String = ""
            Dim FieldHasLabel As Boolean = UserGetLabelDsc("ServiceType_Archive", LabelValue)
            If Not FieldHasLabel Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return LabelValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_Archive_Visible As Boolean
        Get
            ' A literal key rather than NameOf, so it must be kept equal to the label's override
            ' key by hand.
            Select Case UserCodeCheckVisibility("ServiceType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ShowDetail
                            Return True
                        Case ViewModeEnum.AddNew, ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Teacher fields follow the service type pattern but read from TeacherID_TeacherLK instead.
    ''' </summary>
    <VSEditor("tblTeacher", "DateStarted")>
    Public ReadOnly Property TeacherID_DateStarted As Date? '(value) Date Started (tblTeacher)
        Get
            ' Design mode returns a fixed parsed date, so the detail rule and the formatter both
            ' see a value in the designer.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim LK As LKTeacherViewModel = TeacherID_TeacherLK
            ' Nothing when no teacher lookup is available; the formatted and visible getters
            ' handle that case.
            If LK Is Nothing Then Return Nothing
            Return LK.DateStarted
        End Get
    End Property

    ''' <summary>
    ''' Same dd-MMM-yy rendering with the UI culture as the invoice date, after giving a user
    ''' formatter first chance.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateStarted_Formatted As String
        Get
            Dim FormattedValue As String = ""
            Dim HasFormatter As Boolean = UserGetFormattedValue("TeacherID_DateStarted", FormattedValue)
            If Not HasFormatter Then
                If TeacherID_DateStarted IsNot Nothing Then
                    ' The nullable is passed boxed; with a value it boxes as a plain Date, so the
                    ' format string applies normally.
                    Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DateStarted)
                End If
            End If
            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Override key TeacherID_DateStarted; language key DateStarted.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateStarted_Label As String
        Get
            Dim LabelValue As String = ""
            Dim FieldHasLabel As Boolean = UserGetLabelDsc("TeacherID_DateStarted", LabelValue)
            If Not FieldHasLabel Then
                Return XperiosLanguage.GetLanguageString("DateStarted", "Date Started")
            End If
            Return LabelValue
        End Get
    End Property

    ''' <summary>
    ''' Detail view hides a missing start date; edit and add modes always show it.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateStarted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_DateStarted))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ShowDetail
                            If TeacherID_DateStarted Is Nothing Then Return False
                            Return True
                        Case ViewModeEnum.AddNew, ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable end date from the teacher lookup; Nothing when unlinked or unset.
    ''' </summary>
    <VSEditor("tblTeacher", "DateFinished")>
    Public ReadOnly Property TeacherID_DateFinished As Date? '(value) Date Finished (tblTeacher)
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim LK As LKTeacherViewModel = TeacherID_TeacherLK
            If LK Is Nothing Then Return Nothing
            Return LK.DateFinished
        End Get
    End Property

    ''' <summary>
    ''' User formatter first, then dd-MMM-yy in the UI culture; an empty string when there is no
    ''' date.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateFinished_Formatted As String
        Get
            Dim FormattedValue As String = ""
            Dim HasFormatter As Boolean = UserGetFormattedValue("TeacherID_DateFinished", FormattedValue)
            If Not HasFormatter Then
                If TeacherID_DateFinished IsNot Nothing Then
                    Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DateFinished)
                End If
            End If
            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Two-step label for the finish date, same keys pattern as the start date.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateFinished_Label As String
        Get
            Dim LabelValue As String = ""
            Dim FieldHasLabel As Boolean = UserGetLabelDsc("TeacherID_DateFinished", LabelValue)
            If Not FieldHasLabel Then
                Return XperiosLanguage.GetLanguageString("DateFinished", "Date Finished")
            End If
            Return LabelValue
        End Get
    End Property

    ''' <summary>
    ''' A teacher without a finish date shows no row in detail view.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateFinished_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_DateFinished))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ShowDetail
                            If TeacherID_DateFinished Is Nothing Then Return False
                            Return True
                        Case ViewModeEnum.AddNew, ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Up to 20 characters, read through from the teacher lookup.
    ''' </summary>
    <VSEditor("tblTeacher", "PayReference", MaxLength:=20)>
    Public ReadOnly Property TeacherID_PayReference As String  '(value) Pay Reference (tblTeacher)
        Get
            ' Bracketed sample text in design mode keeps the bound control from looking empty.
            If Bootstrapper.IsDesignMode Then Return "(PayReference Value)"
            Dim LK As LKTeacherViewModel = TeacherID_TeacherLK
            If LK Is Nothing Then Return Nothing
            Return LK.PayReference
        End Get
    End Property

    ''' <summary>
    ''' Override first, then language key PayReference.
    ''' </summary>
    Public ReadOnly Property TeacherID_PayReference_Label As String
        Get
            Dim LabelValue As String = ""
            Dim FieldHasLabel As Boolean = UserGetLabelDsc("TeacherID_PayReference", LabelValue)
            If Not FieldHasLabel Then
                Return XperiosLanguage.GetLanguageString("PayReference", "Pay Reference")
            End If
            Return LabelValue
        End Get
    End Property

    ''' <summary>
    ''' Nothing or "" hides the reference in detail view, as VB string equality treats them alike.
    ''' </summary>
    Public ReadOnly Property TeacherID_PayReference_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_PayReference))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ShowDetail
                            If TeacherID_PayReference = "" Then Return False
                            Return True
                        Case ViewModeEnum.AddNew, ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable date of birth from the teacher lookup.
    ''' </summary>
    <VSEditor("tblTeacher", "DOB")>
    Public ReadOnly Property TeacherID_DOB As Date? '(value) DOB (tblTeacher)
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim LK As LKTeacherViewModel = TeacherID_TeacherLK
            If LK Is Nothing Then Return Nothing
            Return LK.DOB
        End Get
    End Property

    ''' <summary>
    ''' Formatted like the other dates here; the two-digit year loses the century, so display and
    ''' parsing back are not symmetric.
    ''' </summary>
    Public ReadOnly Property TeacherID_DOB_Formatted As String
        Get
            Dim FormattedValue As String = ""
            Dim HasFormatter As Boolean = UserGetFormattedValue("TeacherID_DOB", FormattedValue)
            If Not HasFormatter Then
                If TeacherID_DOB IsNot Nothing Then
                    Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DOB)
                End If
            End If
            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Language key and default are the same abbreviation, so the untranslated label is the bare
    ''' column name.
    ''' </summary>
    Public ReadOnly Property TeacherID_DOB_Label As String
        Get
            Dim LabelValue As String = ""
            Dim FieldHasLabel As Boolean = UserGetLabelDsc("TeacherID_DOB", LabelValue)
            If Not FieldHasLabel Then
                Return XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If
            Return LabelValue
        End Get
    End Property

    ''' <summary>
    ''' Detail view hides a missing date of birth; other modes show the field.
    ''' </summary>
    Public ReadOnly Property TeacherID_DOB_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_DOB))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ShowDetail
                            If TeacherID_DOB Is Nothing Then Return False
                            Return True
                        Case ViewModeEnum.AddNew, ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Boolean from the teacher lookup; False both when unlinked and when not set.
    ''' </summary>
    <VSEditor("tblTeacher", "QualifiedTeacher")>
    Public ReadOnly Property TeacherID_QualifiedTeacher As Boolean '(value) Qualified Teacher (tblTeacher)
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim LK As LKTeacherViewModel = TeacherID_TeacherLK
            If LK Is Nothing Then Return False
            Return LK.QualifiedTeacher
        End Get
    End Property

    ''' <summary>
    ''' Override key TeacherID_QualifiedTeacher; language key QualifiedTeacher.
    ''' </summary>
    Public ReadOnly Property TeacherID_QualifiedTeacher_Label As String
        Get
            Dim LabelValue As String = ""
            Dim FieldHasLabel As Boolean = UserGetLabelDsc("TeacherID_QualifiedTeacher", LabelValue)
            If Not FieldHasLabel Then
                Return XperiosLanguage.GetLanguageString("QualifiedTeacher", "Qualified Teacher")
            End If
            Return LabelValue
        End Get
    End Property

    ''' <summary>
    ''' Always shown under Notspecified, so a False flag still displays in detail view.
    ''' </summary>
    Public ReadOnly Property TeacherID_QualifiedTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_QualifiedTeacher))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ShowDetail
                            Return True
                        Case ViewModeEnum.AddNew, ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    ''' <summary>
    ''' String of up to 12 characters from the teacher lookup; Nothing when no teacher is linked.
    ''' </summary>
    <VSEditor("tblTeacher", "DfEENo", MaxLength:=12)>
    Public ReadOnly Property TeacherID_DfEENo As String  '(value) Df EENo (tblTeacher)
        Get
            If Bootstrapper.IsDesignMode Then Return "(DfEENo Value)"
            Dim LK As LKTeacherViewModel = TeacherID_TeacherLK
            If LK Is Nothing Then Return Nothing
            Return LK.DfEENo
        End Get
    End Property

    Public ReadOnly Property TeacherID_DfEENo_Label As String
        Get
            Dim LabelValue As String = ""
            Dim FieldHasLabel As Boolean = UserGetLabelDsc("TeacherID_DfEENo", LabelValue)
            If Not FieldHasLabel Then
                ' The default display text keeps its spacing as written, so translations must be
                ' keyed on DfEENo.
                Return XperiosLanguage.GetLanguageString("DfEENo", "Df EENo")
            End If
            Return LabelValue
        End Get
    End Property

    ''' <summary>
    ''' Detail view hides the number when it is Nothing or empty; add and edit always show it.
    ''' </summary>
    Public ReadOnly Property TeacherID_DfEENo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_DfEENo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.ShowDetail
                            If TeacherID_DfEENo = "" Then Return False
                            Return True
                        Case ViewModeEnum.AddNew, ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Up to 30 characters, read through from the teacher lookup with the usual design-mode and
    ''' Nothing handling.
    ''' </summary>
    <VSEditor("tblTeacher", "TravelBase", MaxLength:=30)>
    Public ReadOnly Property TeacherID_TravelBase As String  '(value) Travel Base (tblTeacher)
        Get
            ' Design mode yields bracketed sample text rather than Nothing.
            If Bootstrapper.IsDesignMode Then Return "(TravelBase Value)"
            Dim LK As LKTeacherViewModel = TeacherID_TeacherLK
            If LK Is Nothing Then Return Nothing
            Return LK.TravelBase
        End Get
    End Property

    ''' <summary>
    ''' Two-step label: user override keyed TeacherID_TravelBase, then the language table keyed
    ''' TravelBase.
    ''' </summary>
    Public ReadOnly Property TeacherID_TravelBase_Label As String
        Get
            Dim LabelValue As String = ""
            Dim FieldHasLabel As Boolean = UserGetLabelDsc("TeacherID_TravelBase", LabelValue)
            If Not FieldHasLabel Then
                Return XperiosLanguage.GetLanguageString("TravelBase", "Travel Base")
            End If
            Return LabelValue
        End Get
    End Property


#End Region 'Nested fields

End Class
