' Exposes read-only display fields drawn from three related records: a leave reason, an
' additional-information form and a pupil. These records are reached through
' LeaveReason_LeaveReasonLK, AdditionalInformationForm_TortenixFormLK and PupilID_PupilLK. Most
' fields come as a set: a value getter, a _Label getter, a _Visible getter and sometimes a
' _Formatted getter. Value getters return a fixed placeholder in design mode, a default when the
' lookup is Nothing, and otherwise the lookup's member. Label, format and visibility getters first
' ask a user hook keyed by the field name and fall back to built-in rules only when the hook gives
' no answer, so those hooks override everything below.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberViewModel

#Region " Custom Elements "

#Region " Lookups "

    ''' <summary>
    ''' Resolves the caption for the ApplyToHires field in two tiers: a user-supplied label keyed by
    ''' the full field name, then the language table entry keyed by the bare column name with an
    ''' English default.
    ''' </summary>
    Public ReadOnly Property LeaveReason_ApplyToHires_Label As String
        Get
            ' Starts empty, so a hook that returns True without filling the text yields an empty
            ' caption rather than the language fallback.
            Dim sLabelDsc As String = ""
            ' Only a False result reaches the language lookup; a True result keeps whatever
            ' sLabelDsc holds after the call, even if it is still empty.
            If Not UserGetLabelDsc("LeaveReason_ApplyToHires", sLabelDsc) Then
                ' The key drops the LeaveReason_ prefix, so this entry can be shared with any
                ' other field whose key is also ApplyToHires.
                sLabelDsc = XperiosLanguage.GetLanguageString("ApplyToHires", "Apply To Hires")
            End If

            Return sLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Decides visibility in two tiers: the user visibility code for this field name wins outright;
    ''' only Notspecified falls through to the view-mode rules.
    ''' </summary>
    Public ReadOnly Property LeaveReason_ApplyToHires_Visible As Boolean
        Get
            ' Show and Hide are final here, so a user rule can force this field visible even in a
            ' mode where the defaults would hide it.
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToHires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Every view-mode arm below returns True, so with no user rule this field shows in
                ' form, grid, lookup and any other mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case EViewMode.Form_View : Return True
                        Case EViewMode.Grid_View : Return True
                        Case EViewMode.Lookup : Return True
                        Case Else : Return True
                    End Select
                    Return True
                ' Any enum value other than the three handled above hides the field instead of
                ' showing it.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads ApplyToEvents from the leave-reason lookup. The attribute ties the property to that
    ''' column of tblLeaveReason for the editor.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToEvents")>
    Public ReadOnly Property LeaveReason_ApplyToEvents As Boolean
        Get
            ' In design mode this returns before the lookup is touched, so designers never depend
            ' on a loaded record.
            If Bootstrapper.IsDesignMode = True Then Return False
            ' Reads the lookup once into a local, so the Nothing test and the member read below
            ' apply to the same object.
            Dim oLKLeaveReason = Me.LeaveReason_LeaveReasonLK
            ' A missing leave reason reads as False, the same as a record whose flag is off;
            ' callers cannot tell the two apart from this value.
            If oLKLeaveReason Is Nothing Then Return False
            Return oLKLeaveReason.ApplyToEvents
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToEvents_Label As String
        Get
            Dim sLabelDsc As String = ""
            ' Follows the same two-tier rule as the hires caption; only the key ApplyToEvents and
            ' its English default differ.
            If Not UserGetLabelDsc("LeaveReason_ApplyToEvents", sLabelDsc) Then
                sLabelDsc = XperiosLanguage.GetLanguageString("ApplyToEvents", "Apply To Events")
            End If

            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToEvents_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToEvents")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' As for the other leave-reason flags, an unspecified user rule leaves this
                ' checkbox visible in every view mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case EViewMode.Form_View : Return True
                        Case EViewMode.Grid_View : Return True
                        Case EViewMode.Lookup : Return True
                        Case Else : Return True
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same lookup pattern as ApplyToEvents, reading the ApplyToAuditions flag of the leave reason.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToAuditions")>
    Public ReadOnly Property LeaveReason_ApplyToAuditions As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim oLKLeaveReason = Me.LeaveReason_LeaveReasonLK
            ' Nothing here means no leave reason is attached, which yields False just like an
            ' unticked flag.
            If oLKLeaveReason Is Nothing Then Return False
            Return oLKLeaveReason.ApplyToAuditions
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToAuditions_Label As String
        Get
            Dim sLabelDsc As String = ""
            ' The user label keyed LeaveReason_ApplyToAuditions takes precedence over the language
            ' entry ApplyToAuditions.
            If Not UserGetLabelDsc("LeaveReason_ApplyToAuditions", sLabelDsc) Then
                sLabelDsc = XperiosLanguage.GetLanguageString("ApplyToAuditions", "Apply To Auditions")
            End If

            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToAuditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToAuditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Unlike the text fields further down, a False flag does not hide this field in
                ' form view; all modes return True.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case EViewMode.Form_View : Return True
                        Case EViewMode.Grid_View : Return True
                        Case EViewMode.Lookup : Return True
                        Case Else : Return True
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads ApplyToExams through the same leave-reason lookup; design mode and a missing record
    ''' both give False.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToExams")>
    Public ReadOnly Property LeaveReason_ApplyToExams As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim oLKLeaveReason = Me.LeaveReason_LeaveReasonLK
            If oLKLeaveReason Is Nothing Then Return False
            Return oLKLeaveReason.ApplyToExams
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToExams_Label As String
        Get
            Dim sLabelDsc As String = ""
            ' Falls back to the ApplyToExams language entry only when the user hook returns False.
            If Not UserGetLabelDsc("LeaveReason_ApplyToExams", sLabelDsc) Then
                sLabelDsc = XperiosLanguage.GetLanguageString("ApplyToExams", "Apply To Exams")
            End If

            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToExams_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToExams")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' No value test applies here, so the field stays visible even when the flag is
                ' False.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case EViewMode.Form_View : Return True
                        Case EViewMode.Grid_View : Return True
                        Case EViewMode.Lookup : Return True
                        Case Else : Return True
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads ApplyToStudies from the leave reason, with the same design-mode and missing-record
    ''' defaults of False.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToStudies")>
    Public ReadOnly Property LeaveReason_ApplyToStudies As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim oLKLeaveReason = Me.LeaveReason_LeaveReasonLK
            If oLKLeaveReason Is Nothing Then Return False
            Return oLKLeaveReason.ApplyToStudies
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToStudies_Label As String
        Get
            Dim sLabelDsc As String = ""
            ' Same caption resolution as the other leave-reason flags, with ApplyToStudies as the
            ' fallback key.
            If Not UserGetLabelDsc("LeaveReason_ApplyToStudies", sLabelDsc) Then
                sLabelDsc = XperiosLanguage.GetLanguageString("ApplyToStudies", "Apply To Studies")
            End If

            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToStudies_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToStudies")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' With no user rule, every view mode shows this flag.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case EViewMode.Form_View : Return True
                        Case EViewMode.Grid_View : Return True
                        Case EViewMode.Lookup : Return True
                        Case Else : Return True
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Caption for the leave reason's Archive field. Its fallback key Archive is also used by
    ''' AdditionalInformationForm_Archive_Label, so editing that language entry changes both
    ''' defaults unless a user label overrides one of them.
    ''' </summary>
    Public ReadOnly Property LeaveReason_Archive_Label As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("LeaveReason_Archive", sLabelDsc) Then
                sLabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return sLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the leave-reason Archive field follows the user rule first, then shows in
    ''' every view mode.
    ''' </summary>
    Public ReadOnly Property LeaveReason_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case EViewMode.Form_View : Return True
                        Case EViewMode.Grid_View : Return True
                        Case EViewMode.Lookup : Return True
                        Case Else : Return True
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The table and column in the attribute tie this property to TortenixFormDsc on
    ''' tblTortenixForm. MaxLength:=100 travels with that binding.
    ''' </summary>
    <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc As String
        Get
            ' The design-mode placeholder is non-empty, so the form-view test in the matching
            ' _Visible getter shows the field at design time.
            If Bootstrapper.IsDesignMode = True Then Return "(TortenixFormDsc Value)"
            Dim oLKTortenixForm = Me.AdditionalInformationForm_TortenixFormLK
            ' Returns Nothing when no form is linked. The form-view visibility test treats that as
            ' empty, because VB string equality counts Nothing as equal to "".
            If oLKTortenixForm Is Nothing Then Return Nothing
            Return oLKTortenixForm.TortenixFormDsc
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Label As String
        Get
            Dim sLabelDsc As String = ""
            ' The user label keyed AdditionalInformationForm_TortenixFormDsc wins; otherwise the
            ' language entry TortenixFormDsc with default "Tortenix Form" is used.
            If Not UserGetLabelDsc("AdditionalInformationForm_TortenixFormDsc", sLabelDsc) Then
                sLabelDsc = XperiosLanguage.GetLanguageString("TortenixFormDsc", "Tortenix Form")
            End If

            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Visible As Boolean
        Get
            ' Unlike the lookup flags, this text field is hidden in form view when it has no
            ' value, unless a user rule says otherwise.
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Example: with no linked form the value is Nothing, Nothing = "" is True,
                        ' and the field is hidden; with "Intake" it is shown. Grid and lookup
                        ' views show it either way.
                        Case EViewMode.Form_View : If (Me.AdditionalInformationForm_TortenixFormDsc = "") Then Return False Else Return True
                        Case EViewMode.Grid_View : Return True
                        Case EViewMode.Lookup : Return True
                        ' This arm does nothing, so other modes fall out of the inner Select and
                        ' reach the Return True that follows.
                        Case Else : '# FieldGroup Or Other
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer form type read from the linked form; the _Formatted getter maps it to display text.
    ''' </summary>
    <VSEditor("tblTortenixForm", "TortenixFormType")>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType As Integer
        Get
            ' Design mode returns 1, which the _Formatted getter shows as "Audition Application"
            ' and form view treats as non-zero, so it stays visible.
            If Bootstrapper.IsDesignMode = True Then Return 1
            Dim oLKTortenixForm = Me.AdditionalInformationForm_TortenixFormLK
            ' Return Nothing from an Integer property yields 0, so a missing form reads as type 0,
            ' which is outside the mapped range.
            If oLKTortenixForm Is Nothing Then Return Nothing
            Return oLKTortenixForm.TortenixFormType
        End Get
    End Property

    ''' <summary>
    ''' Turns the numeric form type into display text, letting a user hook keyed by the field name
    ''' supply the text first.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Formatted As String
        Get
            Dim sFormattedValue As String = ""
            ' A True result from the hook skips the built-in mapping entirely, even when the type
            ' is one of the known values.
            If Not UserGetFormattedValue("AdditionalInformationForm_TortenixFormType", sFormattedValue) Then
                ' Example: a form with TortenixFormType 3 shows "Exam Application"; type 8 shows
                ' "Note Of Interest".
                Select Case Me.AdditionalInformationForm_TortenixFormType
                    Case 1 : sFormattedValue = "Audition Application"
                    Case 2 : sFormattedValue = "Event Application"
                    Case 3 : sFormattedValue = "Exam Application"
                    Case 4 : sFormattedValue = "Group Application"
                    Case 5 : sFormattedValue = "Tuition Application"
                    Case 6 : sFormattedValue = "Hire Application"
                    Case 7 : sFormattedValue = "Record Card"
                    Case 8 : sFormattedValue = "Note Of Interest"
                    ' 0, from a missing form, and any value outside 1 to 8 both format as an empty
                    ' string.
                    Case Else : sFormattedValue = ""
                End Select
            End If
            Return sFormattedValue
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Label As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("AdditionalInformationForm_TortenixFormType", sLabelDsc) Then
                ' Caption comes from the user label first, then the TortenixFormType language
                ' entry with "Tortenix Form Type" as default.
                sLabelDsc = XperiosLanguage.GetLanguageString("TortenixFormType", "Tortenix Form Type")
            End If

            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Form view hides the type when it is 0, which covers both a missing form
                        ' and a stored zero; any other number shows.
                        Case EViewMode.Form_View : If (Me.AdditionalInformationForm_TortenixFormType = 0) Then Return False Else Return True
                        Case EViewMode.Grid_View : Return True
                        Case EViewMode.Lookup : Return True
                        ' Modes other than form, grid and lookup fall through to the Return True
                        ' below.
                        Case Else : '# FieldGroup Or Other
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the individual Audition Application option of the form type. With no user
    ''' rule it is always shown; view mode is not consulted.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_AuditionApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_AuditionApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Notspecified returns True at once here, unlike the field-level getters that go
                ' on to check ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the Event Application option: the user rule decides, otherwise shown.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_EventApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_EventApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Option-level visibility for Exam Application, keyed by the field name plus the option
    ''' suffix.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_ExamApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_ExamApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Group Application option; Hide and Show from the user code are final, Notspecified shows.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_GroupApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_GroupApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tuition Application option, using the same user-rule-then-show logic.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_TuitionApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_TuitionApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Hire Application option; an unknown enum value hides it, as in the other option getters.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_HireApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_HireApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Record Card option visibility, independent of the currently stored form type.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_RecordCard_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_RecordCard")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Note Of Interest option, the last of the eight values the _Formatted getter maps.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_NoteOfInterest_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_NoteOfInterest")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the linked form's AllowTeacherToView flag; design mode and a missing form both give
    ''' False.
    ''' </summary>
    <VSEditor("tblTortenixForm", "AllowTeacherToView")>
    Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim oLKTortenixForm = Me.AdditionalInformationForm_TortenixFormLK
            ' A missing form and a form with the flag off are indistinguishable through this
            ' property.
            If oLKTortenixForm Is Nothing Then Return False
            Return oLKTortenixForm.AllowTeacherToView
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView_Label As String
        Get
            Dim sLabelDsc As String = ""
            ' The user label keyed AdditionalInformationForm_AllowTeacherToView overrides the
            ' AllowTeacherToView language entry.
            If Not UserGetLabelDsc("AdditionalInformationForm_AllowTeacherToView", sLabelDsc) Then
                sLabelDsc = XperiosLanguage.GetLanguageString("AllowTeacherToView", "Allow Teacher To View")
            End If

            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_AllowTeacherToView")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Boolean fields are not hidden when False, so with no user rule this one shows in
                ' every view mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case EViewMode.Form_View : Return True
                        Case EViewMode.Grid_View : Return True
                        Case EViewMode.Lookup : Return True
                        Case Else : Return True
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_Archive_Label As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("AdditionalInformationForm_Archive", sLabelDsc) Then
                ' Shares the Archive language key with the leave reason's Archive caption, so both
                ' fall back to the same text.
                sLabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_Archive_Visible As Boolean
        Get
            ' Visibility of the form's Archive field uses its own user-rule key, separate from
            ' LeaveReason_Archive.
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case EViewMode.Form_View : Return True
                        Case EViewMode.Grid_View : Return True
                        Case EViewMode.Lookup : Return True
                        Case Else : Return True
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region ' Lookups

#Region " Calculated Fields "


    ''' <summary>
    ''' Pupil number read from the pupil lookup. Design mode gives 1, and a missing pupil gives 0
    ''' through Return Nothing on an Integer.
    ''' </summary>
    <VSEditor("tblPupil", "PupilNo")>
    Public ReadOnly Property PupilID_PupilNo As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Dim oLKPupil = Me.PupilID_PupilLK
            If oLKPupil Is Nothing Then Return Nothing
            Return oLKPupil.PupilNo
        End Get
    End Property

    Public ReadOnly Property PupilID_PupilNo_Label As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("PupilID_PupilNo", sLabelDsc) Then
                ' Caption falls back to the PupilNo language entry with default "Pupil No".
                sLabelDsc = XperiosLanguage.GetLanguageString("PupilNo", "Pupil No")
            End If

            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_PupilNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PupilNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Example: a pupil numbered 42 shows in form view, while a missing pupil
                        ' reads as 0 and is hidden there, though still shown in grid and lookup
                        ' views.
                        Case EViewMode.Form_View : If (Me.PupilID_PupilNo = 0) Then Return False Else Return True
                        Case EViewMode.Grid_View : Return True
                        Case EViewMode.Lookup : Return True
                        Case Else : '# FieldGroup Or Other
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Last name comes from the pupil lookup although the attribute binds it to tblContact;
    ''' MaxLength 30 goes with that binding.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property PupilID_LastName As String
        Get
            ' The non-empty placeholder keeps the field visible in form view at design time.
            If Bootstrapper.IsDesignMode = True Then Return "(LastName Value)"
            Dim oLKPupil = Me.PupilID_PupilLK
            ' A missing pupil gives Nothing, which the form-view test treats as an empty name.
            If oLKPupil Is Nothing Then Return Nothing
            Return oLKPupil.LastName
        End Get
    End Property

    Public ReadOnly Property PupilID_LastName_Label As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("PupilID_LastName", sLabelDsc) Then
                ' The user label keyed PupilID_LastName wins, otherwise the LastName language
                ' entry is used.
                sLabelDsc = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If

            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' An empty or missing last name hides the field in form view only.
                        Case EViewMode.Form_View : If (Me.PupilID_LastName = "") Then Return False Else Return True
                        Case EViewMode.Grid_View : Return True
                        Case EViewMode.Lookup : Return True
                        Case Else : '# FieldGroup Or Other
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free-text dietary needs of the pupil, bound to tblPupil with MaxLength 10000.
    ''' </summary>
    <VSEditor("tblPupil", "DietaryNeeds", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DietaryNeeds As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(DietaryNeeds Value)"
            Dim oLKPupil = Me.PupilID_PupilLK
            ' Nothing when no pupil is linked; callers comparing with "" see it as empty.
            If oLKPupil Is Nothing Then Return Nothing
            Return oLKPupil.DietaryNeeds
        End Get
    End Property

    Public ReadOnly Property PupilID_DietaryNeeds_Label As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("PupilID_DietaryNeeds", sLabelDsc) Then
                ' Fallback caption is the DietaryNeeds language entry, default "Dietary Needs".
                sLabelDsc = XperiosLanguage.GetLanguageString("DietaryNeeds", "Dietary Needs")
            End If

            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_DietaryNeeds_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DietaryNeeds")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Form view hides the field when the pupil has no dietary text, which
                        ' avoids an empty box on the form.
                        Case EViewMode.Form_View : If (Me.PupilID_DietaryNeeds = "") Then Return False Else Return True
                        Case EViewMode.Grid_View : Return True
                        Case EViewMode.Lookup : Return True
                        Case Else : '# FieldGroup Or Other
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Pupil medical notes, bound to tblPupil's MedicalNotes column with MaxLength 10000.
    ''' </summary>
    <VSEditor("tblPupil", "MedicalNotes", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalNotes As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(MedicalNotes Value)"
            Dim oLKPupil = Me.PupilID_PupilLK
            If oLKPupil Is Nothing Then Return Nothing
            ' The lookup's value is returned unchanged, so whitespace-only notes count as
            ' non-empty in the visibility test.
            Return oLKPupil.MedicalNotes
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalNotes_Label As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("PupilID_MedicalNotes", sLabelDsc) Then
                ' The user label keyed PupilID_MedicalNotes overrides the MedicalNotes language
                ' entry.
                sLabelDsc = XperiosLanguage.GetLanguageString("MedicalNotes", "Medical Notes")
            End If

            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_MedicalNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Form view shows the notes only when they are non-empty; grid and lookup
                        ' views always show the column.
                        Case EViewMode.Form_View : If (Me.PupilID_MedicalNotes = "") Then Return False Else Return True
                        Case EViewMode.Grid_View : Return True
                        Case EViewMode.Lookup : Return True
                        Case Else : '# FieldGroup Or Other
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Raw medical information text of the pupil; the _Formatted getter renders it for display.
    ''' </summary>
    <VSEditor("tblPupil", "MedicalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalInformationXML As String
        Get
            ' The design-mode placeholder is not XML, and the _Formatted getter passes it on as
            ' is.
            If Bootstrapper.IsDesignMode = True Then Return "(MedicalInformationXML Value)"
            Dim oLKPupil = Me.PupilID_PupilLK
            If oLKPupil Is Nothing Then Return Nothing
            Return oLKPupil.MedicalInformationXML
        End Get
    End Property

    ''' <summary>
    ''' Display text for the medical information comes from a user hook keyed
    ''' PupilID_MedicalInformationXML, or else from CoreFunctions.FormatXMLContent.
    ''' </summary>
    Public ReadOnly Property PupilID_MedicalInformationXML_Formatted As String
        Get
            Dim sFormattedValue As String = ""
            If Not UserGetFormattedValue("PupilID_MedicalInformationXML", sFormattedValue) Then
                ' The raw value passed here is Nothing when no pupil is linked, so
                ' FormatXMLContent receives whatever the value getter returned.
                sFormattedValue = CoreFunctions.FormatXMLContent(Me.PupilID_MedicalInformationXML)
            End If
            Return sFormattedValue
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalInformationXML_Label As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("PupilID_MedicalInformationXML", sLabelDsc) Then
                ' Fallback caption is the MedicalInformationXML language entry, default "Medical
                ' Information XML".
                sLabelDsc = XperiosLanguage.GetLanguageString("MedicalInformationXML", "Medical Information XML")
            End If

            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalInformationXML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_MedicalInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' The visibility test uses the raw value rather than the formatted text,
                        ' so a non-empty value keeps the field visible even if it formats to an
                        ' empty string.
                        Case EViewMode.Form_View : If (Me.PupilID_MedicalInformationXML = "") Then Return False Else Return True
                        Case EViewMode.Grid_View : Return True
                        Case EViewMode.Lookup : Return True
                        Case Else : '# FieldGroup Or Other
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' UPID read from the pupil lookup, bound to tblPupil with MaxLength 50.
    ''' </summary>
    <VSEditor("tblPupil", "UPID", MaxLength:=50)>
    Public ReadOnly Property PupilID_UPID As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(UPID Value)"
            Dim oLKPupil = Me.PupilID_PupilLK
            If oLKPupil Is Nothing Then Return Nothing
            ' Nothing for a missing pupil, which form view treats as empty.
            Return oLKPupil.UPID
        End Get
    End Property

    Public ReadOnly Property PupilID_UPID_Label As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("PupilID_UPID", sLabelDsc) Then
                ' The language key and its default text are both UPID.
                sLabelDsc = XperiosLanguage.GetLanguageString("UPID", "UPID")
            End If

            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_UPID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_UPID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' An empty UPID hides the field in form view; other modes show it.
                        Case EViewMode.Form_View : If (Me.PupilID_UPID = "") Then Return False Else Return True
                        Case EViewMode.Grid_View : Return True
                        Case EViewMode.Lookup : Return True
                        Case Else : '# FieldGroup Or Other
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' SEND flag of the pupil; design mode and a missing pupil both yield False.
    ''' </summary>
    <VSEditor("tblPupil", "SEND")>
    Public ReadOnly Property PupilID_SEND As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim oLKPupil = Me.PupilID_PupilLK
            If oLKPupil Is Nothing Then Return False
            Return oLKPupil.SEND
        End Get
    End Property

    Public ReadOnly Property PupilID_SEND_Label As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("PupilID_SEND", sLabelDsc) Then
                ' The language key and default are both SEND; the user label keyed PupilID_SEND
                ' overrides them.
                sLabelDsc = XperiosLanguage.GetLanguageString("SEND", "SEND")
            End If

            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_SEND_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_SEND")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Like the other pupil flags, a False value is not hidden; every view mode shows
                ' it when no user rule applies.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case EViewMode.Form_View : Return True
                        Case EViewMode.Grid_View : Return True
                        Case EViewMode.Lookup : Return True
                        Case Else : Return True
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' LookedAfterChild flag from the pupil lookup, False when no pupil is linked.
    ''' </summary>
    <VSEditor("tblPupil", "LookedAfterChild")>
    Public ReadOnly Property PupilID_LookedAfterChild As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim oLKPupil = Me.PupilID_PupilLK
            If oLKPupil Is Nothing Then Return False
            Return oLKPupil.LookedAfterChild
        End Get
    End Property

    Public ReadOnly Property PupilID_LookedAfterChild_Label As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("PupilID_LookedAfterChild", sLabelDsc) Then
                ' Fallback caption is the LookedAfterChild language entry, default "Looked After
                ' Child".
                sLabelDsc = XperiosLanguage.GetLanguageString("LookedAfterChild", "Looked After Child")
            End If

            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_LookedAfterChild_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LookedAfterChild")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Only the user rule can hide this flag; otherwise it shows in all view modes.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case EViewMode.Form_View : Return True
                        Case EViewMode.Grid_View : Return True
                        Case EViewMode.Lookup : Return True
                        Case Else : Return True
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Adult flag from the pupil lookup, with False for design mode and for a missing pupil.
    ''' </summary>
    <VSEditor("tblPupil", "Adult")>
    Public ReadOnly Property PupilID_Adult As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim oLKPupil = Me.PupilID_PupilLK
            If oLKPupil Is Nothing Then Return False
            Return oLKPupil.Adult
        End Get
    End Property

    Public ReadOnly Property PupilID_Adult_Label As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("PupilID_Adult", sLabelDsc) Then
                ' The user label keyed PupilID_Adult wins over the Adult language entry.
                sLabelDsc = XperiosLanguage.GetLanguageString("Adult", "Adult")
            End If

            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_Adult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Adult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' With no user rule this flag shows regardless of view mode or value; an
                ' unrecognised enum value still hides it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case EViewMode.Form_View : Return True
                        Case EViewMode.Grid_View : Return True
                        Case EViewMode.Lookup : Return True
                        Case Else : Return True
                    End Select
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region ' Calculated Fields

#End Region ' Custom Elements

End Class
