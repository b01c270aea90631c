' Exposes read-only, display-ready views of fields on the teacher record linked to a pay claim.
' Every value is read through TeacherID_TeacherLK with the null-conditional operator, so a missing
' teacher yields Nothing or 0 rather than an exception. Most fields follow one pattern: a value
' getter that returns a fixed value in design mode, an optional _Formatted string, a _Label
' caption and a _Visible flag. The formatting, label and visibility getters first ask a user hook
' keyed by the property name, and fall back to built-in defaults only when that hook declines. No
' state is kept here, so each getter recomputes from the lookup and ViewMode on every read.
Imports Tortenix.Xperios.Core

Partial Public Class TeacherPayClaimViewModel
    Inherits ListModifyItemBaseViewModel
#Region "Properties - TeacherID"


    ''' <summary>
    ''' The expiry date comes straight from the linked teacher. The ?. operator stops the member
    ''' access when TeacherID_TeacherLK is Nothing, so the result is then Nothing. The _Formatted
    ''' and _Visible getters below both treat that case as an empty value.
    ''' </summary>
    <VSEditor("tblTeacher", "EWCRegistrationExpires")>
    Public ReadOnly Property TeacherID_EWCRegistrationExpires As Date?
        Get
            ' In design mode this returns a fixed date before TeacherID_TeacherLK is read, so the
            ' lookup is never evaluated there.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return TeacherID_TeacherLK?.EWCRegistrationExpires
        End Get
    End Property
    ''' <summary>
    ''' Builds the display text for the date. It returns an empty string when there is no date and
    ''' the user hook supplies nothing, so callers can bind it without a null check.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationExpires_Formatted As String
        Get
            Dim frmt As String = ""
            ' The user hook gets the first say, keyed by the full property name. The default date
            ' format is applied only when the hook returns False; when it returns True, frmt is
            ' returned as the hook left it.
            If UserGetFormattedValue("TeacherID_EWCRegistrationExpires", frmt) = False Then
                If TeacherID_EWCRegistrationExpires.HasValue Then
                    ' The dd-MMM-yy pattern gives a two-digit day, the month abbreviation taken
                    ' from the current UI culture (not CurrentCulture), and a two-digit year. A
                    ' null date skips this step, so the result stays empty.
                    frmt = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_EWCRegistrationExpires)
                End If
            End If
            Return (frmt)
        End Get
    End Property
    ''' <summary>
    ''' The caption is resolved in two steps. A True result from UserGetLabelDsc keeps whatever
    ''' caption the hook produced. Otherwise XperiosLanguage is asked with the short key
    ''' EWCRegistrationExpires and a default caption. Note that this key has no TeacherID_ prefix,
    ''' unlike the hook key.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationExpires_Label As String
        Get
            Dim Caption As String = ""
            If UserGetLabelDsc("TeacherID_EWCRegistrationExpires", Caption) = False Then
                Caption = XperiosLanguage.GetLanguageString("EWCRegistrationExpires", "EWCRegistration Expires")
            End If
            Return (Caption)
        End Get
    End Property
    ''' <summary>
    ''' Visibility is decided in three tiers: the user hook, then the view mode, then whether the
    ''' value is present.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationExpires_Visible As Boolean
        Get
            ' Hide and Show from UserCodeCheckVisibility are final. Notspecified falls through to
            ' the data-driven rule below, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationExpires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In DataView the field is shown only when the date has a value, which
                    ' includes the case where no teacher is linked. In every other ViewMode it is
                    ' shown even when empty.
                    If ViewMode = Core.TortenixCoreEnums.ViewModeEnum.DataView Then
                        If TeacherID_EWCRegistrationExpires.HasValue = False Then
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
    ''' The category is a bit-flag Integer. If(..., 0) turns a missing teacher into 0, so callers
    ''' never see Nothing, and 0 means no flag is set.
    ''' </summary>
    <VSEditor("tblTeacher", "EWCRegistrationCategory")>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory As Integer
        Get
            ' Design mode returns 0, which the _Visible getter below treats as empty in DataView.
            If Bootstrapper.IsDesignMode Then Return 0
            Return If(TeacherID_TeacherLK?.EWCRegistrationCategory, 0)
        End Get
    End Property
    ''' <summary>
    ''' Builds one name for each recognised set bit, joined with " And ". Names appear in the order
    ''' the checks are written, not in ascending bit order. For example, 10 (8 + 2) gives
    ''' "IndependantSchoolTeacher And FE Teacher", and 1025 (1 + 1024) gives "SchoolTeacher And
    ''' Independent Special Post-16 Institution Learning Support Worker". A value of 0 leaves the
    ''' string empty.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_Formatted As String
        Get
            Dim frmt As String = ""
            If UserGetFormattedValue("TeacherID_EWCRegistrationCategory", frmt) = False Then
                If (TeacherID_EWCRegistrationCategory And 0) <> 0 Then
                    ' The separator is added only once frmt already holds a name, so a single flag
                    ' yields just its name with no leading " And ".
                    If frmt <> "" Then frmt = frmt & " And "
                    frmt = frmt & "None"
                End If
                ' Each test masks one bit and is independent of the others, so any combination of
                ' flags can appear together in the output.
                If (TeacherID_EWCRegistrationCategory And 1) <> 0 Then
                    If frmt <> "" Then frmt = frmt & " And "
                    frmt = frmt & "SchoolTeacher"
                End If
                ' 1024 is tested right after 1 and before 128 and 16. Reordering these blocks
                ' changes the order of names in the displayed text.
                If (TeacherID_EWCRegistrationCategory And 1024) <> 0 Then
                    If frmt <> "" Then frmt = frmt & " And "
                    frmt = frmt & "Independent Special Post-16 Institution Learning Support Worker"
                End If
                If (TeacherID_EWCRegistrationCategory And 128) <> 0 Then
                    If frmt <> "" Then frmt = frmt & " And "
                    frmt = frmt & "Youth Worker"
                End If
                If (TeacherID_EWCRegistrationCategory And 16) <> 0 Then
                    If frmt <> "" Then frmt = frmt & " And "
                    frmt = frmt & "Principals and senior leaders in further education"
                End If
                If (TeacherID_EWCRegistrationCategory And 2) <> 0 Then
                    If frmt <> "" Then frmt = frmt & " And "
                    frmt = frmt & "IndependantSchoolTeacher"
                End If
                If (TeacherID_EWCRegistrationCategory And 2048) <> 0 Then
                    If frmt <> "" Then frmt = frmt & " And "
                    frmt = frmt & "FE Learning Support Worker"
                End If
                If (TeacherID_EWCRegistrationCategory And 256) <> 0 Then
                    If frmt <> "" Then frmt = frmt & " And "
                    frmt = frmt & "School Learning Support Worker"
                End If
                If (TeacherID_EWCRegistrationCategory And 32) <> 0 Then
                    If frmt <> "" Then frmt = frmt & " And "
                    frmt = frmt & "Adult learning practitioners"
                End If
                If (TeacherID_EWCRegistrationCategory And 4) <> 0 Then
                    If frmt <> "" Then frmt = frmt & " And "
                    frmt = frmt & "Independent Special Post-16 Institution Teacher"
                End If
                ' 4096 is the highest bit tested. Bits not tested here, such as 8192, add nothing
                ' to the text.
                If (TeacherID_EWCRegistrationCategory And 4096) <> 0 Then
                    If frmt <> "" Then frmt = frmt & " And "
                    frmt = frmt & "Youth Support Worker"
                End If
                If (TeacherID_EWCRegistrationCategory And 512) <> 0 Then
                    If frmt <> "" Then frmt = frmt & " And "
                    frmt = frmt & "Independent School Learning Support Worker"
                End If
                If (TeacherID_EWCRegistrationCategory And 64) <> 0 Then
                    If frmt <> "" Then frmt = frmt & " And "
                    frmt = frmt & "Work Based Learning Practitioner"
                End If
                ' 8 is the last test, so "FE Teacher" always ends the list when that bit is set.
                If (TeacherID_EWCRegistrationCategory And 8) <> 0 Then
                    If frmt <> "" Then frmt = frmt & " And "
                    frmt = frmt & "FE Teacher"
                End If
            End If
            ' Reached with the hook's value when UserGetFormattedValue returned True, or with the
            ' joined names otherwise.
            Return (frmt)
        End Get
    End Property
    ''' <summary>
    ''' This follows the same hook-then-language fallback as the other labels, with the key
    ''' EWCRegistrationCategory.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_Label As String
        Get
            Dim Caption As String = ""
            If UserGetLabelDsc("TeacherID_EWCRegistrationCategory", Caption) = False Then
                Caption = XperiosLanguage.GetLanguageString("EWCRegistrationCategory", "EWCRegistration Category")
            End If
            Return (Caption)
        End Get
    End Property
    ''' <summary>
    ''' This is the same three-tier rule as the date fields, but emptiness here is tested as the
    ''' integer being zero rather than a missing date.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Core.TortenixCoreEnums.ViewModeEnum.DataView Then
                        ' Zero means no flag bit is set. It also covers a missing teacher, because
                        ' the value getter maps Nothing to 0.
                        If TeacherID_EWCRegistrationCategory = 0 Then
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
    ''' Per-flag visibility ignores both ViewMode and the stored value. The option is shown unless
    ''' the hook returns Hide or an unrecognised enum value. The hook key is the category property
    ''' name plus a flag suffix.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_None")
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
    ''' Same rule as the other flag options: only a Hide (or unrecognised) result from the hook
    ''' removes this option, whether or not bit 1 is set.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_SchoolTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_SchoolTeacher")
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
    ''' The hook key drops the hyphen and spaces of the display name, so an override must use this
    ''' exact key to take effect.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionLearningSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionLearningSupportWorker")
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
    ''' Shown by default whatever the stored category; only the hook can hide it.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_YouthWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_YouthWorker")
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
    ''' The key suffix is PrincipalsAndSeniorLeadersInFE, which is shorter than the displayed name
    ''' for bit 16. A hook must match this key, not the display text.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_PrincipalsAndSeniorLeadersInFE_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_PrincipalsAndSeniorLeadersInFE")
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
    ''' The key is spelled IndependantSchoolTeacher, matching the formatted text for bit 2. A hook
    ''' must use this same spelling.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependantSchoolTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_IndependantSchoolTeacher")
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
    ''' The key suffix FELearningSupportWorker corresponds to the "FE Learning Support Worker" text
    ''' for bit 2048.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_FELearningSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_FELearningSupportWorker")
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
    ''' Default-visible like the other flag options; the stored category value plays no part.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_SchoolLearningSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_SchoolLearningSupportWorker")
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
    ''' The key suffix is AdultLearningPractitioners for bit 32's "Adult learning practitioners"
    ''' text.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_AdultLearningPractitioners_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_AdultLearningPractitioners")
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
    ''' The key suffix IndependentSpecialPost16InstitutionTeacher corresponds to bit 4's hyphenated
    ''' display name.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionTeacher")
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
    ''' Shown unless the hook returns Hide or an unrecognised value; bit 4096 itself is not
    ''' consulted.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_YouthSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_YouthSupportWorker")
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
    ''' The key suffix IndependentSchoolLearningSupportWorker corresponds to bit 512.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependentSchoolLearningSupportWorker_Visible As Boolean
        Get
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
    ''' The key suffix WorkBasedLearningPractitioner corresponds to bit 64.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_WorkBasedLearningPractitioner_Visible As Boolean
        Get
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
    ''' The key suffix FETeacher corresponds to bit 8, the last name the formatter can append.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_FETeacher_Visible As Boolean
        Get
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
    ''' Works like the other date fields: a nullable date from the linked teacher, with the same
    ''' design-mode shortcut and Nothing when no teacher is linked.
    ''' </summary>
    <VSEditor("tblTeacher", "SafeguardingTraining")>
    Public ReadOnly Property TeacherID_SafeguardingTraining As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return TeacherID_TeacherLK?.SafeguardingTraining
        End Get
    End Property
    Public ReadOnly Property TeacherID_SafeguardingTraining_Formatted As String
        Get
            Dim frmt As String = ""
            ' The hook gets the first say, keyed by TeacherID_SafeguardingTraining. The default
            ' dd-MMM-yy text is produced only when the hook returns False.
            If UserGetFormattedValue("TeacherID_SafeguardingTraining", frmt) = False Then
                If TeacherID_SafeguardingTraining.HasValue Then
                    frmt = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_SafeguardingTraining)
                End If
            End If
            Return (frmt)
        End Get
    End Property
    ''' <summary>
    ''' The hook key keeps the TeacherID_ prefix, while the language key is the bare field name
    ''' SafeguardingTraining.
    ''' </summary>
    Public ReadOnly Property TeacherID_SafeguardingTraining_Label As String
        Get
            Dim Caption As String = ""
            If UserGetLabelDsc("TeacherID_SafeguardingTraining", Caption) = False Then
                Caption = XperiosLanguage.GetLanguageString("SafeguardingTraining", "Safeguarding Training")
            End If
            Return (Caption)
        End Get
    End Property
    ''' <summary>
    ''' Hidden in DataView when there is no date. Shown in other view modes regardless of value,
    ''' unless the hook decides otherwise.
    ''' </summary>
    Public ReadOnly Property TeacherID_SafeguardingTraining_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_SafeguardingTraining")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Core.TortenixCoreEnums.ViewModeEnum.DataView Then
                        If TeacherID_SafeguardingTraining.HasValue = False Then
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
    ''' Read from the lookup's LastObservation. LastObservation1 further down is a separate field
    ''' with its own hook keys.
    ''' </summary>
    <VSEditor("tblTeacher", "LastObservation")>
    Public ReadOnly Property TeacherID_LastObservation As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return TeacherID_TeacherLK?.LastObservation
        End Get
    End Property
    Public ReadOnly Property TeacherID_LastObservation_Formatted As String
        Get
            Dim frmt As String = ""
            ' Returns an empty string when the date is Nothing and the hook declines. It never
            ' returns Nothing.
            If UserGetFormattedValue("TeacherID_LastObservation", frmt) = False Then
                If TeacherID_LastObservation.HasValue Then
                    frmt = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_LastObservation)
                End If
            End If
            Return (frmt)
        End Get
    End Property
    Public ReadOnly Property TeacherID_LastObservation_Label As String
        Get
            Dim Caption As String = ""
            If UserGetLabelDsc("TeacherID_LastObservation", Caption) = False Then
                Caption = XperiosLanguage.GetLanguageString("LastObservation", "Last Observation")
            End If
            Return (Caption)
        End Get
    End Property
    ''' <summary>
    ''' This follows the three-tier rule; a missing teacher counts as no date, so the field is
    ''' hidden in DataView.
    ''' </summary>
    Public ReadOnly Property TeacherID_LastObservation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_LastObservation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Core.TortenixCoreEnums.ViewModeEnum.DataView Then
                        If TeacherID_LastObservation.HasValue = False Then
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
    ''' The string is passed through unchanged from the lookup. The MaxLength of 20 on the attribute
    ''' is not checked by this read-only getter.
    ''' </summary>
    <VSEditor("tblTeacher", "NINumber", MaxLength:=20)>
    Public ReadOnly Property TeacherID_NINumber As String
        Get
            ' Design mode returns a literal string, which is non-empty, so the _Visible rule below
            ' shows the field.
            If Bootstrapper.IsDesignMode Then Return "(NINumber Value)"
            Return TeacherID_TeacherLK?.NINumber
        End Get
    End Property
    ''' <summary>
    ''' No _Formatted getter is defined for this field here; the raw value is the display value.
    ''' </summary>
    Public ReadOnly Property TeacherID_NINumber_Label As String
        Get
            Dim Caption As String = ""
            If UserGetLabelDsc("TeacherID_NINumber", Caption) = False Then
                Caption = XperiosLanguage.GetLanguageString("NINumber", "NINumber")
            End If
            Return (Caption)
        End Get
    End Property
    Public ReadOnly Property TeacherID_NINumber_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_NINumber")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Core.TortenixCoreEnums.ViewModeEnum.DataView Then
                        ' VB's string = treats Nothing as equal to "". So a missing teacher and a
                        ' null NINumber both hide the field in DataView, with no exception.
                        If TeacherID_NINumber = "" Then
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
    ''' The Guid? is read straight from the lookup and is not resolved to a display name here.
    ''' </summary>
    <VSEditor("tblTeacher", "JobRole")>
    Public ReadOnly Property TeacherID_JobRole As Guid?
        Get
            ' Design mode returns a Guid parsed from a constant string, so HasValue is True and
            ' the field stays visible in DataView.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return TeacherID_TeacherLK?.JobRole
        End Get
    End Property
    Public ReadOnly Property TeacherID_JobRole_Label As String
        Get
            Dim Caption As String = ""
            If UserGetLabelDsc("TeacherID_JobRole", Caption) = False Then
                Caption = XperiosLanguage.GetLanguageString("JobRole", "Job Role")
            End If
            Return (Caption)
        End Get
    End Property
    ''' <summary>
    ''' Emptiness is tested with HasValue, so a Guid that is present counts as a value whatever its
    ''' contents.
    ''' </summary>
    Public ReadOnly Property TeacherID_JobRole_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_JobRole")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Core.TortenixCoreEnums.ViewModeEnum.DataView Then
                        If TeacherID_JobRole.HasValue = False Then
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
    ''' This field is independent of LastObservation. Each has its own lookup member, hook keys and
    ''' language key.
    ''' </summary>
    <VSEditor("tblTeacher", "LastObservation1")>
    Public ReadOnly Property TeacherID_LastObservation1 As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return TeacherID_TeacherLK?.LastObservation1
        End Get
    End Property
    Public ReadOnly Property TeacherID_LastObservation1_Formatted As String
        Get
            Dim frmt As String = ""
            ' The hook is keyed by TeacherID_LastObservation1, so an override for LastObservation
            ' does not apply here.
            If UserGetFormattedValue("TeacherID_LastObservation1", frmt) = False Then
                If TeacherID_LastObservation1.HasValue Then
                    frmt = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_LastObservation1)
                End If
            End If
            Return (frmt)
        End Get
    End Property
    Public ReadOnly Property TeacherID_LastObservation1_Label As String
        Get
            Dim Caption As String = ""
            If UserGetLabelDsc("TeacherID_LastObservation1", Caption) = False Then
                ' The default caption "Last Observation 1" differs from LastObservation's caption
                ' only by the trailing number.
                Caption = XperiosLanguage.GetLanguageString("LastObservation1", "Last Observation 1")
            End If
            Return (Caption)
        End Get
    End Property
    ''' <summary>
    ''' Same three-tier rule; in DataView it is hidden when LastObservation1 has no value.
    ''' </summary>
    Public ReadOnly Property TeacherID_LastObservation1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_LastObservation1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Core.TortenixCoreEnums.ViewModeEnum.DataView Then
                        If TeacherID_LastObservation1.HasValue = False Then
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
    ''' The notes string comes from the lookup unchanged. MaxLength 255 is carried on the attribute
    ''' and is not enforced by this getter.
    ''' </summary>
    <VSEditor("tblTeacher", "SafeguardingNotes", MaxLength:=255)>
    Public ReadOnly Property TeacherID_SafeguardingNotes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SafeguardingNotes Value)"
            Return TeacherID_TeacherLK?.SafeguardingNotes
        End Get
    End Property
    Public ReadOnly Property TeacherID_SafeguardingNotes_Label As String
        Get
            Dim Caption As String = ""
            If UserGetLabelDsc("TeacherID_SafeguardingNotes", Caption) = False Then
                Caption = XperiosLanguage.GetLanguageString("SafeguardingNotes", "Safeguarding Notes")
            End If
            Return (Caption)
        End Get
    End Property
    ''' <summary>
    ''' Hidden in DataView when the notes are Nothing or "". Text that is only whitespace still
    ''' counts as present and is shown.
    ''' </summary>
    Public ReadOnly Property TeacherID_SafeguardingNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_SafeguardingNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Core.TortenixCoreEnums.ViewModeEnum.DataView Then
                        ' The = "" comparison also matches Nothing, covering both a missing
                        ' teacher and a null notes field.
                        If TeacherID_SafeguardingNotes = "" Then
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
    ''' Same shape as SafeguardingNotes, but the attribute carries MaxLength 1000.
    ''' </summary>
    <VSEditor("tblTeacher", "ObservationNotes", MaxLength:=1000)>
    Public ReadOnly Property TeacherID_ObservationNotes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ObservationNotes Value)"
            Return TeacherID_TeacherLK?.ObservationNotes
        End Get
    End Property
    Public ReadOnly Property TeacherID_ObservationNotes_Label As String
        Get
            Dim Caption As String = ""
            If UserGetLabelDsc("TeacherID_ObservationNotes", Caption) = False Then
                Caption = XperiosLanguage.GetLanguageString("ObservationNotes", "Observation Notes")
            End If
            Return (Caption)
        End Get
    End Property
    ''' <summary>
    ''' Visibility follows the same string rule: empty or Nothing hides the field in DataView, and
    ''' every other view mode shows it.
    ''' </summary>
    Public ReadOnly Property TeacherID_ObservationNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_ObservationNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Core.TortenixCoreEnums.ViewModeEnum.DataView Then
                        If TeacherID_ObservationNotes = "" Then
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
    ''' This is another nullable expiry date with the same design-mode shortcut, the dd-MMM-yy
    ''' default format and empty-date visibility.
    ''' </summary>
    <VSEditor("tblTeacher", "PLIExpires")>
    Public ReadOnly Property TeacherID_PLIExpires As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return TeacherID_TeacherLK?.PLIExpires
        End Get
    End Property
    Public ReadOnly Property TeacherID_PLIExpires_Formatted As String
        Get
            Dim frmt As String = ""
            If UserGetFormattedValue("TeacherID_PLIExpires", frmt) = False Then
                ' The date is formatted with the UI culture, so the month abbreviation varies with
                ' the user's language setting.
                If TeacherID_PLIExpires.HasValue Then
                    frmt = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_PLIExpires)
                End If
            End If
            Return (frmt)
        End Get
    End Property
    Public ReadOnly Property TeacherID_PLIExpires_Label As String
        Get
            Dim Caption As String = ""
            If UserGetLabelDsc("TeacherID_PLIExpires", Caption) = False Then
                ' The default caption passed here is identical to the key PLIExpires, unlike most
                ' labels here, which insert spaces.
                Caption = XperiosLanguage.GetLanguageString("PLIExpires", "PLIExpires")
            End If
            Return (Caption)
        End Get
    End Property
    Public ReadOnly Property TeacherID_PLIExpires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_PLIExpires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Core.TortenixCoreEnums.ViewModeEnum.DataView Then
                        ' A missing date, including the case where no teacher is linked, hides
                        ' this field in DataView only.
                        If TeacherID_PLIExpires.HasValue = False Then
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
    ''' Only the raw notes string is exposed for this field. It is Nothing when no teacher is
    ''' linked, and MaxLength 255 is carried on the attribute.
    ''' </summary>
    <VSEditor("tblTeacher", "PLINotes", MaxLength:=255)>
    Public ReadOnly Property TeacherID_PLINotes As String
        Get
            ' Design mode returns a literal string before the lookup is touched.
            If Bootstrapper.IsDesignMode Then Return "(PLINotes Value)"
            Return TeacherID_TeacherLK?.PLINotes
        End Get
    End Property

#End Region
End Class
