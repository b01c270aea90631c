' Exposes fields of the teacher linked to a pupil exam as read-only view-model properties. Most
' fields come as a group: a value, a label, a visibility flag and, for dates, a formatted text.
' Every value getter reads through TeacherID_TeacherLK with a null-conditional access, so a
' missing teacher yields Nothing and design mode yields a fixed placeholder instead. Label,
' formatted and visibility getters first consult the hooks UserGetLabelDsc, UserGetFormattedValue
' and UserCodeCheckVisibility, keyed by the group's name, and fall back to built-in behaviour only
' when the hook declines or gives no decision. Most visibility fallbacks also read ViewMode and
' the group's own value getter.
Imports Tortenix.Xperios.Core

Partial Public Class PupilExamViewModel

    ''' <summary>
    ''' The hook result alone decides here. Notspecified falls through to True without checking
    ''' ViewMode or any value, unlike most groups below. Any enum member not listed reaches Case
    ''' Else and hides the element, so adding a new CheckVisibilityEnum member hides it unless a
    ''' Case is added.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_WorkBasedLearningPractitioner_Visible As Boolean
        Get
            ' The string passed here is the key the hook receives. It mirrors the property name,
            ' so renaming the property means changing this text as well, or any user-code rule
            ' keyed on the old text stops applying.
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_WorkBasedLearningPractitioner")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This uses the same decision table as the work-based learning category above: only an
    ''' explicit Hide, or an unlisted enum value, makes it False.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_FETeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_FETeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The getter never reads the table and column named in the attribute. It returns whatever
    ''' SafeguardingTraining holds on the already-loaded teacher object.
    ''' </summary>
    <VSEditor("tblTeacher", "SafeguardingTraining")>
    Public ReadOnly Property TeacherID_SafeguardingTraining As System.Nullable(Of Date)
        Get
            ' Design mode returns a fixed date whose HasValue is True. That also stops the
            ' Editor-mode check in the visibility getter below from hiding the field while
            ' designing.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' The ?. operator makes the result an empty Nullable when no teacher is linked,
            ' instead of throwing. Every dependent property below treats that the same as a
            ' teacher whose date is blank.
            Return Me.TeacherID_TeacherLK?.SafeguardingTraining
        End Get
    End Property
    Public ReadOnly Property TeacherID_SafeguardingTraining_Formatted As String
        Get
            Dim res As String = ""
            ' The formatting hook gets the first chance. When it returns True, the built-in
            ' formatting is skipped and res is returned as it stands after the call, even if that
            ' is empty.
            If UserGetFormattedValue("TeacherID_SafeguardingTraining", res) = False Then
                If TeacherID_SafeguardingTraining.HasValue = True Then
                    ' The pattern gives a two-digit day, an abbreviated month name and a two-digit
                    ' year, joined by hyphens. The month name follows CurrentUICulture rather than
                    ' CurrentCulture, so it comes out in the interface language. With no date, res
                    ' stays "" and the caller gets an empty string, never Nothing.
                    res = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_SafeguardingTraining)
                End If
            End If
            Return res
        End Get
    End Property
    Public ReadOnly Property TeacherID_SafeguardingTraining_Label As String
        Get
            Dim lbl As String = ""
            ' The label hook is tried first. When it returns False, the text comes from
            ' XperiosLanguage using a key and the default text shown. The language key drops the
            ' TeacherID_ prefix while the hook key keeps it, so the two lookups use different keys
            ' for the same field.
            If UserGetLabelDsc("TeacherID_SafeguardingTraining", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("SafeguardingTraining", "Safeguarding Training")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property TeacherID_SafeguardingTraining_Visible As Boolean
        Get
            ' The decision has three outcomes. An explicit Hide or Show from user code wins
            ' outright. An unlisted enum value hides the field. Only Notspecified falls through to
            ' the built-in rule below.
            Select Case UserCodeCheckVisibility("TeacherID_SafeguardingTraining")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' With no user-code decision, the result depends on mode: outside Editor the field
                ' always shows, and in Editor an empty date hides it. For example, in Editor mode
                ' with no teacher linked, TeacherID_SafeguardingTraining is Nothing, HasValue is
                ' False and the getter returns False. The same state in any other ViewMode reaches
                ' Return True.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only ViewModeEnum.Editor triggers the emptiness test. Every other mode skips
                    ' straight to Return True.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editor Then
                        If TeacherID_SafeguardingTraining.HasValue = False Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTeacher", "LastObservation")>
    Public ReadOnly Property TeacherID_LastObservation As System.Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' This is the same null-conditional read as SafeguardingTraining. A missing teacher
            ' and a teacher with no observation date both give an empty Nullable, and the
            ' formatting and visibility getters cannot tell the two apart.
            Return Me.TeacherID_TeacherLK?.LastObservation
        End Get
    End Property
    Public ReadOnly Property TeacherID_LastObservation_Formatted As String
        Get
            Dim res As String = ""
            ' The hook key is the full property prefix, so a user-code formatter registered for
            ' TeacherID_SafeguardingTraining does not affect this field.
            If UserGetFormattedValue("TeacherID_LastObservation", res) = False Then
                If TeacherID_LastObservation.HasValue = True Then
                    ' This uses the same dd-MMM-yy pattern and UI culture as the other date
                    ' groups, so all of them render alike unless a hook overrides one.
                    res = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_LastObservation)
                End If
            End If
            Return res
        End Get
    End Property
    Public ReadOnly Property TeacherID_LastObservation_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("TeacherID_LastObservation", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("LastObservation", "Last Observation")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property TeacherID_LastObservation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_LastObservation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Editor mode an empty observation date hides the field. A date that is
                    ' present, whatever its value, keeps it visible.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editor Then
                        If TeacherID_LastObservation.HasValue = False Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength in the attribute is not applied by this getter, which returns the stored text at
    ''' whatever length it has.
    ''' </summary>
    <VSEditor("tblTeacher", "NINumber", MaxLength:=20)>
    Public ReadOnly Property TeacherID_NINumber As String
        Get
            ' The design-mode placeholder is non-empty text, so the Editor-mode emptiness check
            ' below keeps the field visible in the designer.
            If Bootstrapper.IsDesignMode Then Return "(NINumber Value)"
            ' For a reference type the ?. read returns Nothing rather than "" when no teacher is
            ' linked. Callers that concatenate or measure this value must allow for Nothing.
            Return Me.TeacherID_TeacherLK?.NINumber
        End Get
    End Property
    Public ReadOnly Property TeacherID_NINumber_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("TeacherID_NINumber", lbl) = False Then
                ' Here the key and the default text are the same string, unlike groups whose
                ' default text contains spaces.
                lbl = XperiosLanguage.GetLanguageString("NINumber", "NINumber")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property TeacherID_NINumber_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_NINumber")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editor Then
                        ' In Visual Basic, comparing a String to "" with = is True for Nothing as
                        ' well as for an empty string. So both a missing teacher and a blank
                        ' NINumber hide the field in Editor mode. A value made only of spaces is
                        ' not equal to "" and stays visible.
                        If TeacherID_NINumber = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTeacher", "JobRole")>
    Public ReadOnly Property TeacherID_JobRole As System.Nullable(Of System.Guid)
        Get
            ' Design mode returns a Guid parsed from a constant, giving a Nullable that has a
            ' value. The Editor-mode check below therefore keeps the field visible in the
            ' designer.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' JobRole is exposed as a raw Nullable Guid. This group offers only a label and a
            ' visibility flag alongside it, with no text form of the value.
            Return Me.TeacherID_TeacherLK?.JobRole
        End Get
    End Property
    Public ReadOnly Property TeacherID_JobRole_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("TeacherID_JobRole", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("JobRole", "Job Role")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property TeacherID_JobRole_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_JobRole")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editor Then
                        ' For this Guid field only a null value counts as empty. Any Guid that is
                        ' present keeps the field visible in Editor mode.
                        If TeacherID_JobRole.HasValue = False Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTeacher", "LastObservation1")>
    Public ReadOnly Property TeacherID_LastObservation1 As System.Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' LastObservation1 is read from its own member on the teacher object. It has its own
            ' hook keys, so rules set for TeacherID_LastObservation do not carry over to it.
            Return Me.TeacherID_TeacherLK?.LastObservation1
        End Get
    End Property
    Public ReadOnly Property TeacherID_LastObservation1_Formatted As String
        Get
            Dim res As String = ""
            If UserGetFormattedValue("TeacherID_LastObservation1", res) = False Then
                If TeacherID_LastObservation1.HasValue = True Then
                    ' The same pattern is used as for LastObservation, so the two fields display
                    ' identically and are distinguished only by their labels.
                    res = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_LastObservation1)
                End If
            End If
            Return res
        End Get
    End Property
    Public ReadOnly Property TeacherID_LastObservation1_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("TeacherID_LastObservation1", lbl) = False Then
                ' The default text inserts a space before the digit, giving "Last Observation 1",
                ' while the language key keeps the compact form.
                lbl = XperiosLanguage.GetLanguageString("LastObservation1", "Last Observation 1")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property TeacherID_LastObservation1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_LastObservation1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editor Then
                        If TeacherID_LastObservation1.HasValue = False Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute declares a limit of 255 for this text, but the getter neither checks nor trims
    ''' the length.
    ''' </summary>
    <VSEditor("tblTeacher", "SafeguardingNotes", MaxLength:=255)>
    Public ReadOnly Property TeacherID_SafeguardingNotes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SafeguardingNotes Value)"
            Return Me.TeacherID_TeacherLK?.SafeguardingNotes
        End Get
    End Property
    Public ReadOnly Property TeacherID_SafeguardingNotes_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("TeacherID_SafeguardingNotes", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("SafeguardingNotes", "Safeguarding Notes")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property TeacherID_SafeguardingNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_SafeguardingNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editor Then
                        ' This follows the same Nothing-or-empty rule as NINumber: in Editor mode
                        ' a missing teacher or blank notes hide the field.
                        If TeacherID_SafeguardingNotes = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ObservationNotes carries the largest declared length in this group, 1000. The getter returns
    ''' the text unchanged regardless.
    ''' </summary>
    <VSEditor("tblTeacher", "ObservationNotes", MaxLength:=1000)>
    Public ReadOnly Property TeacherID_ObservationNotes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ObservationNotes Value)"
            Return Me.TeacherID_TeacherLK?.ObservationNotes
        End Get
    End Property
    Public ReadOnly Property TeacherID_ObservationNotes_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("TeacherID_ObservationNotes", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("ObservationNotes", "Observation Notes")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property TeacherID_ObservationNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_ObservationNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editor Then
                        ' As with the other text fields, only Nothing or an exact empty string
                        ' hides the notes in Editor mode.
                        If TeacherID_ObservationNotes = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTeacher", "PLIExpires")>
    Public ReadOnly Property TeacherID_PLIExpires As System.Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' This is a Nullable Date read from PLIExpires. An empty value drives both an empty
            ' formatted string and, in Editor mode, a hidden field.
            Return Me.TeacherID_TeacherLK?.PLIExpires
        End Get
    End Property
    Public ReadOnly Property TeacherID_PLIExpires_Formatted As String
        Get
            Dim res As String = ""
            ' A user-code formatter registered under TeacherID_PLIExpires can replace the date
            ' text entirely. The dd-MMM-yy fallback applies only when it returns False.
            If UserGetFormattedValue("TeacherID_PLIExpires", res) = False Then
                If TeacherID_PLIExpires.HasValue = True Then
                    res = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_PLIExpires)
                End If
            End If
            Return res
        End Get
    End Property
    Public ReadOnly Property TeacherID_PLIExpires_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("TeacherID_PLIExpires", lbl) = False Then
                ' Key and default text are both the compact name, so the fallback label shows no
                ' spaces.
                lbl = XperiosLanguage.GetLanguageString("PLIExpires", "PLIExpires")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property TeacherID_PLIExpires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_PLIExpires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editor Then
                        ' An expiry date that is absent hides the field in Editor mode. Any
                        ' present date, past or future, keeps it visible, since no comparison with
                        ' the current time is made.
                        If TeacherID_PLIExpires.HasValue = False Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTeacher", "PLINotes", MaxLength:=255)>
    Public ReadOnly Property TeacherID_PLINotes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PLINotes Value)"
            ' The getter returns Nothing when no teacher is linked, which the visibility check
            ' below treats as empty.
            Return Me.TeacherID_TeacherLK?.PLINotes
        End Get
    End Property
    Public ReadOnly Property TeacherID_PLINotes_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("TeacherID_PLINotes", lbl) = False Then
                ' As with PLIExpires, the key and default text are identical here.
                lbl = XperiosLanguage.GetLanguageString("PLINotes", "PLINotes")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property TeacherID_PLINotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_PLINotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editor Then
                        ' In Editor mode, empty PLI notes hide the field. In every other mode the
                        ' field shows, even when it is empty.
                        If TeacherID_PLINotes = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTeacher", "EmergencyContactName", MaxLength:=100)>
    Public ReadOnly Property TeacherID_EmergencyContactName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(EmergencyContactName Value)"
            ' The value is read straight from the linked teacher, with no combining of other
            ' contact fields.
            Return Me.TeacherID_TeacherLK?.EmergencyContactName
        End Get
    End Property
    Public ReadOnly Property TeacherID_EmergencyContactName_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("TeacherID_EmergencyContactName", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("EmergencyContactName", "Emergency Contact Name")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property TeacherID_EmergencyContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EmergencyContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editor Then
                        ' A blank name hides the field only in Editor mode. The telephone and
                        ' email groups below apply the same rule to their own values
                        ' independently, so any mix of the three can be visible at once.
                        If TeacherID_EmergencyContactName = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTeacher", "EmergencyContactTelNo", MaxLength:=20)>
    Public ReadOnly Property TeacherID_EmergencyContactTelNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(EmergencyContactTelNo Value)"
            ' MaxLength 20 is declared on the attribute only and is not applied to the returned
            ' text.
            Return Me.TeacherID_TeacherLK?.EmergencyContactTelNo
        End Get
    End Property
    Public ReadOnly Property TeacherID_EmergencyContactTelNo_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("TeacherID_EmergencyContactTelNo", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("EmergencyContactTelNo", "Emergency Contact Tel No")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property TeacherID_EmergencyContactTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EmergencyContactTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editor Then
                        ' Each contact field is tested on its own value, so a filled telephone
                        ' number stays visible even when the contact name is empty.
                        If TeacherID_EmergencyContactTelNo = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTeacher", "EmergencyContactEmail", MaxLength:=100)>
    Public ReadOnly Property TeacherID_EmergencyContactEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(EmergencyContactEmail Value)"
            ' The text is returned exactly as stored. No format check happens in this getter.
            Return Me.TeacherID_TeacherLK?.EmergencyContactEmail
        End Get
    End Property
    Public ReadOnly Property TeacherID_EmergencyContactEmail_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("TeacherID_EmergencyContactEmail", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("EmergencyContactEmail", "Emergency Contact Email")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property TeacherID_EmergencyContactEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EmergencyContactEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editor Then
                        ' This applies the same Nothing-or-empty test as the other text fields.
                        If TeacherID_EmergencyContactEmail = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This group has only a label and a visibility flag here, with no value getter of its own.
    ''' </summary>
    Public ReadOnly Property TeacherID_Archive_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("TeacherID_Archive", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property TeacherID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no value to test, the fallback shows the element in every ViewMode,
                    ' including Editor. Only an explicit Hide or an unlisted enum value hides it.
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names tblContact rather than tblTeacher, yet the value still comes from the
    ''' same TeacherID_TeacherLK object. Title and the groups after it therefore share the
    ''' linked-teacher null handling above.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property TeacherID_Title As String
        Get
            ' The design-mode placeholder is non-empty, so every tblContact field below is visible
            ' in the designer under the Editor-mode rule.
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            Return Me.TeacherID_TeacherLK?.Title
        End Get
    End Property
    Public ReadOnly Property TeacherID_Title_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("TeacherID_Title", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property TeacherID_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editor Then
                        ' In Editor mode, a blank or missing title hides only this field. The name
                        ' fields below are tested separately.
                        If TeacherID_Title = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property TeacherID_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            ' When no teacher is linked, this returns Nothing, and the Editor-mode check below
            ' then hides the field.
            Return Me.TeacherID_TeacherLK?.FirstName
        End Get
    End Property
    Public ReadOnly Property TeacherID_FirstName_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("TeacherID_FirstName", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property TeacherID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editor Then
                        ' A first name of Nothing or "" hides the field in Editor mode.
                        ' Whitespace-only names stay visible.
                        If TeacherID_FirstName = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property TeacherID_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            ' This is the same linked-teacher read as FirstName. The two fields are never combined
            ' here.
            Return Me.TeacherID_TeacherLK?.LastName
        End Get
    End Property
    Public ReadOnly Property TeacherID_LastName_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("TeacherID_LastName", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property TeacherID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editor Then
                        ' The last-name field hides independently of the first name, so Editor
                        ' mode may show just one of the two.
                        If TeacherID_LastName = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property TeacherID_Email As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            ' Email and WorkEmail are separate members on the teacher object, each with its own
            ' hook keys and visibility test.
            Return Me.TeacherID_TeacherLK?.Email
        End Get
    End Property
    Public ReadOnly Property TeacherID_Email_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("TeacherID_Email", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property TeacherID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editor Then
                        ' An empty personal email hides only this field, even when WorkEmail is
                        ' filled.
                        If TeacherID_Email = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property TeacherID_WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WorkEmail Value)"
            ' WorkEmail is returned unchanged, with Nothing when no teacher is linked.
            Return Me.TeacherID_TeacherLK?.WorkEmail
        End Get
    End Property
    Public ReadOnly Property TeacherID_WorkEmail_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("TeacherID_WorkEmail", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property TeacherID_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editor Then
                        ' This applies the same Nothing-or-empty rule, evaluated separately from
                        ' the personal email above.
                        If TeacherID_WorkEmail = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property TeacherID_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            ' Mobile1 follows the same read path: placeholder text in design mode, otherwise the
            ' linked teacher's value or Nothing.
            Return Me.TeacherID_TeacherLK?.Mobile1
        End Get
    End Property
    Public ReadOnly Property TeacherID_Mobile1_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("TeacherID_Mobile1", lbl) = False Then
                ' The default text "Mobile 1" adds a space that the language key "Mobile1" lacks.
                ' The hook key keeps the TeacherID_ prefix.
                lbl = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return lbl
        End Get
    End Property

End Class
