' Exposes a linked teacher record's fields to the view as read-only values, with a display string,
' a caption and a visibility flag for each field. Every value getter returns a fixed placeholder
' in design mode; otherwise it reads through Partner_TeacherLK with null propagation, so a missing
' record yields Nothing. The Formatted, Label and Visible getters first call a hook keyed by the
' field's name string: UserGetFormattedValue, UserGetLabelDsc or UserCodeCheckVisibility. They use
' built-in defaults only when that hook returns False or Notspecified. These properties hold no
' state and have no setters, so each read recomputes from Partner_TeacherLK and ViewMode.
Imports System.ComponentModel
Imports System.Threading
Imports CoreXperios.Enums
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.ViewModels.VSDropDowns.Models
Imports Tortenix.Xperios.ViewModels.VSDropDowns

#Region "Main Parts"

Partial Public Class VisionAssignmentViewModel
    Inherits ListModifyItemBaseViewModel
    ''' <summary>
    ''' Builds a readable list of the categories whose bits are set in the
    ''' Partner_EWCRegistrationCategory flags value, joined by " And ", unless the formatting hook
    ''' supplies the text itself.
    ''' </summary>
    Public ReadOnly Property Partner_EWCRegistrationCategory_Formatted As String
        Get
            ' Starting empty matters twice: the first matched category gets no leading separator,
            ' and the property returns "" when the hook declines and no tested bit is set.
            Dim TempFormatted As String = ""
            ' When the hook returns True, the whole bit-testing block is skipped and whatever
            ' TempFormatted holds afterwards is returned as the display text.
            If UserGetFormattedValue("Partner_EWCRegistrationCategory", TempFormatted) = False Then
                ' Each block masks one enum member with And and adds its text when the result is
                ' nonzero, so several categories can appear together in one string.
                If (Partner_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.None) <> 0 Then
                    ' The separator goes in only when something has already been written. For
                    ' example, with the SchoolTeacher and YouthWorker bits set, the result is
                    ' "SchoolTeacher And Youth Worker".
                    If TempFormatted <> "" Then
                        TempFormatted &= " And "
                    End If
                    TempFormatted &= "None"
                End If
                If (Partner_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.SchoolTeacher) <> 0 Then
                    If TempFormatted <> "" Then
                        TempFormatted &= " And "
                    End If
                    ' The text is the enum member name written as is, without spaces, unlike most
                    ' of the other categories, which use spaced wording.
                    TempFormatted &= "SchoolTeacher"
                End If
                If (Partner_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependentSpecialPost16InstitutionLearningSupportWorker) <> 0 Then
                    If TempFormatted <> "" Then
                        TempFormatted &= " And "
                    End If
                    ' The wording shown to the user is chosen per block and need not match the
                    ' member name, so renaming an enum member does not change this text.
                    TempFormatted &= "Independent Special Post-16 Institution Learning Support Worker"
                End If
                If (Partner_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.YouthWorker) <> 0 Then
                    If TempFormatted <> "" Then
                        TempFormatted &= " And "
                    End If
                    TempFormatted &= "Youth Worker"
                End If
                If (Partner_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.PrincipalsAndSeniorLeadersInFE) <> 0 Then
                    If TempFormatted <> "" Then
                        TempFormatted &= " And "
                    End If
                    ' The member name is abbreviated, but the displayed text spells out "further
                    ' education" in full.
                    TempFormatted &= "Principals and senior leaders in further education"
                End If
                If (Partner_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependantSchoolTeacher) <> 0 Then
                    If TempFormatted <> "" Then
                        TempFormatted &= " And "
                    End If
                    ' The displayed text is the member name unchanged, spelling included, so any
                    ' text matching against this output must use the same spelling.
                    TempFormatted &= "IndependantSchoolTeacher"
                End If
                If (Partner_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.FELearningSupportWorker) <> 0 Then
                    If TempFormatted <> "" Then
                        TempFormatted &= " And "
                    End If
                    ' Words are appended in the order the blocks appear here, not in bit order, so
                    ' moving a block changes the order of categories in the output.
                    TempFormatted &= "FE Learning Support Worker"
                End If
                If (Partner_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.SchoolLearningSupportWorker) <> 0 Then
                    If TempFormatted <> "" Then
                        TempFormatted &= " And "
                    End If
                    TempFormatted &= "School Learning Support Worker"
                End If
                If (Partner_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.AdultLearningPractitioners) <> 0 Then
                    If TempFormatted <> "" Then
                        TempFormatted &= " And "
                    End If
                    TempFormatted &= "Adult learning practitioners"
                End If
                If (Partner_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependentSpecialPost16InstitutionTeacher) <> 0 Then
                    If TempFormatted <> "" Then
                        TempFormatted &= " And "
                    End If
                    TempFormatted &= "Independent Special Post-16 Institution Teacher"
                End If
                If (Partner_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.YouthSupportWorker) <> 0 Then
                    If TempFormatted <> "" Then
                        TempFormatted &= " And "
                    End If
                    TempFormatted &= "Youth Support Worker"
                End If
                If (Partner_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependentSchoolLearningSupportWorker) <> 0 Then
                    If TempFormatted <> "" Then
                        TempFormatted &= " And "
                    End If
                    TempFormatted &= "Independent School Learning Support Worker"
                End If
                If (Partner_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.WorkBasedLearningPractitioner) <> 0 Then
                    If TempFormatted <> "" Then
                        TempFormatted &= " And "
                    End If
                    TempFormatted &= "Work Based Learning Practitioner"
                End If
                If (Partner_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.FETeacher) <> 0 Then
                    If TempFormatted <> "" Then
                        TempFormatted &= " And "
                    End If
                    ' This is the last category tested. Any set bit that no block checks adds
                    ' nothing to the string.
                    TempFormatted &= "FE Teacher"
                End If
            End If
            ' The result is never Nothing. It is either the hook's text, the joined category names
            ' or "".
            Return TempFormatted
        End Get
    End Property

    ''' <summary>
    ''' Caption for the category field. A caption supplied by the hook takes precedence over the
    ''' language lookup.
    ''' </summary>
    Public ReadOnly Property Partner_EWCRegistrationCategory_Label As String
        Get
            Dim TempLabel As String = ""
            If UserGetLabelDsc("Partner_EWCRegistrationCategory", TempLabel) = False Then
                ' The lookup is given the key without the Partner_ prefix plus a default text, so
                ' the same caption key can serve other views of the teacher field.
                TempLabel = XperiosLanguage.GetLanguageString("EWCRegistrationCategory", "EWCRegistration Category")
            End If
            Return TempLabel
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the category field as a whole, decided first by the hook and otherwise by
    ''' whether any category is set while in read-only viewing.
    ''' </summary>
    Public ReadOnly Property Partner_EWCRegistrationCategory_Visible As Boolean
        Get
            ' The hook's answer wins outright when it is Hide or Show. Only Notspecified falls
            ' through to the built-in rule below.
            Select Case UserCodeCheckVisibility("Partner_EWCRegistrationCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In ViewMode None, an unset field is hidden to save space. In any other mode
                    ' the field stays visible so the user can see it is empty.
                    If ViewMode = TortenixCoreEnums.ViewEditMode.None Then
                        ' A flags value of 0 means no category bit is set, so there is nothing to
                        ' list and the field is hidden.
                        If Partner_EWCRegistrationCategory = 0 Then Return False
                    End If
                    Return True
                ' Any hook result other than the three handled values hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The per-category visibility flags depend only on the hook: Notspecified shows the item,
    ''' whatever the flags value or ViewMode is.
    ''' </summary>
    Public ReadOnly Property Partner_EWCRegistrationCategory_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_EWCRegistrationCategory_None")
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
    ''' Same hook-only rule as the other per-category flags. The key passed is the field name plus
    ''' the member name, joined by an underscore.
    ''' </summary>
    Public ReadOnly Property Partner_EWCRegistrationCategory_SchoolTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_EWCRegistrationCategory_SchoolTeacher")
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
    Public ReadOnly Property Partner_EWCRegistrationCategory_IndependentSpecialPost16InstitutionLearningSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_EWCRegistrationCategory_IndependentSpecialPost16InstitutionLearningSupportWorker")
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
    Public ReadOnly Property Partner_EWCRegistrationCategory_YouthWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_EWCRegistrationCategory_YouthWorker")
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
    Public ReadOnly Property Partner_EWCRegistrationCategory_PrincipalsAndSeniorLeadersInFE_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_EWCRegistrationCategory_PrincipalsAndSeniorLeadersInFE")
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
    ''' The hook key keeps the member's spelling, so hook code must match this exact string to hide
    ''' or show the item.
    ''' </summary>
    Public ReadOnly Property Partner_EWCRegistrationCategory_IndependantSchoolTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_EWCRegistrationCategory_IndependantSchoolTeacher")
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
    Public ReadOnly Property Partner_EWCRegistrationCategory_FELearningSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_EWCRegistrationCategory_FELearningSupportWorker")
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
    Public ReadOnly Property Partner_EWCRegistrationCategory_SchoolLearningSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_EWCRegistrationCategory_SchoolLearningSupportWorker")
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
    Public ReadOnly Property Partner_EWCRegistrationCategory_AdultLearningPractitioners_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_EWCRegistrationCategory_AdultLearningPractitioners")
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
    Public ReadOnly Property Partner_EWCRegistrationCategory_IndependentSpecialPost16InstitutionTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_EWCRegistrationCategory_IndependentSpecialPost16InstitutionTeacher")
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
    Public ReadOnly Property Partner_EWCRegistrationCategory_YouthSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_EWCRegistrationCategory_YouthSupportWorker")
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
    Public ReadOnly Property Partner_EWCRegistrationCategory_IndependentSchoolLearningSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_EWCRegistrationCategory_IndependentSchoolLearningSupportWorker")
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
    Public ReadOnly Property Partner_EWCRegistrationCategory_WorkBasedLearningPractitioner_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_EWCRegistrationCategory_WorkBasedLearningPractitioner")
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
    ''' Unlike the field-level flag, this getter never hides the item because its bit is clear. Only
    ''' an explicit Hide, or an unrecognised result, hides it.
    ''' </summary>
    Public ReadOnly Property Partner_EWCRegistrationCategory_FETeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_EWCRegistrationCategory_FETeacher")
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
    ''' The attribute names the table and column behind this value. The property itself has no
    ''' setter, so edits do not go through it.
    ''' </summary>
    <VSEditor("tblTeacher", "SafeguardingTraining")>
    Public ReadOnly Property Partner_SafeguardingTraining As Date?
        Get
            ' In design mode, a fixed date is returned so a designer has a non-empty value to show
            ' without a loaded teacher record.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            ' With no linked teacher, the null-conditional read gives Nothing instead of throwing.
            Return Partner_TeacherLK?.SafeguardingTraining
        End Get
    End Property
    ''' <summary>
    ''' Formats the training date for display. The result is "" when the hook declines and no date
    ''' is present.
    ''' </summary>
    Public ReadOnly Property Partner_SafeguardingTraining_Formatted As String
        Get
            Dim TempFormatted As String = ""
            If UserGetFormattedValue("Partner_SafeguardingTraining", TempFormatted) = False Then
                ' The date is checked for Nothing before formatting, so an absent date shows as ""
                ' and not as any formatted placeholder.
                If Partner_SafeguardingTraining IsNot Nothing Then
                    ' The pattern gives a two-digit day, an abbreviated month name from the
                    ' current UI culture and a two-digit year. For example, the fifth of March
                    ' 2024 under an English UI culture gives "05-Mar-24".
                    TempFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Partner_SafeguardingTraining)
                End If
            End If
            Return TempFormatted
        End Get
    End Property
    Public ReadOnly Property Partner_SafeguardingTraining_Label As String
        Get
            Dim TempLabel As String = ""
            If UserGetLabelDsc("Partner_SafeguardingTraining", TempLabel) = False Then
                ' The caption key and default text follow the same scheme as the other fields: no
                ' Partner_ prefix, and readable words as the default.
                TempLabel = XperiosLanguage.GetLanguageString("SafeguardingTraining", "Safeguarding Training")
            End If
            Return TempLabel
        End Get
    End Property

    ''' <summary>
    ''' Field visibility for the training date. In read-only viewing, it is hidden when no date is
    ''' present.
    ''' </summary>
    Public ReadOnly Property Partner_SafeguardingTraining_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_SafeguardingTraining")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewEditMode.None Then
                        ' A nullable date with no value reads as Nothing, either because the
                        ' teacher has none or because no teacher is linked. Both cases hide the
                        ' field in ViewMode None.
                        If Partner_SafeguardingTraining Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same column-to-property pattern as the training date, reading the LastObservation column of
    ''' the teacher record.
    ''' </summary>
    <VSEditor("tblTeacher", "LastObservation")>
    Public ReadOnly Property Partner_LastObservation As Date?
        Get
            ' Design mode returns the same fixed date as the other date fields, so previews of all
            ' date fields look alike.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            Return Partner_TeacherLK?.LastObservation
        End Get
    End Property
    Public ReadOnly Property Partner_LastObservation_Formatted As String
        Get
            Dim TempFormatted As String = ""
            If UserGetFormattedValue("Partner_LastObservation", TempFormatted) = False Then
                If Partner_LastObservation IsNot Nothing Then
                    ' Uses the same dd-MMM-yy pattern and UI culture as the other date fields, so
                    ' every date in this set displays alike.
                    TempFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Partner_LastObservation)
                End If
            End If
            Return TempFormatted
        End Get
    End Property
    Public ReadOnly Property Partner_LastObservation_Label As String
        Get
            Dim TempLabel As String = ""
            If UserGetLabelDsc("Partner_LastObservation", TempLabel) = False Then
                TempLabel = XperiosLanguage.GetLanguageString("LastObservation", "Last Observation")
            End If
            Return TempLabel
        End Get
    End Property

    ''' <summary>
    ''' Follows the date visibility rule: Hook Hide or Show decides. Otherwise, the field is hidden
    ''' only when viewing with no date.
    ''' </summary>
    Public ReadOnly Property Partner_LastObservation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_LastObservation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewEditMode.None Then
                        If Partner_LastObservation Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A string column with a declared maximum length of 20. The getter only reads, so it does not
    ''' apply that limit.
    ''' </summary>
    <VSEditor("tblTeacher", "NINumber", MaxLength:=20)>
    Public ReadOnly Property Partner_NINumber As String
        Get
            ' The design-mode placeholder includes the field name so each string field is told
            ' apart in a designer preview.
            If Bootstrapper.IsDesignMode = True Then Return "(NINumber Value)"
            ' Returns Nothing, not "", when no teacher is linked. Callers that use string methods
            ' on the result must allow for that.
            Return Partner_TeacherLK?.NINumber
        End Get
    End Property
    Public ReadOnly Property Partner_NINumber_Label As String
        Get
            Dim TempLabel As String = ""
            If UserGetLabelDsc("Partner_NINumber", TempLabel) = False Then
                ' The default caption text equals the key here, so without a language entry or a
                ' hook label, the caption reads exactly "NINumber".
                TempLabel = XperiosLanguage.GetLanguageString("NINumber", "NINumber")
            End If
            Return TempLabel
        End Get
    End Property

    ''' <summary>
    ''' String visibility works like the date version but tests for an empty string, not for
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property Partner_NINumber_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_NINumber")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewEditMode.None Then
                        ' In Visual Basic, comparing a Nothing string with "" using = yields True,
                        ' so a missing teacher and an empty NI number both hide the field in
                        ' ViewMode None.
                        If Partner_NINumber = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A nullable Guid that references a job role entry and not a text value. No formatted text is
    ''' built for it in this file.
    ''' </summary>
    <VSEditor("tblTeacher", "JobRole")>
    Public ReadOnly Property Partner_JobRole As Guid?
        Get
            ' Design mode returns a fixed parsed Guid, so the value is not Nothing during design.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Null propagation makes the Guid? Nothing when no teacher is linked, as well as when
            ' the column itself has no value.
            Return Partner_TeacherLK?.JobRole
        End Get
    End Property
    Public ReadOnly Property Partner_JobRole_Label As String
        Get
            Dim TempLabel As String = ""
            If UserGetLabelDsc("Partner_JobRole", TempLabel) = False Then
                TempLabel = XperiosLanguage.GetLanguageString("JobRole", "Job Role")
            End If
            Return TempLabel
        End Get
    End Property

    Public ReadOnly Property Partner_JobRole_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_JobRole")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewEditMode.None Then
                        ' Only the absence of a Guid hides the field. Any present Guid counts as
                        ' set for this check.
                        If Partner_JobRole Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A second observation date column, exposed with the same value, Formatted, Label and Visible
    ''' set as LastObservation.
    ''' </summary>
    <VSEditor("tblTeacher", "LastObservation1")>
    Public ReadOnly Property Partner_LastObservation1 As Date?
        Get
            ' Design mode gives the same fixed date as LastObservation, so a preview does not
            ' separate the two fields by value.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            Return Partner_TeacherLK?.LastObservation1
        End Get
    End Property
    Public ReadOnly Property Partner_LastObservation1_Formatted As String
        Get
            Dim TempFormatted As String = ""
            If UserGetFormattedValue("Partner_LastObservation1", TempFormatted) = False Then
                If Partner_LastObservation1 IsNot Nothing Then
                    ' Same display pattern as the other dates. A hook returning True for
                    ' "Partner_LastObservation1" replaces this text completely.
                    TempFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Partner_LastObservation1)
                End If
            End If
            Return TempFormatted
        End Get
    End Property
    Public ReadOnly Property Partner_LastObservation1_Label As String
        Get
            Dim TempLabel As String = ""
            If UserGetLabelDsc("Partner_LastObservation1", TempLabel) = False Then
                ' The default caption adds a space before the digit, so it reads "Last Observation
                ' 1" rather than the raw key.
                TempLabel = XperiosLanguage.GetLanguageString("LastObservation1", "Last Observation 1")
            End If
            Return TempLabel
        End Get
    End Property

    Public ReadOnly Property Partner_LastObservation1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_LastObservation1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewEditMode.None Then
                        ' Hidden in ViewMode None only when this second date is absent,
                        ' independently of whether LastObservation is set.
                        If Partner_LastObservation1 Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A free-text column limited to 255 characters by the attribute. The value is passed through
    ''' without formatting.
    ''' </summary>
    <VSEditor("tblTeacher", "SafeguardingNotes", MaxLength:=255)>
    Public ReadOnly Property Partner_SafeguardingNotes As String
        Get
            ' Design mode returns a labelled placeholder so the notes area is not empty in a
            ' preview.
            If Bootstrapper.IsDesignMode = True Then Return "(SafeguardingNotes Value)"
            Return Partner_TeacherLK?.SafeguardingNotes
        End Get
    End Property
    Public ReadOnly Property Partner_SafeguardingNotes_Label As String
        Get
            Dim TempLabel As String = ""
            If UserGetLabelDsc("Partner_SafeguardingNotes", TempLabel) = False Then
                TempLabel = XperiosLanguage.GetLanguageString("SafeguardingNotes", "Safeguarding Notes")
            End If
            Return TempLabel
        End Get
    End Property

    Public ReadOnly Property Partner_SafeguardingNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_SafeguardingNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewEditMode.None Then
                        ' Nothing and "" are equal under Visual Basic's = for strings, so notes
                        ' that are missing or blank hide the field in read-only viewing.
                        If Partner_SafeguardingNotes = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The longest text column in this set, declared with a 1000-character maximum. It is read the
    ''' same way as the other notes.
    ''' </summary>
    <VSEditor("tblTeacher", "ObservationNotes", MaxLength:=1000)>
    Public ReadOnly Property Partner_ObservationNotes As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(ObservationNotes Value)"
            ' Returns the stored notes unchanged. Any trimming or wrapping is left to whatever
            ' binds to the value.
            Return Partner_TeacherLK?.ObservationNotes
        End Get
    End Property
    Public ReadOnly Property Partner_ObservationNotes_Label As String
        Get
            Dim TempLabel As String = ""
            If UserGetLabelDsc("Partner_ObservationNotes", TempLabel) = False Then
                TempLabel = XperiosLanguage.GetLanguageString("ObservationNotes", "Observation Notes")
            End If
            Return TempLabel
        End Get
    End Property

    Public ReadOnly Property Partner_ObservationNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_ObservationNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewEditMode.None Then
                        ' Whitespace-only notes are not equal to "", so such a value keeps the
                        ' field visible even in ViewMode None.
                        If Partner_ObservationNotes = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A nullable expiry date for the PLI column, shown with the same date handling as the training
    ''' and observation dates.
    ''' </summary>
    <VSEditor("tblTeacher", "PLIExpires")>
    Public ReadOnly Property Partner_PLIExpires As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            ' A teacher with no recorded expiry and a missing teacher both give Nothing, and the
            ' two cases are not told apart.
            Return Partner_TeacherLK?.PLIExpires
        End Get
    End Property
    Public ReadOnly Property Partner_PLIExpires_Formatted As String
        Get
            Dim TempFormatted As String = ""
            If UserGetFormattedValue("Partner_PLIExpires", TempFormatted) = False Then
                If Partner_PLIExpires IsNot Nothing Then
                    ' The current UI culture is read on each call, so changing the thread's UI
                    ' culture changes the month abbreviation on the next read.
                    TempFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Partner_PLIExpires)
                End If
            End If
            Return TempFormatted
        End Get
    End Property
    Public ReadOnly Property Partner_PLIExpires_Label As String
        Get
            Dim TempLabel As String = ""
            If UserGetLabelDsc("Partner_PLIExpires", TempLabel) = False Then
                ' The key and default text are identical, so the fallback caption is "PLIExpires"
                ' with no spacing.
                TempLabel = XperiosLanguage.GetLanguageString("PLIExpires", "PLIExpires")
            End If
            Return TempLabel
        End Get
    End Property

    Public ReadOnly Property Partner_PLIExpires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_PLIExpires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewEditMode.None Then
                        ' An absent expiry hides the field only in ViewMode None. In other modes
                        ' the empty field stays visible.
                        If Partner_PLIExpires Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Notes about PLI, limited to 255 characters like the safeguarding notes, read through the
    ''' same null-propagating pattern.
    ''' </summary>
    <VSEditor("tblTeacher", "PLINotes", MaxLength:=255)>
    Public ReadOnly Property Partner_PLINotes As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(PLINotes Value)"
            Return Partner_TeacherLK?.PLINotes
        End Get
    End Property
    Public ReadOnly Property Partner_PLINotes_Label As String
        Get
            Dim TempLabel As String = ""
            If UserGetLabelDsc("Partner_PLINotes", TempLabel) = False Then
                ' As with PLIExpires, the default caption repeats the key without spaces.
                TempLabel = XperiosLanguage.GetLanguageString("PLINotes", "PLINotes")
            End If
            Return TempLabel
        End Get
    End Property

    Public ReadOnly Property Partner_PLINotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_PLINotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewEditMode.None Then
                        ' Nothing or "" hides the field in ViewMode None. Any other text,
                        ' including spaces, keeps it visible.
                        If Partner_PLINotes = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Name of the emergency contact, declared with a 100-character maximum for the underlying
    ''' column.
    ''' </summary>
    <VSEditor("tblTeacher", "EmergencyContactName", MaxLength:=100)>
    Public ReadOnly Property Partner_EmergencyContactName As String
        Get
            ' Design mode returns a bracketed placeholder naming the field, matching the other
            ' string fields here.
            If Bootstrapper.IsDesignMode = True Then Return "(EmergencyContactName Value)"
            Return Partner_TeacherLK?.EmergencyContactName
        End Get
    End Property
    Public ReadOnly Property Partner_EmergencyContactName_Label As String
        Get
            Dim TempLabel As String = ""
            If UserGetLabelDsc("Partner_EmergencyContactName", TempLabel) = False Then
                ' Unlike the PLI captions, the default text here is spaced into separate words.
                TempLabel = XperiosLanguage.GetLanguageString("EmergencyContactName", "Emergency Contact Name")
            End If
            Return TempLabel
        End Get
    End Property

    Public ReadOnly Property Partner_EmergencyContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_EmergencyContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewEditMode.None Then
                        ' Uses the same string emptiness test as the other text fields, so a
                        ' missing teacher record also hides the contact name when viewing.
                        If Partner_EmergencyContactName = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Telephone number of the emergency contact, a string column declared with a 20-character
    ''' maximum.
    ''' </summary>
    <VSEditor("tblTeacher", "EmergencyContactTelNo", MaxLength:=20)>
    Public ReadOnly Property Partner_EmergencyContactTelNo As String
        Get
            ' Design mode yields a placeholder naming the field, so the number area has visible
            ' text in a preview.
            If Bootstrapper.IsDesignMode = True Then Return "(EmergencyContactTelNo Value)"
            ' Null propagation returns Nothing when no teacher is linked, in the same way as every
            ' other value getter here.
            Return Partner_TeacherLK?.EmergencyContactTelNo
        End Get
    End Property
End Class
#End Region
