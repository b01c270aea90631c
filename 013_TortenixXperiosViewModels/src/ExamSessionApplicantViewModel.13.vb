' Exposes read-only, display-ready fields on the exam-session applicant view model, taken from
' three related lookup records: a leave reason, an additional-information form and a pupil. Most
' fields come as a set of getters. A value getter reads one column off the related lookup object.
' A label getter prefers a user-supplied caption and otherwise falls back to a language string. A
' visibility getter asks a user-code hook first and otherwise applies a default rule. Visibility
' getters for text and number fields call their own value getter, so an empty or missing value can
' hide the field in the default view mode. Nothing here writes state, and each getter recomputes
' its answer on every read.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class ExamSessionApplicantViewModel

    'Model: tblLeaveReason
    <VSEditor("tblLeaveReason", "ApplyToGroupMemberships")>
    Public ReadOnly Property LeaveReason_ApplyToGroupMemberships As Boolean
        Get
            ' Design mode returns False before the lookup is touched, so a designer can render the
            ' property with no record loaded. Callers cannot tell this placeholder False apart
            ' from a real False.
            If Bootstrapper.IsDesignMode Then Return False
            ' The related leave-reason record is read once into a local, so the null test and the
            ' field read both see the same object even if the lookup property builds a new one on
            ' each access.
            Dim objLK = LeaveReason_LeaveReasonLK
            ' With no linked leave reason the flag reads False rather than raising, so a bound
            ' checkbox simply shows unticked.
            If objLK Is Nothing Then Return False
            Return objLK.ApplyToGroupMemberships
        End Get
    End Property
    ''' <summary>
    ''' A user-supplied caption takes priority. When UserGetLabelDsc reports True, whatever _label
    ''' holds after the call is returned unchanged, even if it is empty. Only a False result leads
    ''' to the language lookup.
    ''' </summary>
    Public ReadOnly Property LeaveReason_ApplyToGroupMemberships_Label As String
        Get
            Dim _label As String = ""
            ' The override key carries the "LeaveReason_" prefix, while the language key on the
            ' next line is the bare column name. Captions can therefore be overridden per field
            ' here while sharing one translation with any other field built on the same column.
            If (UserGetLabelDsc("LeaveReason_ApplyToGroupMemberships", _label) = False) Then
                _label = XperiosLanguage.GetLanguageString("ApplyToGroupMemberships", "Apply To Group Memberships")
            End If
            Return _label
        End Get
    End Property
    ''' <summary>
    ''' The user-code hook gives a three-way answer. Hide and Show are final. Notspecified falls
    ''' through to the default rule. Any other returned value hides the field.
    ''' </summary>
    Public ReadOnly Property LeaveReason_ApplyToGroupMemberships_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToGroupMemberships")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For this Boolean field both view-mode branches return True, so under
                    ' Notspecified it shows in every view mode. A Boolean has no empty state for
                    ' the default rule to hide on.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        Return True
                    Else
                        Return True
                    End If
                ' A hook result outside the three named members lands here and hides the field
                ' instead of showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Every ApplyTo flag reads the same LeaveReason_LeaveReasonLK object. When no reason is
    ''' linked, all six flags read False together.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToHires")>
    Public ReadOnly Property LeaveReason_ApplyToHires As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim objLK = LeaveReason_LeaveReasonLK
            If objLK Is Nothing Then Return False
            Return objLK.ApplyToHires
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToHires_Label As String
        Get
            Dim _label As String = ""
            ' Example: with no user caption registered under "LeaveReason_ApplyToHires", the
            ' result is the language string for key "ApplyToHires", with "Apply To Hires" supplied
            ' as its English text.
            If (UserGetLabelDsc("LeaveReason_ApplyToHires", _label) = False) Then
                _label = XperiosLanguage.GetLanguageString("ApplyToHires", "Apply To Hires")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToHires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToHires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with the other flags, Notspecified shows the field whatever the view
                    ' mode, because both branches return True.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblLeaveReason", "ApplyToEvents")>
    Public ReadOnly Property LeaveReason_ApplyToEvents As Boolean
        Get
            ' Same design-mode and missing-record guards as the other flags, so this reads False
            ' in design mode and when no leave reason is attached.
            If Bootstrapper.IsDesignMode Then Return False
            Dim objLK = LeaveReason_LeaveReasonLK
            If objLK Is Nothing Then Return False
            Return objLK.ApplyToEvents
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToEvents_Label As String
        Get
            Dim _label As String = ""
            If (UserGetLabelDsc("LeaveReason_ApplyToEvents", _label) = False) Then
                _label = XperiosLanguage.GetLanguageString("ApplyToEvents", "Apply To Events")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToEvents_Visible As Boolean
        Get
            ' The override key matches the value property's name, which keeps the visibility,
            ' caption and formatting hooks for one field under a single key.
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToEvents")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblLeaveReason", "ApplyToAuditions")>
    Public ReadOnly Property LeaveReason_ApplyToAuditions As Boolean
        Get
            ' Returns False both in design mode and for an unlinked reason, before
            ' ApplyToAuditions is ever read from the record.
            If Bootstrapper.IsDesignMode Then Return False
            Dim objLK = LeaveReason_LeaveReasonLK
            If objLK Is Nothing Then Return False
            Return objLK.ApplyToAuditions
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToAuditions_Label As String
        Get
            Dim _label As String = ""
            If (UserGetLabelDsc("LeaveReason_ApplyToAuditions", _label) = False) Then
                _label = XperiosLanguage.GetLanguageString("ApplyToAuditions", "Apply To Auditions")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToAuditions_Visible As Boolean
        Get
            ' Hide and Show from the hook override the default, and the default here always shows.
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToAuditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblLeaveReason", "ApplyToExams")>
    Public ReadOnly Property LeaveReason_ApplyToExams As Boolean
        Get
            ' The exam flag is read off the same leave-reason record as the other flags. A missing
            ' record yields False rather than an exception.
            If Bootstrapper.IsDesignMode Then Return False
            Dim objLK = LeaveReason_LeaveReasonLK
            If objLK Is Nothing Then Return False
            Return objLK.ApplyToExams
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToExams_Label As String
        Get
            Dim _label As String = ""
            If (UserGetLabelDsc("LeaveReason_ApplyToExams", _label) = False) Then
                _label = XperiosLanguage.GetLanguageString("ApplyToExams", "Apply To Exams")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToExams_Visible As Boolean
        Get
            ' Under Notspecified this field shows in both default and non-default view modes.
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToExams")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblLeaveReason", "ApplyToStudies")>
    Public ReadOnly Property LeaveReason_ApplyToStudies As Boolean
        Get
            ' The last of the six leave-reason flags, guarded the same way: design mode and a
            ' missing record both give False.
            If Bootstrapper.IsDesignMode Then Return False
            Dim objLK = LeaveReason_LeaveReasonLK
            If objLK Is Nothing Then Return False
            Return objLK.ApplyToStudies
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToStudies_Label As String
        Get
            Dim _label As String = ""
            If (UserGetLabelDsc("LeaveReason_ApplyToStudies", _label) = False) Then
                _label = XperiosLanguage.GetLanguageString("ApplyToStudies", "Apply To Studies")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToStudies_Visible As Boolean
        Get
            ' Visibility does not depend on the flag's value, so an unticked ApplyToStudies still
            ' shows unless the hook hides it.
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToStudies")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The override key "LeaveReason_Archive" differs from "AdditionalInformationForm_Archive"
    ''' further down, so each caption can be changed on its own. Both fall back to the same
    ''' "Archive" language key.
    ''' </summary>
    Public ReadOnly Property LeaveReason_Archive_Label As String
        Get
            Dim _label As String = ""
            If (UserGetLabelDsc("LeaveReason_Archive", _label) = False) Then
                _label = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property LeaveReason_Archive_Visible As Boolean
        Get
            ' Archive visibility depends only on the hook. Notspecified shows it in both view
            ' modes.
            Select Case UserCodeCheckVisibility("LeaveReason_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    'End Model: tblLeaveReason
    'Model: tblTortenixForm
    <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc As String
        Get
            ' The bracketed design-time text is non-empty, so the visibility rule below shows this
            ' field in design mode.
            If Bootstrapper.IsDesignMode Then Return "(TortenixFormDsc Value)"
            ' The form lookup is read once into a local, so the null test and the description read
            ' use one object.
            Dim objLK = AdditionalInformationForm_TortenixFormLK
            ' A missing form gives Nothing. VB's string "=" treats Nothing as equal to "", which
            ' the visibility getter relies on to hide the field.
            If (objLK Is Nothing) Then Return Nothing
            Return objLK.TortenixFormDsc
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Label As String
        Get
            Dim _label As String = ""
            ' The caption override is keyed by the prefixed field name. The language lookup uses
            ' the bare column name with "Tortenix Form" as its English text.
            If (UserGetLabelDsc("AdditionalInformationForm_TortenixFormDsc", _label) = False) Then
                _label = XperiosLanguage.GetLanguageString("TortenixFormDsc", "Tortenix Form")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        ' Example: in Default view with no linked form, the value is Nothing,
                        ' Nothing = "" is True, and the field is hidden. With a description such
                        ' as "Intake" it shows. In any other view mode it shows even when empty.
                        If AdditionalInformationForm_TortenixFormDsc = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblTortenixForm", "TortenixFormType")>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType As Integer
        Get
            ' Design mode returns 1, which is non-zero, so the field appears in design mode. Which
            ' formatted name 1 produces depends on the values of the enum members.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim objLK = AdditionalInformationForm_TortenixFormLK
            ' Returning Nothing from an Integer property yields 0, so a missing form reads as type
            ' 0.
            If (objLK Is Nothing) Then Return Nothing
            Return objLK.TortenixFormType
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Formatted As String
        Get
            Dim vfi As String = ""
            ' A user-supplied formatted value wins when UserGetFormattedValue reports True.
            ' Otherwise the numeric type is mapped to fixed English names below.
            If UserGetFormattedValue("AdditionalInformationForm_TortenixFormType", vfi) = False Then
                ' The type getter runs again here, re-reading the form lookup, and the design-mode
                ' value 1 flows through the same mapping.
                Select Case AdditionalInformationForm_TortenixFormType
                    Case TortenixFormModel.TortenixFormTypeEnum.AuditionApplication
                        vfi = "Audition Application"
                    Case TortenixFormModel.TortenixFormTypeEnum.EventApplication
                        vfi = "Event Application"
                    Case TortenixFormModel.TortenixFormTypeEnum.ExamApplication
                        vfi = "Exam Application"
                    Case TortenixFormModel.TortenixFormTypeEnum.GroupApplication
                        vfi = "Group Application"
                    Case TortenixFormModel.TortenixFormTypeEnum.TuitionApplication
                        vfi = "Tuition Application"
                    Case TortenixFormModel.TortenixFormTypeEnum.HireApplication
                        vfi = "Hire Application"
                    Case TortenixFormModel.TortenixFormTypeEnum.RecordCard
                        vfi = "Record Card"
                    Case TortenixFormModel.TortenixFormTypeEnum.NoteOfInterest
                        vfi = "Note Of Interest"
                    ' Any value outside the eight listed members formats as an empty string. This
                    ' includes the 0 from a missing form, unless some member has the value 0.
                    Case Else
                        vfi = ""
                End Select
            End If
            Return vfi
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Label As String
        Get
            Dim _label As String = ""
            If (UserGetLabelDsc("AdditionalInformationForm_TortenixFormType", _label) = False) Then
                _label = XperiosLanguage.GetLanguageString("TortenixFormType", "Tortenix Form Type")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        ' Type 0 hides the field in Default view. A missing form also reads as 0,
                        ' so an unset type and an absent form are both hidden. Other view modes
                        ' show it regardless.
                        If AdditionalInformationForm_TortenixFormType = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Per-option visibility builds its key by appending the option name to the field key. It
    ''' consults only the hook, with no view-mode or value test, so Notspecified always shows the
    ''' option.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_AuditionApplication_Visible As Boolean
        Get
            ' The hook is asked about this option alone, so hiding one form type leaves the other
            ' seven options untouched.
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_AuditionApplication")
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
    ''' Same rule as the audition option: only the hook's Hide, or a value outside the three named
    ''' members, removes this option.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_EventApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_EventApplication")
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
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_ExamApplication_Visible As Boolean
        Get
            ' The exam-application option shows unless the hook hides it.
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_ExamApplication")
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
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_GroupApplication_Visible As Boolean
        Get
            ' The group-application option shows unless the hook hides it.
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_GroupApplication")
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
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_TuitionApplication_Visible As Boolean
        Get
            ' The tuition-application option shows unless the hook hides it.
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_TuitionApplication")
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
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_HireApplication_Visible As Boolean
        Get
            ' The hire-application option shows unless the hook hides it.
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_HireApplication")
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
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_RecordCard_Visible As Boolean
        Get
            ' The record-card option shows unless the hook hides it.
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_RecordCard")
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
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_NoteOfInterest_Visible As Boolean
        Get
            ' The note-of-interest option shows unless the hook hides it. These per-option getters
            ' never read the form's current type.
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_NoteOfInterest")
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
    <VSEditor("tblTortenixForm", "AllowTeacherToView")>
    Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView As Boolean
        Get
            ' The teacher-visibility flag reads False both in design mode and when no form is
            ' linked, before the record is consulted.
            If Bootstrapper.IsDesignMode Then Return False
            Dim objLK = AdditionalInformationForm_TortenixFormLK
            If objLK Is Nothing Then Return False
            Return objLK.AllowTeacherToView
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView_Label As String
        Get
            Dim _label As String = ""
            If (UserGetLabelDsc("AdditionalInformationForm_AllowTeacherToView", _label) = False) Then
                _label = XperiosLanguage.GetLanguageString("AllowTeacherToView", "Allow Teacher To View")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView_Visible As Boolean
        Get
            ' A Boolean with no empty state, so under Notspecified it shows in either view mode.
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_AllowTeacherToView")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_Archive_Label As String
        Get
            Dim _label As String = ""
            ' The caption key "AdditionalInformationForm_Archive" is separate from the
            ' leave-reason archive key, though both share the "Archive" language string.
            If (UserGetLabelDsc("AdditionalInformationForm_Archive", _label) = False) Then
                _label = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_Archive_Visible As Boolean
        Get
            ' Shown by default in both view modes; only a Hide from the hook, or an unknown
            ' result, removes it.
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    'End Model: tblTortenixForm
    'Model: tblContact
    <VSEditor("tblPupil", "PupilNo")>
    Public ReadOnly Property PupilID_PupilNo As Integer
        Get
            ' Design mode returns 1 so the pupil number shows in the designer, since the
            ' visibility rule hides 0.
            If Bootstrapper.IsDesignMode Then Return 1
            ' The pupil lookup read here is the same one the last name, notes, identifier and
            ' flags below also read.
            Dim objLK = PupilID_PupilLK
            ' Nothing from an Integer property becomes 0, so a missing pupil reads as pupil number
            ' 0.
            If (objLK Is Nothing) Then Return Nothing
            Return objLK.PupilNo
        End Get
    End Property
    Public ReadOnly Property PupilID_PupilNo_Label As String
        Get
            Dim _label As String = ""
            ' The override key "PupilID_PupilNo" matches the property name. The language key is
            ' the bare "PupilNo".
            If (UserGetLabelDsc("PupilID_PupilNo", _label) = False) Then
                _label = XperiosLanguage.GetLanguageString("PupilNo", "Pupil No")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property PupilID_PupilNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PupilNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        ' Example: in Default view a pupil with PupilNo 1523 shows. An unlinked
                        ' pupil reads 0 and is hidden, exactly like a linked pupil whose number is
                        ' 0. Non-default view modes show it either way.
                        If PupilID_PupilNo = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property PupilID_LastName As String
        Get
            ' The design-time placeholder is non-empty, so the last name is visible in design
            ' mode.
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Dim objLK = PupilID_PupilLK
            ' With no linked pupil the last name is Nothing, which the visibility getter treats as
            ' empty.
            If (objLK Is Nothing) Then Return Nothing
            Return objLK.LastName
        End Get
    End Property
    Public ReadOnly Property PupilID_LastName_Label As String
        Get
            Dim _label As String = ""
            If (UserGetLabelDsc("PupilID_LastName", _label) = False) Then
                _label = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property PupilID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        ' In Default view, a missing pupil and a blank last name are both hidden,
                        ' because VB's "=" compares Nothing and "" as equal.
                        If PupilID_LastName = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    'End Model: tblContact
    'Model: tblPupil
    <VSEditor("tblPupil", "DietaryNeeds", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DietaryNeeds As String
        Get
            ' The dietary-needs text follows the pupil lookup's guards: a placeholder in design
            ' mode, Nothing when no pupil is linked.
            If Bootstrapper.IsDesignMode Then Return "(DietaryNeeds Value)"
            Dim objLK = PupilID_PupilLK
            If (objLK Is Nothing) Then Return Nothing
            Return objLK.DietaryNeeds
        End Get
    End Property
    Public ReadOnly Property PupilID_DietaryNeeds_Label As String
        Get
            Dim _label As String = ""
            ' Captions resolve the same way as the other fields: user override first, then the
            ' "DietaryNeeds" language key.
            If (UserGetLabelDsc("PupilID_DietaryNeeds", _label) = False) Then
                _label = XperiosLanguage.GetLanguageString("DietaryNeeds", "Dietary Needs")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property PupilID_DietaryNeeds_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DietaryNeeds")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        ' Empty or missing dietary notes are hidden in Default view so that blank
                        ' entries do not appear. Other view modes always show the field.
                        If PupilID_DietaryNeeds = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblPupil", "MedicalNotes", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalNotes As String
        Get
            ' The medical notes come from the same pupil lookup, guarded the same way.
            If Bootstrapper.IsDesignMode Then Return "(MedicalNotes Value)"
            Dim objLK = PupilID_PupilLK
            If (objLK Is Nothing) Then Return Nothing
            Return objLK.MedicalNotes
        End Get
    End Property
    Public ReadOnly Property PupilID_MedicalNotes_Label As String
        Get
            Dim _label As String = ""
            If (UserGetLabelDsc("PupilID_MedicalNotes", _label) = False) Then
                _label = XperiosLanguage.GetLanguageString("MedicalNotes", "Medical Notes")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property PupilID_MedicalNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_MedicalNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        ' In Default view the field is hidden when the notes are Nothing or empty,
                        ' and shown otherwise.
                        If PupilID_MedicalNotes = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblPupil", "MedicalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalInformationXML As String
        Get
            ' In design mode this bracketed placeholder, which is not XML markup, is what the
            ' formatted getter below receives.
            If Bootstrapper.IsDesignMode Then Return "(MedicalInformationXML Value)"
            Dim objLK = PupilID_PupilLK
            ' With no linked pupil the raw XML is Nothing, and that Nothing is what goes on to the
            ' formatter unless a user override applies.
            If (objLK Is Nothing) Then Return Nothing
            Return objLK.MedicalInformationXML
        End Get
    End Property
    Public ReadOnly Property PupilID_MedicalInformationXML_Formatted As String
        Get
            Dim vfi As String = ""
            ' The raw column goes through CoreFunctions.FormatXMLContent only when
            ' UserGetFormattedValue reports False. A user-supplied formatted value is returned
            ' unchanged.
            If UserGetFormattedValue("PupilID_MedicalInformationXML", vfi) = False Then
                vfi = CoreFunctions.FormatXMLContent(PupilID_MedicalInformationXML)
            End If
            Return vfi
        End Get
    End Property
    Public ReadOnly Property PupilID_MedicalInformationXML_Label As String
        Get
            Dim _label As String = ""
            If (UserGetLabelDsc("PupilID_MedicalInformationXML", _label) = False) Then
                _label = XperiosLanguage.GetLanguageString("MedicalInformationXML", "Medical Information XML")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property PupilID_MedicalInformationXML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_MedicalInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        ' Visibility tests the raw XML string, not the formatted text, so the
                        ' field shows whenever any raw content exists, whatever the formatter
                        ' makes of it.
                        If PupilID_MedicalInformationXML = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblPupil", "UPID", MaxLength:=50)>
    Public ReadOnly Property PupilID_UPID As String
        Get
            ' The identifier follows the same pattern: a non-empty design-time placeholder, and
            ' Nothing when no pupil is linked.
            If Bootstrapper.IsDesignMode Then Return "(UPID Value)"
            Dim objLK = PupilID_PupilLK
            If (objLK Is Nothing) Then Return Nothing
            Return objLK.UPID
        End Get
    End Property
    Public ReadOnly Property PupilID_UPID_Label As String
        Get
            Dim _label As String = ""
            If (UserGetLabelDsc("PupilID_UPID", _label) = False) Then
                _label = XperiosLanguage.GetLanguageString("UPID", "UPID")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property PupilID_UPID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_UPID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        ' A missing or empty identifier hides the field in Default view and shows
                        ' it in other view modes.
                        If PupilID_UPID = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblPupil", "SEND")>
    Public ReadOnly Property PupilID_SEND As Boolean
        Get
            ' The SEND flag reads False in design mode and when no pupil is linked, so those cases
            ' look the same as a pupil without the flag set.
            If Bootstrapper.IsDesignMode Then Return False
            Dim objLK = PupilID_PupilLK
            If objLK Is Nothing Then Return False
            Return objLK.SEND
        End Get
    End Property
    Public ReadOnly Property PupilID_SEND_Label As String
        Get
            Dim _label As String = ""
            If (UserGetLabelDsc("PupilID_SEND", _label) = False) Then
                ' Here the language key and its English text are the same string, so the fallback
                ' caption reads exactly as the column name.
                _label = XperiosLanguage.GetLanguageString("SEND", "SEND")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property PupilID_SEND_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_SEND")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        ' As a Boolean, SEND shows under Notspecified in every view mode, whether
                        ' it is True or False.
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblPupil", "LookedAfterChild")>
    Public ReadOnly Property PupilID_LookedAfterChild As Boolean
        Get
            ' Same guards as SEND: design mode and a missing pupil both give False before
            ' LookedAfterChild is read from the record.
            If Bootstrapper.IsDesignMode Then Return False
            Dim objLK = PupilID_PupilLK
            If objLK Is Nothing Then Return False
            Return objLK.LookedAfterChild
        End Get
    End Property
    'End Model: tblPupil
End Class
