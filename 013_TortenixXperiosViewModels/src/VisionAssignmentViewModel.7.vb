Imports System.Threading
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class VisionAssignmentViewModel
  Inherits ListModifyItemBaseViewModel

#Region "Properties"

  ''' <summary>
  ''' Joins the names of every registration category flag set on the moderator, in the order of
  ''' the checks below and not by flag value. Example: with SchoolTeacher and FETeacher set, the
  ''' result is "SchoolTeacher And FE Teacher". When no flag matches, the result stays the empty
  ''' string fVal started with.
  ''' </summary>
  Public ReadOnly Property Moderator_EWCRegistrationCategory_Formatted As String
    Get
      'Check for User Formatting
      Dim fVal As String = ""
      ' A user formatting hook takes priority. When it reports True, fVal is returned as it
      ' stands after the call and no category names are appended.
      If UserGetFormattedValue("Moderator_EWCRegistrationCategory", fVal) = False Then
        If (Moderator_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.None) > 0 Then
          ' The separator is added only once fVal already holds a name. A single flag therefore
          ' gives no leading " And ", and three flags give exactly two separators.
          If fVal <> "" Then fVal += " And "
          fVal += "None"
        End If
        If (Moderator_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.SchoolTeacher) > 0 Then
          If fVal <> "" Then fVal += " And "
          fVal += "SchoolTeacher"
        End If
        If (Moderator_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependentSpecialPost16InstitutionLearningSupportWorker) > 0 Then
          If fVal <> "" Then fVal += " And "
          fVal += "Independent Special Post-16 Institution Learning Support Worker"
        End If
        If (Moderator_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.YouthWorker) > 0 Then
          If fVal <> "" Then fVal += " And "
          fVal += "Youth Worker"
        End If
        If (Moderator_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.PrincipalsAndSeniorLeadersInFE) > 0 Then
          If fVal <> "" Then fVal += " And "
          fVal += "Principals and senior leaders in further education"
        End If
        If (Moderator_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependantSchoolTeacher) > 0 Then
          If fVal <> "" Then fVal += " And "
          fVal += "IndependantSchoolTeacher"
        End If
        If (Moderator_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.FELearningSupportWorker) > 0 Then
          If fVal <> "" Then fVal += " And "
          fVal += "FE Learning Support Worker"
        End If
        If (Moderator_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.SchoolLearningSupportWorker) > 0 Then
          If fVal <> "" Then fVal += " And "
          fVal += "School Learning Support Worker"
        End If
        If (Moderator_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.AdultLearningPractitioners) > 0 Then
          If fVal <> "" Then fVal += " And "
          fVal += "Adult learning practitioners"
        End If
        If (Moderator_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependentSpecialPost16InstitutionTeacher) > 0 Then
          If fVal <> "" Then fVal += " And "
          fVal += "Independent Special Post-16 Institution Teacher"
        End If
        If (Moderator_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.YouthSupportWorker) > 0 Then
          If fVal <> "" Then fVal += " And "
          fVal += "Youth Support Worker"
        End If
        If (Moderator_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependentSchoolLearningSupportWorker) > 0 Then
          If fVal <> "" Then fVal += " And "
          fVal += "Independent School Learning Support Worker"
        End If
        If (Moderator_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.WorkBasedLearningPractitioner) > 0 Then
          If fVal <> "" Then fVal += " And "
          fVal += "Work Based Learning Practitioner"
        End If
        If (Moderator_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.FETeacher) > 0 Then
          If fVal <> "" Then fVal += " And "
          fVal += "FE Teacher"
        End If
      End If
      ' When the hook declines, the result is built only from the flags checked above. A flag
      ' without its own check never appears in the text.
      Return fVal
    End Get
  End Property

  Public ReadOnly Property Moderator_EWCRegistrationCategory_Label As String
    Get
      'Check for User Formatting
      Dim customLabel As String = ""
      ' A label set by the user replaces the language string. Otherwise the
      ' "EWCRegistrationCategory" key is looked up, with the second argument as the default
      ' text.
      If UserGetLabelDsc("Moderator_EWCRegistrationCategory", customLabel) = False Then
        Return XperiosLanguage.GetLanguageString("EWCRegistrationCategory", "EWCRegistration Category")
      Else
        Return customLabel
      End If
    End Get
  End Property

  ''' <summary>
  ''' Explicit Hide or Show from user code wins over the view mode. The value only matters when
  ''' user code returns Notspecified.
  ''' </summary>
  Public ReadOnly Property Moderator_EWCRegistrationCategory_Visible As Boolean
    Get
      'Code to determin visibility, computed in the following order:
      'a) Code should hide this property
      'b) Code should show this property 
      'c) View Mode: Calculate only for properties present in View View Mode
      'd) View Mode: Show every property in ShowErrors View Mode
      Select Case UserCodeCheckVisibility("Moderator_EWCRegistrationCategory")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' In View mode a category value of 0, meaning no flags set, hides the field. Every
          ' other mode shows the field even when it is empty.
          If ViewMode = ViewModeEnum.View Then
            'Make sure all properties with no value are not visible in default view mode
            If Moderator_EWCRegistrationCategory = 0 Then Return False Else Return True
          Else
            Return True
          End If
        ' Any CheckVisibilityEnum value other than the three named above hides the field. The
        ' other _Visible properties in this class follow the same rule.
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Per-category visibility has no view mode or value check. When user code leaves it
  ''' Notspecified, the category is shown whether or not its flag is set on the moderator. The
  ''' same rule applies to every single-category _Visible property below.
  ''' </summary>
  Public ReadOnly Property Moderator_EWCRegistrationCategory_None_Visible As Boolean
    Get
      ' The key is the field name, "_" and the flag name. User code can therefore hide one
      ' category without hiding the field or the other categories.
      Select Case UserCodeCheckVisibility("Moderator_EWCRegistrationCategory_None")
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

  Public ReadOnly Property Moderator_EWCRegistrationCategory_SchoolTeacher_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Moderator_EWCRegistrationCategory_SchoolTeacher")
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

  Public ReadOnly Property Moderator_EWCRegistrationCategory_IndependentSpecialPost16InstitutionLearningSupportWorker_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Moderator_EWCRegistrationCategory_IndependentSpecialPost16InstitutionLearningSupportWorker")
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

  Public ReadOnly Property Moderator_EWCRegistrationCategory_YouthWorker_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Moderator_EWCRegistrationCategory_YouthWorker")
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

  Public ReadOnly Property Moderator_EWCRegistrationCategory_PrincipalsAndSeniorLeadersInFE_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Moderator_EWCRegistrationCategory_PrincipalsAndSeniorLeadersInFE")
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

  Public ReadOnly Property Moderator_EWCRegistrationCategory_IndependantSchoolTeacher_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Moderator_EWCRegistrationCategory_IndependantSchoolTeacher")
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

  Public ReadOnly Property Moderator_EWCRegistrationCategory_FELearningSupportWorker_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Moderator_EWCRegistrationCategory_FELearningSupportWorker")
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

  Public ReadOnly Property Moderator_EWCRegistrationCategory_SchoolLearningSupportWorker_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Moderator_EWCRegistrationCategory_SchoolLearningSupportWorker")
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

  Public ReadOnly Property Moderator_EWCRegistrationCategory_AdultLearningPractitioners_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Moderator_EWCRegistrationCategory_AdultLearningPractitioners")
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

  Public ReadOnly Property Moderator_EWCRegistrationCategory_IndependentSpecialPost16InstitutionTeacher_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Moderator_EWCRegistrationCategory_IndependentSpecialPost16InstitutionTeacher")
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

  Public ReadOnly Property Moderator_EWCRegistrationCategory_YouthSupportWorker_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Moderator_EWCRegistrationCategory_YouthSupportWorker")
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

  Public ReadOnly Property Moderator_EWCRegistrationCategory_IndependentSchoolLearningSupportWorker_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Moderator_EWCRegistrationCategory_IndependentSchoolLearningSupportWorker")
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

  Public ReadOnly Property Moderator_EWCRegistrationCategory_WorkBasedLearningPractitioner_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Moderator_EWCRegistrationCategory_WorkBasedLearningPractitioner")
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

  Public ReadOnly Property Moderator_EWCRegistrationCategory_FETeacher_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Moderator_EWCRegistrationCategory_FETeacher")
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
  ''' The property is read-only. Every read goes through Moderator_TeacherLK, so its value follows
  ''' whatever teacher that currently holds.
  ''' </summary>
  <VSEditor("tblTeacher", "SafeguardingTraining")>
  Public ReadOnly Property Moderator_SafeguardingTraining As Date?
    Get
      ' Design mode is checked before Moderator_TeacherLK, so the designer gets a sample value
      ' without a loaded teacher. Moving this below the null check would show nothing at design
      ' time.
      If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
      ' Without a teacher the date is Nothing. _Formatted then returns "", and _Visible hides
      ' the field in View mode.
      If Moderator_TeacherLK Is Nothing Then Return Nothing
      Return Moderator_TeacherLK.SafeguardingTraining
    End Get
  End Property

  Public ReadOnly Property Moderator_SafeguardingTraining_Formatted As String
    Get
      'Check for User Formatting
      Dim fVal As String = ""
      If UserGetFormattedValue("Moderator_SafeguardingTraining", fVal) = False Then
        ' "dd-MMM-yy" gives a two-digit day, the month abbreviation of the current UI culture
        ' and a two-digit year. For 1 January 2000 under an English culture this is "01-Jan-00".
        ' A missing date leaves fVal as "".
        If Moderator_SafeguardingTraining.HasValue Then fVal = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Moderator_SafeguardingTraining)
      End If
      Return fVal
    End Get
  End Property

  Public ReadOnly Property Moderator_SafeguardingTraining_Label As String
    Get
      'Check for User Formatting
      Dim customLabel As String = ""
      If UserGetLabelDsc("Moderator_SafeguardingTraining", customLabel) = False Then
        ' The custom label check comes first, so a user label is used even when a translation
        ' exists for the key.
        Return XperiosLanguage.GetLanguageString("SafeguardingTraining", "Safeguarding Training")
      Else
        Return customLabel
      End If
    End Get
  End Property

  Public ReadOnly Property Moderator_SafeguardingTraining_Visible As Boolean
    Get
      'Code to determin visibility, computed in the following order:
      'a) Code should hide this property
      'b) Code should show this property 
      'c) View Mode: Calculate only for properties present in View View Mode
      'd) View Mode: Show every property in ShowErrors View Mode
      Select Case UserCodeCheckVisibility("Moderator_SafeguardingTraining")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' For date fields, empty means HasValue = False. A date that is present is shown in
          ' View mode whatever its value.
          If ViewMode = ViewModeEnum.View Then
            'Make sure all properties with no value are not visible in default view mode
            If Moderator_SafeguardingTraining.HasValue = False Then Return False Else Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("tblTeacher", "LastObservation")>
  Public ReadOnly Property Moderator_LastObservation As Date?
    Get
      If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
      If Moderator_TeacherLK Is Nothing Then Return Nothing
      Return Moderator_TeacherLK.LastObservation
    End Get
  End Property

  Public ReadOnly Property Moderator_LastObservation_Formatted As String
    Get
      'Check for User Formatting
      Dim fVal As String = ""
      If UserGetFormattedValue("Moderator_LastObservation", fVal) = False Then
        ' This uses the same format and culture as the safeguarding date. The two-digit year
        ' cannot tell centuries apart: 2000 and 1900 both show as "00".
        If Moderator_LastObservation.HasValue Then fVal = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Moderator_LastObservation)
      End If
      Return fVal
    End Get
  End Property

  Public ReadOnly Property Moderator_LastObservation_Label As String
    Get
      'Check for User Formatting
      Dim customLabel As String = ""
      If UserGetLabelDsc("Moderator_LastObservation", customLabel) = False Then
        Return XperiosLanguage.GetLanguageString("LastObservation", "Last Observation")
      Else
        Return customLabel
      End If
    End Get
  End Property

  Public ReadOnly Property Moderator_LastObservation_Visible As Boolean
    Get
      'Code to determin visibility, computed in the following order:
      'a) Code should hide this property
      'b) Code should show this property 
      'c) View Mode: Calculate only for properties present in View View Mode
      'd) View Mode: Show every property in ShowErrors View Mode
      Select Case UserCodeCheckVisibility("Moderator_LastObservation")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModeEnum.View Then
            'Make sure all properties with no value are not visible in default view mode
            If Moderator_LastObservation.HasValue = False Then Return False Else Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("tblTeacher", "NINumber", MaxLength:=20)>
  Public ReadOnly Property Moderator_NINumber As String
    Get
      ' At design time the placeholder text in parentheses stands in the field, so the bound
      ' control is not blank.
      If Bootstrapper.IsDesignMode Then Return "(NINumber Value)"
      ' No teacher gives Nothing, not "". Callers that concatenate or measure this value must
      ' allow for Nothing. The View mode check below treats it as empty.
      If Moderator_TeacherLK Is Nothing Then Return Nothing
      Return Moderator_TeacherLK.NINumber
    End Get
  End Property

  Public ReadOnly Property Moderator_NINumber_Label As String
    Get
      'Check for User Formatting
      Dim customLabel As String = ""
      If UserGetLabelDsc("Moderator_NINumber", customLabel) = False Then
        Return XperiosLanguage.GetLanguageString("NINumber", "NINumber")
      Else
        Return customLabel
      End If
    End Get
  End Property

  Public ReadOnly Property Moderator_NINumber_Visible As Boolean
    Get
      'Code to determin visibility, computed in the following order:
      'a) Code should hide this property
      'b) Code should show this property 
      'c) View Mode: Calculate only for properties present in View View Mode
      'd) View Mode: Show every property in ShowErrors View Mode
      Select Case UserCodeCheckVisibility("Moderator_NINumber")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' In VB a string compared with "" by = is also True for Nothing. So a missing teacher
          ' and a null NINumber both count as empty and hide the field in View mode. Only a
          ' non-empty string shows it.
          If ViewMode = ViewModeEnum.View Then
            'Make sure all properties with no value are not visible in default view mode
            If Moderator_NINumber = "" Then Return False Else Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("tblTeacher", "JobRole")>
  Public ReadOnly Property Moderator_JobRole As Guid?
    Get
      ' Guid.Parse of this literal runs only in design mode. At run time the value comes from
      ' Moderator_TeacherLK or is Nothing.
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If Moderator_TeacherLK Is Nothing Then Return Nothing
      Return Moderator_TeacherLK.JobRole
    End Get
  End Property

  Public ReadOnly Property Moderator_JobRole_Label As String
    Get
      'Check for User Formatting
      Dim customLabel As String = ""
      If UserGetLabelDsc("Moderator_JobRole", customLabel) = False Then
        Return XperiosLanguage.GetLanguageString("JobRole", "Job Role")
      Else
        Return customLabel
      End If
    End Get
  End Property

  Public ReadOnly Property Moderator_JobRole_Visible As Boolean
    Get
      'Code to determin visibility, computed in the following order:
      'a) Code should hide this property
      'b) Code should show this property 
      'c) View Mode: Calculate only for properties present in View View Mode
      'd) View Mode: Show every property in ShowErrors View Mode
      Select Case UserCodeCheckVisibility("Moderator_JobRole")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' In View mode only HasValue is tested for the job role. Any Guid that is present
          ' keeps the field shown.
          If ViewMode = ViewModeEnum.View Then
            'Make sure all properties with no value are not visible in default view mode
            If Moderator_JobRole.HasValue = False Then Return False Else Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("tblTeacher", "LastObservation1")>
  Public ReadOnly Property Moderator_LastObservation1 As Date?
    Get
      If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
      If Moderator_TeacherLK Is Nothing Then Return Nothing
      Return Moderator_TeacherLK.LastObservation1
    End Get
  End Property

  Public ReadOnly Property Moderator_LastObservation1_Formatted As String
    Get
      'Check for User Formatting
      Dim fVal As String = ""
      If UserGetFormattedValue("Moderator_LastObservation1", fVal) = False Then
        ' This field follows the same rules as LastObservation. It has its own user formatting,
        ' label and visibility keys, so it can be customised apart from LastObservation.
        If Moderator_LastObservation1.HasValue Then fVal = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Moderator_LastObservation1)
      End If
      Return fVal
    End Get
  End Property

  Public ReadOnly Property Moderator_LastObservation1_Label As String
    Get
      'Check for User Formatting
      Dim customLabel As String = ""
      If UserGetLabelDsc("Moderator_LastObservation1", customLabel) = False Then
        ' Its language key, LastObservation1, is separate from LastObservation, so the two
        ' labels can be translated independently.
        Return XperiosLanguage.GetLanguageString("LastObservation1", "Last Observation 1")
      Else
        Return customLabel
      End If
    End Get
  End Property

  Public ReadOnly Property Moderator_LastObservation1_Visible As Boolean
    Get
      'Code to determin visibility, computed in the following order:
      'a) Code should hide this property
      'b) Code should show this property 
      'c) View Mode: Calculate only for properties present in View View Mode
      'd) View Mode: Show every property in ShowErrors View Mode
      Select Case UserCodeCheckVisibility("Moderator_LastObservation1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModeEnum.View Then
            'Make sure all properties with no value are not visible in default view mode
            If Moderator_LastObservation1.HasValue = False Then Return False Else Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Read-only like the other teacher fields. This class gives no way to change the value.
  ''' </summary>
  <VSEditor("tblTeacher", "SafeguardingNotes", MaxLength:=255)>
  Public ReadOnly Property Moderator_SafeguardingNotes As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(SafeguardingNotes Value)"
      If Moderator_TeacherLK Is Nothing Then Return Nothing
      Return Moderator_TeacherLK.SafeguardingNotes
    End Get
  End Property

  Public ReadOnly Property Moderator_SafeguardingNotes_Label As String
    Get
      'Check for User Formatting
      Dim customLabel As String = ""
      If UserGetLabelDsc("Moderator_SafeguardingNotes", customLabel) = False Then
        Return XperiosLanguage.GetLanguageString("SafeguardingNotes", "Safeguarding Notes")
      Else
        Return customLabel
      End If
    End Get
  End Property

  Public ReadOnly Property Moderator_SafeguardingNotes_Visible As Boolean
    Get
      'Code to determin visibility, computed in the following order:
      'a) Code should hide this property
      'b) Code should show this property 
      'c) View Mode: Calculate only for properties present in View View Mode
      'd) View Mode: Show every property in ShowErrors View Mode
      Select Case UserCodeCheckVisibility("Moderator_SafeguardingNotes")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Notes fields use the same string test as NINumber. Nothing or "" hides them in View
          ' mode. Whitespace-only text counts as a value and shows the field.
          If ViewMode = ViewModeEnum.View Then
            'Make sure all properties with no value are not visible in default view mode
            If Moderator_SafeguardingNotes = "" Then Return False Else Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("tblTeacher", "ObservationNotes", MaxLength:=1000)>
  Public ReadOnly Property Moderator_ObservationNotes As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(ObservationNotes Value)"
      If Moderator_TeacherLK Is Nothing Then Return Nothing
      Return Moderator_TeacherLK.ObservationNotes
    End Get
  End Property

  Public ReadOnly Property Moderator_ObservationNotes_Label As String
    Get
      'Check for User Formatting
      Dim customLabel As String = ""
      If UserGetLabelDsc("Moderator_ObservationNotes", customLabel) = False Then
        Return XperiosLanguage.GetLanguageString("ObservationNotes", "Observation Notes")
      Else
        Return customLabel
      End If
    End Get
  End Property

  Public ReadOnly Property Moderator_ObservationNotes_Visible As Boolean
    Get
      'Code to determin visibility, computed in the following order:
      'a) Code should hide this property
      'b) Code should show this property 
      'c) View Mode: Calculate only for properties present in View View Mode
      'd) View Mode: Show every property in ShowErrors View Mode
      Select Case UserCodeCheckVisibility("Moderator_ObservationNotes")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' A missing teacher and an empty note are treated alike here.
          If ViewMode = ViewModeEnum.View Then
            'Make sure all properties with no value are not visible in default view mode
            If Moderator_ObservationNotes = "" Then Return False Else Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("tblTeacher", "PLIExpires")>
  Public ReadOnly Property Moderator_PLIExpires As Date?
    Get
      If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
      If Moderator_TeacherLK Is Nothing Then Return Nothing
      Return Moderator_TeacherLK.PLIExpires
    End Get
  End Property

  Public ReadOnly Property Moderator_PLIExpires_Formatted As String
    Get
      'Check for User Formatting
      Dim fVal As String = ""
      If UserGetFormattedValue("Moderator_PLIExpires", fVal) = False Then
        ' Same format as the other dates. The expiry shows as day, month abbreviation and
        ' two-digit year in the UI culture.
        If Moderator_PLIExpires.HasValue Then fVal = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Moderator_PLIExpires)
      End If
      Return fVal
    End Get
  End Property

  Public ReadOnly Property Moderator_PLIExpires_Label As String
    Get
      'Check for User Formatting
      Dim customLabel As String = ""
      If UserGetLabelDsc("Moderator_PLIExpires", customLabel) = False Then
        ' The default text is the unspaced key itself. Without a translation or custom label,
        ' "PLIExpires" appears as written.
        Return XperiosLanguage.GetLanguageString("PLIExpires", "PLIExpires")
      Else
        Return customLabel
      End If
    End Get
  End Property

  Public ReadOnly Property Moderator_PLIExpires_Visible As Boolean
    Get
      'Code to determin visibility, computed in the following order:
      'a) Code should hide this property
      'b) Code should show this property 
      'c) View Mode: Calculate only for properties present in View View Mode
      'd) View Mode: Show every property in ShowErrors View Mode
      Select Case UserCodeCheckVisibility("Moderator_PLIExpires")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = ViewModeEnum.View Then
            'Make sure all properties with no value are not visible in default view mode
            If Moderator_PLIExpires.HasValue = False Then Return False Else Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("tblTeacher", "PLINotes", MaxLength:=255)>
  Public ReadOnly Property Moderator_PLINotes As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(PLINotes Value)"
      If Moderator_TeacherLK Is Nothing Then Return Nothing
      Return Moderator_TeacherLK.PLINotes
    End Get
  End Property

  Public ReadOnly Property Moderator_PLINotes_Label As String
    Get
      'Check for User Formatting
      Dim customLabel As String = ""
      If UserGetLabelDsc("Moderator_PLINotes", customLabel) = False Then
        ' As with PLIExpires, the default text here is the key itself.
        Return XperiosLanguage.GetLanguageString("PLINotes", "PLINotes")
      Else
        Return customLabel
      End If
    End Get
  End Property

  Public ReadOnly Property Moderator_PLINotes_Visible As Boolean
    Get
      'Code to determin visibility, computed in the following order:
      'a) Code should hide this property
      'b) Code should show this property 
      'c) View Mode: Calculate only for properties present in View View Mode
      'd) View Mode: Show every property in ShowErrors View Mode
      Select Case UserCodeCheckVisibility("Moderator_PLINotes")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' A missing teacher and an empty note are treated alike here.
          If ViewMode = ViewModeEnum.View Then
            'Make sure all properties with no value are not visible in default view mode
            If Moderator_PLINotes = "" Then Return False Else Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("tblTeacher", "EmergencyContactName", MaxLength:=100)>
  Public ReadOnly Property Moderator_EmergencyContactName As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(EmergencyContactName Value)"
      If Moderator_TeacherLK Is Nothing Then Return Nothing
      Return Moderator_TeacherLK.EmergencyContactName
    End Get
  End Property

  Public ReadOnly Property Moderator_EmergencyContactName_Label As String
    Get
      'Check for User Formatting
      Dim customLabel As String = ""
      If UserGetLabelDsc("Moderator_EmergencyContactName", customLabel) = False Then
        Return XperiosLanguage.GetLanguageString("EmergencyContactName", "Emergency Contact Name")
      Else
        Return customLabel
      End If
    End Get
  End Property

  Public ReadOnly Property Moderator_EmergencyContactName_Visible As Boolean
    Get
      'Code to determin visibility, computed in the following order:
      'a) Code should hide this property
      'b) Code should show this property 
      'c) View Mode: Calculate only for properties present in View View Mode
      'd) View Mode: Show every property in ShowErrors View Mode
      Select Case UserCodeCheckVisibility("Moderator_EmergencyContactName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' A blank emergency contact name hides the field only in View mode. Other modes show
          ' it so that it can be seen empty.
          If ViewMode = ViewModeEnum.View Then
            'Make sure all properties with no value are not visible in default view mode
            If Moderator_EmergencyContactName = "" Then Return False Else Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

End Class
