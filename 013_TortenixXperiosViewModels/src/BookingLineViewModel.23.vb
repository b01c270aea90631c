' Exposes read-only fields of the tuition applicant linked to a booking line through
' TransferedFrom_TuitionApplicantLK, so views can show where the line was transferred from. Most
' fields come as a group of properties: the raw value, sometimes a formatted display string, a
' localized label, and a visibility flag. Every value getter returns a fixed sample in design
' mode, Nothing when the lookup is Nothing, and otherwise the lookup's member of the same name.
' Label, formatted and visibility getters first call the UserGetLabelDsc, UserGetFormattedValue
' and UserCodeCheckVisibility hooks, and fall back to built-in rules only when the hook declines.
' No state is stored here, so every read goes back through the lookup.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports VelneNor.SDK

Partial Public Class BookingLineViewModel

#Region "TransferedFrom/Tuition Applicant"

#Region "LeaveRequestNotificationDate"

    ''' <summary>
    ''' Visibility for the notification date, keyed by the prefixed property name so a hook can
    ''' single out this field on the booking line rather than the applicant's own column.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_LeaveRequestNotificationDate_Visible As Boolean
        Get
            '"Visible"
            Select Case UserCodeCheckVisibility("TransferedFrom_LeaveRequestNotificationDate")
                ' A Hide from the hook wins over every other rule, even when a value is present.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified falls back to the built-in rule: in DetailsForm the field shows
                ' only when it has a value, and any other view mode shows it whatever the value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DetailsForm Then
                        ' Example: in DetailsForm with no notification date this returns False;
                        ' with any date it returns True.
                        If Me.TransferedFrom_LeaveRequestNotificationDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any enum value other than the three handled above hides the field, so a new
                ' CheckVisibilityEnum member defaults to hidden here until it is given a case.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "LeaveRequestDate"

    ''' <summary>
    ''' The VSEditor attribute binds this property to the LeaveRequestDate column of
    ''' tblTuitionApplicant; the property has no setter, so its value changes only when the lookup
    ''' or its data changes.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveRequestDate")>
    Public ReadOnly Property TransferedFrom_LeaveRequestDate As Date?
        Get
            ' In design mode the lookup is never touched and a fixed sample date is returned,
            ' giving the designer a value to render.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' The lookup is read once into a local so that the Nothing check and the member
                ' access use the same instance; nothing is cached between calls.
                Dim lk As LKTuitionApplicantViewModel = TransferedFrom_TuitionApplicantLK
                ' With no linked applicant the result is Nothing, which then makes the formatted
                ' text empty and hides the field in DetailsForm.
                If lk Is Nothing Then
                    Return Nothing
                Else
                    Return lk.LeaveRequestDate
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for the leave request date, used where a plain string is needed instead of a
    ''' Date?.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_LeaveRequestDate_Formatted As String
        Get
            Dim ret As String = ""
            ' The hook gets the first chance; if it returns True, ret is returned exactly as it
            ' stands after the call, even if empty, and the date format below is skipped.
            If UserGetFormattedValue("TransferedFrom_LeaveRequestDate", ret) = False Then
                If TransferedFrom_LeaveRequestDate Is Nothing Then
                    ret = ""
                Else
                    ' The date property is read twice, once for the check and once here, and each
                    ' read goes through the lookup again. Example: the design-mode sample formats
                    ' as "01-Jan-00" under an English UI culture, and the month abbreviation
                    ' follows CurrentUICulture, not CurrentCulture.
                    ret = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TransferedFrom_LeaveRequestDate)
                End If
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Label text: the hook receives the prefixed property name, while the language lookup below
    ''' uses only the bare column name with an English fallback.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_LeaveRequestDate_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("TransferedFrom_LeaveRequestDate", ret) = False Then
                ' GetLanguageString is given a key and a default text; "Leave Request Date" is
                ' what it falls back to.
                ret = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Same visibility rule as the other date fields, checked against
    ''' TransferedFrom_LeaveRequestDate.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_LeaveRequestDate_Visible As Boolean
        Get
            '"Visible"
            Select Case UserCodeCheckVisibility("TransferedFrom_LeaveRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DetailsForm Then
                        ' This reads the value property, so in design mode the sample date is
                        ' non-null and the field shows in DetailsForm.
                        If Me.TransferedFrom_LeaveRequestDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' An unrecognized visibility value hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "LeaveRequestInfo"

    ''' <summary>
    ''' MaxLength:=1000 is metadata carried on the attribute; this getter neither checks nor trims
    ''' the length of what it returns.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property TransferedFrom_LeaveRequestInfo As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns placeholder text that names the column, so each text field
                ' is easy to tell apart on a design surface.
                Return "(LeaveRequestInfo Value)"
            Else
                ' One read of the lookup per call, as with the other value getters.
                Dim lk As LKTuitionApplicantViewModel = TransferedFrom_TuitionApplicantLK
                If lk Is Nothing Then
                    Return Nothing
                Else
                    ' The text is returned as stored on the lookup, with no trimming or
                    ' conversion.
                    Return lk.LeaveRequestInfo
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the leave request text; the hook may replace it, and otherwise the language key
    ''' "LeaveRequestInfo" is used.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_LeaveRequestInfo_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("TransferedFrom_LeaveRequestInfo", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the leave request text.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_LeaveRequestInfo_Visible As Boolean
        Get
            '"Visible"
            Select Case UserCodeCheckVisibility("TransferedFrom_LeaveRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DetailsForm Then
                        ' VB string equality treats Nothing as equal to "", so a missing lookup
                        ' and empty text both hide the field in DetailsForm; text made only of
                        ' spaces counts as a value and shows.
                        If Me.TransferedFrom_LeaveRequestInfo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "LeaveReasonInfo"

    ''' <summary>
    ''' Second free-text field of the applicant, also limited to 1000 characters by its attribute
    ''' metadata.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveReasonInfo", MaxLength:=1000)>
    Public ReadOnly Property TransferedFrom_LeaveReasonInfo As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Placeholder text shown only in design mode.
                Return "(LeaveReasonInfo Value)"
            Else
                Dim lk As LKTuitionApplicantViewModel = TransferedFrom_TuitionApplicantLK
                If lk Is Nothing Then
                    Return Nothing
                Else
                    ' Returns the applicant's LeaveReasonInfo unchanged.
                    Return lk.LeaveReasonInfo
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the leave reason text, with "Leave Reason Info" as the fallback text.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_LeaveReasonInfo_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("TransferedFrom_LeaveReasonInfo", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the leave reason text.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_LeaveReasonInfo_Visible As Boolean
        Get
            '"Visible"
            Select Case UserCodeCheckVisibility("TransferedFrom_LeaveReasonInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DetailsForm Then
                        ' Nothing and "" both count as empty here, so in DetailsForm the field
                        ' hides when there is no linked applicant or no text.
                        If Me.TransferedFrom_LeaveReasonInfo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "LeaveReason"

    ''' <summary>
    ''' Leave reason as a nullable Guid; unlike the date and code fields, there is no formatted-text
    ''' property for it here.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveReason")>
    Public ReadOnly Property TransferedFrom_LeaveReason As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' In design mode a Guid is parsed from a constant string on every call, rather
                ' than read from the lookup.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lk As LKTuitionApplicantViewModel = TransferedFrom_TuitionApplicantLK
                If lk Is Nothing Then
                    Return Nothing
                Else
                    ' Returns the Guid held on the linked applicant, which may itself be Nothing.
                    Return lk.LeaveReason
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the leave reason Guid field.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_LeaveReason_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("TransferedFrom_LeaveReason", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the leave reason Guid field.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_LeaveReason_Visible As Boolean
        Get
            '"Visible"
            Select Case UserCodeCheckVisibility("TransferedFrom_LeaveReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DetailsForm Then
                        ' A Guid? is compared with Is Nothing, so in DetailsForm any Guid value,
                        ' whatever it is, makes the field visible.
                        If Me.TransferedFrom_LeaveReason Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Tags"

    ''' <summary>
    ''' Tags text of the applicant, with MaxLength:=4000 carried as attribute metadata only.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Tags", MaxLength:=4000)>
    Public ReadOnly Property TransferedFrom_Tags As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Placeholder tags text for the designer.
                Return "(Tags Value)"
            Else
                Dim lk As LKTuitionApplicantViewModel = TransferedFrom_TuitionApplicantLK
                If lk Is Nothing Then
                    Return Nothing
                Else
                    ' Returns the tags string exactly as held by the lookup.
                    Return lk.Tags
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The language key and the fallback text are both "Tags" here.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Tags_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("TransferedFrom_Tags", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the tags text.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Tags_Visible As Boolean
        Get
            '"Visible"
            Select Case UserCodeCheckVisibility("TransferedFrom_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DetailsForm Then
                        ' In DetailsForm the tags field hides when the text is Nothing or "", and
                        ' shows for any other text.
                        If Me.TransferedFrom_Tags = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "OfferDate"

    ''' <summary>
    ''' Offer date of the linked applicant, following the same shape as the other date fields.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "OfferDate")>
    Public ReadOnly Property TransferedFrom_OfferDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-mode sample date, so the formatted text is non-empty on a design surface.
                Return CDate("01-Jan-2000")
            Else
                Dim lk As LKTuitionApplicantViewModel = TransferedFrom_TuitionApplicantLK
                If lk Is Nothing Then
                    ' With no linked applicant there is no offer date.
                    Return Nothing
                Else
                    Return lk.OfferDate
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for the offer date.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_OfferDate_Formatted As String
        Get
            Dim ret As String = ""
            ' If the hook supplies text, the built-in date format is not applied.
            If UserGetFormattedValue("TransferedFrom_OfferDate", ret) = False Then
                If TransferedFrom_OfferDate Is Nothing Then
                    ret = ""
                Else
                    ' Uses the dd-MMM-yy pattern with the UI culture, so a two-digit year is
                    ' shown; the design sample becomes "01-Jan-00" under an English UI culture.
                    ret = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TransferedFrom_OfferDate)
                End If
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Label for the offer date, with "Offer Date" as the fallback text.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_OfferDate_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("TransferedFrom_OfferDate", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the offer date.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_OfferDate_Visible As Boolean
        Get
            '"Visible"
            Select Case UserCodeCheckVisibility("TransferedFrom_OfferDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DetailsForm Then
                        ' In DetailsForm the offer date shows only once a date is present on the
                        ' linked applicant.
                        If Me.TransferedFrom_OfferDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ActivityPlanType"

    ''' <summary>
    ''' MaxLength:=1 marks this as a one-character code; the formatted property below turns the code
    ''' into text.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ActivityPlanType", MaxLength:=1)>
    Public ReadOnly Property TransferedFrom_ActivityPlanType As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns the code "C", which the formatted property shows as
                ' "Classroom Lesson".
                Return "C"
            Else
                Dim lk As LKTuitionApplicantViewModel = TransferedFrom_TuitionApplicantLK
                If lk Is Nothing Then
                    Return Nothing
                Else
                    ' The raw code is passed through with no check that it is one of the known
                    ' letters.
                    Return lk.ActivityPlanType
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Turns the activity plan code into display text unless the hook supplies its own.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ActivityPlanType_Formatted As String
        Get
            Dim ret As String = ""
            If UserGetFormattedValue("TransferedFrom_ActivityPlanType", ret) = False Then
                ' A Nothing code gives "" without entering the Select Case.
                If TransferedFrom_ActivityPlanType Is Nothing Then
                    ret = ""
                Else
                    ' The code property is read again here, going back through the lookup.
                    ' Example: "G" gives "Group Lesson" and "U" gives "Undefined".
                    Select Case TransferedFrom_ActivityPlanType
                        Case "C"
                            ret = "Classroom Lesson"
                        Case "G"
                            ret = "Group Lesson"
                        Case "I"
                            ret = "Individual Lesson"
                        Case "S"
                            ret = "Shared Lesson"
                        Case "U"
                            ret = "Undefined"
                        ' Any code outside C, G, I, S and U, including "", gives an empty string
                        ' rather than the raw code.
                        Case Else
                            ret = ""
                    End Select
                End If
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Label for the activity plan type, with "Activity Plan Type" as the fallback text.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ActivityPlanType_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("TransferedFrom_ActivityPlanType", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the activity plan type field as a whole, separate from the per-option flags
    ''' below.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ActivityPlanType_Visible As Boolean
        Get
            '"Visible"
            Select Case UserCodeCheckVisibility("TransferedFrom_ActivityPlanType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DetailsForm Then
                        ' The code is compared with "", so in DetailsForm both Nothing and an
                        ' empty code hide the field, while an unknown letter still shows it.
                        If Me.TransferedFrom_ActivityPlanType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for the "C" choice: unlike the field flags it checks neither the view
    ''' mode nor the current value, so only the hook can hide the option.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ActivityPlanType_ClassroomLesson_Visible As Boolean
        Get
            '"Visible"
            Select Case UserCodeCheckVisibility("TransferedFrom_ActivityPlanType_ClassroomLesson")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified shows the option in every view mode.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the "G" option, decided by the hook alone and shown when the hook gives
    ''' Notspecified.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ActivityPlanType_GroupLesson_Visible As Boolean
        Get
            '"Visible"
            Select Case UserCodeCheckVisibility("TransferedFrom_ActivityPlanType_GroupLesson")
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
    ''' Visibility of the "I" option, with the same hook-only rule.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ActivityPlanType_IndividualLesson_Visible As Boolean
        Get
            '"Visible"
            Select Case UserCodeCheckVisibility("TransferedFrom_ActivityPlanType_IndividualLesson")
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
    ''' Visibility of the "S" option, with the same hook-only rule.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ActivityPlanType_SharedLesson_Visible As Boolean
        Get
            '"Visible"
            Select Case UserCodeCheckVisibility("TransferedFrom_ActivityPlanType_SharedLesson")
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
    ''' Visibility of the "U" option; like the others it is hidden only by a Hide result or an
    ''' unrecognized hook value.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ActivityPlanType_Undefined_Visible As Boolean
        Get
            '"Visible"
            Select Case UserCodeCheckVisibility("TransferedFrom_ActivityPlanType_Undefined")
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

#Region "ChangeRequestDate"

    ''' <summary>
    ''' Change request date of the linked applicant.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ChangeRequestDate")>
    Public ReadOnly Property TransferedFrom_ChangeRequestDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Fixed sample date for the designer.
                Return CDate("01-Jan-2000")
            Else
                Dim lk As LKTuitionApplicantViewModel = TransferedFrom_TuitionApplicantLK
                If lk Is Nothing Then
                    Return Nothing
                Else
                    ' Returns the applicant's ChangeRequestDate, Nothing when unset.
                    Return lk.ChangeRequestDate
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for the change request date.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ChangeRequestDate_Formatted As String
        Get
            Dim ret As String = ""
            If UserGetFormattedValue("TransferedFrom_ChangeRequestDate", ret) = False Then
                If TransferedFrom_ChangeRequestDate Is Nothing Then
                    ret = ""
                Else
                    ' Formatted like the other dates, so the two-digit year and the UI culture's
                    ' month abbreviation apply here too.
                    ret = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TransferedFrom_ChangeRequestDate)
                End If
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Label for the change request date.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ChangeRequestDate_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("TransferedFrom_ChangeRequestDate", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the change request date.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ChangeRequestDate_Visible As Boolean
        Get
            '"Visible"
            Select Case UserCodeCheckVisibility("TransferedFrom_ChangeRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DetailsForm Then
                        ' In DetailsForm a missing change request date, or a missing applicant,
                        ' hides the field.
                        If Me.TransferedFrom_ChangeRequestDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ChangeRequestInfo"

    ''' <summary>
    ''' Free-text change request details, limited to 1000 characters by attribute metadata.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ChangeRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property TransferedFrom_ChangeRequestInfo As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Placeholder text for the designer.
                Return "(ChangeRequestInfo Value)"
            Else
                Dim lk As LKTuitionApplicantViewModel = TransferedFrom_TuitionApplicantLK
                If lk Is Nothing Then
                    Return Nothing
                Else
                    ' Returns the text as held on the lookup.
                    Return lk.ChangeRequestInfo
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the change request text, with "Change Request Info" as the fallback text.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ChangeRequestInfo_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("TransferedFrom_ChangeRequestInfo", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the change request text.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ChangeRequestInfo_Visible As Boolean
        Get
            '"Visible"
            Select Case UserCodeCheckVisibility("TransferedFrom_ChangeRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DetailsForm Then
                        ' Nothing and "" both hide the field in DetailsForm under VB string
                        ' comparison.
                        If Me.TransferedFrom_ChangeRequestInfo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "TransferedTo"

    ''' <summary>
    ''' Guid of the record the linked applicant was transferred to, read through the lookup.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TransferedTo")>
    Public ReadOnly Property TransferedFrom_TransferedTo As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Constant Guid for the designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lk As LKTuitionApplicantViewModel = TransferedFrom_TuitionApplicantLK
                If lk Is Nothing Then
                    Return Nothing
                Else
                    ' Nothing here means either no linked applicant or no TransferedTo value on
                    ' it; the two cases are not told apart.
                    Return lk.TransferedTo
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the transferred-to Guid.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_TransferedTo_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("TransferedFrom_TransferedTo", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("TransferedTo", "Transfered To")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the transferred-to Guid.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_TransferedTo_Visible As Boolean
        Get
            '"Visible"
            Select Case UserCodeCheckVisibility("TransferedFrom_TransferedTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DetailsForm Then
                        ' Only presence is tested; the Guid is not resolved to a record here.
                        If Me.TransferedFrom_TransferedTo Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "TransferedFrom"

    ''' <summary>
    ''' Reads the TransferedFrom column of the linked applicant itself, one step further back; the
    ''' doubled name is the TransferedFrom_ prefix plus the column name.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TransferedFrom")>
    Public ReadOnly Property TransferedFrom_TransferedFrom As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Constant Guid for the designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lk As LKTuitionApplicantViewModel = TransferedFrom_TuitionApplicantLK
                If lk Is Nothing Then
                    Return Nothing
                Else
                    ' Returns the applicant's own TransferedFrom Guid, which may be Nothing.
                    Return lk.TransferedFrom
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_TransferedFrom_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("TransferedFrom_TransferedFrom", ret) = False Then
                ' The language key "TransferedFrom" is shared in form with the prefix, but the
                ' hook name passed above is the full doubled name.
                ret = XperiosLanguage.GetLanguageString("TransferedFrom", "Transfered From")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the applicant's own transferred-from Guid.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_TransferedFrom_Visible As Boolean
        Get
            '"Visible"
            Select Case UserCodeCheckVisibility("TransferedFrom_TransferedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DetailsForm Then
                        ' In DetailsForm the field shows only when the linked applicant has a
                        ' TransferedFrom value.
                        If Me.TransferedFrom_TransferedFrom Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "AcademicYear"

    ''' <summary>
    ''' Academic year Guid of the linked applicant.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "AcademicYear")>
    Public ReadOnly Property TransferedFrom_AcademicYear As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Constant Guid for the designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lk As LKTuitionApplicantViewModel = TransferedFrom_TuitionApplicantLK
                If lk Is Nothing Then
                    Return Nothing
                Else
                    ' Returns the applicant's AcademicYear unchanged.
                    Return lk.AcademicYear
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the academic year, with "Academic Year" as the fallback text.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_AcademicYear_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("TransferedFrom_AcademicYear", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the academic year.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_AcademicYear_Visible As Boolean
        Get
            '"Visible"
            Select Case UserCodeCheckVisibility("TransferedFrom_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DetailsForm Then
                        ' A missing academic year hides the field in DetailsForm only; other view
                        ' modes still show it.
                        If Me.TransferedFrom_AcademicYear Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "AcceptedDate"

    ''' <summary>
    ''' Date the linked applicant was accepted.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "AcceptedDate")>
    Public ReadOnly Property TransferedFrom_AcceptedDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Fixed sample date for the designer.
                Return CDate("01-Jan-2000")
            Else
                Dim lk As LKTuitionApplicantViewModel = TransferedFrom_TuitionApplicantLK
                If lk Is Nothing Then
                    Return Nothing
                Else
                    ' Returns the applicant's AcceptedDate, Nothing when unset.
                    Return lk.AcceptedDate
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for the accepted date.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_AcceptedDate_Formatted As String
        Get
            Dim ret As String = ""
            If UserGetFormattedValue("TransferedFrom_AcceptedDate", ret) = False Then
                If TransferedFrom_AcceptedDate Is Nothing Then
                    ret = ""
                Else
                    ' Example: the design sample date formats as "01-Jan-00" under an English UI
                    ' culture.
                    ret = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TransferedFrom_AcceptedDate)
                End If
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Label for the accepted date.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_AcceptedDate_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("TransferedFrom_AcceptedDate", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("AcceptedDate", "Accepted Date")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the accepted date.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_AcceptedDate_Visible As Boolean
        Get
            '"Visible"
            Select Case UserCodeCheckVisibility("TransferedFrom_AcceptedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DetailsForm Then
                        ' In DetailsForm the accepted date shows only once it is set.
                        If Me.TransferedFrom_AcceptedDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ProgressedTo"

    ''' <summary>
    ''' Guid of the record the linked applicant progressed to.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ProgressedTo")>
    Public ReadOnly Property TransferedFrom_ProgressedTo As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Constant Guid for the designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lk As LKTuitionApplicantViewModel = TransferedFrom_TuitionApplicantLK
                If lk Is Nothing Then
                    Return Nothing
                Else
                    ' Returns the applicant's ProgressedTo Guid, which may be Nothing.
                    Return lk.ProgressedTo
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the progressed-to Guid.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ProgressedTo_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("TransferedFrom_ProgressedTo", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("ProgressedTo", "Progressed To")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the progressed-to Guid.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ProgressedTo_Visible As Boolean
        Get
            '"Visible"
            Select Case UserCodeCheckVisibility("TransferedFrom_ProgressedTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DetailsForm Then
                        ' Presence alone decides visibility in DetailsForm.
                        If Me.TransferedFrom_ProgressedTo Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ProgressedFrom"

    ''' <summary>
    ''' Guid of the record the linked applicant progressed from, exposed here as a value property
    ''' only.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ProgressedFrom")>
    Public ReadOnly Property TransferedFrom_ProgressedFrom As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Constant Guid for the designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lk As LKTuitionApplicantViewModel = TransferedFrom_TuitionApplicantLK
                If lk Is Nothing Then
                    Return Nothing
                Else
                    ' Returns the applicant's ProgressedFrom Guid, or Nothing if it is unset.
                    Return lk.ProgressedFrom
                End If
            End If
        End Get
    End Property

#End Region

#End Region

End Class
