' Exposes read-only display properties for one pupil report, each built over the applicant record
' reached through TuitionApplicant_TuitionApplicantLK. A field comes as a raw value plus some of a
' _Formatted string, a _Label and a _Visible flag. Each of those three first asks a user hook
' (UserGetFormattedValue, UserGetLabelDsc or UserCodeCheckVisibility) keyed by the field name, and
' falls back to built-in behaviour only when the hook declines. In design mode the raw values
' return fixed literals without touching the lookup, so the formatted, label and visibility
' members layered on them still produce output. In the ReferenceDocumentPrint view mode, empty
' fields are hidden unless a hook decides otherwise.
Imports Tortenix.Xperios.Core

Partial Public Class ReportPupilViewModel

#Region "Fields"

#End Region

#Region "TuitionApplicant"

    ''' <summary>
    ''' Visibility uses a three-way pattern that every _Visible property below repeats: a Hide or
    ''' Show from the user hook wins outright, and only Notspecified runs the built-in rule.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_DiscountDsc_Visible As Boolean
        Get
            ' A hook result other than the three handled enum members matches no Case and drops to
            ' the final Return False, which hides the field.
            Select Case UserCodeCheckVisibility("TuitionApplicant_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only the reference-document print mode suppresses empty fields; in every
                    ' other view mode a Notspecified field is shown even when it has no value.
                    If Me.ViewMode = ViewModeEnum.ReferenceDocumentPrint Then
                        ' VB's string = operator treats Nothing as equal to "", so a description
                        ' that is either Nothing or empty hides the field in print mode.
                        If Me.TuitionApplicant_DiscountDsc = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    '''   The discount for the applicant (see Fee Recording for Payment Management information about the calculation of discounts)
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Discount")>
    Public ReadOnly Property TuitionApplicant_Discount As Decimal
        Get
            ' Design mode returns 1 without reading the lookup, so the discount shows as a
            ' non-zero amount.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' When the lookup is Nothing the ?. yields Nothing and If substitutes 0D, so
                ' callers always get a Decimal; with no applicant loaded the result is 0, which
                ' the formatted property then renders as a zero currency amount.
                Return If(Me.TuitionApplicant_TuitionApplicantLK?.Discount, 0D)
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Discount_Formatted As String
        Get
            Dim value = ""
            ' The fallback {0:c} passes no format provider, so it uses the thread's current
            ' culture, whereas the date fields below pass CurrentUICulture explicitly; e.g. a
            ' discount of 12.5 renders as 12.50 with the culture's currency symbol in a culture
            ' that uses two currency decimals.
            If UserGetFormattedValue("TuitionApplicant_Discount", value) = False Then value = String.Format("{0:c}", Me.TuitionApplicant_Discount)
            ' When the hook returns True the fallback is skipped, and value is returned exactly as
            ' it stands after the hook call.
            Return value
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Discount_Label As String
        Get
            Dim value = ""
            ' The label fallback passes the field key and an English default text to the language
            ' lookup; the lookup is never called when the hook returns True.
            If UserGetLabelDsc("TuitionApplicant_Discount", value) = False Then value = XperiosLanguage.GetLanguageString("Discount", "Discount")
            Return value
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ReferenceDocumentPrint Then
                        ' Print mode hides a zero discount, so a real discount of 0 and a missing
                        ' applicant (coerced to 0 above) cannot be told apart here, and both hide
                        ' the field.
                        If Me.TuitionApplicant_Discount = 0 Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    '''   Applicant narrative
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Narrative", MaxLength:=255)>
    Public ReadOnly Property TuitionApplicant_Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed literal so the layout has text to show.
                Return "(Narrative Value)"
            Else
                ' Unlike the discount, there is no coalescing here, so Nothing reaches callers
                ' when no applicant is loaded; the visibility check below relies on VB treating
                ' Nothing as equal to "".
                Return Me.TuitionApplicant_TuitionApplicantLK?.Narrative
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Narrative_Label As String
        Get
            Dim value = ""
            If UserGetLabelDsc("TuitionApplicant_Narrative", value) = False Then value = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            Return value
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ReferenceDocumentPrint Then
                        ' This uses the same emptiness test as the description, so Nothing and ""
                        ' both hide the narrative in print mode.
                        If Me.TuitionApplicant_Narrative = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    '''   The date the applicant left (if necessary)
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "FinishDate")>
    Public ReadOnly Property TuitionApplicant_FinishDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses the literal into a Date that widens to a Date? holding a value, so
                ' HasValue is True for this field in design mode.
                Return CDate("01-Jan-2000")
            Else
                ' Returns Nothing when no applicant is loaded; the formatted and visibility
                ' properties test for that through HasValue.
                Return Me.TuitionApplicant_TuitionApplicantLK?.FinishDate
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_FinishDate_Formatted As String
        Get
            Dim value = ""
            If UserGetFormattedValue("TuitionApplicant_FinishDate", value) = False Then
                ' The HasValue test is nested inside the hook check, so a hook that returns True
                ' skips formatting entirely, and a missing date leaves value as "". With a value,
                ' dd-MMM-yy in the UI culture turns the design-mode date 01-Jan-2000 into
                ' 01-Jan-00 under an English culture.
                If TuitionApplicant_FinishDate.HasValue = True Then value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TuitionApplicant_FinishDate)
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_FinishDate_Label As String
        Get
            Dim value = ""
            If UserGetLabelDsc("TuitionApplicant_FinishDate", value) = False Then value = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            Return value
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_FinishDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ReferenceDocumentPrint Then
                        ' Dates are tested with HasValue instead of string emptiness, so any real
                        ' date, including the design-mode one, keeps the field visible in print
                        ' mode.
                        If Me.TuitionApplicant_FinishDate.HasValue = False Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    '''   The date the Student leave the Program is entered on the system
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveRequestNotificationDate")>
    Public ReadOnly Property TuitionApplicant_LeaveRequestNotificationDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Uses the same design-mode literal as the other date fields, so every date in a
                ' design preview shows the same day.
                Return CDate("01-Jan-2000")
            Else
                ' Passes the lookup's value through unchanged; no applicant gives Nothing.
                Return Me.TuitionApplicant_TuitionApplicantLK?.LeaveRequestNotificationDate
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_LeaveRequestNotificationDate_Formatted As String
        Get
            Dim value = ""
            If UserGetFormattedValue("TuitionApplicant_LeaveRequestNotificationDate", value) = False Then
                ' Follows the same path as the finish date: the hook result first, then an empty
                ' string for no date, or dd-MMM-yy in the UI culture.
                If TuitionApplicant_LeaveRequestNotificationDate.HasValue = True Then value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TuitionApplicant_LeaveRequestNotificationDate)
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_LeaveRequestNotificationDate_Label As String
        Get
            Dim value = ""
            ' The default caption differs from the key: the lookup receives the key
            ' LeaveRequestNotificationDate with the default text Notification, so the fallback
            ' caption is much shorter than the field name.
            If UserGetLabelDsc("TuitionApplicant_LeaveRequestNotificationDate", value) = False Then value = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
            Return value
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_LeaveRequestNotificationDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_LeaveRequestNotificationDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ReferenceDocumentPrint Then
                        ' In print mode the field is hidden only when there is no date; the hook
                        ' can still force it either way.
                        If Me.TuitionApplicant_LeaveRequestNotificationDate.HasValue = False Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    '''   The date the Student starts to leave the Program
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveRequestDate")>
    Public ReadOnly Property TuitionApplicant_LeaveRequestDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Read through the same lookup object as the other leave fields, with no
                ' conversion applied.
                Return Me.TuitionApplicant_TuitionApplicantLK?.LeaveRequestDate
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_LeaveRequestDate_Formatted As String
        Get
            Dim value = ""
            If UserGetFormattedValue("TuitionApplicant_LeaveRequestDate", value) = False Then
                ' Because the format uses CurrentUICulture, the month abbreviation follows the
                ' interface language rather than the formatting culture.
                If TuitionApplicant_LeaveRequestDate.HasValue = True Then value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TuitionApplicant_LeaveRequestDate)
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_LeaveRequestDate_Label As String
        Get
            Dim value = ""
            ' Falls back to the caption Leave Request Date when the hook supplies no label.
            If UserGetLabelDsc("TuitionApplicant_LeaveRequestDate", value) = False Then value = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            Return value
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_LeaveRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_LeaveRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ReferenceDocumentPrint Then
                        ' The print-mode rule depends only on HasValue, so any stored date keeps
                        ' this field visible.
                        If Me.TuitionApplicant_LeaveRequestDate.HasValue = False Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    '''   Leave Info
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property TuitionApplicant_LeaveRequestInfo As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed literal; this getter itself applies no length limit,
                ' whatever MaxLength says on the attribute.
                Return "(LeaveRequestInfo Value)"
            Else
                ' Nothing when no applicant is loaded; the text is returned as stored.
                Return Me.TuitionApplicant_TuitionApplicantLK?.LeaveRequestInfo
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_LeaveRequestInfo_Label As String
        Get
            Dim value = ""
            If UserGetLabelDsc("TuitionApplicant_LeaveRequestInfo", value) = False Then value = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            Return value
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_LeaveRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_LeaveRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ReferenceDocumentPrint Then
                        ' Nothing and "" both count as empty here, so missing leave information
                        ' hides the field only in print mode.
                        If Me.TuitionApplicant_LeaveRequestInfo = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    '''   Leave Reason Info
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveReasonInfo", MaxLength:=1000)>
    Public ReadOnly Property TuitionApplicant_LeaveReasonInfo As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed literal without reading the lookup.
                Return "(LeaveReasonInfo Value)"
            Else
                ' Returns free text as stored; only its emptiness matters to the visibility rule
                ' below.
                Return Me.TuitionApplicant_TuitionApplicantLK?.LeaveReasonInfo
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_LeaveReasonInfo_Label As String
        Get
            Dim value = ""
            If UserGetLabelDsc("TuitionApplicant_LeaveReasonInfo", value) = False Then value = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            Return value
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_LeaveReasonInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_LeaveReasonInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ReferenceDocumentPrint Then
                        ' The same emptiness rule as the other text fields applies: in print mode,
                        ' an empty or Nothing reason text hides the field.
                        If Me.TuitionApplicant_LeaveReasonInfo = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    '''   The reason the Student left the Program
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveReason")>
    Public ReadOnly Property TuitionApplicant_LeaveReason As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a Guid parsed from a fixed literal, which makes the Guid?
                ' non-null, so the print-mode HasValue check keeps the field visible.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Returned as the raw Guid? identifier; this getter does not turn it into any
                ' reason text.
                Return Me.TuitionApplicant_TuitionApplicantLK?.LeaveReason
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_LeaveReason_Label As String
        Get
            Dim value = ""
            If UserGetLabelDsc("TuitionApplicant_LeaveReason", value) = False Then value = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            Return value
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_LeaveReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_LeaveReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ReferenceDocumentPrint Then
                        ' Visibility tests only whether an identifier is present, not what it
                        ' refers to.
                        If Me.TuitionApplicant_LeaveReason.HasValue = False Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    '''   User (software) defined tags associated with this Applicant
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Tags", MaxLength:=4000)>
    Public ReadOnly Property TuitionApplicant_Tags As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed literal for the tags text.
                Return "(Tags Value)"
            Else
                ' The tags are returned as one string as stored; this getter does not split or
                ' parse them.
                Return Me.TuitionApplicant_TuitionApplicantLK?.Tags
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Tags_Label As String
        Get
            Dim value = ""
            If UserGetLabelDsc("TuitionApplicant_Tags", value) = False Then value = XperiosLanguage.GetLanguageString("Tags", "Tags")
            Return value
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ReferenceDocumentPrint Then
                        ' In print mode, empty or Nothing tags hide the field, the same as the
                        ' other text fields.
                        If Me.TuitionApplicant_Tags = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    '''   The Offer Date is entered on the system
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "OfferDate")>
    Public ReadOnly Property TuitionApplicant_OfferDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Shares the design-mode date literal used by every date field in this region.
                Return CDate("01-Jan-2000")
            Else
                ' Nothing when no applicant is loaded; otherwise the lookup's offer date.
                Return Me.TuitionApplicant_TuitionApplicantLK?.OfferDate
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_OfferDate_Formatted As String
        Get
            Dim value = ""
            If UserGetFormattedValue("TuitionApplicant_OfferDate", value) = False Then
                ' Formatting is skipped when the hook supplied a value; otherwise a missing offer
                ' date yields "" rather than a formatted Nothing.
                If TuitionApplicant_OfferDate.HasValue = True Then value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TuitionApplicant_OfferDate)
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_OfferDate_Label As String
        Get
            Dim value = ""
            If UserGetLabelDsc("TuitionApplicant_OfferDate", value) = False Then value = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            Return value
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_OfferDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_OfferDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ReferenceDocumentPrint Then
                        ' The field is hidden in print mode only when there is no offer date;
                        ' other view modes always show it under Notspecified.
                        If Me.TuitionApplicant_OfferDate.HasValue = False Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    '''   The allowable plan types, for the planning objectives
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ActivityPlanType", MaxLength:=1)>
    Public ReadOnly Property TuitionApplicant_ActivityPlanType As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns C, one of the codes the formatted property maps, so the
                ' preview shows a readable plan type.
                Return "C"
            Else
                ' Holds a code of at most one character, as MaxLength:=1 on the attribute
                ' indicates; the formatted property below translates it.
                Return Me.TuitionApplicant_TuitionApplicantLK?.ActivityPlanType
            End If
        End Get
    End Property
    ''' <summary>
    '''   The allowable plan types for the Planning Objectives (narrative format)
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityPlanType_Formatted As String
        Get
            Dim value = ""
            ' Unlike the other formatted properties, the fallback returns directly from inside the
            ' branch instead of assigning value, so only the hook path reaches the final Return
            ' value.
            If UserGetFormattedValue("TuitionApplicant_ActivityPlanType", value) = False Then
                ' A Nothing code gives "" rather than any plan type text.
                If Me.TuitionApplicant_ActivityPlanType Is Nothing Then
                    Return ""
                Else
                    ' Each listed letter maps to fixed English text that does not go through the
                    ' language lookup used for labels; e.g. G gives Group Lesson, while any code
                    ' not listed reaches Case Else and returns "".
                    Select Case Me.TuitionApplicant_ActivityPlanType
                        Case "C" : Return "Classroom Lesson"
                        Case "G" : Return "Group Lesson"
                        Case "I" : Return "Individual Lesson"
                        Case "S" : Return "Shared Lesson"
                        Case "U" : Return "Undefined"
                        Case Else
                            Return ""
                    End Select
                End If
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ActivityPlanType_Label As String
        Get
            Dim value = ""
            ' Falls back to the caption Activity Plan Type when the hook supplies no label.
            If UserGetLabelDsc("TuitionApplicant_ActivityPlanType", value) = False Then value = XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            Return value
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ActivityPlanType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityPlanType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ReferenceDocumentPrint Then
                        ' An empty or Nothing code hides the field in print mode, but a code
                        ' outside the mapped set counts as present and stays visible even though
                        ' its formatted text is "".
                        If Me.TuitionApplicant_ActivityPlanType = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the Classroom Lesson choice uses a key with the option suffix, so a hook can
    ''' hide single choices; these option flags skip the print-mode emptiness rule, so Notspecified
    ''' always shows them.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityPlanType_ClassroomLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityPlanType_ClassroomLesson")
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
    ''' Group Lesson follows the same rule: only Hide, or a hook result outside the handled members,
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityPlanType_GroupLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityPlanType_GroupLesson")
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
    ''' Individual Lesson uses the same per-choice rule, independent of which plan type is actually
    ''' stored.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityPlanType_IndividualLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityPlanType_IndividualLesson")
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
    ''' The Shared Lesson choice ignores view mode; it is governed only by the hook result.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityPlanType_SharedLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityPlanType_SharedLesson")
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
    ''' Even the Undefined choice is shown by default under Notspecified; a hook must return Hide to
    ''' remove it.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityPlanType_Undefined_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityPlanType_Undefined")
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
    '''   The date the change request was made
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ChangeRequestDate")>
    Public ReadOnly Property TuitionApplicant_ChangeRequestDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode again returns the shared date literal, so HasValue is True.
                Return CDate("01-Jan-2000")
            Else
                ' Nothing when no applicant is loaded.
                Return Me.TuitionApplicant_TuitionApplicantLK?.ChangeRequestDate
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ChangeRequestDate_Formatted As String
        Get
            Dim value = ""
            If UserGetFormattedValue("TuitionApplicant_ChangeRequestDate", value) = False Then
                ' The date is formatted as dd-MMM-yy in the UI culture only when the hook declined
                ' and a date exists; otherwise the result is "" or whatever the hook left in
                ' value.
                If TuitionApplicant_ChangeRequestDate.HasValue = True Then value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TuitionApplicant_ChangeRequestDate)
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ChangeRequestDate_Label As String
        Get
            Dim value = ""
            If UserGetLabelDsc("TuitionApplicant_ChangeRequestDate", value) = False Then value = XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
            Return value
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ChangeRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ChangeRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ReferenceDocumentPrint Then
                        ' In print mode the field is hidden when there is no change-request date.
                        If Me.TuitionApplicant_ChangeRequestDate.HasValue = False Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    '''   Change of request information
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ChangeRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property TuitionApplicant_ChangeRequestInfo As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed literal for the change-request text.
                Return "(ChangeRequestInfo Value)"
            Else
                ' Free text is returned as stored; Nothing reaches callers when no applicant is
                ' loaded.
                Return Me.TuitionApplicant_TuitionApplicantLK?.ChangeRequestInfo
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ChangeRequestInfo_Label As String
        Get
            Dim value = ""
            If UserGetLabelDsc("TuitionApplicant_ChangeRequestInfo", value) = False Then value = XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
            Return value
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ChangeRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ChangeRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ReferenceDocumentPrint Then
                        ' In print mode, Nothing and "" both hide the change-request text, because
                        ' of VB's string equality rules.
                        If Me.TuitionApplicant_ChangeRequestInfo = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    '''   Last Course Applicant id, if applicant has been transferred
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TransferedTo")>
    Public ReadOnly Property TuitionApplicant_TransferedTo As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode parses the same fixed Guid literal as the leave reason, giving a
                ' non-null Guid?.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Returns the raw Guid? from the lookup without resolving it to any other record.
                Return Me.TuitionApplicant_TuitionApplicantLK?.TransferedTo
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_TransferedTo_Label As String
        Get
            Dim value = ""
            ' Falls back to the caption Transfered To, spelled as the key, when the hook supplies
            ' no label.
            If UserGetLabelDsc("TuitionApplicant_TransferedTo", value) = False Then value = XperiosLanguage.GetLanguageString("TransferedTo", "Transfered To")
            Return value
        End Get
    End Property

#End Region

End Class
