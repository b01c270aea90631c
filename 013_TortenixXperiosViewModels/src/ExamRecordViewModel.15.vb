' Exposes read-only, bindable data about the teacher linked to an exam record. Most fields of the
' TeacherID_TeacherLK lookup get a value getter, a display label and a visibility flag, and date
' fields also get a dd-MMM-yy string. Value getters return a fixed sample in design mode;
' otherwise they read the lookup through ?., so a missing teacher yields Nothing instead of an
' exception. Label, formatted and visibility getters each ask an overridable user hook first,
' keyed by the "TeacherID_<Field>" name, and fall back to built-in behaviour only when the hook
' declines. Formatted and visibility getters call the matching value getter, and none of these
' properties keeps its own field, so every read reflects the lookup's current contents.
Partial Public Class ExamRecordViewModel
#Region "UserCodeCheck booleans"

    ''' <summary>
    ''' Gets the Visible property for TeacherID.EWCRegistration category - youth support worker control
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_YouthSupportWorker_Visible() As Boolean
        Get
            ' The user hook decides first: Hide gives False, and Show or Notspecified give True.
            ' This registration-category flag has no value test and ignores ViewMode, so with no
            ' hook rule it is shown in Edit mode too. By contrast, the per-field flags further
            ' down hide empty fields when editing.
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_YouthSupportWorker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Any CheckVisibilityEnum value other than the three named members lands here and
                ' hides the control. A new enum member therefore defaults to hidden until a case
                ' is added for it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets the Visible property for TeacherID.EWCRegistration category - independent school learning support worker control
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependentSchoolLearningSupportWorker_Visible() As Boolean
        Get
            ' Same three-way mapping as the youth support worker flag. If the hook returns
            ' Notspecified while ViewMode is Edit, the result is still True, because this getter
            ' never checks ViewMode.
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_IndependentSchoolLearningSupportWorker")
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
    ''' Gets the Visible property for TeacherID.EWCRegistration category - work based learning practitioner control
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_WorkBasedLearningPractitioner_Visible() As Boolean
        Get
            ' Visibility depends only on the hook's answer. This getter never reads the work based
            ' learning practitioner value, so a blank or missing teacher does not hide this
            ' control.
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_WorkBasedLearningPractitioner")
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
    ''' Gets the Visible property for TeacherID.EWCRegistration category - fe teacher control
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_FETeacher_Visible() As Boolean
        Get
            ' The last of the four registration-category flags. Changing the Notspecified branch
            ' here would make this control behave differently from its three siblings above, which
            ' all treat Notspecified as shown.
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_FETeacher")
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
    ''' Gets the VSEditor property for TeacherID.SafeguardingTraining
    ''' </summary>
    ''' <value>Nullable(Of DateTime)</value>
    ''' <returns>Nullable(Of DateTime)</returns>
    <Core.VSEditor("tblTeacher", "SafeguardingTraining")>
    Public ReadOnly Property TeacherID_SafeguardingTraining() As Nullable(Of DateTime)
        Get
            ' In a designer there is no loaded record, so a fixed sample date is returned. This
            ' lets the formatted and visibility getters below produce a non-empty preview.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' The ?. operator returns Nothing when no teacher lookup is loaded. The Nullable(Of
            ' DateTime) then has no value, and both the formatted string and the Edit-mode
            ' visibility treat the field as empty.
            Return TeacherID_TeacherLK?.SafeguardingTraining
        End Get
    End Property

    ''' <summary>
    ''' Gets the 'Formatted' version of TeacherID.SafeguardingTraining as a string (dd-MMM-yy)
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public ReadOnly Property TeacherID_SafeguardingTraining_Formatted() As String
        Get
            ' Starting from an empty string means a field with no date formats to "" rather than
            ' to Nothing. Bound text controls then always receive a string.
            Dim val As String = ""
            ' The user hook may supply its own text for this key. When it returns True, val is
            ' returned exactly as it stands after the call, and the default date formatting is
            ' skipped.
            If UserGetFormattedValue("TeacherID_SafeguardingTraining", val) = False Then
                If TeacherID_SafeguardingTraining.HasValue = True Then
                    ' Passing the Nullable to String.Format boxes its underlying DateTime, so the
                    ' dd-MMM-yy pattern applies. For example, the design-mode sample 01-Jan-2000
                    ' becomes "01-Jan-00" under an English UI culture. The month abbreviation
                    ' follows CurrentUICulture, not CurrentCulture.
                    val = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_SafeguardingTraining)
                End If
            End If
            ' Returns either the hook's text, the formatted date, or "" when the hook declined and
            ' no date is stored.
            Return val
        End Get
    End Property

    ''' <summary>
    ''' Gets the UI Label for TeacherID.SafeguardingTraining
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public ReadOnly Property TeacherID_SafeguardingTraining_Label() As String
        Get
            Dim lang As String = ""
            ' The hook is keyed "TeacherID_SafeguardingTraining", but the language table is
            ' searched with the bare field name "SafeguardingTraining". A translation stored under
            ' that key is therefore shared with any other screen that uses the same field name,
            ' and "Safeguarding Training" is the fallback text.
            If UserGetLabelDsc("TeacherID_SafeguardingTraining", lang) = False Then lang = XperiosLanguage.GetLanguageString("SafeguardingTraining", "Safeguarding Training")
            Return lang
        End Get
    End Property
    ''' <summary>
    ''' Gets the Visible property for TeacherID.SafeguardingTraining
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    Public ReadOnly Property TeacherID_SafeguardingTraining_Visible() As Boolean
        Get
            ' An explicit Hide or Show from the hook always wins, whatever the mode or value. Only
            ' Notspecified falls through to the built-in rule below.
            Select Case UserCodeCheckVisibility("TeacherID_SafeguardingTraining")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Built-in rule: in Edit mode an empty date is hidden, and in any other mode
                    ' the control is shown even without a value. For example, Edit with no lookup
                    ' gives False, while a non-Edit mode with no lookup gives True.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Edit
                            ' Reads the value getter on every call, so visibility changes as soon
                            ' as the underlying lookup gets or loses a date. In design mode the
                            ' sample date makes this True.
                            If TeacherID_SafeguardingTraining.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' Reached only for enum values other than Hide, Show and Notspecified, which
                    ' produce False.
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Gets the VSEditor property for TeacherID.LastObservation
    ''' </summary>
    ''' <value>Nullable(Of DateTime)</value>
    ''' <returns>Nullable(Of DateTime)</returns>
    <Core.VSEditor("tblTeacher", "LastObservation")>
    Public ReadOnly Property TeacherID_LastObservation() As Nullable(Of DateTime)
        Get
            ' Fixed sample for the designer, so previews of the date and its formatted text are
            ' not blank.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Returns Nothing either when no teacher lookup is loaded or when the lookup's
            ' LastObservation itself has no value. Callers cannot tell these two cases apart.
            Return TeacherID_TeacherLK?.LastObservation
        End Get
    End Property

    ''' <summary>
    ''' Gets the 'Formatted' version of TeacherID.LastObservation as a string (dd-MMM-yy)
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public ReadOnly Property TeacherID_LastObservation_Formatted() As String
        Get
            Dim val As String = ""
            ' When the hook returns False, the text is built from TeacherID_LastObservation. That
            ' getter is read twice, once for HasValue and once for formatting, so both reads must
            ' see the same lookup.
            If UserGetFormattedValue("TeacherID_LastObservation", val) = False Then
                If TeacherID_LastObservation.HasValue = True Then
                    ' Same pattern and culture as the other dates. A value of 05-Mar-2024 formats
                    ' as "05-Mar-24" under an English UI culture, so the two-digit year drops the
                    ' century.
                    val = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_LastObservation)
                End If
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' Gets the UI Label for TeacherID.LastObservation
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public ReadOnly Property TeacherID_LastObservation_Label() As String
        Get
            Dim lang As String = ""
            ' The language lookup key is "LastObservation". It falls back to "Last Observation"
            ' when no translation is found.
            If UserGetLabelDsc("TeacherID_LastObservation", lang) = False Then lang = XperiosLanguage.GetLanguageString("LastObservation", "Last Observation")
            Return lang
        End Get
    End Property
    ''' <summary>
    ''' Gets the Visible property for TeacherID.LastObservation
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    Public ReadOnly Property TeacherID_LastObservation_Visible() As Boolean
        Get
            ' Same Hide/Show/Notspecified handling as the safeguarding training flag. The
            ' Edit-mode test checks only whether a date exists, not whether it is recent.
            Select Case UserCodeCheckVisibility("TeacherID_LastObservation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Edit
                            ' HasValue False covers both a missing teacher lookup and a stored
                            ' null date, and both hide the control while editing.
                            If TeacherID_LastObservation.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Gets the VSEditor property for TeacherID.NINumber (MaxLength:20)
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    <Core.VSEditor("tblTeacher", "NINumber", MaxLength:=20)>
    Public ReadOnly Property TeacherID_NINumber() As String
        Get
            ' String fields return a bracketed placeholder in design mode. This is non-empty, so
            ' the Edit-mode visibility test shows the control in the designer.
            If Bootstrapper.IsDesignMode Then Return "(NINumber Value)"
            ' Returns Nothing when no teacher lookup is loaded. The MaxLength of 20 in the
            ' attribute is metadata only, and this getter does not trim or check length.
            Return TeacherID_TeacherLK?.NINumber
        End Get
    End Property

    ''' <summary>
    ''' Gets the UI Label for TeacherID.NINumber
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public ReadOnly Property TeacherID_NINumber_Label() As String
        Get
            Dim lang As String = ""
            ' The default label text is the raw field name "NINumber", used whenever neither the
            ' hook nor the language table supplies one.
            If UserGetLabelDsc("TeacherID_NINumber", lang) = False Then lang = XperiosLanguage.GetLanguageString("NINumber", "NINumber")
            Return lang
        End Get
    End Property
    ''' <summary>
    ''' Gets the Visible property for TeacherID.NINumber
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    Public ReadOnly Property TeacherID_NINumber_Visible() As Boolean
        Get
            ' The hook's answer is checked before the mode or value. A Show rule keeps this
            ' control visible in Edit mode even when the number is blank.
            Select Case UserCodeCheckVisibility("TeacherID_NINumber")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Edit
                            ' Visual Basic string equality treats Nothing as equal to "".
                            ' Therefore both a missing lookup and a blank number hide the control
                            ' in Edit mode. A value of only spaces is not equal to "" and stays
                            ' visible.
                            If TeacherID_NINumber = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Gets the VSEditor property for TeacherID.JobRole
    ''' </summary>
    ''' <value>Nullable(Of Guid)</value>
    ''' <returns>Nullable(Of Guid)</returns>
    <Core.VSEditor("tblTeacher", "JobRole")>
    Public ReadOnly Property TeacherID_JobRole() As Nullable(Of Guid)
        Get
            ' Design mode returns a fixed parsed Guid wrapped in the Nullable, so HasValue is True
            ' and the designer shows the control in Edit mode.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Yields Nothing when no teacher lookup is loaded. JobRole is a Guid reference with no
            ' formatted counterpart in this file, so only the raw value, label and visibility are
            ' exposed.
            Return TeacherID_TeacherLK?.JobRole
        End Get
    End Property


    ''' <summary>
    ''' Gets the UI Label for TeacherID.JobRole
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public ReadOnly Property TeacherID_JobRole_Label() As String
        Get
            Dim lang As String = ""
            ' The language key "JobRole" falls back to the text "Job Role".
            If UserGetLabelDsc("TeacherID_JobRole", lang) = False Then lang = XperiosLanguage.GetLanguageString("JobRole", "Job Role")
            Return lang
        End Get
    End Property
    ''' <summary>
    ''' Gets the Visible property for TeacherID.JobRole
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    Public ReadOnly Property TeacherID_JobRole_Visible() As Boolean
        Get
            ' The user hook takes precedence. If it returns Notspecified, the decision moves to
            ' ViewMode and to whether a JobRole Guid is present.
            Select Case UserCodeCheckVisibility("TeacherID_JobRole")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Edit
                            ' Only the presence of a Guid is tested, not whether it matches any
                            ' known role. Any stored Guid, including one that refers to nothing,
                            ' keeps the control visible while editing.
                            If TeacherID_JobRole.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Gets the VSEditor property for TeacherID.LastObservation1
    ''' </summary>
    ''' <value>Nullable(Of DateTime)</value>
    ''' <returns>Nullable(Of DateTime)</returns>
    <Core.VSEditor("tblTeacher", "LastObservation1")>
    Public ReadOnly Property TeacherID_LastObservation1() As Nullable(Of DateTime)
        Get
            ' The same sample date as the other date fields, so all date previews in the designer
            ' show identical text.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Reads the separate LastObservation1 member of the lookup, which is independent of
            ' LastObservation above. Each has its own formatted, label and visibility getters
            ' keyed by its own name.
            Return TeacherID_TeacherLK?.LastObservation1
        End Get
    End Property

    ''' <summary>
    ''' Gets the 'Formatted' version of TeacherID.LastObservation1 as a string (dd-MMM-yy)
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public ReadOnly Property TeacherID_LastObservation1_Formatted() As String
        Get
            Dim val As String = ""
            ' The hook key "TeacherID_LastObservation1" is distinct from
            ' "TeacherID_LastObservation", so a hook rule written for one date does not apply to
            ' the other.
            If UserGetFormattedValue("TeacherID_LastObservation1", val) = False Then
                If TeacherID_LastObservation1.HasValue = True Then
                    ' Formats as dd-MMM-yy under CurrentUICulture. For example, 17-Oct-2023
                    ' becomes "17-Oct-23" under an English UI culture.
                    val = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_LastObservation1)
                End If
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' Gets the UI Label for TeacherID.LastObservation1
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public ReadOnly Property TeacherID_LastObservation1_Label() As String
        Get
            Dim lang As String = ""
            ' The fallback label "Last Observation 1" keeps the two observation dates
            ' distinguishable when no translation exists for the key "LastObservation1".
            If UserGetLabelDsc("TeacherID_LastObservation1", lang) = False Then lang = XperiosLanguage.GetLanguageString("LastObservation1", "Last Observation 1")
            Return lang
        End Get
    End Property
    ''' <summary>
    ''' Gets the Visible property for TeacherID.LastObservation1
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    Public ReadOnly Property TeacherID_LastObservation1_Visible() As Boolean
        Get
            ' Same rule as LastObservation: the hook decides first, then an Edit-mode check on
            ' whether this second date has a value.
            Select Case UserCodeCheckVisibility("TeacherID_LastObservation1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Edit
                            ' The result depends only on this date. A filled LastObservation does
                            ' not make LastObservation1 visible in Edit mode when this date is
                            ' empty.
                            If TeacherID_LastObservation1.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Gets the VSEditor property for TeacherID.SafeguardingNotes (MaxLength:255)
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    <Core.VSEditor("tblTeacher", "SafeguardingNotes", MaxLength:=255)>
    Public ReadOnly Property TeacherID_SafeguardingNotes() As String
        Get
            ' A non-empty placeholder means the designer preview in Edit mode shows the notes
            ' control.
            If Bootstrapper.IsDesignMode Then Return "(SafeguardingNotes Value)"
            ' The attribute's MaxLength of 255 is metadata only. This getter returns whatever
            ' string the lookup holds, or Nothing with no lookup.
            Return TeacherID_TeacherLK?.SafeguardingNotes
        End Get
    End Property

    ''' <summary>
    ''' Gets the UI Label for TeacherID.SafeguardingNotes
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public ReadOnly Property TeacherID_SafeguardingNotes_Label() As String
        Get
            Dim lang As String = ""
            ' The language key "SafeguardingNotes" falls back to "Safeguarding Notes".
            If UserGetLabelDsc("TeacherID_SafeguardingNotes", lang) = False Then lang = XperiosLanguage.GetLanguageString("SafeguardingNotes", "Safeguarding Notes")
            Return lang
        End Get
    End Property
    ''' <summary>
    ''' Gets the Visible property for TeacherID.SafeguardingNotes
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    Public ReadOnly Property TeacherID_SafeguardingNotes_Visible() As Boolean
        Get
            ' Hook first. Hide and Show bypass the empty-notes test entirely.
            Select Case UserCodeCheckVisibility("TeacherID_SafeguardingNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Edit
                            ' Nothing and "" both count as empty here, by Visual Basic string
                            ' comparison, so empty notes are hidden only while ViewMode is Edit.
                            If TeacherID_SafeguardingNotes = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Gets the VSEditor property for TeacherID.ObservationNotes (MaxLength:1000)
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    <Core.VSEditor("tblTeacher", "ObservationNotes", MaxLength:=1000)>
    Public ReadOnly Property TeacherID_ObservationNotes() As String
        Get
            ' The attribute allows up to 1000 characters for this field, the largest limit in this
            ' file. The getter itself returns the stored text unchanged.
            If Bootstrapper.IsDesignMode Then Return "(ObservationNotes Value)"
            ' Returns Nothing when no teacher lookup is present. The visibility getter below
            ' treats that the same as blank notes.
            Return TeacherID_TeacherLK?.ObservationNotes
        End Get
    End Property

    ''' <summary>
    ''' Gets the UI Label for TeacherID.ObservationNotes
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public ReadOnly Property TeacherID_ObservationNotes_Label() As String
        Get
            Dim lang As String = ""
            ' The language key "ObservationNotes" falls back to "Observation Notes".
            If UserGetLabelDsc("TeacherID_ObservationNotes", lang) = False Then lang = XperiosLanguage.GetLanguageString("ObservationNotes", "Observation Notes")
            Return lang
        End Get
    End Property
    ''' <summary>
    ''' Gets the Visible property for TeacherID.ObservationNotes
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    Public ReadOnly Property TeacherID_ObservationNotes_Visible() As Boolean
        Get
            ' Follows the same order as the other text fields: hook decision, then ViewMode, then
            ' an emptiness test on the notes.
            Select Case UserCodeCheckVisibility("TeacherID_ObservationNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Edit
                            ' Blank observation notes are hidden when editing. In every other mode
                            ' the control stays visible, even if the notes are blank.
                            If TeacherID_ObservationNotes = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Gets the VSEditor property for TeacherID.PLIExpires
    ''' </summary>
    ''' <value>Nullable(Of DateTime)</value>
    ''' <returns>Nullable(Of DateTime)</returns>
    <Core.VSEditor("tblTeacher", "PLIExpires")>
    Public ReadOnly Property TeacherID_PLIExpires() As Nullable(Of DateTime)
        Get
            ' The design-mode sample date keeps the formatted getter and Edit-mode visibility
            ' non-empty in previews.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Passes the lookup's PLIExpires through unchanged. No comparison with today's date is
            ' made here, so an expired date is returned like any other.
            Return TeacherID_TeacherLK?.PLIExpires
        End Get
    End Property

    ''' <summary>
    ''' Gets the 'Formatted' version of TeacherID.PLIExpires as a string (dd-MMM-yy)
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public ReadOnly Property TeacherID_PLIExpires_Formatted() As String
        Get
            Dim val As String = ""
            ' A hook returning True can replace the dd-MMM-yy text entirely for this field, for
            ' example with a custom wording, and the default formatting is then skipped.
            If UserGetFormattedValue("TeacherID_PLIExpires", val) = False Then
                If TeacherID_PLIExpires.HasValue = True Then
                    ' Uses the same pattern as every other date in this file. Changing it here
                    ' alone would make this date render differently from its siblings.
                    val = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_PLIExpires)
                End If
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' Gets the UI Label for TeacherID.PLIExpires
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public ReadOnly Property TeacherID_PLIExpires_Label() As String
        Get
            Dim lang As String = ""
            ' The fallback label is the raw field name "PLIExpires", without spacing, when the
            ' language table has no "PLIExpires" entry.
            If UserGetLabelDsc("TeacherID_PLIExpires", lang) = False Then lang = XperiosLanguage.GetLanguageString("PLIExpires", "PLIExpires")
            Return lang
        End Get
    End Property
    ''' <summary>
    ''' Gets the Visible property for TeacherID.PLIExpires
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    Public ReadOnly Property TeacherID_PLIExpires_Visible() As Boolean
        Get
            ' The hook's Hide or Show wins. Otherwise only an Edit-mode view with no expiry date
            ' hides the control.
            Select Case UserCodeCheckVisibility("TeacherID_PLIExpires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Edit
                            ' HasValue False, from either a null date or a missing lookup, hides
                            ' the control while editing.
                            If TeacherID_PLIExpires.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Gets the VSEditor property for TeacherID.PLINotes (MaxLength:255)
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    <Core.VSEditor("tblTeacher", "PLINotes", MaxLength:=255)>
    Public ReadOnly Property TeacherID_PLINotes() As String
        Get
            ' The placeholder text is non-empty, so the designer shows this control in every mode.
            If Bootstrapper.IsDesignMode Then Return "(PLINotes Value)"
            ' Nothing is returned when no teacher lookup is loaded. The 255 limit in the attribute
            ' is not applied by this getter.
            Return TeacherID_TeacherLK?.PLINotes
        End Get
    End Property

    ''' <summary>
    ''' Gets the UI Label for TeacherID.PLINotes
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public ReadOnly Property TeacherID_PLINotes_Label() As String
        Get
            Dim lang As String = ""
            ' The fallback label "PLINotes" is shown verbatim when no translation is found for
            ' that key.
            If UserGetLabelDsc("TeacherID_PLINotes", lang) = False Then lang = XperiosLanguage.GetLanguageString("PLINotes", "PLINotes")
            Return lang
        End Get
    End Property
    ''' <summary>
    ''' Gets the Visible property for TeacherID.PLINotes
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    Public ReadOnly Property TeacherID_PLINotes_Visible() As Boolean
        Get
            ' Hook first, then the Edit-mode emptiness test used by all string fields in this
            ' file.
            Select Case UserCodeCheckVisibility("TeacherID_PLINotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Edit
                            ' An empty or missing note hides the control in Edit mode. A note of
                            ' only whitespace is not equal to "" and remains visible.
                            If TeacherID_PLINotes = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Gets the VSEditor property for TeacherID.EmergencyContactName (MaxLength:100)
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    <Core.VSEditor("tblTeacher", "EmergencyContactName", MaxLength:=100)>
    Public ReadOnly Property TeacherID_EmergencyContactName() As String
        Get
            ' The design-mode placeholder makes the contact name visible in designer previews.
            If Bootstrapper.IsDesignMode Then Return "(EmergencyContactName Value)"
            ' Returns Nothing when no teacher lookup is loaded. The 100-character MaxLength is
            ' attribute metadata only.
            Return TeacherID_TeacherLK?.EmergencyContactName
        End Get
    End Property

    ''' <summary>
    ''' Gets the UI Label for TeacherID.EmergencyContactName
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public ReadOnly Property TeacherID_EmergencyContactName_Label() As String
        Get
            Dim lang As String = ""
            ' The language key "EmergencyContactName" falls back to "Emergency Contact Name".
            If UserGetLabelDsc("TeacherID_EmergencyContactName", lang) = False Then lang = XperiosLanguage.GetLanguageString("EmergencyContactName", "Emergency Contact Name")
            Return lang
        End Get
    End Property
    ''' <summary>
    ''' Gets the Visible property for TeacherID.EmergencyContactName
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    Public ReadOnly Property TeacherID_EmergencyContactName_Visible() As Boolean
        Get
            ' Each emergency-contact field has its own hook key, so a rule can hide one field
            ' without affecting the others.
            Select Case UserCodeCheckVisibility("TeacherID_EmergencyContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Edit
                            ' Hidden in Edit mode when the name is Nothing or "". This is
                            ' evaluated independently of the contact phone and email below.
                            If TeacherID_EmergencyContactName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Gets the VSEditor property for TeacherID.EmergencyContactTelNo (MaxLength:20)
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    <Core.VSEditor("tblTeacher", "EmergencyContactTelNo", MaxLength:=20)>
    Public ReadOnly Property TeacherID_EmergencyContactTelNo() As String
        Get
            ' A non-empty placeholder keeps this control visible in the designer.
            If Bootstrapper.IsDesignMode Then Return "(EmergencyContactTelNo Value)"
            ' Returns the stored text as it is, with no phone-number validation or formatting.
            ' Returns Nothing without a lookup.
            Return TeacherID_TeacherLK?.EmergencyContactTelNo
        End Get
    End Property

    ''' <summary>
    ''' Gets the UI Label for TeacherID.EmergencyContactTelNo
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public ReadOnly Property TeacherID_EmergencyContactTelNo_Label() As String
        Get
            Dim lang As String = ""
            ' The language key "EmergencyContactTelNo" falls back to "Emergency Contact Tel No".
            If UserGetLabelDsc("TeacherID_EmergencyContactTelNo", lang) = False Then lang = XperiosLanguage.GetLanguageString("EmergencyContactTelNo", "Emergency Contact Tel No")
            Return lang
        End Get
    End Property
    ''' <summary>
    ''' Gets the Visible property for TeacherID.EmergencyContactTelNo
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    Public ReadOnly Property TeacherID_EmergencyContactTelNo_Visible() As Boolean
        Get
            ' Hook first. Show keeps an empty phone field visible while editing.
            Select Case UserCodeCheckVisibility("TeacherID_EmergencyContactTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Edit
                            ' In Edit mode, Nothing or "" hides the control, while any non-empty
                            ' text, even spaces, shows it.
                            If TeacherID_EmergencyContactTelNo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Gets the VSEditor property for TeacherID.EmergencyContactEmail (MaxLength:100)
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    <Core.VSEditor("tblTeacher", "EmergencyContactEmail", MaxLength:=100)>
    Public ReadOnly Property TeacherID_EmergencyContactEmail() As String
        Get
            ' The design-mode placeholder keeps the email control visible in previews.
            If Bootstrapper.IsDesignMode Then Return "(EmergencyContactEmail Value)"
            ' Returns the stored text without any format check, or Nothing when there is no
            ' lookup.
            Return TeacherID_TeacherLK?.EmergencyContactEmail
        End Get
    End Property

    ''' <summary>
    ''' Gets the UI Label for TeacherID.EmergencyContactEmail
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public ReadOnly Property TeacherID_EmergencyContactEmail_Label() As String
        Get
            Dim lang As String = ""
            ' The language key "EmergencyContactEmail" falls back to "Emergency Contact Email".
            If UserGetLabelDsc("TeacherID_EmergencyContactEmail", lang) = False Then lang = XperiosLanguage.GetLanguageString("EmergencyContactEmail", "Emergency Contact Email")
            Return lang
        End Get
    End Property
    ''' <summary>
    ''' Gets the Visible property for TeacherID.EmergencyContactEmail
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    Public ReadOnly Property TeacherID_EmergencyContactEmail_Visible() As Boolean
        Get
            ' Follows the same decision order as the other emergency-contact fields: hook
            ' decision, then ViewMode, then the emptiness test.
            Select Case UserCodeCheckVisibility("TeacherID_EmergencyContactEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Edit
                            ' The control is hidden in Edit mode only when the email is Nothing or
                            ' "".
                            If TeacherID_EmergencyContactEmail = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Gets the UI Label for TeacherID.Archive
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public ReadOnly Property TeacherID_Archive_Label() As String
        Get
            ' Only a label and a visibility flag are exposed for Archive here, with no value
            ' getter. The language key "Archive" also serves as its fallback text.
            Dim lang As String = ""
            If UserGetLabelDsc("TeacherID_Archive", lang) = False Then lang = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return lang
        End Get
    End Property
    ''' <summary>
    ''' Gets the Visible property for TeacherID.Archive
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    Public ReadOnly Property TeacherID_Archive_Visible() As Boolean
        Get
            ' Hook first. Unlike the other per-field flags, no value is tested when the hook gives
            ' no rule.
            Select Case UserCodeCheckVisibility("TeacherID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only a Case Else exists, so Notspecified gives True in every ViewMode, Edit
                    ' included.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Gets the VSEditor property for TeacherID.Title (MaxLength:10)
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    <Core.VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property TeacherID_Title() As String
        Get
            ' The attribute names tblContact rather than tblTeacher, but the value is still read
            ' from the same TeacherID_TeacherLK lookup. The 10-character limit is metadata only.
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            ' Returns Nothing when no lookup is loaded, and the Edit-mode visibility test then
            ' hides the title.
            Return TeacherID_TeacherLK?.Title
        End Get
    End Property

    ''' <summary>
    ''' Gets the UI Label for TeacherID.Title
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public ReadOnly Property TeacherID_Title_Label() As String
        Get
            Dim lang As String = ""
            ' The language key "Title" also serves as the fallback text.
            If UserGetLabelDsc("TeacherID_Title", lang) = False Then lang = XperiosLanguage.GetLanguageString("Title", "Title")
            Return lang
        End Get
    End Property
    ''' <summary>
    ''' Gets the Visible property for TeacherID.Title
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    Public ReadOnly Property TeacherID_Title_Visible() As Boolean
        Get
            ' Hook first, then the Edit-mode emptiness test on the title.
            Select Case UserCodeCheckVisibility("TeacherID_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Edit
                            ' An empty or missing title is hidden when editing and shown in all
                            ' other modes.
                            If TeacherID_Title = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Gets the VSEditor property for TeacherID.FirstName (MaxLength:30)
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    <Core.VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property TeacherID_FirstName() As String
        Get
            ' The placeholder is returned only in the designer. At run time the lookup's FirstName
            ' is used.
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            ' Attribute metadata points to tblContact with a 30-character limit. The value itself
            ' comes from the teacher lookup, or is Nothing without one.
            Return TeacherID_TeacherLK?.FirstName
        End Get
    End Property

    ''' <summary>
    ''' Gets the UI Label for TeacherID.FirstName
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public ReadOnly Property TeacherID_FirstName_Label() As String
        Get
            Dim lang As String = ""
            ' The language key "FirstName" falls back to "First Name".
            If UserGetLabelDsc("TeacherID_FirstName", lang) = False Then lang = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Return lang
        End Get
    End Property
    ''' <summary>
    ''' Gets the Visible property for TeacherID.FirstName
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    Public ReadOnly Property TeacherID_FirstName_Visible() As Boolean
        Get
            ' Hook first. The Show and Hide rules ignore whether a first name exists.
            Select Case UserCodeCheckVisibility("TeacherID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Edit
                            ' Nothing and "" both hide the first name while editing, by Visual
                            ' Basic string comparison.
                            If TeacherID_FirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Gets the VSEditor property for TeacherID.LastName (MaxLength:30)
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    <Core.VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property TeacherID_LastName() As String
        Get
            ' The design-mode placeholder keeps the last-name control visible in previews.
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            ' Read from the teacher lookup even though the attribute names tblContact. Returns
            ' Nothing when no lookup is loaded.
            Return TeacherID_TeacherLK?.LastName
        End Get
    End Property

    ''' <summary>
    ''' Gets the UI Label for TeacherID.LastName
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public ReadOnly Property TeacherID_LastName_Label() As String
        Get
            Dim lang As String = ""
            ' The language key "LastName" falls back to "Last Name".
            If UserGetLabelDsc("TeacherID_LastName", lang) = False Then lang = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Return lang
        End Get
    End Property
    ''' <summary>
    ''' Gets the Visible property for TeacherID.LastName
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    Public ReadOnly Property TeacherID_LastName_Visible() As Boolean
        Get
            ' Same decision order as FirstName, but with its own hook key, so the two name fields
            ' can be hidden independently.
            Select Case UserCodeCheckVisibility("TeacherID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Edit
                            ' The last name is hidden while editing when it is Nothing or "", and
                            ' is shown otherwise.
                            If TeacherID_LastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Gets the VSEditor property for TeacherID.Email (MaxLength:100)
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    <Core.VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property TeacherID_Email() As String
        Get
            ' A non-empty placeholder is returned only in design mode.
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            ' Read from the teacher lookup with no format check. The 100-character limit in the
            ' attribute is not enforced here.
            Return TeacherID_TeacherLK?.Email
        End Get
    End Property

    ''' <summary>
    ''' Gets the UI Label for TeacherID.Email
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public ReadOnly Property TeacherID_Email_Label() As String
        Get
            Dim lang As String = ""
            ' The language key "Email" also serves as the fallback text. A translation under that
            ' key is shared with any other field named Email.
            If UserGetLabelDsc("TeacherID_Email", lang) = False Then lang = XperiosLanguage.GetLanguageString("Email", "Email")
            Return lang
        End Get
    End Property
    ''' <summary>
    ''' Gets the Visible property for TeacherID.Email
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    Public ReadOnly Property TeacherID_Email_Visible() As Boolean
        Get
            ' Hook first. Only Notspecified falls through to the mode and value test.
            Select Case UserCodeCheckVisibility("TeacherID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Edit
                            ' In Edit mode, an empty or missing email hides the control. Any other
                            ' mode shows it regardless of value.
                            If TeacherID_Email = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Gets the VSEditor property for TeacherID.WorkEmail (MaxLength:100)
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    <Core.VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property TeacherID_WorkEmail() As String
        Get
            ' The design-mode placeholder text is non-empty. At run time the value comes from the
            ' teacher lookup.
            If Bootstrapper.IsDesignMode Then Return "(WorkEmail Value)"
            ' Returns the lookup's WorkEmail, kept separate from Email above, or Nothing when no
            ' lookup is loaded.
            Return TeacherID_TeacherLK?.WorkEmail
        End Get
    End Property

    ''' <summary>
    ''' Gets the UI Label for TeacherID.WorkEmail
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public ReadOnly Property TeacherID_WorkEmail_Label() As String
        Get
            Dim lang As String = ""
            ' The language key "WorkEmail" falls back to "Work Email". Only the value and label of
            ' WorkEmail appear in this region.
            If UserGetLabelDsc("TeacherID_WorkEmail", lang) = False Then lang = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            Return lang
        End Get
    End Property
#End Region
End Class
