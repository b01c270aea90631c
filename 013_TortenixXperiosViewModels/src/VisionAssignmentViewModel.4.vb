' Exposes details of the teacher linked to a vision assignment as read-only view-model properties,
' each read through the TeacherID_TeacherLK record with the null-conditional operator. Most fields
' come as a group: a value getter, a _Label, a _Visible and, for dates and the
' registration-category bit field, a _Formatted text. Every derived property first asks a user
' hook (UserGetFormattedValue, UserGetLabelDsc or UserCodeCheckVisibility) keyed by the field's
' name and falls back to its own behaviour only when the hook gives no answer. Visibility and
' formatting call the value getter again on each read, so they depend on it returning Nothing
' rather than failing when no teacher is linked.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Partial Public Class VisionAssignmentViewModel
    Inherits ListModifyItemBaseViewModel


#Region "- Teacher details"
#Region "-- TeacherID_EWCRegistrationCategory"
    ''' <summary>
    ''' Builds display text for the registration-category bit field. When the hook gives no text,
    ''' each known bit is tested and the names of set bits are joined with " And ". Bits are tested
    ''' in the order 1, 1024, 128, 16, 2, 2048, 256, 32, 4, 4096, 512, 64, 8, so names appear in
    ''' that order and not by bit value. For example, 10 (8 + 2) gives "IndependantSchoolTeacher And
    ''' FE Teacher". A value of 0 gives an empty string.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_Formatted As String
        Get
            Dim strValue As String = ""
            ' When the hook returns True, its text is returned unchanged and no bits are examined.
            ' Otherwise names are appended to strValue as it stands after the call.
            If UserGetFormattedValue("TeacherID_EWCRegistrationCategory", strValue) = False Then
                If (Me.TeacherID_EWCRegistrationCategory And 0) > 0 Then
                    ' The separator is written only once something precedes it, so one set bit
                    ' yields just its name: 1 gives "SchoolTeacher", and 1025 gives "SchoolTeacher
                    ' And Independent Special Post-16 Institution Learning Support Worker".
                    If strValue <> "" Then strValue += " And "
                    strValue += "None"
                End If
                If (Me.TeacherID_EWCRegistrationCategory And 1) > 0 Then
                    If strValue <> "" Then strValue += " And "
                    strValue += "SchoolTeacher"
                End If
                If (Me.TeacherID_EWCRegistrationCategory And 1024) > 0 Then
                    If strValue <> "" Then strValue += " And "
                    strValue += "Independent Special Post-16 Institution Learning Support Worker"
                End If
                If (Me.TeacherID_EWCRegistrationCategory And 128) > 0 Then
                    If strValue <> "" Then strValue += " And "
                    strValue += "Youth Worker"
                End If
                If (Me.TeacherID_EWCRegistrationCategory And 16) > 0 Then
                    If strValue <> "" Then strValue += " And "
                    strValue += "Principals and senior leaders in further education"
                End If
                ' Bit 2 is tested after 1024, 128 and 16, so 3 gives "SchoolTeacher And
                ' IndependantSchoolTeacher" while 18 (16 + 2) gives "Principals and senior leaders
                ' in further education And IndependantSchoolTeacher".
                If (Me.TeacherID_EWCRegistrationCategory And 2) > 0 Then
                    If strValue <> "" Then strValue += " And "
                    strValue += "IndependantSchoolTeacher"
                End If
                If (Me.TeacherID_EWCRegistrationCategory And 2048) > 0 Then
                    If strValue <> "" Then strValue += " And "
                    strValue += "FE Learning Support Worker"
                End If
                If (Me.TeacherID_EWCRegistrationCategory And 256) > 0 Then
                    If strValue <> "" Then strValue += " And "
                    strValue += "School Learning Support Worker"
                End If
                If (Me.TeacherID_EWCRegistrationCategory And 32) > 0 Then
                    If strValue <> "" Then strValue += " And "
                    strValue += "Adult learning practitioners"
                End If
                If (Me.TeacherID_EWCRegistrationCategory And 4) > 0 Then
                    If strValue <> "" Then strValue += " And "
                    strValue += "Independent Special Post-16 Institution Teacher"
                End If
                ' 4096 is the highest bit tested here, so any bit above it adds no text, and a
                ' value holding only such bits formats as empty.
                If (Me.TeacherID_EWCRegistrationCategory And 4096) > 0 Then
                    If strValue <> "" Then strValue += " And "
                    strValue += "Youth Support Worker"
                End If
                If (Me.TeacherID_EWCRegistrationCategory And 512) > 0 Then
                    If strValue <> "" Then strValue += " And "
                    strValue += "Independent School Learning Support Worker"
                End If
                If (Me.TeacherID_EWCRegistrationCategory And 64) > 0 Then
                    If strValue <> "" Then strValue += " And "
                    strValue += "Work Based Learning Practitioner"
                End If
                ' Bit 8 is tested last, so whenever it is set, "FE Teacher" ends the text.
                If (Me.TeacherID_EWCRegistrationCategory And 8) > 0 Then
                    If strValue <> "" Then strValue += " And "
                    strValue += "FE Teacher"
                End If
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' The label comes from the UserGetLabelDsc hook when it returns True. Otherwise it is looked
    ''' up through XperiosLanguage with the field name minus the TeacherID_ prefix as the key and a
    ''' readable text as the second argument.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_Label As String
        Get
            Dim strValue = ""
            If UserGetLabelDsc("TeacherID_EWCRegistrationCategory", strValue) = False Then strValue = XperiosLanguage.GetLanguageString("EWCRegistrationCategory", "EWCRegistration Category")
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' A Hide or Show answer from the hook is final. With no answer, list view hides the field when
    ''' the category is 0, meaning no bits are set, and every other view mode shows it.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        If Me.TeacherID_EWCRegistrationCategory = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    ' Any hook result outside the three named values hides the field instead of
                    ' showing it.
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Per-category visibility keys the hook by the field name plus the category suffix. Unlike the
    ''' field-level property, it never looks at the value or ViewMode, so only an explicit Hide, or
    ''' an unlisted result, hides it.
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
    ''' Matches by name the "SchoolTeacher" text written for bit 1, but nothing here reads that bit,
    ''' so it stays visible whether or not the bit is set.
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
    ''' Matches by name the text written for bit 1024; visibility comes only from the hook answer.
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
    ''' Matches by name the "Youth Worker" text for bit 128; Notspecified shows it even in list
    ''' view.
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
    ''' The suffix uses "FE" while the bit-16 text spells out "further education"; the hook key is
    ''' the suffixed form shown in the call.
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
    ''' Keeps the "Independant" spelling of the bit-2 text, and the hook key must use that exact
    ''' spelling to match.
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
    ''' Matches by name the text for bit 2048; not affected by the field value.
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
    ''' Matches by name the text for bit 256.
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
    ''' Matches by name the text for bit 32.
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
    ''' Matches by name the text for bit 4, which differs from the 1024 entry only in ending with
    ''' "Teacher".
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
    ''' Matches by name the text for bit 4096, the highest bit the formatted text recognises.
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
    ''' Matches by name the text for bit 512.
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
    ''' Matches by name the text for bit 64.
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
    ''' Matches by name the "FE Teacher" text for bit 8, the last bit the formatted text tests.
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
#End Region
#Region "-- TeacherID_SafeguardingTraining"
    ''' <summary>
    ''' The VSEditor attribute names tblTeacher and its SafeguardingTraining column. The getter
    ''' reads that value off TeacherID_TeacherLK and yields Nothing when no teacher record is
    ''' linked.
    ''' </summary>
    <VSEditor("tblTeacher", "SafeguardingTraining")>
    Public ReadOnly Property TeacherID_SafeguardingTraining As Date?
        Get
            ' In design mode a fixed date is returned without touching TeacherID_TeacherLK, so the
            ' formatted and visibility properties see HasValue as True there.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return Me.TeacherID_TeacherLK?.SafeguardingTraining
        End Get

    End Property

    ''' <summary>
    ''' Hook text wins when UserGetFormattedValue returns True. Otherwise the result is empty for a
    ''' missing date, or the date as dd-MMM-yy: the design-mode date formats as "01-Jan-00" under an
    ''' English UI culture.
    ''' </summary>
    Public ReadOnly Property TeacherID_SafeguardingTraining_Formatted As String
        Get
            Dim strValue = ""
            If UserGetFormattedValue("TeacherID_SafeguardingTraining", strValue) Then Return strValue
            If Me.TeacherID_SafeguardingTraining.HasValue Then
                ' Month abbreviations follow CurrentUICulture rather than CurrentCulture, and the
                ' two-digit year drops the century. The nullable is formatted only after HasValue
                ' is checked.
                strValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_SafeguardingTraining)
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property TeacherID_SafeguardingTraining_Label As String
        Get
            Dim strValue = ""
            If UserGetLabelDsc("TeacherID_SafeguardingTraining", strValue) = False Then strValue = XperiosLanguage.GetLanguageString("SafeguardingTraining", "Safeguarding Training")
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' With no hook answer, list view shows the field only when a date exists, so a missing teacher
    ''' also hides it; other view modes always show it.
    ''' </summary>
    Public ReadOnly Property TeacherID_SafeguardingTraining_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_SafeguardingTraining")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        If Me.TeacherID_SafeguardingTraining.HasValue Then
                            Return True
                        Else
                            Return False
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
#Region "-- TeacherID_LastObservation"
    ''' <summary>
    ''' Same shape as SafeguardingTraining but reads LastObservation. LastObservation1 further down
    ''' is a separate column with its own properties.
    ''' </summary>
    <VSEditor("tblTeacher", "LastObservation")>
    Public ReadOnly Property TeacherID_LastObservation As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return Me.TeacherID_TeacherLK?.LastObservation
        End Get

    End Property

    ''' <summary>
    ''' An empty result means either no date or a hook that returned True with empty text; callers
    ''' cannot tell these apart.
    ''' </summary>
    Public ReadOnly Property TeacherID_LastObservation_Formatted As String
        Get
            Dim strValue = ""
            If UserGetFormattedValue("TeacherID_LastObservation", strValue) Then Return strValue
            If Me.TeacherID_LastObservation.HasValue Then
                strValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_LastObservation)
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property TeacherID_LastObservation_Label As String
        Get
            Dim strValue = ""
            If UserGetLabelDsc("TeacherID_LastObservation", strValue) = False Then strValue = XperiosLanguage.GetLanguageString("LastObservation", "Last Observation")
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' This and the formatted property each call the value getter, so the teacher lookup runs on
    ''' every read rather than once.
    ''' </summary>
    Public ReadOnly Property TeacherID_LastObservation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_LastObservation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        If Me.TeacherID_LastObservation.HasValue Then
                            Return True
                        Else
                            Return False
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
#Region "-- TeacherID_NINumber"
    ''' <summary>
    ''' The attribute carries a MaxLength of 20, but this read-only getter passes the stored text
    ''' through without checking its length.
    ''' </summary>
    <VSEditor("tblTeacher", "NINumber", MaxLength:=20)>
    Public ReadOnly Property TeacherID_NINumber As String
        Get
            ' Design mode returns fixed text so the list-view check below finds a non-empty value.
            If Bootstrapper.IsDesignMode Then Return "(NINumber Value)"
            Return Me.TeacherID_TeacherLK?.NINumber
        End Get

    End Property

    Public ReadOnly Property TeacherID_NINumber_Label As String
        Get
            Dim strValue = ""
            If UserGetLabelDsc("TeacherID_NINumber", strValue) = False Then strValue = XperiosLanguage.GetLanguageString("NINumber", "NINumber")
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Has no _Formatted companion, so the raw stored text is what gets displayed.
    ''' </summary>
    Public ReadOnly Property TeacherID_NINumber_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_NINumber")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' VB's string equality treats Nothing as equal to "", so both a missing
                        ' teacher and an empty number hide the field in list view.
                        If Me.TeacherID_NINumber = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "-- TeacherID_JobRole"
    ''' <summary>
    ''' Returns the stored Guid itself; no display text for it is built here, only label and
    ''' visibility.
    ''' </summary>
    <VSEditor("tblTeacher", "JobRole")>
    Public ReadOnly Property TeacherID_JobRole As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.TeacherID_TeacherLK?.JobRole
        End Get

    End Property

    ''' <summary>
    ''' Falls back to the language key "JobRole" with "Job Role" as the readable text.
    ''' </summary>
    Public ReadOnly Property TeacherID_JobRole_Label As String
        Get
            Dim strValue = ""
            If UserGetLabelDsc("TeacherID_JobRole", strValue) = False Then strValue = XperiosLanguage.GetLanguageString("JobRole", "Job Role")
            Return strValue
        End Get
    End Property

    Public ReadOnly Property TeacherID_JobRole_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_JobRole")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' HasValue is False both when TeacherID_TeacherLK is Nothing and when the
                        ' teacher has no JobRole.
                        If Me.TeacherID_JobRole.HasValue Then
                            Return True
                        Else
                            Return False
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
#Region "-- TeacherID_LastObservation1"
    ''' <summary>
    ''' Read from the LastObservation1 column, independently of TeacherID_LastObservation.
    ''' </summary>
    <VSEditor("tblTeacher", "LastObservation1")>
    Public ReadOnly Property TeacherID_LastObservation1 As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return Me.TeacherID_TeacherLK?.LastObservation1
        End Get

    End Property

    ''' <summary>
    ''' Uses the same dd-MMM-yy, UI-culture rule as the other dates, so the two observation dates
    ''' display alike.
    ''' </summary>
    Public ReadOnly Property TeacherID_LastObservation1_Formatted As String
        Get
            Dim strValue = ""
            If UserGetFormattedValue("TeacherID_LastObservation1", strValue) Then Return strValue
            If Me.TeacherID_LastObservation1.HasValue Then
                strValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_LastObservation1)
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property TeacherID_LastObservation1_Label As String
        Get
            Dim strValue = ""
            ' The fallback text adds a space before the digit, giving "Last Observation 1".
            If UserGetLabelDsc("TeacherID_LastObservation1", strValue) = False Then strValue = XperiosLanguage.GetLanguageString("LastObservation1", "Last Observation 1")
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' List view hides it when LastObservation1 is empty, even if LastObservation holds a date.
    ''' </summary>
    Public ReadOnly Property TeacherID_LastObservation1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_LastObservation1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        If Me.TeacherID_LastObservation1.HasValue Then
                            Return True
                        Else
                            Return False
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
#Region "-- TeacherID_SafeguardingNotes"
    ''' <summary>
    ''' The attribute's MaxLength is 255; the getter neither trims nor truncates.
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
            Dim strValue = ""
            If UserGetLabelDsc("TeacherID_SafeguardingNotes", strValue) = False Then strValue = XperiosLanguage.GetLanguageString("SafeguardingNotes", "Safeguarding Notes")
            Return strValue
        End Get
    End Property

    Public ReadOnly Property TeacherID_SafeguardingNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_SafeguardingNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' Text made only of spaces is not equal to "", so such notes still count
                        ' as present and stay visible.
                        If Me.TeacherID_SafeguardingNotes = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "-- TeacherID_ObservationNotes"
    ''' <summary>
    ''' The attribute allows up to 1000 characters, the longest text field in this group.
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
            Dim strValue = ""
            If UserGetLabelDsc("TeacherID_ObservationNotes", strValue) = False Then strValue = XperiosLanguage.GetLanguageString("ObservationNotes", "Observation Notes")
            Return strValue
        End Get
    End Property

    Public ReadOnly Property TeacherID_ObservationNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_ObservationNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' Nothing and "" both hide the notes in list view; other modes show them
                        ' even when empty.
                        If Me.TeacherID_ObservationNotes = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "-- TeacherID_PLIExpires"
    ''' <summary>
    ''' The date value is Nothing for a missing teacher or a teacher without this date.
    ''' </summary>
    <VSEditor("tblTeacher", "PLIExpires")>
    Public ReadOnly Property TeacherID_PLIExpires As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return Me.TeacherID_TeacherLK?.PLIExpires
        End Get

    End Property

    Public ReadOnly Property TeacherID_PLIExpires_Formatted As String
        Get
            Dim strValue = ""
            If UserGetFormattedValue("TeacherID_PLIExpires", strValue) Then Return strValue
            If Me.TeacherID_PLIExpires.HasValue Then
                ' Formatted only when a date exists, so a missing date gives an empty string
                ' rather than formatting Nothing.
                strValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_PLIExpires)
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property TeacherID_PLIExpires_Label As String
        Get
            Dim strValue = ""
            ' The fallback text equals the key, so the label reads "PLIExpires" unless the
            ' language lookup or the hook supplies another.
            If UserGetLabelDsc("TeacherID_PLIExpires", strValue) = False Then strValue = XperiosLanguage.GetLanguageString("PLIExpires", "PLIExpires")
            Return strValue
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
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        If Me.TeacherID_PLIExpires.HasValue Then
                            Return True
                        Else
                            Return False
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
#Region "-- TeacherID_PLINotes"
    ''' <summary>
    ''' Capped at 255 characters by the attribute, matching SafeguardingNotes.
    ''' </summary>
    <VSEditor("tblTeacher", "PLINotes", MaxLength:=255)>
    Public ReadOnly Property TeacherID_PLINotes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PLINotes Value)"
            Return Me.TeacherID_TeacherLK?.PLINotes
        End Get

    End Property

    Public ReadOnly Property TeacherID_PLINotes_Label As String
        Get
            Dim strValue = ""
            ' Like PLIExpires, the fallback label text is the key itself.
            If UserGetLabelDsc("TeacherID_PLINotes", strValue) = False Then strValue = XperiosLanguage.GetLanguageString("PLINotes", "PLINotes")
            Return strValue
        End Get
    End Property

    Public ReadOnly Property TeacherID_PLINotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_PLINotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        If Me.TeacherID_PLINotes = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "-- TeacherID_EmergencyContactName"
    ''' <summary>
    ''' The attribute limits the name to 100 characters; the value passes through unchanged.
    ''' </summary>
    <VSEditor("tblTeacher", "EmergencyContactName", MaxLength:=100)>
    Public ReadOnly Property TeacherID_EmergencyContactName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(EmergencyContactName Value)"
            Return Me.TeacherID_TeacherLK?.EmergencyContactName
        End Get

    End Property

    Public ReadOnly Property TeacherID_EmergencyContactName_Label As String
        Get
            Dim strValue = ""
            If UserGetLabelDsc("TeacherID_EmergencyContactName", strValue) = False Then strValue = XperiosLanguage.GetLanguageString("EmergencyContactName", "Emergency Contact Name")
            Return strValue
        End Get
    End Property

    Public ReadOnly Property TeacherID_EmergencyContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EmergencyContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' Nothing and "" hide the name in list view alike; any other view mode
                        ' shows it regardless.
                        If Me.TeacherID_EmergencyContactName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#End Region

End Class
