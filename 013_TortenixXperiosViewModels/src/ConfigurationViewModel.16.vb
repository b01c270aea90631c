' Exposes the pupil consent 4 and 5 settings of the configuration record to a bound view. Each
' stored value is read from and written through ItemModel. Companion _Label, _Visible and _ToolTip
' properties ask user hooks first and then fall back to language strings or view-mode rules.
' Setters capture the old value and hand the write to ChangePropertyValue, notify only when it
' reports a change, and then always call PropertyModified. The service-type Guid is paired with a
' checkbox property, and the category group integer is a bit set that _Formatted turns into text.
Option Explicit On
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ConfigurationViewModel


  ''' <summary>
  ''' Boolean bound to the tblConfiguration column of the same name. The getter yields False both in
  ''' design mode and when no ItemModel is loaded, so a bound checkbox shows unticked instead of
  ''' failing.
  ''' </summary>
  <VSEditor("tblConfiguration", "PupilConsent4IncludeAdult")>
  Public Property PupilConsent4IncludeAdult As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.PupilConsent4IncludeAdult
      Else
        Return False
      End If
    End Get
    Set(value As Boolean)
      ' A write made while ItemModel is Nothing is dropped silently, with no notification and no
      ' PropertyModified call.
      If ItemModel IsNot Nothing Then
        ' Taken before the change is attempted, so PropertyModified receives the previous value
        ' and not the new one.
        Dim OldValue = ItemModel.PupilConsent4IncludeAdult

        ' PropertyChanged is raised only when ChangePropertyValue reports True; assigning the
        ' value the field already holds raises nothing here.
        If ChangePropertyValue(Of Boolean)(ItemModel.PupilConsent4IncludeAdult, value, NameOf(PupilConsent4IncludeAdult)) Then
          RaisePropertyChanged(NameOf(PupilConsent4IncludeAdult))
        End If

        ' Runs on every write while a model exists, even when ChangePropertyValue reported no
        ' change, always passing the pre-change value and True.
        PropertyModified(NameOf(PupilConsent4IncludeAdult), OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property PupilConsent4IncludeAdult_Label As String
    Get
      ' customDsc is an output slot: UserGetLabelDsc fills it and returns True when a user-defined
      ' caption exists.
      Dim customDsc As String = ""
      If UserGetLabelDsc(NameOf(PupilConsent4IncludeAdult), customDsc) = False Then
        ' Fallback looks up the language string keyed by the bare property name, with the English
        ' caption as the default text.
        Return XperiosLanguage.GetLanguageString(NameOf(PupilConsent4IncludeAdult), "Pupil Consent 4 Include Adult")
      Else
        Return customDsc
      End If
    End Get
  End Property

  Public ReadOnly Property PupilConsent4IncludeAdult_Visible As Boolean
    Get
      ' The user hook decides first. Hide and Show are final, and only Notspecified falls through
      ' to the built-in view-mode rule.
      Select Case UserCodeCheckVisibility(NameOf(PupilConsent4IncludeAdult))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          ' Both branches return True for this Boolean, so with no user override the field is
          ' shown in search and edit views alike.
          Select Case ViewMode
            Case ViewModeEnum.Search
              Return True
            Case Else
              Return True
          End Select
      End Select
      ' Reached only when the hook returns a value outside the three handled members, and the
      ' field is then hidden.
      Return False
    End Get
  End Property

  Public ReadOnly Property PupilConsent4IncludeAdult_ToolTip As String
    Get
      ' An empty result means no user tooltip. VB string equality also treats a Nothing result as
      ' equal to "", so both fall back.
      Dim result = UserDefinedToolTip(NameOf(PupilConsent4IncludeAdult))
      If result = "" Then
        ' The tooltip key is the property name plus "_ToolTip", so it is looked up separately from
        ' the label key.
        Return XperiosLanguage.GetLanguageString("PupilConsent4IncludeAdult_ToolTip", "Enter Pupil Consent 4 Include Adult")
      Else
        Return result
      End If
    End Get
  End Property

  ''' <summary>
  ''' String column limited to 50 characters by the editor attribute; the setter below performs no
  ''' length check of its own.
  ''' </summary>
  <VSEditor("tblConfiguration", "PupilConsent4Label", MaxLength:=50)>
  Public Property PupilConsent4Label As String
    Get
      If Bootstrapper.IsDesignMode Then
        ' Design mode returns a bracketed placeholder naming the property, so the designer surface
        ' has visible text.
        Return "(PupilConsent4Label Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.PupilConsent4Label
      Else
        ' Without a model this returns Nothing; comparisons against "" elsewhere in this class
        ' still treat it as empty.
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' A Nothing value is ignored entirely, so a binding can blank the label only by assigning an
      ' empty string, never null.
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim OldValue = ItemModel.PupilConsent4Label

        If ChangePropertyValue(Of String)(ItemModel.PupilConsent4Label, value, NameOf(PupilConsent4Label)) Then
          RaisePropertyChanged(NameOf(PupilConsent4Label))
        End If

        PropertyModified(NameOf(PupilConsent4Label), OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property PupilConsent4Label_Label As String
    Get
      Dim customDsc As String = ""
      If UserGetLabelDsc(NameOf(PupilConsent4Label), customDsc) = False Then
        Return XperiosLanguage.GetLanguageString(NameOf(PupilConsent4Label), "Pupil Consent 4 Label")
      Else
        Return customDsc
      End If
    End Get
  End Property

  Public ReadOnly Property PupilConsent4Label_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PupilConsent4Label))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.Search
              ' In Search mode a blank label is hidden. Because VB compares Nothing equal to "",
              ' both a model with no label and a missing model make this False.
              If PupilConsent4Label = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property PupilConsent4Label_ToolTip As String
    Get
      Dim result = UserDefinedToolTip(NameOf(PupilConsent4Label))
      If result = "" Then
        ' Default tooltip text applies only when no user tooltip is defined for the label field.
        Return XperiosLanguage.GetLanguageString("PupilConsent4Label_ToolTip", "Enter Pupil Consent 4 Label")
      Else
        Return result
      End If
    End Get
  End Property

  ''' <summary>
  ''' Same pattern as the label field but with a 500-character limit on the attribute, which the
  ''' setter again does not check.
  ''' </summary>
  <VSEditor("tblConfiguration", "PupilConsent4Question", MaxLength:=500)>
  Public Property PupilConsent4Question As String
    Get
      If Bootstrapper.IsDesignMode Then
        ' Placeholder text for the designer, matching the label field's convention.
        Return "(PupilConsent4Question Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.PupilConsent4Question
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' Null writes are skipped here as well, so the question keeps its old text when a binding
      ' pushes Nothing.
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim OldValue = ItemModel.PupilConsent4Question

        If ChangePropertyValue(Of String)(ItemModel.PupilConsent4Question, value, NameOf(PupilConsent4Question)) Then
          RaisePropertyChanged(NameOf(PupilConsent4Question))
        End If

        ' PropertyModified receives the question text as it was before this assignment.
        PropertyModified(NameOf(PupilConsent4Question), OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property PupilConsent4Question_Label As String
    Get
      Dim customDsc As String = ""
      If UserGetLabelDsc(NameOf(PupilConsent4Question), customDsc) = False Then
        Return XperiosLanguage.GetLanguageString(NameOf(PupilConsent4Question), "Pupil Consent 4 Question")
      Else
        Return customDsc
      End If
    End Get
  End Property

  Public ReadOnly Property PupilConsent4Question_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PupilConsent4Question))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.Search
              ' A question that is Nothing or empty hides the field in Search mode; any other view
              ' mode shows it.
              If PupilConsent4Question = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property PupilConsent4Question_ToolTip As String
    Get
      Dim result = UserDefinedToolTip(NameOf(PupilConsent4Question))
      If result = "" Then
        Return XperiosLanguage.GetLanguageString("PupilConsent4Question_ToolTip", "Enter Pupil Consent 4 Question")
      Else
        Return result
      End If
    End Get
  End Property

  ''' <summary>
  ''' Nullable Guid naming the selected service type; HasValue is the test used everywhere in this
  ''' class for "a type is selected".
  ''' </summary>
  <VSEditor("tblConfiguration", "PupilConsent4ServiceType")>
  Public Property PupilConsent4ServiceType As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        ' Design mode returns a non-null Guid, so HasValue is True and the designer renders the
        ' checkbox ticked and the selector visible.
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        ' An empty model value comes back as Nothing, so callers see the same null whether the
        ' model lacks a value or is missing.
        If ItemModel.PupilConsent4ServiceType.HasValue Then
          Return ItemModel.PupilConsent4ServiceType
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid?)
      ' Unlike the string setters, Nothing is accepted here and clears the selection.
      If ItemModel IsNot Nothing Then
        Dim OldValue = ItemModel.PupilConsent4ServiceType

        If ChangePropertyValue(Of Guid?)(ItemModel.PupilConsent4ServiceType, value, NameOf(PupilConsent4ServiceType)) Then
          RaisePropertyChanged(NameOf(PupilConsent4ServiceType))
          ' Search-mode visibility depends on HasValue, so it is re-notified. The lookup-backed
          ' property is named by string so that selectors bound to it re-read.
          RaisePropertyChanged(NameOf(PupilConsent4ServiceType_Visible))
          RaisePropertyChanged("PupilConsent4ServiceType_ServiceTypeLK")
        End If

        ' Recorded under the Guid's own name with the previous nullable value, which may be
        ' Nothing.
        PropertyModified(NameOf(PupilConsent4ServiceType), OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property PupilConsent4ServiceType_Label As String
    Get
      Dim customDsc As String = ""
      If UserGetLabelDsc(NameOf(PupilConsent4ServiceType), customDsc) = False Then
        Return XperiosLanguage.GetLanguageString(NameOf(PupilConsent4ServiceType), "Pupil Consent 4 Service Type")
      Else
        Return customDsc
      End If
    End Get
  End Property

  ''' <summary>
  ''' Has no storage of its own and is True exactly when PupilConsent4ServiceType holds a Guid.
  ''' </summary>
  Public Property PupilConsent4ServiceType_IsChecked As Boolean
    Get
      Return PupilConsent4ServiceType.HasValue
    End Get
    Set(value As Boolean)
      ' The checked state is read before either branch touches the Guid, for the PropertyModified
      ' call at the end.
      Dim OldValue As Boolean = PupilConsent4ServiceType.HasValue
      If value = False Then
        ' Unticking clears through the public Guid setter, so that setter's notifications and
        ' PropertyModified run as well.
        PupilConsent4ServiceType = Nothing
      Else
        ' With no lookup entries nothing can be chosen, so the user is told and the Guid is left
        ' as it was. For example, ticking an unticked box with an empty list leaves HasValue
        ' False.
        If AvailableServiceTypeLK.Count = 0 Then
          DisplayMessage($"Select {PupilConsent4ServiceType_Label}",
                         "No 'Service Types' found. Please close this form and define at least one 'Service Type' " &
                         "in order to select this option")
        Else
          ' Ticking assigns the first available lookup entry, replacing any earlier selection, and
          ' re-announces the lookup property for bound selectors.
          PupilConsent4ServiceType_ServiceTypeLK = AvailableServiceTypeLK(0)
          RaisePropertyChanged(NameOf(PupilConsent4ServiceType_ServiceTypeLK))
        End If
      End If
      ' Raised on every path, including the refused one, so a checkbox the user just ticked
      ' re-reads HasValue and falls back to unticked when no type could be chosen.
      RaisePropertyChanged(NameOf(PupilConsent4ServiceType_IsChecked))
      RaisePropertyChanged(NameOf(PupilConsent4ServiceType_Visible))
      ' Logged under the checkbox name with the old checked state, separately from any entry
      ' logged by the Guid setter.
      PropertyModified(NameOf(PupilConsent4ServiceType_IsChecked), OldValue, True)
    End Set
  End Property

  Public ReadOnly Property PupilConsent4ServiceType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PupilConsent4ServiceType))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.Search
              ' In Search mode the selector appears only when a service type is already set.
              If PupilConsent4ServiceType.HasValue = False Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property PupilConsent4ServiceType_ToolTip As String
    Get
      Dim result = UserDefinedToolTip(NameOf(PupilConsent4ServiceType))
      If result = "" Then
        Return XperiosLanguage.GetLanguageString("PupilConsent4ServiceType_ToolTip", "Enter Pupil Consent 4 Service Type")
      Else
        Return result
      End If
    End Get
  End Property

  ''' <summary>
  ''' Builds readable text from the set category bits, joined by " And " in the fixed order of the
  ''' checks below rather than bit order. For example, 130 (128 + 2) gives "Exams And School
  ''' Tuition", and 0 gives an empty string. Bits outside the nine tested ones add nothing.
  ''' </summary>
  Public ReadOnly Property PupilConsent4ServiceTypeCategoryGroup_Formatted As String
    Get
      Dim result As String = ""
      ' A user hook may supply the whole text. When it returns True, its result is returned as is
      ' and no bits are examined.
      If UserGetFormattedValue("PupilConsent4ServiceTypeCategoryGroup", result) = False Then
        If (PupilConsent4ServiceTypeCategoryGroup And 1) <> 0 Then
          ' The separator is added only once something is already in result, so a single flag
          ' yields just its name, e.g. 16 gives "Resource Hire".
          If result <> "" Then result &= " And "
          result &= "Centre Tuition"
        End If
        If (PupilConsent4ServiceTypeCategoryGroup And 128) <> 0 Then
          If result <> "" Then result &= " And "
          result &= "Exams"
        End If
        If (PupilConsent4ServiceTypeCategoryGroup And 16) <> 0 Then
          If result <> "" Then result &= " And "
          result &= "Resource Hire"
        End If
        If (PupilConsent4ServiceTypeCategoryGroup And 2) <> 0 Then
          If result <> "" Then result &= " And "
          result &= "School Tuition"
        End If
        If (PupilConsent4ServiceTypeCategoryGroup And 256) <> 0 Then
          If result <> "" Then result &= " And "
          result &= "Studies"
        End If
        If (PupilConsent4ServiceTypeCategoryGroup And 32) <> 0 Then
          If result <> "" Then result &= " And "
          result &= "Auditions"
        End If
        If (PupilConsent4ServiceTypeCategoryGroup And 4) <> 0 Then
          If result <> "" Then result &= " And "
          result &= "HomeTuition"
        End If
        If (PupilConsent4ServiceTypeCategoryGroup And 64) <> 0 Then
          If result <> "" Then result &= " And "
          result &= "Events"
        End If
        If (PupilConsent4ServiceTypeCategoryGroup And 8) <> 0 Then
          If result <> "" Then result &= " And "
          result &= "Group Membership"
        End If
      End If
      Return result
    End Get
  End Property

  <VSEditor("tblConfiguration", "PupilConsent4ServiceTypeCategoryGroup")>
  Public Property PupilConsent4ServiceTypeCategoryGroup As Integer
    Get
      If Bootstrapper.IsDesignMode Then
        ' Design mode returns 1, the Centre Tuition bit, so the formatted text shows one category
        ' in the designer.
        Return 1
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.PupilConsent4ServiceTypeCategoryGroup
      Else
        ' Nothing converts to 0 for an Integer, which means no categories are selected.
        Return Nothing
      End If
    End Get
    Set(value As Integer)
      If ItemModel IsNot Nothing Then
        Dim OldValue = ItemModel.PupilConsent4ServiceTypeCategoryGroup

        ' Integer comparison, so a write of the same bit set raises no notifications.
        If ChangePropertyValue(Of Integer)(ItemModel.PupilConsent4ServiceTypeCategoryGroup, value, NameOf(PupilConsent4ServiceTypeCategoryGroup)) Then
          RaisePropertyChanged(NameOf(PupilConsent4ServiceTypeCategoryGroup))
          ' The formatted text is derived from this value, so it is re-notified together with it.
          RaisePropertyChanged(NameOf(PupilConsent4ServiceTypeCategoryGroup_Formatted))
        End If

        PropertyModified(NameOf(PupilConsent4ServiceTypeCategoryGroup), OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property PupilConsent4ServiceTypeCategoryGroup_Label As String
    Get
      Dim customDsc As String = ""
      If UserGetLabelDsc(NameOf(PupilConsent4ServiceTypeCategoryGroup), customDsc) = False Then
        ' The default caption omits the consent number, unlike the other captions in this file.
        Return XperiosLanguage.GetLanguageString(NameOf(PupilConsent4ServiceTypeCategoryGroup), "Service Type Category Group")
      Else
        Return customDsc
      End If
    End Get
  End Property

  Public ReadOnly Property PupilConsent4ServiceTypeCategoryGroup_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PupilConsent4ServiceTypeCategoryGroup))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.Search
              ' In Search mode the group is hidden while no bits are set, including when no model
              ' is loaded and the getter yields 0.
              If PupilConsent4ServiceTypeCategoryGroup = 0 Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Each category option asks only the user hook, under the group name plus a category suffix.
  ''' With no override it is shown regardless of view mode, and any unexpected hook value hides it.
  ''' </summary>
  Public ReadOnly Property PupilConsent4ServiceTypeCategoryGroup_CentreTuition_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilConsent4ServiceTypeCategoryGroup_CentreTuition")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Return True
      End Select
      ' Only reached for a hook value other than Hide, Show or Notspecified.
      Return False
    End Get
  End Property

  Public ReadOnly Property PupilConsent4ServiceTypeCategoryGroup_Exams_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilConsent4ServiceTypeCategoryGroup_Exams")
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

  Public ReadOnly Property PupilConsent4ServiceTypeCategoryGroup_ResourceHire_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilConsent4ServiceTypeCategoryGroup_ResourceHire")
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

  Public ReadOnly Property PupilConsent4ServiceTypeCategoryGroup_SchoolTuition_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilConsent4ServiceTypeCategoryGroup_SchoolTuition")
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

  Public ReadOnly Property PupilConsent4ServiceTypeCategoryGroup_Studies_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilConsent4ServiceTypeCategoryGroup_Studies")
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

  Public ReadOnly Property PupilConsent4ServiceTypeCategoryGroup_Auditions_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilConsent4ServiceTypeCategoryGroup_Auditions")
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

  Public ReadOnly Property PupilConsent4ServiceTypeCategoryGroup_HomeTuition_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilConsent4ServiceTypeCategoryGroup_HomeTuition")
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

  Public ReadOnly Property PupilConsent4ServiceTypeCategoryGroup_Events_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilConsent4ServiceTypeCategoryGroup_Events")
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

  Public ReadOnly Property PupilConsent4ServiceTypeCategoryGroup_GroupMembership_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilConsent4ServiceTypeCategoryGroup_GroupMembership")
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

  Public ReadOnly Property PupilConsent4ServiceTypeCategoryGroup_ToolTip As String
    Get
      Dim result = UserDefinedToolTip(NameOf(PupilConsent4ServiceTypeCategoryGroup))
      If result = "" Then
        ' Default tooltip text describes the whole bit set, not any single category option.
        Return XperiosLanguage.GetLanguageString("PupilConsent4ServiceTypeCategoryGroup_ToolTip", "Select the Service types which require this consent")
      Else
        Return result
      End If
    End Get
  End Property

  ''' <summary>
  ''' Follows the same read and write rules as the include-adult flag above: False in design mode or
  ''' without a model, and writes dropped without a model.
  ''' </summary>
  <VSEditor("tblConfiguration", "PupilConsent5")>
  Public Property PupilConsent5 As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.PupilConsent5
      Else
        Return False
      End If
    End Get
    Set(value As Boolean)
      If ItemModel IsNot Nothing Then
        Dim OldValue = ItemModel.PupilConsent5

        ' Notification only on an actual change; PropertyModified below still runs either way.
        If ChangePropertyValue(Of Boolean)(ItemModel.PupilConsent5, value, NameOf(PupilConsent5)) Then
          RaisePropertyChanged(NameOf(PupilConsent5))
        End If

        PropertyModified(NameOf(PupilConsent5), OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property PupilConsent5_Label As String
    Get
      Dim customDsc As String = ""
      If UserGetLabelDsc(NameOf(PupilConsent5), customDsc) = False Then
        Return XperiosLanguage.GetLanguageString(NameOf(PupilConsent5), "Pupil Consent 5")
      Else
        Return customDsc
      End If
    End Get
  End Property

  Public ReadOnly Property PupilConsent5_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PupilConsent5))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        ' Unset by the user, the field is visible in every view mode, because both inner branches
        ' return True.
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.Search
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property PupilConsent5_ToolTip As String
    Get
      Dim result = UserDefinedToolTip(NameOf(PupilConsent5))
      If result = "" Then
        ' Default tooltip keyed by "PupilConsent5_ToolTip" when the user hook returns empty or
        ' Nothing.
        Return XperiosLanguage.GetLanguageString("PupilConsent5_ToolTip", "Enter Pupil Consent 5")
      Else
        Return result
      End If
    End Get
  End Property

  ''' <summary>
  ''' Boolean flag for consent 5 with the same False defaults, so an absent model reads as not
  ''' including adults.
  ''' </summary>
  <VSEditor("tblConfiguration", "PupilConsent5IncludeAdult")>
  Public Property PupilConsent5IncludeAdult As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.PupilConsent5IncludeAdult
      Else
        Return False
      End If
    End Get
    Set(value As Boolean)
      ' The old value is captured only when a model exists, since without one the whole write is
      ' skipped.
      If ItemModel IsNot Nothing Then
        Dim OldValue = ItemModel.PupilConsent5IncludeAdult

        If ChangePropertyValue(Of Boolean)(ItemModel.PupilConsent5IncludeAdult, value, NameOf(PupilConsent5IncludeAdult)) Then
          RaisePropertyChanged(NameOf(PupilConsent5IncludeAdult))
        End If

        PropertyModified(NameOf(PupilConsent5IncludeAdult), OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property PupilConsent5IncludeAdult_Label As String
    Get
      Dim customDsc As String = ""
      If UserGetLabelDsc(NameOf(PupilConsent5IncludeAdult), customDsc) = False Then
        Return XperiosLanguage.GetLanguageString(NameOf(PupilConsent5IncludeAdult), "Pupil Consent 5 Include Adult")
      Else
        Return customDsc
      End If
    End Get
  End Property

  Public ReadOnly Property PupilConsent5IncludeAdult_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PupilConsent5IncludeAdult))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          ' As with the other Boolean flags, Search mode does not hide this field even when it is
          ' False.
          Select Case ViewMode
            Case ViewModeEnum.Search
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property PupilConsent5IncludeAdult_ToolTip As String
    Get
      Dim result = UserDefinedToolTip(NameOf(PupilConsent5IncludeAdult))
      If result = "" Then
        Return XperiosLanguage.GetLanguageString("PupilConsent5IncludeAdult_ToolTip", "Enter Pupil Consent 5 Include Adult")
      Else
        Return result
      End If
    End Get
  End Property

  ''' <summary>
  ''' Label text for consent 5, capped at 50 characters by the attribute only.
  ''' </summary>
  <VSEditor("tblConfiguration", "PupilConsent5Label", MaxLength:=50)>
  Public Property PupilConsent5Label As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(PupilConsent5Label Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.PupilConsent5Label
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' Both conditions must hold, so a null value or a missing model leaves the stored label and
      ' modification state untouched.
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim OldValue = ItemModel.PupilConsent5Label

        If ChangePropertyValue(Of String)(ItemModel.PupilConsent5Label, value, NameOf(PupilConsent5Label)) Then
          RaisePropertyChanged(NameOf(PupilConsent5Label))
        End If

        PropertyModified(NameOf(PupilConsent5Label), OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property PupilConsent5Label_Label As String
    Get
      Dim customDsc As String = ""
      If UserGetLabelDsc(NameOf(PupilConsent5Label), customDsc) = False Then
        Return XperiosLanguage.GetLanguageString(NameOf(PupilConsent5Label), "Pupil Consent 5 Label")
      Else
        Return customDsc
      End If
    End Get
  End Property

  Public ReadOnly Property PupilConsent5Label_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PupilConsent5Label))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.Search
              ' Search mode hides the field when the label is empty or Nothing; edit views show it
              ' regardless.
              If PupilConsent5Label = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property PupilConsent5Label_ToolTip As String
    Get
      Dim result = UserDefinedToolTip(NameOf(PupilConsent5Label))
      If result = "" Then
        Return XperiosLanguage.GetLanguageString("PupilConsent5Label_ToolTip", "Enter Pupil Consent 5 Label")
      Else
        Return result
      End If
    End Get
  End Property

  ''' <summary>
  ''' Question text for consent 5, with a 500-character limit carried only by the attribute.
  ''' </summary>
  <VSEditor("tblConfiguration", "PupilConsent5Question", MaxLength:=500)>
  Public Property PupilConsent5Question As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(PupilConsent5Question Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.PupilConsent5Question
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' Null writes are skipped, so only a non-null string reaches ChangePropertyValue and
      ' PropertyModified.
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim OldValue = ItemModel.PupilConsent5Question

        If ChangePropertyValue(Of String)(ItemModel.PupilConsent5Question, value, NameOf(PupilConsent5Question)) Then
          RaisePropertyChanged(NameOf(PupilConsent5Question))
        End If

        PropertyModified(NameOf(PupilConsent5Question), OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property PupilConsent5Question_Label As String
    Get
      Dim customDsc As String = ""
      If UserGetLabelDsc(NameOf(PupilConsent5Question), customDsc) = False Then
        Return XperiosLanguage.GetLanguageString(NameOf(PupilConsent5Question), "Pupil Consent 5 Question")
      Else
        Return customDsc
      End If
    End Get
  End Property

  Public ReadOnly Property PupilConsent5Question_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PupilConsent5Question))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.Search
              ' Blank or missing question text hides the field in Search mode, mirroring the
              ' consent 4 question rule.
              If PupilConsent5Question = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
      ' Fallback for any hook result outside the three handled members.
      Return False
    End Get
  End Property

End Class 'ConfigurationViewModel
