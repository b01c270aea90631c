' Exposes read-only display properties for the teacher record reached through TeacherID_TeacherLK,
' as one part of the partial GroupViewModel. Most fields come as a set: a value getter, often a
' _Formatted string for dates, a _Label and a _Visible flag. Each helper first asks a user hook
' (UserGetFormattedValue, UserGetLabelDsc or UserCodeCheckVisibility), keyed by the property's own
' name as a string. Only when the hook does not decide does it fall back to the built-in rule:
' dd-MMM-yy date text, an XperiosLanguage string, or visibility that depends on ViewMode and on
' whether the field holds a value. Nothing is cached, so every read reflects the current
' TeacherID_TeacherLK and ViewMode.
Imports System.Text.Json
Imports System.Text.Json.Serialization
Imports System.Web
Imports Azure.Storage.Blobs
Imports Azure.Storage.Blobs.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Behaviors
Imports Tortenix.Xperios.Models
Imports SkiaSharp

Partial Public Class GroupViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityServiceViewModel


#Region "Properties"
#Region "Language Properties"
    ''' <summary>
    ''' Each of the fourteen EWCRegistrationCategory flags in this region follows one rule: Hide
    ''' gives False, while Show and Notspecified both give True, so an option is shown unless the
    ''' hook hides it. Any other enum value falls to Case Else and gives False. Unlike the field
    ''' flags further down, these ignore ViewMode and the teacher data.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_None_Visible() As Boolean
        Get
            ' The string passed to the hook is the property name minus the _Visible suffix.
            ' Renaming the property without changing this string keeps the old key.
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified is the hook's "no decision" answer. Treating it like Show makes
                ' visible the default for every registration category.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Any value other than the three listed counts as hidden.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_SchoolTeacher_Visible() As Boolean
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
    ''' The key string is as long as the property name and must match it character for character.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionLearningSupportWorker_Visible() As Boolean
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
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_YouthWorker_Visible() As Boolean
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
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_PrincipalsAndSeniorLeadersInFE_Visible() As Boolean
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
    ''' The key keeps the exact spelling of the property name. Changing either one alone breaks the
    ''' pairing with whatever the hook is keyed on.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependantSchoolTeacher_Visible() As Boolean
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
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_FELearningSupportWorker_Visible() As Boolean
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
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_SchoolLearningSupportWorker_Visible() As Boolean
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
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_AdultLearningPractitioners_Visible() As Boolean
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
    ''' Same default-visible rule; the teacher's stored data has no effect here.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionTeacher_Visible() As Boolean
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
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_YouthSupportWorker_Visible() As Boolean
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
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependentSchoolLearningSupportWorker_Visible() As Boolean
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
    ''' Same rule: hidden only by an explicit Hide or an unrecognised value.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_WorkBasedLearningPractitioner_Visible() As Boolean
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
    ''' Last of the category flags; the field-backed properties that follow add a ViewMode and value
    ''' check to the Notspecified case.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_FETeacher_Visible() As Boolean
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

    ''' <summary>
    ''' The VSEditor arguments name table tblTeacher and column SafeguardingTraining for this
    ''' read-only property.
    ''' </summary>
    <VSEditor("tblTeacher", "SafeguardingTraining")>
    Public ReadOnly Property TeacherID_SafeguardingTraining() As Date?
        Get
            ' In design mode a fixed placeholder date is returned and the lookup is not touched.
            ' That gives designers a non-empty value, so the Visible rule below shows the field
            ' even when ViewMode is 0.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' The null-conditional read yields Nothing when TeacherID_TeacherLK is Nothing, as
                ' well as when the column is empty. Formatted turns that into "" and Visible
                ' treats it as no value.
                Return TeacherID_TeacherLK?.SafeguardingTraining
            End If
        End Get
    End Property
    ''' <summary>
    ''' Text for display: the hook's formatting wins, otherwise the default date pattern, otherwise
    ''' an empty string.
    ''' </summary>
    Public ReadOnly Property TeacherID_SafeguardingTraining_Formatted() As String
        Get
            Dim result As String = ""
            ' When the hook returns True, result is returned as the hook left it, and the default
            ' format below is skipped entirely.
            If Not UserGetFormattedValue("TeacherID_SafeguardingTraining", result) Then
                ' Without this guard a missing date would format as empty anyway, but the check
                ' makes the empty-string result explicit and avoids formatting Nothing.
                If TeacherID_SafeguardingTraining.HasValue Then
                    ' The dd-MMM-yy pattern gives a two-digit day, the month abbreviation and a
                    ' two-digit year. Because CurrentUICulture is passed, the month abbreviation
                    ' follows the UI language rather than the formatting culture.
                    result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_SafeguardingTraining)
                End If
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' The label comes from the hook when it supplies one, otherwise from the language table.
    ''' </summary>
    Public ReadOnly Property TeacherID_SafeguardingTraining_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TeacherID_SafeguardingTraining", result) Then
                ' The language key drops the TeacherID_ prefix that the hook key uses. The second
                ' argument is the display text paired with that key.
                result = XperiosLanguage.GetLanguageString("SafeguardingTraining", "Safeguarding Training")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Visibility resolves in order: the hook's Hide or Show wins; when the hook leaves it
    ''' Notspecified, the result depends on ViewMode and on whether a date is present.
    ''' </summary>
    Public ReadOnly Property TeacherID_SafeguardingTraining_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_SafeguardingTraining")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only ViewMode 0 hides empty fields. For example, with Notspecified, ViewMode
                    ' 0 and no date the result is False; with the same data and any other ViewMode
                    ' it is True.
                    If ViewMode = 0 Then
                        If Not TeacherID_SafeguardingTraining.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any unrecognised hook result hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor arguments name tblTeacher and column LastObservation.
    ''' </summary>
    <VSEditor("tblTeacher", "LastObservation")>
    Public ReadOnly Property TeacherID_LastObservation() As Date?
        Get
            ' Returns the same placeholder date as the other date fields, so design-time layouts
            ' show the field.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Nothing when there is no teacher lookup or no stored date; both cases behave the
                ' same in Formatted and Visible.
                Return TeacherID_TeacherLK?.LastObservation
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherID_LastObservation_Formatted() As String
        Get
            Dim result As String = ""
            ' A hook can override the display text even when the date is empty, because the
            ' HasValue check runs only after the hook declines.
            If Not UserGetFormattedValue("TeacherID_LastObservation", result) Then
                If TeacherID_LastObservation.HasValue Then
                    result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_LastObservation)
                End If
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property TeacherID_LastObservation_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TeacherID_LastObservation", result) Then
                ' The label text is paired with the language key LastObservation.
                result = XperiosLanguage.GetLanguageString("LastObservation", "Last Observation")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property TeacherID_LastObservation_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_LastObservation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Follows the date rule: in ViewMode 0 the field shows only when a date
                    ' exists.
                    If ViewMode = 0 Then
                        If Not TeacherID_LastObservation.HasValue Then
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
    ''' The VSEditor arguments name tblTeacher and column NINumber and pass MaxLength 20.
    ''' </summary>
    <VSEditor("tblTeacher", "NINumber", MaxLength:=20)>
    Public ReadOnly Property TeacherID_NINumber() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-time placeholder is a non-empty string, so Visible shows the field in
                ' ViewMode 0 while designing.
                Return "(NINumber Value)"
            Else
                ' Nothing when the lookup is missing; no trimming or reformatting is applied to
                ' the stored text.
                Return TeacherID_TeacherLK?.NINumber
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherID_NINumber_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TeacherID_NINumber", result) Then
                ' Here the key and the paired text are both NINumber, with no spacing added.
                result = XperiosLanguage.GetLanguageString("NINumber", "NINumber")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property TeacherID_NINumber_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_NINumber")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' VB's string "=" treats Nothing as equal to "". A missing lookup, a null
                        ' column and an empty string therefore all hide the field in ViewMode 0,
                        ' while whitespace-only text counts as present.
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
    ''' The VSEditor arguments name tblTeacher and column JobRole. The value is a nullable Guid
    ''' rather than display text, and this section provides only its label and visibility.
    ''' </summary>
    <VSEditor("tblTeacher", "JobRole")>
    Public ReadOnly Property TeacherID_JobRole() As Guid?
        Get
            ' A parsed constant stands in for the identifier at design time; it has a value, so
            ' HasValue is True.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when the lookup is missing or no role is stored.
                Return TeacherID_TeacherLK?.JobRole
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherID_JobRole_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TeacherID_JobRole", result) Then
                result = XperiosLanguage.GetLanguageString("JobRole", "Job Role")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property TeacherID_JobRole_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_JobRole")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' The test is on HasValue, not on the Guid's content, so any stored Guid
                        ' counts as present.
                        If Not TeacherID_JobRole.HasValue Then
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
    ''' LastObservation1 is a separate column from LastObservation, with its own hook keys and
    ''' language key.
    ''' </summary>
    <VSEditor("tblTeacher", "LastObservation1")>
    Public ReadOnly Property TeacherID_LastObservation1() As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return TeacherID_TeacherLK?.LastObservation1
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherID_LastObservation1_Formatted() As String
        Get
            Dim result As String = ""
            ' The hook key TeacherID_LastObservation1 is distinct from TeacherID_LastObservation,
            ' so a hook can format the two dates differently.
            If Not UserGetFormattedValue("TeacherID_LastObservation1", result) Then
                If TeacherID_LastObservation1.HasValue Then
                    ' Same pattern and culture as the other date fields, so all dates in this view
                    ' format consistently.
                    result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_LastObservation1)
                End If
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property TeacherID_LastObservation1_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TeacherID_LastObservation1", result) Then
                ' The paired text adds a space before the digit: "Last Observation 1".
                result = XperiosLanguage.GetLanguageString("LastObservation1", "Last Observation 1")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property TeacherID_LastObservation1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_LastObservation1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In ViewMode 0 the field is hidden when no second observation date is stored,
                    ' independently of the first.
                    If ViewMode = 0 Then
                        If Not TeacherID_LastObservation1.HasValue Then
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
    ''' The VSEditor arguments name tblTeacher and column SafeguardingNotes and pass MaxLength 255.
    ''' </summary>
    <VSEditor("tblTeacher", "SafeguardingNotes", MaxLength:=255)>
    Public ReadOnly Property TeacherID_SafeguardingNotes() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SafeguardingNotes Value)"
            Else
                ' The notes text is passed through unchanged; a missing lookup gives Nothing.
                Return TeacherID_TeacherLK?.SafeguardingNotes
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherID_SafeguardingNotes_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TeacherID_SafeguardingNotes", result) Then
                result = XperiosLanguage.GetLanguageString("SafeguardingNotes", "Safeguarding Notes")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property TeacherID_SafeguardingNotes_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_SafeguardingNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Nothing and "" both hide the notes in ViewMode 0, as with the other
                        ' string fields.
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
    ''' The VSEditor arguments name tblTeacher and column ObservationNotes and pass MaxLength 1000,
    ''' the largest among the fields in this file.
    ''' </summary>
    <VSEditor("tblTeacher", "ObservationNotes", MaxLength:=1000)>
    Public ReadOnly Property TeacherID_ObservationNotes() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ObservationNotes Value)"
            Else
                ' Returned as stored. The getter does not check the length against MaxLength.
                Return TeacherID_TeacherLK?.ObservationNotes
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherID_ObservationNotes_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TeacherID_ObservationNotes", result) Then
                result = XperiosLanguage.GetLanguageString("ObservationNotes", "Observation Notes")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property TeacherID_ObservationNotes_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_ObservationNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Empty notes are hidden only in ViewMode 0; any other ViewMode shows the
                        ' empty field.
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
    ''' The VSEditor arguments name tblTeacher and column PLIExpires.
    ''' </summary>
    <VSEditor("tblTeacher", "PLIExpires")>
    Public ReadOnly Property TeacherID_PLIExpires() As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Nothing when the lookup is missing or no date is stored.
                Return TeacherID_TeacherLK?.PLIExpires
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherID_PLIExpires_Formatted() As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("TeacherID_PLIExpires", result) Then
                If TeacherID_PLIExpires.HasValue Then
                    ' Formatted with dd-MMM-yy like the other dates, so the result carries no
                    ' time-of-day part.
                    result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_PLIExpires)
                End If
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property TeacherID_PLIExpires_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TeacherID_PLIExpires", result) Then
                ' The key and the paired text are both PLIExpires, unspaced.
                result = XperiosLanguage.GetLanguageString("PLIExpires", "PLIExpires")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property TeacherID_PLIExpires_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_PLIExpires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In ViewMode 0 an absent date hides the field; a stored date shows it
                    ' whatever its value.
                    If ViewMode = 0 Then
                        If Not TeacherID_PLIExpires.HasValue Then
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
    ''' The VSEditor arguments name tblTeacher and column PLINotes and pass MaxLength 255.
    ''' </summary>
    <VSEditor("tblTeacher", "PLINotes", MaxLength:=255)>
    Public ReadOnly Property TeacherID_PLINotes() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PLINotes Value)"
            Else
                Return TeacherID_TeacherLK?.PLINotes
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherID_PLINotes_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TeacherID_PLINotes", result) Then
                ' As with PLIExpires, the paired text is the bare key.
                result = XperiosLanguage.GetLanguageString("PLINotes", "PLINotes")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property TeacherID_PLINotes_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_PLINotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Follows the string rule: Nothing or "" hides the field when ViewMode is
                        ' 0.
                        If TeacherID_PLINotes = "" Then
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
    ''' The VSEditor arguments name tblTeacher and column EmergencyContactName and pass MaxLength
    ''' 100.
    ''' </summary>
    <VSEditor("tblTeacher", "EmergencyContactName", MaxLength:=100)>
    Public ReadOnly Property TeacherID_EmergencyContactName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EmergencyContactName Value)"
            Else
                ' Returned as stored; a missing lookup gives Nothing, which the Visible check
                ' below treats as empty.
                Return TeacherID_TeacherLK?.EmergencyContactName
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherID_EmergencyContactName_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TeacherID_EmergencyContactName", result) Then
                result = XperiosLanguage.GetLanguageString("EmergencyContactName", "Emergency Contact Name")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property TeacherID_EmergencyContactName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EmergencyContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' In ViewMode 0 the name row disappears when no name is stored.
                        If TeacherID_EmergencyContactName = "" Then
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
    ''' The VSEditor arguments name tblTeacher and column EmergencyContactTelNo and pass MaxLength
    ''' 20.
    ''' </summary>
    <VSEditor("tblTeacher", "EmergencyContactTelNo", MaxLength:=20)>
    Public ReadOnly Property TeacherID_EmergencyContactTelNo() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EmergencyContactTelNo Value)"
            Else
                ' The telephone text is returned as stored, with no normalising of digits or
                ' separators.
                Return TeacherID_TeacherLK?.EmergencyContactTelNo
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherID_EmergencyContactTelNo_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TeacherID_EmergencyContactTelNo", result) Then
                result = XperiosLanguage.GetLanguageString("EmergencyContactTelNo", "Emergency Contact Tel No")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property TeacherID_EmergencyContactTelNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EmergencyContactTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Nothing or "" hides the number in ViewMode 0; each emergency contact
                        ' field is checked on its own, so one can show while another is hidden.
                        If TeacherID_EmergencyContactTelNo = "" Then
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
    ''' The VSEditor arguments name tblTeacher and column EmergencyContactEmail and pass MaxLength
    ''' 100.
    ''' </summary>
    <VSEditor("tblTeacher", "EmergencyContactEmail", MaxLength:=100)>
    Public ReadOnly Property TeacherID_EmergencyContactEmail() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EmergencyContactEmail Value)"
            Else
                ' Returned as stored; the getter does not validate the address format.
                Return TeacherID_TeacherLK?.EmergencyContactEmail
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherID_EmergencyContactEmail_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TeacherID_EmergencyContactEmail", result) Then
                result = XperiosLanguage.GetLanguageString("EmergencyContactEmail", "Emergency Contact Email")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property TeacherID_EmergencyContactEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EmergencyContactEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Follows the string rule used by the other emergency contact fields.
                        If TeacherID_EmergencyContactEmail = "" Then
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
    ''' The label uses the same hook-then-language lookup as the other fields, under the keys
    ''' TeacherID_Archive and Archive.
    ''' </summary>
    Public ReadOnly Property TeacherID_Archive_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TeacherID_Archive", result) Then
                result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Unlike the field-backed flags, Notspecified here gives True without checking ViewMode or any
    ''' value, so the item shows unless the hook hides it.
    ''' </summary>
    Public ReadOnly Property TeacherID_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Archive")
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
    ''' The VSEditor arguments name table tblContact rather than tblTeacher and pass MaxLength 10.
    ''' The value is still read through TeacherID_TeacherLK.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property TeacherID_Title() As String
        Get
            ' The non-empty design placeholder keeps design-time layouts populated.
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            Else
                ' Nothing when the lookup is missing; no default title is substituted.
                Return TeacherID_TeacherLK?.Title
            End If
        End Get
    End Property
    ''' <summary>
    ''' The label comes from the hook, else from the language key Title paired with the text Title.
    ''' </summary>
    Public ReadOnly Property TeacherID_Title_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TeacherID_Title", result) Then
                result = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return result
        End Get
    End Property
#End Region

End Class
