' Exposes read-only display data for a teacher record reached through TeacherID_TeacherLK: field
' values, their labels, formatted dates and visibility flags for binding. Each field follows the
' same path: the value property reads one member of the lookup, the label property asks the
' UserGetLabelDsc hook and then falls back to the language table, and the visibility property asks
' UserCodeCheckVisibility before applying its own ViewMode rule. The string key passed to each
' hook is the property name without its _Label, _Formatted or _Visible suffix, so renaming a
' property means changing that key too. Options of the EWC registration category have visibility
' flags only, decided by the hook alone.
Imports Tortenix.Xperios.Core

Partial Public Class RequestConnectionViewModel

    ''' <summary>
    ''' Property Label for TeacherID_EWCRegistrationCategory
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_Label As String
        Get
            ' The result starts empty so that it is never Nothing, whichever branch runs.
            Dim res As String = ""
            ' UserGetLabelDsc is asked first with the field key; only when it reports False is the
            ' language lookup used. When it reports True, whatever text is in res at that point is
            ' returned unchanged, even if that is still the empty starting value.
            If Not UserGetLabelDsc("TeacherID_EWCRegistrationCategory", res) Then
                ' The language key is the bare column name without the TeacherID_ prefix, while
                ' the hook key keeps the prefix, so the two lookups use different keys for the
                ' same field.
                res = XperiosLanguage.GetLanguageString("EWCRegistrationCategory", "EWCRegistration Category")
            End If
            Return res
        End Get
    End Property
    ''' <summary>
    ''' Property Visibility for TeacherID_EWCRegistrationCategory
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_Visible As Boolean
        Get
            ' Visibility is a two-level decision: an explicit Hide or Show from
            ' UserCodeCheckVisibility wins outright, and only Notspecified falls through to this
            ' property's own rule.
            Select Case Me.UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode an unset category is hidden, so read-only screens skip it. In
                    ' any other ViewMode the field is always shown so that it can be filled in.
                    If Me.ViewMode = Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.View Then
                        ' A category equal to 0 counts as unset here; any other value keeps the
                        ' field visible in View mode.
                        If Me.TeacherID_EWCRegistrationCategory = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                ' Any enum value other than the three handled above hides the field, so a new
                ' CheckVisibilityEnum member defaults to hidden until it is handled here.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of one option within the EWC registration category choice. Unlike the field-level
    ''' flags, option flags ignore ViewMode and the current value, so with no hook decision
    ''' (Notspecified) the option is shown.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_None_Visible As Boolean
        Get
            ' The key is the field key plus an underscore and the option name, which lets the hook
            ' hide single options while leaving the field itself visible.
            Select Case Me.UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified shows the option in every ViewMode, so only the hook can hide
                    ' it.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the other options: only an explicit Hide from the hook, or an unknown enum
    ''' value, removes it.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_SchoolTeacher_Visible As Boolean
        Get
            ' The option key must match the option name exactly, since the hook receives nothing
            ' else to tell options apart.
            Select Case Me.UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_SchoolTeacher")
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
    ''' Shown unless the hook returns Hide or an unrecognised value.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionLearningSupportWorker_Visible As Boolean
        Get
            ' The option name in this key is long; any change to it must be made in the hook's key
            ' table as well, or the hook will answer Notspecified and the option will stay
            ' visible.
            Select Case Me.UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionLearningSupportWorker")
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
    ''' Option flag; the same Hide/Show/Notspecified mapping as its siblings.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_YouthWorker_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_YouthWorker")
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
    ''' Option flag for this category value, shown by default.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_PrincipalsAndSeniorLeadersInFE_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_PrincipalsAndSeniorLeadersInFE")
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
    ''' The key keeps the spelling "Independant" as written; the hook has to match it character for
    ''' character, not the spelling used in other keys.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependantSchoolTeacher_Visible As Boolean
        Get
            ' The hook is called on each read of the property; nothing is stored between reads.
            Select Case Me.UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_IndependantSchoolTeacher")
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
    ''' Option flag; Notspecified yields True in both View and edit modes.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_FELearningSupportWorker_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_FELearningSupportWorker")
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
    ''' Option flag following the same mapping.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_SchoolLearningSupportWorker_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_SchoolLearningSupportWorker")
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
    ''' Option flag following the same mapping.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_AdultLearningPractitioners_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_AdultLearningPractitioners")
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
    ''' Option flag following the same mapping.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionTeacher_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionTeacher")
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
    ''' Option flag following the same mapping.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_YouthSupportWorker_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_YouthSupportWorker")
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
    ''' Option flag following the same mapping.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependentSchoolLearningSupportWorker_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_IndependentSchoolLearningSupportWorker")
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
    ''' Option flag following the same mapping.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_WorkBasedLearningPractitioner_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_WorkBasedLearningPractitioner")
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
    ''' Last option flag of the category; the same mapping as the others.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_FETeacher_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_FETeacher")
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
    ''' Date read straight from the linked teacher record. It is nullable, so a missing lookup
    ''' record and an empty column give the same Nothing. The VSEditor attribute carries the table
    ''' and column names as strings.
    ''' </summary>
    <VSEditor("tblTeacher", "SafeguardingTraining")>
    Public ReadOnly Property TeacherID_SafeguardingTraining As Date?
        Get
            ' In design mode a fixed date is returned and TeacherID_TeacherLK is never touched, so
            ' the lookup does not have to exist at design time.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' The null-conditional read yields Nothing when TeacherID_TeacherLK is Nothing,
                ' instead of throwing.
                Return Me.TeacherID_TeacherLK?.SafeguardingTraining
            End If

        End Get
    End Property
    ''' <summary>
    ''' Property formatted value for TeacherID_SafeguardingTraining
    ''' </summary>
    Public ReadOnly Property TeacherID_SafeguardingTraining_Formatted() As String
        Get
            ' The empty default is what callers get when there is no date and the hook does not
            ' supply a text.
            Dim res As String = ""
            ' UserGetFormattedValue may supply the text; when it reports True, the default
            ' dd-MMM-yy formatting below is skipped entirely.
            If Not UserGetFormattedValue("TeacherID_SafeguardingTraining", res) Then
                ' Without a date the result stays empty rather than a formatted default date.
                If Me.TeacherID_SafeguardingTraining IsNot Nothing Then
                    ' The format gives a two-digit day, the abbreviated month name and a two-digit
                    ' year. The month abbreviation comes from CurrentUICulture, not
                    ' CurrentCulture, so it follows the UI language. The nullable value boxes to
                    ' its inner Date, so the custom format applies.
                    res = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_SafeguardingTraining)
                End If
            End If
            Return res
        End Get
    End Property
    ''' <summary>
    ''' Property Label for TeacherID_SafeguardingTraining
    ''' </summary>
    Public ReadOnly Property TeacherID_SafeguardingTraining_Label As String
        Get
            Dim res As String = ""
            ' Hook first, then the language table, with the same key split as the other labels.
            If Not UserGetLabelDsc("TeacherID_SafeguardingTraining", res) Then
                res = XperiosLanguage.GetLanguageString("SafeguardingTraining", "Safeguarding Training")
            End If
            Return res
        End Get
    End Property
    ''' <summary>
    ''' Property Visibility for TeacherID_SafeguardingTraining
    ''' </summary>
    Public ReadOnly Property TeacherID_SafeguardingTraining_Visible As Boolean
        Get
            ' Same two-level rule as the other field flags, here keyed on the safeguarding
            ' training date.
            Select Case Me.UserCodeCheckVisibility("TeacherID_SafeguardingTraining")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an empty date hides the field. In design mode the fixed
                        ' date is never Nothing, so the field always shows there.
                        If Me.TeacherID_SafeguardingTraining Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date read from the teacher lookup, with the same design-mode branch as the other
    ''' date fields.
    ''' </summary>
    <VSEditor("tblTeacher", "LastObservation")>
    Public ReadOnly Property TeacherID_LastObservation As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Nothing when no teacher record is linked.
                Return Me.TeacherID_TeacherLK?.LastObservation
            End If

        End Get
    End Property
    ''' <summary>
    ''' Property formatted value for TeacherID_LastObservation
    ''' </summary>
    Public ReadOnly Property TeacherID_LastObservation_Formatted() As String
        Get
            Dim res As String = ""
            ' The override hook is keyed with the full property prefix TeacherID_LastObservation.
            If Not UserGetFormattedValue("TeacherID_LastObservation", res) Then
                If Me.TeacherID_LastObservation IsNot Nothing Then
                    ' Same culture-aware dd-MMM-yy rendering as the other date fields; any change
                    ' to the pattern must be made in each date property separately.
                    res = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_LastObservation)
                End If
            End If
            Return res
        End Get
    End Property
    ''' <summary>
    ''' Property Label for TeacherID_LastObservation
    ''' </summary>
    Public ReadOnly Property TeacherID_LastObservation_Label As String
        Get
            Dim res As String = ""
            ' Falls back to the language key LastObservation when the hook does not supply a
            ' label.
            If Not UserGetLabelDsc("TeacherID_LastObservation", res) Then
                res = XperiosLanguage.GetLanguageString("LastObservation", "Last Observation")
            End If
            Return res
        End Get
    End Property
    ''' <summary>
    ''' Property Visibility for TeacherID_LastObservation
    ''' </summary>
    Public ReadOnly Property TeacherID_LastObservation_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_LastObservation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.View Then
                        ' A missing observation date hides the field in View mode only.
                        If Me.TeacherID_LastObservation Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Text field read from the teacher lookup. MaxLength in the attribute is 20 here; this
    ''' property does not check length itself, since it only reads.
    ''' </summary>
    <VSEditor("tblTeacher", "NINumber", MaxLength:=20)>
    Public ReadOnly Property TeacherID_NINumber As String
        Get
            ' A fixed text is returned in design mode, so the View-mode visibility test below sees
            ' a non-empty value there.
            If Bootstrapper.IsDesignMode Then
                Return "(NINumber Value)"
            Else
                ' Nothing when TeacherID_TeacherLK is Nothing, which the visibility check treats
                ' the same as an empty string.
                Return Me.TeacherID_TeacherLK?.NINumber
            End If

        End Get
    End Property
    ''' <summary>
    ''' Property Label for TeacherID_NINumber
    ''' </summary>
    Public ReadOnly Property TeacherID_NINumber_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("TeacherID_NINumber", res) Then
                ' The fallback text equals the key here, so no spaced wording is supplied.
                res = XperiosLanguage.GetLanguageString("NINumber", "NINumber")
            End If
            Return res
        End Get
    End Property
    ''' <summary>
    ''' Property Visibility for TeacherID_NINumber
    ''' </summary>
    Public ReadOnly Property TeacherID_NINumber_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_NINumber")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.View Then
                        ' In VB a Nothing string compares equal to "", so both a missing lookup
                        ' record and an empty column hide the field in View mode.
                        If Me.TeacherID_NINumber = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid taken from the teacher record. Only the identifier is exposed here; no display
    ''' text for it is built in this class.
    ''' </summary>
    <VSEditor("tblTeacher", "JobRole")>
    Public ReadOnly Property TeacherID_JobRole As Guid?
        Get
            ' The design-mode branch parses a fixed Guid string instead of reading the lookup.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The null-conditional read lifts the result to Guid?, so it is Nothing when there
                ' is no lookup record.
                Return Me.TeacherID_TeacherLK?.JobRole
            End If

        End Get
    End Property
    ''' <summary>
    ''' Property Label for TeacherID_JobRole
    ''' </summary>
    Public ReadOnly Property TeacherID_JobRole_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("TeacherID_JobRole", res) Then
                ' The language key is JobRole; the hook key keeps the TeacherID_ prefix.
                res = XperiosLanguage.GetLanguageString("JobRole", "Job Role")
            End If
            Return res
        End Get
    End Property
    ''' <summary>
    ''' Property Visibility for TeacherID_JobRole
    ''' </summary>
    Public ReadOnly Property TeacherID_JobRole_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_JobRole")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.View Then
                        ' Visibility tests the nullable Guid for Nothing only; any Guid that is
                        ' present, whatever its value, keeps the field visible in View mode.
                        If Me.TeacherID_JobRole Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A second observation date column, handled the same way as LastObservation but with its own
    ''' keys everywhere.
    ''' </summary>
    <VSEditor("tblTeacher", "LastObservation1")>
    Public ReadOnly Property TeacherID_LastObservation1 As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Reads the LastObservation1 member of the lookup, not LastObservation.
                Return Me.TeacherID_TeacherLK?.LastObservation1
            End If

        End Get
    End Property
    ''' <summary>
    ''' Property formatted value for TeacherID_LastObservation1
    ''' </summary>
    Public ReadOnly Property TeacherID_LastObservation1_Formatted() As String
        Get
            Dim res As String = ""
            If Not UserGetFormattedValue("TeacherID_LastObservation1", res) Then
                ' The key LastObservation1 must stay distinct from LastObservation, or hook
                ' overrides meant for one would apply to the other.
                If Me.TeacherID_LastObservation1 IsNot Nothing Then
                    res = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_LastObservation1)
                End If
            End If
            Return res
        End Get
    End Property
    ''' <summary>
    ''' Property Label for TeacherID_LastObservation1
    ''' </summary>
    Public ReadOnly Property TeacherID_LastObservation1_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("TeacherID_LastObservation1", res) Then
                ' The fallback text spaces out the trailing digit as "Last Observation 1".
                res = XperiosLanguage.GetLanguageString("LastObservation1", "Last Observation 1")
            End If
            Return res
        End Get
    End Property
    ''' <summary>
    ''' Property Visibility for TeacherID_LastObservation1
    ''' </summary>
    Public ReadOnly Property TeacherID_LastObservation1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_LastObservation1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a missing second observation date hides only this field,
                        ' independent of the first date's flag.
                        If Me.TeacherID_LastObservation1 Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free-text notes with a MaxLength of 255 in the attribute.
    ''' </summary>
    <VSEditor("tblTeacher", "SafeguardingNotes", MaxLength:=255)>
    Public ReadOnly Property TeacherID_SafeguardingNotes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SafeguardingNotes Value)"
            Else
                ' The text is returned as stored; it is neither trimmed nor cut to MaxLength here.
                Return Me.TeacherID_TeacherLK?.SafeguardingNotes
            End If

        End Get
    End Property
    ''' <summary>
    ''' Property Label for TeacherID_SafeguardingNotes
    ''' </summary>
    Public ReadOnly Property TeacherID_SafeguardingNotes_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("TeacherID_SafeguardingNotes", res) Then
                ' Hook label first, otherwise the language text for SafeguardingNotes.
                res = XperiosLanguage.GetLanguageString("SafeguardingNotes", "Safeguarding Notes")
            End If
            Return res
        End Get
    End Property
    ''' <summary>
    ''' Property Visibility for TeacherID_SafeguardingNotes
    ''' </summary>
    Public ReadOnly Property TeacherID_SafeguardingNotes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_SafeguardingNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.View Then
                        ' Empty or Nothing notes are hidden in View mode; notes made only of
                        ' spaces are not equal to "" and stay visible.
                        If Me.TeacherID_SafeguardingNotes = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Longer free-text notes, with a MaxLength of 1000 in the attribute.
    ''' </summary>
    <VSEditor("tblTeacher", "ObservationNotes", MaxLength:=1000)>
    Public ReadOnly Property TeacherID_ObservationNotes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ObservationNotes Value)"
            Else
                ' Nothing when the teacher record is absent, giving an empty-looking field rather
                ' than an exception.
                Return Me.TeacherID_TeacherLK?.ObservationNotes
            End If

        End Get
    End Property
    ''' <summary>
    ''' Property Label for TeacherID_ObservationNotes
    ''' </summary>
    Public ReadOnly Property TeacherID_ObservationNotes_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("TeacherID_ObservationNotes", res) Then
                ' Falls back to the language key ObservationNotes.
                res = XperiosLanguage.GetLanguageString("ObservationNotes", "Observation Notes")
            End If
            Return res
        End Get
    End Property
    ''' <summary>
    ''' Property Visibility for TeacherID_ObservationNotes
    ''' </summary>
    Public ReadOnly Property TeacherID_ObservationNotes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_ObservationNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.View Then
                        ' The same empty-string test as the other text fields: Nothing and "" both
                        ' hide it in View mode.
                        If Me.TeacherID_ObservationNotes = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable expiry date from the teacher record; the same design-mode branch as the other
    ''' dates.
    ''' </summary>
    <VSEditor("tblTeacher", "PLIExpires")>
    Public ReadOnly Property TeacherID_PLIExpires As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Nothing when no lookup record exists or the column is empty.
                Return Me.TeacherID_TeacherLK?.PLIExpires
            End If

        End Get
    End Property
    ''' <summary>
    ''' Property formatted value for TeacherID_PLIExpires
    ''' </summary>
    Public ReadOnly Property TeacherID_PLIExpires_Formatted() As String
        Get
            Dim res As String = ""
            ' The hook may supply the expiry text; otherwise a date, when present, is formatted
            ' below.
            If Not UserGetFormattedValue("TeacherID_PLIExpires", res) Then
                If Me.TeacherID_PLIExpires IsNot Nothing Then
                    ' Same dd-MMM-yy rendering under CurrentUICulture as the other date fields.
                    res = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_PLIExpires)
                End If
            End If
            Return res
        End Get
    End Property
    ''' <summary>
    ''' Property Label for TeacherID_PLIExpires
    ''' </summary>
    Public ReadOnly Property TeacherID_PLIExpires_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("TeacherID_PLIExpires", res) Then
                ' The fallback text equals the key PLIExpires unchanged.
                res = XperiosLanguage.GetLanguageString("PLIExpires", "PLIExpires")
            End If
            Return res
        End Get
    End Property
    ''' <summary>
    ''' Property Visibility for TeacherID_PLIExpires
    ''' </summary>
    Public ReadOnly Property TeacherID_PLIExpires_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_PLIExpires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode the field is hidden when there is no expiry date.
                        If Me.TeacherID_PLIExpires Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Notes text with a MaxLength of 255 in the attribute.
    ''' </summary>
    <VSEditor("tblTeacher", "PLINotes", MaxLength:=255)>
    Public ReadOnly Property TeacherID_PLINotes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PLINotes Value)"
            Else
                ' Read-only pass-through of the lookup member.
                Return Me.TeacherID_TeacherLK?.PLINotes
            End If

        End Get
    End Property
    ''' <summary>
    ''' Property Label for TeacherID_PLINotes
    ''' </summary>
    Public ReadOnly Property TeacherID_PLINotes_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("TeacherID_PLINotes", res) Then
                ' The fallback text equals the key PLINotes.
                res = XperiosLanguage.GetLanguageString("PLINotes", "PLINotes")
            End If
            Return res
        End Get
    End Property
    ''' <summary>
    ''' Property Visibility for TeacherID_PLINotes
    ''' </summary>
    Public ReadOnly Property TeacherID_PLINotes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_PLINotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and "" both hide the notes in View mode.
                        If Me.TeacherID_PLINotes = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Contact name text with a MaxLength of 100 in the attribute.
    ''' </summary>
    <VSEditor("tblTeacher", "EmergencyContactName", MaxLength:=100)>
    Public ReadOnly Property TeacherID_EmergencyContactName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EmergencyContactName Value)"
            Else
                ' Nothing when TeacherID_TeacherLK is Nothing.
                Return Me.TeacherID_TeacherLK?.EmergencyContactName
            End If

        End Get
    End Property
    ''' <summary>
    ''' Property Label for TeacherID_EmergencyContactName
    ''' </summary>
    Public ReadOnly Property TeacherID_EmergencyContactName_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("TeacherID_EmergencyContactName", res) Then
                ' Hook label first, then the language key EmergencyContactName.
                res = XperiosLanguage.GetLanguageString("EmergencyContactName", "Emergency Contact Name")
            End If
            Return res
        End Get
    End Property
    ''' <summary>
    ''' Property Visibility for TeacherID_EmergencyContactName
    ''' </summary>
    Public ReadOnly Property TeacherID_EmergencyContactName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_EmergencyContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode when empty or Nothing; always shown in other modes
                        ' unless the hook hides it.
                        If Me.TeacherID_EmergencyContactName = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Telephone text with a MaxLength of 20 in the attribute; it is returned as stored, with no
    ''' reformatting.
    ''' </summary>
    <VSEditor("tblTeacher", "EmergencyContactTelNo", MaxLength:=20)>
    Public ReadOnly Property TeacherID_EmergencyContactTelNo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EmergencyContactTelNo Value)"
            Else
                ' Nothing when no teacher record is linked.
                Return Me.TeacherID_TeacherLK?.EmergencyContactTelNo
            End If

        End Get
    End Property
    ''' <summary>
    ''' Property Label for TeacherID_EmergencyContactTelNo
    ''' </summary>
    Public ReadOnly Property TeacherID_EmergencyContactTelNo_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("TeacherID_EmergencyContactTelNo", res) Then
                ' Falls back to the language key EmergencyContactTelNo.
                res = XperiosLanguage.GetLanguageString("EmergencyContactTelNo", "Emergency Contact Tel No")
            End If
            Return res
        End Get
    End Property
    ''' <summary>
    ''' Property Visibility for TeacherID_EmergencyContactTelNo
    ''' </summary>
    Public ReadOnly Property TeacherID_EmergencyContactTelNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_EmergencyContactTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.View Then
                        ' The same empty-string rule as the other contact fields.
                        If Me.TeacherID_EmergencyContactTelNo = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Email text with a MaxLength of 100 in the attribute; no format check is made here.
    ''' </summary>
    <VSEditor("tblTeacher", "EmergencyContactEmail", MaxLength:=100)>
    Public ReadOnly Property TeacherID_EmergencyContactEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EmergencyContactEmail Value)"
            Else
                ' Nothing when the lookup is absent.
                Return Me.TeacherID_TeacherLK?.EmergencyContactEmail
            End If

        End Get
    End Property
    ''' <summary>
    ''' Property Label for TeacherID_EmergencyContactEmail
    ''' </summary>
    Public ReadOnly Property TeacherID_EmergencyContactEmail_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("TeacherID_EmergencyContactEmail", res) Then
                ' Hook label first, then the language key EmergencyContactEmail.
                res = XperiosLanguage.GetLanguageString("EmergencyContactEmail", "Emergency Contact Email")
            End If
            Return res
        End Get
    End Property
    ''' <summary>
    ''' Property Visibility for TeacherID_EmergencyContactEmail
    ''' </summary>
    Public ReadOnly Property TeacherID_EmergencyContactEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_EmergencyContactEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode when empty or Nothing.
                        If Me.TeacherID_EmergencyContactEmail = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Property Label for TeacherID_Archive
    ''' </summary>
    Public ReadOnly Property TeacherID_Archive_Label As String
        Get
            ' Only the label for Archive is built here: the same hook-then-language path, with the
            ' key TeacherID_Archive for the hook and Archive for the language table.
            Dim res As String = ""
            If Not UserGetLabelDsc("TeacherID_Archive", res) Then
                res = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return res
        End Get
    End Property

End Class
