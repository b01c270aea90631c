' Exposes read-only details of the event's primary teacher, taken from the
' PrimaryTeacherID_TeacherLK lookup object, as bindable properties. Each value property reads
' through a null-conditional access, so a missing teacher yields Nothing or zero, and it returns a
' fixed placeholder when Bootstrapper.IsDesignMode is set. The _Label, _Formatted and _Visible
' companions first ask a per-field user hook, keyed by the field-name string, and fall back to
' built-in behaviour only when that hook returns False. The default visibility rule hides empty
' values in View mode and shows them in every other mode. These getters keep no state of their own
' and recompute from the lookup object and ViewMode on each read.
Imports System.Threading
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class EventViewModel
    Implements IPupilActivityParentViewModel, IActivityServiceViewModel

#Region "tblTeacher"

    ''' <summary>
    ''' The attribute ties the property to the tblTeacher column of the same name, with a
    ''' 255-character limit. The property has no setter, so the teacher's notes can be read here but
    ''' not edited.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckNotes", MaxLength:=255)>
    Public ReadOnly Property PrimaryTeacherID_DBSCheckNotes As String
        Get
            ' In design mode, the literal text lets a layout show a sample value without loading a
            ' teacher record.
            If Bootstrapper.IsDesignMode Then Return "(DBSCheckNotes Value)"
            ' If there is no teacher lookup object, the null-conditional gives Nothing rather than
            ' throwing, and the visibility rule below treats that Nothing as empty.
            Return PrimaryTeacherID_TeacherLK?.DBSCheckNotes
        End Get
    End Property

    ''' <summary>
    ''' Label text is resolved in two tiers: a user-supplied description for this exact field key
    ''' wins, and otherwise the language table is asked for the generic column key, with the English
    ''' text as its default.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_DBSCheckNotes_Label As String
        Get
            Dim sTmp As String = ""
            ' The key must match the property name string, including the PrimaryTeacherID_ prefix.
            ' Renaming the property without updating this string silently drops any user-defined
            ' label.
            If UserGetLabelDsc("PrimaryTeacherID_DBSCheckNotes", sTmp) Then Return sTmp
            ' The language key is the bare column name, without the prefix, so this label is
            ' shared with any other screen that asks for the same key.
            Return XperiosLanguage.GetLanguageString("DBSCheckNotes", "DBSCheck Notes")
        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided in three ways. An explicit Hide or Show from the user hook is final.
    ''' Notspecified applies the built-in rule. Any other value returned by the hook falls through
    ''' to False.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_DBSCheckNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_DBSCheckNotes")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                ' The built-in rule only hides a field in read-only View mode, so that edit-style
                ' modes still offer the field even when it is blank.
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewMode_Enum.View Then
                        ' In VB, comparing Nothing with "" gives True, so both a missing teacher
                        ' and an empty notes string hide the field here.
                        If PrimaryTeacherID_DBSCheckNotes = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' This line is reached only when the hook returns a value that none of the three cases
            ' match.
            Return False
        End Get
    End Property


    ''' <summary>
    ''' This Date? value comes from the teacher's EWC registration expiry. It is Nothing when either
    ''' the teacher or the date is absent.
    ''' </summary>
    <VSEditor("tblTeacher", "EWCRegistrationExpires")>
    Public ReadOnly Property PrimaryTeacherID_EWCRegistrationExpires As Date?
        Get
            ' The design-mode placeholder is a string literal that VB converts to a Date when it
            ' is returned as Date?.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return PrimaryTeacherID_TeacherLK?.EWCRegistrationExpires
        End Get
    End Property


    ''' <summary>
    ''' The formatted text resolves in three steps: a user formatting hook, then a built-in date
    ''' pattern, then an empty string when there is no date.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_EWCRegistrationExpires_Formatted As String
        Get
            Dim sTmp As String = ""
            ' When the hook returns True, whatever it left in sTmp is used as the display text,
            ' and the built-in pattern is skipped entirely.
            If UserGetFormattedValue("PrimaryTeacherID_EWCRegistrationExpires", sTmp) Then Return sTmp
            ' The pattern gives a two-digit day, an abbreviated month name and a two-digit year.
            ' The month name comes from the current UI culture, not the formatting culture, so it
            ' follows the user's interface language.
            If PrimaryTeacherID_EWCRegistrationExpires.HasValue Then Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PrimaryTeacherID_EWCRegistrationExpires)
            ' sTmp is still "" here because the hook returned False and no date was present, so a
            ' missing expiry shows as blank rather than as a default date.
            Return sTmp
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_EWCRegistrationExpires_Label As String
        Get
            Dim sTmp As String = ""
            If UserGetLabelDsc("PrimaryTeacherID_EWCRegistrationExpires", sTmp) Then Return sTmp
            Return XperiosLanguage.GetLanguageString("EWCRegistrationExpires", "EWCRegistration Expires")
        End Get
    End Property

    ''' <summary>
    ''' The visibility follows the same rule as the notes field, except that emptiness is tested
    ''' with HasValue instead of a string comparison.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_EWCRegistrationExpires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_EWCRegistrationExpires")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewMode_Enum.View Then
                        ' A Nothing date hides the field in View mode. This also covers a missing
                        ' teacher, because the null-conditional read yields Nothing.
                        If Not PrimaryTeacherID_EWCRegistrationExpires.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' The category is a bit-flag Integer, where several categories can be set in one value. The
    ''' per-flag properties below only decide visibility for each flag.
    ''' </summary>
    <VSEditor("tblTeacher", "EWCRegistrationCategory")>
    Public ReadOnly Property PrimaryTeacherID_EWCRegistrationCategory As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 0
            ' If(..., 0) turns a missing teacher or a null column into 0, so callers always get a
            ' plain Integer and never Nothing.
            Return If(PrimaryTeacherID_TeacherLK?.EWCRegistrationCategory, 0)
        End Get
    End Property


    ''' <summary>
    ''' The display text is built by testing each flag bit in turn and joining the names of the set
    ''' flags with " And ".
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_EWCRegistrationCategory_Formatted As String
        Get
            Dim sTmp As String = ""
            ' A True return from the user hook replaces the whole flag decoding, so custom text is
            ' never combined with the built-in names.
            If UserGetFormattedValue("PrimaryTeacherID_EWCRegistrationCategory", sTmp) Then Return sTmp
            ' Flags are tested in the order written here, not in numeric order, and the output
            ' follows that same sequence. Reordering these blocks changes the displayed text.
            If (PrimaryTeacherID_EWCRegistrationCategory And 0) <> 0 Then
                If sTmp <> "" Then sTmp += " And "
                sTmp += "None"
            End If
            ' Example: for a value of 9, which is 1 + 8, this block gives "SchoolTeacher" and the
            ' final block appends " And FE Teacher". A value of 0 sets no bits, so the result
            ' stays "".
            If (PrimaryTeacherID_EWCRegistrationCategory And 1) <> 0 Then
                If sTmp <> "" Then sTmp += " And "
                sTmp += "SchoolTeacher"
            End If
            ' The separator is added only when sTmp already holds a name, so a single flag never
            ' gets a leading " And ". This relies on sTmp starting empty whenever the hook returns
            ' False.
            If (PrimaryTeacherID_EWCRegistrationCategory And 1024) <> 0 Then
                If sTmp <> "" Then sTmp += " And "
                sTmp += "Independent Special Post-16 Institution Learning Support Worker"
            End If
            If (PrimaryTeacherID_EWCRegistrationCategory And 128) <> 0 Then
                If sTmp <> "" Then sTmp += " And "
                sTmp += "Youth Worker"
            End If
            If (PrimaryTeacherID_EWCRegistrationCategory And 16) <> 0 Then
                If sTmp <> "" Then sTmp += " And "
                sTmp += "Principals and senior leaders in further education"
            End If
            If (PrimaryTeacherID_EWCRegistrationCategory And 2) <> 0 Then
                If sTmp <> "" Then sTmp += " And "
                sTmp += "IndependantSchoolTeacher"
            End If
            If (PrimaryTeacherID_EWCRegistrationCategory And 2048) <> 0 Then
                If sTmp <> "" Then sTmp += " And "
                sTmp += "FE Learning Support Worker"
            End If
            If (PrimaryTeacherID_EWCRegistrationCategory And 256) <> 0 Then
                If sTmp <> "" Then sTmp += " And "
                sTmp += "School Learning Support Worker"
            End If
            If (PrimaryTeacherID_EWCRegistrationCategory And 32) <> 0 Then
                If sTmp <> "" Then sTmp += " And "
                sTmp += "Adult learning practitioners"
            End If
            If (PrimaryTeacherID_EWCRegistrationCategory And 4) <> 0 Then
                If sTmp <> "" Then sTmp += " And "
                sTmp += "Independent Special Post-16 Institution Teacher"
            End If
            If (PrimaryTeacherID_EWCRegistrationCategory And 4096) <> 0 Then
                If sTmp <> "" Then sTmp += " And "
                sTmp += "Youth Support Worker"
            End If
            If (PrimaryTeacherID_EWCRegistrationCategory And 512) <> 0 Then
                If sTmp <> "" Then sTmp += " And "
                sTmp += "Independent School Learning Support Worker"
            End If
            If (PrimaryTeacherID_EWCRegistrationCategory And 64) <> 0 Then
                If sTmp <> "" Then sTmp += " And "
                sTmp += "Work Based Learning Practitioner"
            End If
            If (PrimaryTeacherID_EWCRegistrationCategory And 8) <> 0 Then
                If sTmp <> "" Then sTmp += " And "
                sTmp += "FE Teacher"
            End If
            ' If no tested bit matches, for example when the value is 0, the empty string is
            ' returned.
            Return sTmp
        End Get
    End Property


    Public ReadOnly Property PrimaryTeacherID_EWCRegistrationCategory_Label As String
        Get
            Dim sTmp As String = ""
            If UserGetLabelDsc("PrimaryTeacherID_EWCRegistrationCategory", sTmp) Then Return sTmp
            Return XperiosLanguage.GetLanguageString("EWCRegistrationCategory", "EWCRegistration Category")
        End Get
    End Property

    ''' <summary>
    ''' In View mode, the built-in rule treats the value 0 as empty, which covers both "no flags
    ''' set" and "no teacher". Any non-zero value, even one with only untested bits set, keeps the
    ''' field visible.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_EWCRegistrationCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_EWCRegistrationCategory")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewMode_Enum.View Then
                        ' Testing against 0 rather than against individual bits means the field is
                        ' shown whenever any bit is set.
                        If PrimaryTeacherID_EWCRegistrationCategory = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The per-flag visibility properties consult only the user hook. Unlike the field-level rules,
    ''' they ignore ViewMode and the current value, so each flag is shown unless the hook explicitly
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_EWCRegistrationCategory_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_EWCRegistrationCategory_None")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Notspecified shows the option, so by default every flag option is visible.
                    Return True
            End Select
            ' This line is reached only for a hook result other than Hide, Show or Notspecified.
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Each flag's hook key is the field key plus a suffix. The suffix does not always equal the
    ''' display text, for example PrincipalsAndSeniorLeadersInFE and IndependantSchoolTeacher, so
    ''' use the exact key when adding user rules.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_EWCRegistrationCategory_SchoolTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_EWCRegistrationCategory_SchoolTeacher")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property PrimaryTeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionLearningSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionLearningSupportWorker")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property PrimaryTeacherID_EWCRegistrationCategory_YouthWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_EWCRegistrationCategory_YouthWorker")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property PrimaryTeacherID_EWCRegistrationCategory_PrincipalsAndSeniorLeadersInFE_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_EWCRegistrationCategory_PrincipalsAndSeniorLeadersInFE")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property PrimaryTeacherID_EWCRegistrationCategory_IndependantSchoolTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_EWCRegistrationCategory_IndependantSchoolTeacher")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property PrimaryTeacherID_EWCRegistrationCategory_FELearningSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_EWCRegistrationCategory_FELearningSupportWorker")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property PrimaryTeacherID_EWCRegistrationCategory_SchoolLearningSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_EWCRegistrationCategory_SchoolLearningSupportWorker")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property PrimaryTeacherID_EWCRegistrationCategory_AdultLearningPractitioners_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_EWCRegistrationCategory_AdultLearningPractitioners")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property PrimaryTeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionTeacher")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property PrimaryTeacherID_EWCRegistrationCategory_YouthSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_EWCRegistrationCategory_YouthSupportWorker")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property PrimaryTeacherID_EWCRegistrationCategory_IndependentSchoolLearningSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_EWCRegistrationCategory_IndependentSchoolLearningSupportWorker")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property PrimaryTeacherID_EWCRegistrationCategory_WorkBasedLearningPractitioner_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_EWCRegistrationCategory_WorkBasedLearningPractitioner")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property PrimaryTeacherID_EWCRegistrationCategory_FETeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_EWCRegistrationCategory_FETeacher")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' The safeguarding training value is a nullable date read from the teacher lookup. It follows
    ''' the same null and design-mode handling as the registration expiry.
    ''' </summary>
    <VSEditor("tblTeacher", "SafeguardingTraining")>
    Public ReadOnly Property PrimaryTeacherID_SafeguardingTraining As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return PrimaryTeacherID_TeacherLK?.SafeguardingTraining
        End Get
    End Property


    ''' <summary>
    ''' This uses the same three-step formatting as the other dates: hook text, then the UI-culture
    ''' day-month-year pattern, then "" when there is no date.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_SafeguardingTraining_Formatted As String
        Get
            Dim sTmp As String = ""
            If UserGetFormattedValue("PrimaryTeacherID_SafeguardingTraining", sTmp) Then Return sTmp
            If PrimaryTeacherID_SafeguardingTraining.HasValue Then Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PrimaryTeacherID_SafeguardingTraining)
            Return sTmp
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_SafeguardingTraining_Label As String
        Get
            Dim sTmp As String = ""
            If UserGetLabelDsc("PrimaryTeacherID_SafeguardingTraining", sTmp) Then Return sTmp
            Return XperiosLanguage.GetLanguageString("SafeguardingTraining", "Safeguarding Training")
        End Get
    End Property

    ''' <summary>
    ''' When the hook leaves this unspecified, the field is hidden only in View mode and only when
    ''' the date is Nothing.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_SafeguardingTraining_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_SafeguardingTraining")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewMode_Enum.View Then
                        If Not PrimaryTeacherID_SafeguardingTraining.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' LastObservation is another nullable teacher date, and its value, format, label and
    ''' visibility properties follow the same pattern as the other dates.
    ''' </summary>
    <VSEditor("tblTeacher", "LastObservation")>
    Public ReadOnly Property PrimaryTeacherID_LastObservation As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return PrimaryTeacherID_TeacherLK?.LastObservation
        End Get
    End Property


    ''' <summary>
    ''' The formatting hook key and the property name must stay identical for a user override to
    ''' apply.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_LastObservation_Formatted As String
        Get
            Dim sTmp As String = ""
            If UserGetFormattedValue("PrimaryTeacherID_LastObservation", sTmp) Then Return sTmp
            If PrimaryTeacherID_LastObservation.HasValue Then Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PrimaryTeacherID_LastObservation)
            Return sTmp
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_LastObservation_Label As String
        Get
            Dim sTmp As String = ""
            If UserGetLabelDsc("PrimaryTeacherID_LastObservation", sTmp) Then Return sTmp
            Return XperiosLanguage.GetLanguageString("LastObservation", "Last Observation")
        End Get
    End Property

    ''' <summary>
    ''' When the date is absent in View mode the field is hidden. Any other mode shows it, so the
    ''' value can be seen even when it is empty.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_LastObservation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_LastObservation")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewMode_Enum.View Then
                        If Not PrimaryTeacherID_LastObservation.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' The attribute sets a 20-character column limit. In design mode the getter returns
    ''' placeholder text rather than real data.
    ''' </summary>
    <VSEditor("tblTeacher", "NINumber", MaxLength:=20)>
    Public ReadOnly Property PrimaryTeacherID_NINumber As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(NINumber Value)"
            ' The value is passed through exactly as stored. Nothing is trimmed or reformatted
            ' here, and there is no _Formatted companion for this field.
            Return PrimaryTeacherID_TeacherLK?.NINumber
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_NINumber_Label As String
        Get
            Dim sTmp As String = ""
            If UserGetLabelDsc("PrimaryTeacherID_NINumber", sTmp) Then Return sTmp
            Return XperiosLanguage.GetLanguageString("NINumber", "NINumber")
        End Get
    End Property

    ''' <summary>
    ''' Visibility uses the string emptiness test, so both Nothing and "" hide this field in View
    ''' mode.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_NINumber_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_NINumber")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewMode_Enum.View Then
                        If PrimaryTeacherID_NINumber = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' JobRole is a nullable Guid taken from the teacher record. This partial exposes only the raw
    ''' identifier, with no lookup to readable text.
    ''' </summary>
    <VSEditor("tblTeacher", "JobRole")>
    Public ReadOnly Property PrimaryTeacherID_JobRole As Guid?
        Get
            ' In design mode, the all-zero Guid is parsed from its text form so that the property
            ' returns a non-Nothing value.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A missing teacher or an unset role both give Nothing, and the visibility rule below
            ' treats that as empty.
            Return PrimaryTeacherID_TeacherLK?.JobRole
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_JobRole_Label As String
        Get
            Dim sTmp As String = ""
            If UserGetLabelDsc("PrimaryTeacherID_JobRole", sTmp) Then Return sTmp
            Return XperiosLanguage.GetLanguageString("JobRole", "Job Role")
        End Get
    End Property

    ''' <summary>
    ''' HasValue is the emptiness test here, so an all-zero Guid still counts as present and stays
    ''' visible.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_JobRole_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_JobRole")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewMode_Enum.View Then
                        If Not PrimaryTeacherID_JobRole.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' LastObservation1 is a second observation date column. Its properties behave exactly like
    ''' those for LastObservation.
    ''' </summary>
    <VSEditor("tblTeacher", "LastObservation1")>
    Public ReadOnly Property PrimaryTeacherID_LastObservation1 As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return PrimaryTeacherID_TeacherLK?.LastObservation1
        End Get
    End Property


    ''' <summary>
    ''' Its formatting falls back to the same UI-culture pattern, and returns "" when the date is
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_LastObservation1_Formatted As String
        Get
            Dim sTmp As String = ""
            If UserGetFormattedValue("PrimaryTeacherID_LastObservation1", sTmp) Then Return sTmp
            If PrimaryTeacherID_LastObservation1.HasValue Then Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PrimaryTeacherID_LastObservation1)
            Return sTmp
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_LastObservation1_Label As String
        Get
            Dim sTmp As String = ""
            If UserGetLabelDsc("PrimaryTeacherID_LastObservation1", sTmp) Then Return sTmp
            Return XperiosLanguage.GetLanguageString("LastObservation1", "Last Observation 1")
        End Get
    End Property

    ''' <summary>
    ''' The hook key includes the trailing 1. Sharing a key with LastObservation would make user
    ''' rules apply to the wrong field.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_LastObservation1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_LastObservation1")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewMode_Enum.View Then
                        If Not PrimaryTeacherID_LastObservation1.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Safeguarding notes are free text with a 255-character limit, read-only through this view
    ''' model.
    ''' </summary>
    <VSEditor("tblTeacher", "SafeguardingNotes", MaxLength:=255)>
    Public ReadOnly Property PrimaryTeacherID_SafeguardingNotes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SafeguardingNotes Value)"
            Return PrimaryTeacherID_TeacherLK?.SafeguardingNotes
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_SafeguardingNotes_Label As String
        Get
            Dim sTmp As String = ""
            If UserGetLabelDsc("PrimaryTeacherID_SafeguardingNotes", sTmp) Then Return sTmp
            Return XperiosLanguage.GetLanguageString("SafeguardingNotes", "Safeguarding Notes")
        End Get
    End Property

    ''' <summary>
    ''' A Hide or Show from the user hook is final. Otherwise, empty notes are hidden only while
    ''' ViewMode is View.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_SafeguardingNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID_SafeguardingNotes")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewMode_Enum.View Then
                        ' Because the string comparison treats Nothing as "", a teacher record
                        ' with no notes hides the field exactly as blank notes do.
                        If PrimaryTeacherID_SafeguardingNotes = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Observation notes allow up to 1000 characters. As with the other text fields, design mode
    ''' returns placeholder text instead of reading the lookup object.
    ''' </summary>
    <VSEditor("tblTeacher", "ObservationNotes", MaxLength:=1000)>
    Public ReadOnly Property PrimaryTeacherID_ObservationNotes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ObservationNotes Value)"
            Return PrimaryTeacherID_TeacherLK?.ObservationNotes
        End Get
    End Property

    ''' <summary>
    ''' The label resolves the same way as the other labels: the user description for the full field
    ''' key first, then the language table entry for the bare column name.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_ObservationNotes_Label As String
        Get
            Dim sTmp As String = ""
            If UserGetLabelDsc("PrimaryTeacherID_ObservationNotes", sTmp) Then Return sTmp
            Return XperiosLanguage.GetLanguageString("ObservationNotes", "Observation Notes")
        End Get
    End Property

#End Region

End Class
