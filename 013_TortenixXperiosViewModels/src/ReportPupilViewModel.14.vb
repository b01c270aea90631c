' Exposes read-only display properties of ReportPupilViewModel that surface fields of a linked
' report period record and a linked study member record. Each value property reads through
' ReportPeriod_ReportPeriodLK or StudyMember_StudyMemberLK, returns a fixed placeholder in design
' mode, and returns the type's default (Nothing) when no link object is present. The _Label,
' _Visible and _Formatted companions first ask a customisation hook (UserGetLabelDsc,
' UserCodeCheckVisibility, UserGetFormattedValue) and only fall back to language strings,
' view-mode rules or fixed formatting when the hook gives no answer. None of these properties
' stores its result, so each read re-runs the hook and re-reads the link, and in FullDetails mode
' a _Visible property also reads the value property it describes.
Imports System.Threading
Imports Tortenix.Xperios.Core

Partial Public Class ReportPupilViewModel

    '''<summary>Label for [From Date]</summary>
    Public ReadOnly Property ReportPeriod_FromDate_Label As String
        Get
            ' Label pattern used by every _Label property below: lDsc starts empty and is handed
            ' to UserGetLabelDsc with the field key. If the hook returns True, lDsc is returned as
            ' it stands after the call. If the hook returns False, the text comes from
            ' XperiosLanguage using a short language key, with the English default as the fallback
            ' text.
            Dim lDsc As String = ""
            If Not UserGetLabelDsc("ReportPeriod_FromDate", lDsc) Then
                lDsc = XperiosLanguage.GetLanguageString("FromDate", "From Date")
            End If
            Return lDsc
        End Get
    End Property

    '''<summary>Visibility for [From Date]</summary>
    Public ReadOnly Property ReportPeriod_FromDate_Visible As Boolean
        Get
            ' Visibility pattern shared by the _Visible properties: an explicit Hide or Show from
            ' UserCodeCheckVisibility always wins. Only Notspecified defers to the view-mode
            ' rules, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("ReportPeriod_FromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In FullDetails mode the field is hidden when it has no value. In every other
                    ' view mode a Notspecified field is shown whether or not it is empty.
                    Select Case ViewMode
                        Case XperiosViewMode.FullDetails
                            ' The comparison with Nothing compares against the default DateTime.
                            ' That default is also what the value properties return when the link
                            ' is missing, so a missing report period hides the date in
                            ' FullDetails.
                            If ReportPeriod_FromDate = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                ' This branch catches enum values other than the three handled above, so a new
                ' visibility value hides the field until it is handled here.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '''<summary>The to Date for this reporting period</summary>
    <VSEditor("tblReportPeriod", "ToDate")>
    Public ReadOnly Property ReportPeriod_ToDate As DateTime
        Get
            ' In design mode the string literal is converted implicitly to a DateTime, which gives
            ' the designer a non-default date. The visibility check therefore treats the field as
            ' filled.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Dim lLink As LKReportPeriodViewModel = ReportPeriod_ReportPeriodLK
            ' Without a linked report period, Nothing becomes the default DateTime rather than an
            ' error. ReportPeriod_ToDate_Formatted then formats that default value instead of
            ' showing a blank.
            If lLink Is Nothing Then Return Nothing
            Return lLink.ToDate
        End Get
    End Property

    '''<summary>Formatted value for [To Date]</summary>
    Public ReadOnly Property ReportPeriod_ToDate_Formatted As String
        Get
            Dim sValue As String = ""
            ' UserGetFormattedValue gets first say over the display text. When it returns True,
            ' sValue is returned as it stands after the call, and no date formatting happens.
            If Not UserGetFormattedValue("ReportPeriod_ToDate", sValue) Then
                ' The fallback is a two-digit day, the month abbreviation from the current UI
                ' culture and a two-digit year. For example, day 5 of a month is written as 05
                ' followed by that culture's short month name.
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ReportPeriod_ToDate)
            End If
            Return sValue
        End Get
    End Property

    '''<summary>Label for [To Date]</summary>
    Public ReadOnly Property ReportPeriod_ToDate_Label As String
        Get
            Dim lDsc As String = ""
            ' Same label lookup as From Date, keyed on ReportPeriod_ToDate with language key
            ' ToDate.
            If Not UserGetLabelDsc("ReportPeriod_ToDate", lDsc) Then
                lDsc = XperiosLanguage.GetLanguageString("ToDate", "To Date")
            End If
            Return lDsc
        End Get
    End Property

    '''<summary>Visibility for [To Date]</summary>
    Public ReadOnly Property ReportPeriod_ToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportPeriod_ToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewMode.FullDetails
                            ' A missing link or an unset To Date (the default DateTime) hides this
                            ' field in FullDetails. Any real date shows it.
                            If ReportPeriod_ToDate = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '''<summary>Indicates that reporting on this pupils attendnace is open</summary>
    <VSEditor("tblReportPeriod", "OpenReporting")>
    Public ReadOnly Property ReportPeriod_OpenReporting As Boolean
        Get
            ' Design mode and a missing link both return False, so callers cannot tell "no report
            ' period" apart from "reporting closed".
            If Bootstrapper.IsDesignMode Then Return False
            Dim lLink As LKReportPeriodViewModel = ReportPeriod_ReportPeriodLK
            ' The flag comes straight from the linked LKReportPeriodViewModel each time it is
            ' read.
            If lLink Is Nothing Then Return False
            Return lLink.OpenReporting
        End Get
    End Property

    '''<summary>Label for [Open Reporting]</summary>
    Public ReadOnly Property ReportPeriod_OpenReporting_Label As String
        Get
            Dim lDsc As String = ""
            If Not UserGetLabelDsc("ReportPeriod_OpenReporting", lDsc) Then
                lDsc = XperiosLanguage.GetLanguageString("OpenReporting", "Open Reporting")
            End If
            Return lDsc
        End Get
    End Property

    '''<summary>Visibility for [Open Reporting]</summary>
    Public ReadOnly Property ReportPeriod_OpenReporting_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportPeriod_OpenReporting")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Case Else is present, so ViewMode has no effect here. A Boolean flag
                    ' has no empty state to hide on, so Notspecified always shows the field.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '''<summary>Indicating this reporting period will be displayed when publishing</summary>
    <VSEditor("tblReportPeriod", "OpenPublish")>
    Public ReadOnly Property ReportPeriod_OpenPublish As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim lLink As LKReportPeriodViewModel = ReportPeriod_ReportPeriodLK
            ' As with OpenReporting, a missing link reads as False rather than as an error.
            If lLink Is Nothing Then Return False
            ' The value is read from the link on every access, not kept in this view model.
            Return lLink.OpenPublish
        End Get
    End Property

    '''<summary>Label for [Open Publish]</summary>
    Public ReadOnly Property ReportPeriod_OpenPublish_Label As String
        Get
            Dim lDsc As String = ""
            If Not UserGetLabelDsc("ReportPeriod_OpenPublish", lDsc) Then
                lDsc = XperiosLanguage.GetLanguageString("OpenPublish", "Open Publish")
            End If
            Return lDsc
        End Get
    End Property

    '''<summary>Visibility for [Open Publish]</summary>
    Public ReadOnly Property ReportPeriod_OpenPublish_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportPeriod_OpenPublish")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode is ignored for this Boolean field, so Notspecified always means
                    ' visible.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '''<summary>The Attendance From/To Date to use for [Report Period]'s reports</summary>
    <VSEditor("tblReportPeriod", "AttendanceFromDate")>
    Public ReadOnly Property ReportPeriod_AttendanceFromDate As DateTime
        Get
            ' Placeholder date for the designer, converted from the literal the same way as for
            ' ReportPeriod_ToDate.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Dim lLink As LKReportPeriodViewModel = ReportPeriod_ReportPeriodLK
            ' A missing link yields the default DateTime. AttendanceFromDate_Visible treats that
            ' as empty in FullDetails mode.
            If lLink Is Nothing Then Return Nothing
            Return lLink.AttendanceFromDate
        End Get
    End Property

    '''<summary>Formatted value for [Attendance From Date]</summary>
    Public ReadOnly Property ReportPeriod_AttendanceFromDate_Formatted As String
        Get
            Dim sValue As String = ""
            If Not UserGetFormattedValue("ReportPeriod_AttendanceFromDate", sValue) Then
                ' Same culture-based dd-MMM-yy fallback as the To Date, applied only when the
                ' formatting hook returns False.
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ReportPeriod_AttendanceFromDate)
            End If
            Return sValue
        End Get
    End Property

    '''<summary>Label for [Attendance From Date]</summary>
    Public ReadOnly Property ReportPeriod_AttendanceFromDate_Label As String
        Get
            Dim lDsc As String = ""
            If Not UserGetLabelDsc("ReportPeriod_AttendanceFromDate", lDsc) Then
                lDsc = XperiosLanguage.GetLanguageString("AttendanceFromDate", "Attendance From Date")
            End If
            Return lDsc
        End Get
    End Property

    '''<summary>Visibility for [Attendance From Date]</summary>
    Public ReadOnly Property ReportPeriod_AttendanceFromDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportPeriod_AttendanceFromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewMode.FullDetails
                            ' Hidden in FullDetails only when the attendance start equals the
                            ' default DateTime, for example when no report period is linked.
                            If ReportPeriod_AttendanceFromDate = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '''<summary>The Attendance ToDate</summary>
    <VSEditor("tblReportPeriod", "AttendanceToDate")>
    Public ReadOnly Property ReportPeriod_AttendanceToDate As DateTime
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Dim lLink As LKReportPeriodViewModel = ReportPeriod_ReportPeriodLK
            ' A missing link gives the default DateTime, which the _Formatted property still
            ' renders as a date string.
            If lLink Is Nothing Then Return Nothing
            Return lLink.AttendanceToDate
        End Get
    End Property

    '''<summary>Formatted value for [Attendance To Date]</summary>
    Public ReadOnly Property ReportPeriod_AttendanceToDate_Formatted As String
        Get
            Dim sValue As String = ""
            If Not UserGetFormattedValue("ReportPeriod_AttendanceToDate", sValue) Then
                ' Fallback formatting is used only when UserGetFormattedValue declines. It uses
                ' the current UI culture for the month abbreviation.
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ReportPeriod_AttendanceToDate)
            End If
            Return sValue
        End Get
    End Property

    '''<summary>Label for [Attendance To Date]</summary>
    Public ReadOnly Property ReportPeriod_AttendanceToDate_Label As String
        Get
            Dim lDsc As String = ""
            If Not UserGetLabelDsc("ReportPeriod_AttendanceToDate", lDsc) Then
                lDsc = XperiosLanguage.GetLanguageString("AttendanceToDate", "Attendance To Date")
            End If
            Return lDsc
        End Get
    End Property

    '''<summary>Visibility for [Attendance To Date]</summary>
    Public ReadOnly Property ReportPeriod_AttendanceToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportPeriod_AttendanceToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewMode.FullDetails
                            ' The attendance end date is hidden in FullDetails only when it is the
                            ' default DateTime.
                            If ReportPeriod_AttendanceToDate = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '''<summary>Label for [Archive]</summary>
    Public ReadOnly Property ReportPeriod_Archive_Label As String
        Get
            ' Only a label and a visibility rule exist here for Archive. No value property for it
            ' appears in this part of the class.
            Dim lDsc As String = ""
            If Not UserGetLabelDsc("ReportPeriod_Archive", lDsc) Then
                lDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return lDsc
        End Get
    End Property

    '''<summary>Visibility for [Archive]</summary>
    Public ReadOnly Property ReportPeriod_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportPeriod_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode makes no difference for Archive: Notspecified always shows it.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '''<summary>The study that the study member is linked to</summary>
    <VSEditor("tblStudyMember", "Study")>
    Public ReadOnly Property StudyMember_Study As Guid
        Get
            ' Design mode returns a fixed placeholder Guid parsed from a literal, so the designer
            ' never needs a real link.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lLink As LKStudyMemberViewModel = StudyMember_StudyMemberLK
            ' Study is a non-nullable Guid, so Nothing becomes the default Guid value, not a
            ' missing value.
            If lLink Is Nothing Then Return Nothing
            Return lLink.Study
        End Get
    End Property

    '''<summary>Label for [Study]</summary>
    Public ReadOnly Property StudyMember_Study_Label As String
        Get
            Dim lDsc As String = ""
            If Not UserGetLabelDsc("StudyMember_Study", lDsc) Then
                lDsc = XperiosLanguage.GetLanguageString("Study", "Study")
            End If
            Return lDsc
        End Get
    End Property

    '''<summary>Visibility for [Study]</summary>
    Public ReadOnly Property StudyMember_Study_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_Study")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Study visibility never looks at the value, so even the default Guid from a
                    ' missing link is shown when the hook is Notspecified.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '''<summary>Id of pupil if already in school</summary>
    <VSEditor("tblStudyMember", "PupilID")>
    Public ReadOnly Property StudyMember_PupilID As Nullable(Of Guid)
        Get
            ' The parsed placeholder Guid is wrapped into the Nullable, so design mode always has
            ' a value.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lLink As LKStudyMemberViewModel = StudyMember_StudyMemberLK
            ' For a Nullable(Of Guid), Nothing means "no value". That is distinct from the Study
            ' property above, where Nothing becomes a default Guid.
            If lLink Is Nothing Then Return Nothing
            Return lLink.PupilID
        End Get
    End Property

    '''<summary>Label for [Pupil ID]</summary>
    Public ReadOnly Property StudyMember_PupilID_Label As String
        Get
            Dim lDsc As String = ""
            If Not UserGetLabelDsc("StudyMember_PupilID", lDsc) Then
                lDsc = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return lDsc
        End Get
    End Property

    '''<summary>Visibility for [Pupil ID]</summary>
    Public ReadOnly Property StudyMember_PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewMode.FullDetails
                            ' Is Nothing on the Nullable is true when it has no value, covering
                            ' both an unset PupilID and a missing study member link.
                            If StudyMember_PupilID Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '''<summary>Which debtor is responsible for the fees (if known)</summary>
    <VSEditor("tblStudyMember", "Debtor")>
    Public ReadOnly Property StudyMember_Debtor As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lLink As LKStudyMemberViewModel = StudyMember_StudyMemberLK
            ' A missing link gives a Nullable with no value, the same as a study member whose
            ' debtor is not known.
            If lLink Is Nothing Then Return Nothing
            Return lLink.Debtor
        End Get
    End Property

    '''<summary>Label for [Debtor]</summary>
    Public ReadOnly Property StudyMember_Debtor_Label As String
        Get
            Dim lDsc As String = ""
            If Not UserGetLabelDsc("StudyMember_Debtor", lDsc) Then
                lDsc = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return lDsc
        End Get
    End Property

    '''<summary>Visibility for [Debtor]</summary>
    Public ReadOnly Property StudyMember_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewMode.FullDetails
                            ' The debtor field is hidden in FullDetails when the Nullable has no
                            ' value.
                            If StudyMember_Debtor Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '''<summary>A friendly reference to refer to a prospective name and track/externally reference an application</summary>
    <VSEditor("tblStudyMember", "ApplicationRef", MaxLength:=20)>
    Public ReadOnly Property StudyMember_ApplicationRef As String
        Get
            ' Design mode shows a readable placeholder string instead of data.
            If Bootstrapper.IsDesignMode Then Return "(ApplicationRef Value)"
            Dim lLink As LKStudyMemberViewModel = StudyMember_StudyMemberLK
            ' The getter passes through whatever the link holds. The MaxLength in the VSEditor
            ' attribute is not checked here.
            If lLink Is Nothing Then Return Nothing
            Return lLink.ApplicationRef
        End Get
    End Property

    '''<summary>Label for [Application Ref]</summary>
    Public ReadOnly Property StudyMember_ApplicationRef_Label As String
        Get
            Dim lDsc As String = ""
            If Not UserGetLabelDsc("StudyMember_ApplicationRef", lDsc) Then
                lDsc = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            End If
            Return lDsc
        End Get
    End Property

    '''<summary>Visibility for [Application Ref]</summary>
    Public ReadOnly Property StudyMember_ApplicationRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewMode.FullDetails
                            ' In Visual Basic, comparing a String to "" with = is also True when
                            ' the string is Nothing. So both an empty reference and a missing link
                            ' hide the field in FullDetails.
                            If StudyMember_ApplicationRef = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '''<summary>Identifies the status of the record</summary>
    <VSEditor("tblStudyMember", "Status", MaxLength:=1)>
    Public ReadOnly Property StudyMember_Status As String
        Get
            ' The design-mode placeholder "A" is a code that StudyMember_Status_Formatted maps to
            ' Active, so the designer shows a meaningful status.
            If Bootstrapper.IsDesignMode Then Return "A"
            Dim lLink As LKStudyMemberViewModel = StudyMember_StudyMemberLK
            If lLink Is Nothing Then Return Nothing
            ' The status is a one-character code taken as-is from the link. Turning it into
            ' display text is left to StudyMember_Status_Formatted.
            Return lLink.Status
        End Get
    End Property

    '''<summary>Formatted value for [Status]</summary>
    Public ReadOnly Property StudyMember_Status_Formatted As String
        Get
            Dim sValue As String = ""
            ' When the formatting hook answers, its text replaces the built-in code-to-text
            ' mapping entirely.
            If Not UserGetFormattedValue("StudyMember_Status", sValue) Then
                ' This guard runs before the Select Case. A missing link or an unset status
                ' therefore produces an empty string.
                If StudyMember_Status Is Nothing Then
                    Return ""
                End If
                ' The code is mapped to fixed English text; for example "O" yields "Offer Placed"
                ' and "R" yields "Requested Cancellation". These strings do not go through
                ' XperiosLanguage, unlike the labels.
                Select Case StudyMember_Status
                    Case "A"
                        Return "Active"
                    Case "C"
                        Return "Cancelled"
                    Case "D"
                        Return "Offer Declined"
                    Case "E"
                        Return "Evaluating"
                    Case "M"
                        Return "Modification Requested"
                    Case "O"
                        Return "Offer Placed"
                    Case "P"
                        Return "Progressed"
                    Case "R"
                        Return "Requested Cancellation"
                    ' Any code not listed above, such as an unexpected letter, displays as an
                    ' empty string rather than the raw code.
                    Case Else
                        Return ""
                End Select
            End If
            ' Reached only when the hook returned True, so sValue carries the hook's text.
            Return sValue
        End Get
    End Property

    '''<summary>Label for [Status]</summary>
    Public ReadOnly Property StudyMember_Status_Label As String
        Get
            Dim lDsc As String = ""
            If Not UserGetLabelDsc("StudyMember_Status", lDsc) Then
                lDsc = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return lDsc
        End Get
    End Property

    '''<summary>Visibility for [Status]</summary>
    Public ReadOnly Property StudyMember_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewMode.FullDetails
                            ' Hiding depends on the raw code being Nothing or empty. An
                            ' unrecognised code still shows the field, even though its formatted
                            ' text is empty.
                            If StudyMember_Status = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '''<summary>Visibility of option [Active]</summary>
    Public ReadOnly Property StudyMember_Status_Active_Visible As Boolean
        Get
            ' Per-option visibility for the status choices is decided only by the hook. A
            ' Notspecified answer shows the option in every view mode and regardless of the
            ' current status.
            Select Case UserCodeCheckVisibility("StudyMember_Status_Active")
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

    '''<summary>Visibility of option [Cancelled]</summary>
    Public ReadOnly Property StudyMember_Status_Cancelled_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_Status_Cancelled")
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

    '''<summary>Visibility of option [Offer Declined]</summary>
    Public ReadOnly Property StudyMember_Status_OfferDeclined_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_Status_OfferDeclined")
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

    '''<summary>Visibility of option [Evaluating]</summary>
    Public ReadOnly Property StudyMember_Status_Evaluating_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_Status_Evaluating")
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

    '''<summary>Visibility of option [Modification Requested]</summary>
    Public ReadOnly Property StudyMember_Status_ModificationRequested_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_Status_ModificationRequested")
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

    '''<summary>Visibility of option [Offer Placed]</summary>
    Public ReadOnly Property StudyMember_Status_OfferPlaced_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_Status_OfferPlaced")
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

    '''<summary>Visibility of option [Progressed]</summary>
    Public ReadOnly Property StudyMember_Status_ProgressedToNextStudy_Visible As Boolean
        Get
            ' The hook key for the option shown as Progressed is
            ' StudyMember_Status_ProgressedToNextStudy. Customisation code must use this exact
            ' key, not one based on the display text.
            Select Case UserCodeCheckVisibility("StudyMember_Status_ProgressedToNextStudy")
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

    '''<summary>Visibility of option [Requested Cancellation]</summary>
    Public ReadOnly Property StudyMember_Status_RequestedCancellation_Visible As Boolean
        Get
            ' Like the other status options, this one is visible unless the hook explicitly
            ' returns Hide or an unhandled enum value.
            Select Case UserCodeCheckVisibility("StudyMember_Status_RequestedCancellation")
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

    '''<summary>Optional audition applicant link back</summary>
    <VSEditor("tblStudyMember", "AuditionApplicant")>
    Public ReadOnly Property StudyMember_AuditionApplicant As Nullable(Of Guid)
        Get
            ' Placeholder Guid for the designer, wrapped into the Nullable so the field appears
            ' populated.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lLink As LKStudyMemberViewModel = StudyMember_StudyMemberLK
            ' A missing study member link returns a Nullable with no value.
            ' AuditionApplicant_Visible treats that as empty.
            If lLink Is Nothing Then Return Nothing
            Return lLink.AuditionApplicant
        End Get
    End Property

    '''<summary>Label for [Audition Applicant]</summary>
    Public ReadOnly Property StudyMember_AuditionApplicant_Label As String
        Get
            Dim lDsc As String = ""
            If Not UserGetLabelDsc("StudyMember_AuditionApplicant", lDsc) Then
                lDsc = XperiosLanguage.GetLanguageString("AuditionApplicant", "Audition Applicant")
            End If
            Return lDsc
        End Get
    End Property

    '''<summary>Visibility for [Audition Applicant]</summary>
    Public ReadOnly Property StudyMember_AuditionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_AuditionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewMode.FullDetails
                            ' In FullDetails the field is hidden when no audition applicant is
                            ' linked.
                            If StudyMember_AuditionApplicant Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '''<summary>Notes about this student membership</summary>
    <VSEditor("tblStudyMember", "Notes", MaxLength:=250)>
    Public ReadOnly Property StudyMember_Notes As String
        Get
            ' Design-mode placeholder text stands in for the notes.
            If Bootstrapper.IsDesignMode Then Return "(Notes Value)"
            Dim lLink As LKStudyMemberViewModel = StudyMember_StudyMemberLK
            ' A missing link returns a Nothing string. The visibility check treats that the same
            ' as empty notes.
            If lLink Is Nothing Then Return Nothing
            Return lLink.Notes
        End Get
    End Property

    '''<summary>Label for [Notes]</summary>
    Public ReadOnly Property StudyMember_Notes_Label As String
        Get
            Dim lDsc As String = ""
            If Not UserGetLabelDsc("StudyMember_Notes", lDsc) Then
                lDsc = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return lDsc
        End Get
    End Property

    '''<summary>Visibility for [Notes]</summary>
    Public ReadOnly Property StudyMember_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewMode.FullDetails
                            ' Nothing or empty notes hide the field in FullDetails, because VB
                            ' string equality treats Nothing as equal to "".
                            If StudyMember_Notes = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '''<summary>Used to capture the date that a leave request was requested</summary>
    <VSEditor("tblStudyMember", "LeaveRequestDate")>
    Public ReadOnly Property StudyMember_LeaveRequestDate As Nullable(Of DateTime)
        Get
            ' In design mode the literal is converted into a Nullable(Of DateTime) that has a
            ' value, so the date shows in the designer.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Dim lLink As LKStudyMemberViewModel = StudyMember_StudyMemberLK
            ' A missing link returns a Nullable with no value. This is distinct from the
            ' report-period dates, which fall back to the default DateTime.
            If lLink Is Nothing Then Return Nothing
            Return lLink.LeaveRequestDate
        End Get
    End Property

    '''<summary>Formatted value for [Leave Request Date]</summary>
    Public ReadOnly Property StudyMember_LeaveRequestDate_Formatted As String
        Get
            Dim sValue As String = ""
            If Not UserGetFormattedValue("StudyMember_LeaveRequestDate", sValue) Then
                ' Unlike the non-nullable dates, formatting happens only when a value exists.
                ' Otherwise control falls through and returns sValue as it stands after the hook
                ' call.
                If StudyMember_LeaveRequestDate IsNot Nothing Then
                    ' String.Format receives the underlying DateTime of the Nullable, so the
                    ' dd-MMM-yy pattern and the UI culture apply as for the other dates.
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StudyMember_LeaveRequestDate)
                End If
            End If
            ' Reached when the hook answered or when the date has no value.
            Return sValue
        End Get
    End Property

    '''<summary>Label for [Leave Request Date]</summary>
    Public ReadOnly Property StudyMember_LeaveRequestDate_Label As String
        Get
            Dim lDsc As String = ""
            If Not UserGetLabelDsc("StudyMember_LeaveRequestDate", lDsc) Then
                lDsc = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return lDsc
        End Get
    End Property

    '''<summary>Visibility for [Leave Request Date]</summary>
    Public ReadOnly Property StudyMember_LeaveRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_LeaveRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewMode.FullDetails
                            ' The leave request date is hidden in FullDetails when the Nullable
                            ' has no value.
                            If StudyMember_LeaveRequestDate Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '''<summary>Information relating to a leave request being submitted</summary>
    <VSEditor("tblStudyMember", "LeaveRequestInfo", MaxLength:=255)>
    Public ReadOnly Property StudyMember_LeaveRequestInfo As String
        Get
            ' Design mode returns placeholder text for the leave request information.
            If Bootstrapper.IsDesignMode Then Return "(LeaveRequestInfo Value)"
            Dim lLink As LKStudyMemberViewModel = StudyMember_StudyMemberLK
            ' A missing link returns Nothing. No label, visibility or formatting companion for
            ' this field is defined in this part of the class.
            If lLink Is Nothing Then Return Nothing
            Return lLink.LeaveRequestInfo
        End Get
    End Property

End Class
