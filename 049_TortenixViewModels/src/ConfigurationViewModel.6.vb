' Exposes the configuration record's boolean feature switches to a record-card view, each with a
' label, tooltip and visibility flag, along with language and country lookups, API key and logo
' fields, and localized tab captions. Each switch reads from ItemModel when one is loaded,
' otherwise from the linked LKConfigurationViewModel. Writes go back through the base class's
' ChangePropertyValue, RaisePropertyChanged and PropertyModified. Captions, tooltips and
' visibility first ask the user-defined overrides (UserGetLabelDsc, UserDefinedToolTip,
' UserCodeCheckVisibility) and fall back to built-in English text. The language lookup caches the
' matched LKLanguageViewModel and rescans whenever the Language ID changes, while API keys, media
' bytes and content type are kept in this class's own backing fields rather than in ItemModel.
Imports Zendevio.Models.Culture
Imports Zendevio.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Partial Public Class ConfigurationViewModel
  Inherits RecordCardBaseViewModel(Of Models.ConfigurationModel)

  ''' <summary>
  ''' Visibility of the UseGenre switch depends only on the rule returned by
  ''' UserCodeCheckVisibility. Both ViewMode branches of VisibleByModeAutoValue return True, so only
  ''' VisibileNever or an unlisted value hides the field.
  ''' </summary>
  Public ReadOnly Property UseGenre_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("UseGenre")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibileNever
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleByModeAutoValue
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
            Return True
          Else
            Return True
          End If
        ' Any enum value not matched above hides the field, including values added to the enum
        ' later.
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' A user-defined tooltip takes priority; when it comes back empty, the literal "Enter UseGenre"
  ''' is shown instead.
  ''' </summary>
  Public ReadOnly Property UseGenre_ToolTip As String
    Get
      Dim Result As String = Me.UserDefinedToolTip("UseGenre")
      ' In Visual Basic a Nothing string compares equal to "", so a missing override also falls
      ' back to the default text.
      If Result = "" Then Result = "Enter UseGenre"
      Return Result
    End Get
  End Property

  ''' <summary>
  ''' Boolean switch bound by its VSEditor attribute to the UseActivityGroup column of
  ''' tblConfiguration. Reads check design mode first, then a loaded ItemModel, then the lookup view
  ''' model, and return False when neither object exists.
  ''' </summary>
  <VSEditor("tblConfiguration", "UseActivityGroup")> Public Property UseActivityGroup As Boolean
    Get
      ' In design mode the getter returns a fixed False, so designer rendering never reads
      ' ItemModel or the lookup view model.
      If Bootstrapper.isDesignMode Then Return False
      If ItemModel IsNot Nothing Then Return ItemModel.UseActivityGroup
      ' When no ItemModel is loaded, the value is read by name from the lookup view model; a
      ' caller therefore sees the lookup's value until a model is attached.
      If Me.LKConfigurationViewModel IsNot Nothing Then Return Me.LKConfigurationViewModel.GetValue(Of Boolean)("UseActivityGroup")
      Return False
    End Get
    Set(value As Boolean)
      ' The setter dereferences ItemModel without a check, so a model must be loaded before
      ' assigning. The old value is captured before ChangePropertyValue can overwrite it, so
      ' PropertyModified receives the value from before the assignment.
      Dim OldValue As Boolean = ItemModel.UseActivityGroup
      ' PropertyChanged is raised only when ChangePropertyValue reports a difference; assigning
      ' True over True raises no notification.
      If ChangePropertyValue(Of Boolean)(ItemModel.UseActivityGroup, value, "UseActivityGroup") Then
        RaisePropertyChanged("UseActivityGroup")
      End If
      ' PropertyModified runs on every assignment, changed or not, always with True as its third
      ' argument.
      Me.PropertyModified(Of Boolean)("UseActivityGroup", OldValue, True)
    End Set
  End Property
  ''' <summary>
  ''' UserGetLabelDsc fills Result and returns True when a user caption exists. Otherwise the
  ''' caption comes from EnsembleViewModel.GetTextString under key "UseActivityGroup", with "Use
  ''' Activity Group" as its default.
  ''' </summary>
  Public ReadOnly Property UseActivityGroup_Label As String
    Get
      Dim Result = ""
      If Me.UserGetLabelDsc("UseActivityGroup", Result) = False Then
        Result = EnsembleViewModel.GetTextString("UseActivityGroup", "Use Activity Group")
      End If
      Return Result
    End Get
  End Property
  ''' <summary>
  ''' Same rule as UseGenre_Visible: shown for VisibleAlways and for VisibleByModeAutoValue in every
  ''' view mode, hidden for VisibileNever or any other value.
  ''' </summary>
  Public ReadOnly Property UseActivityGroup_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("UseActivityGroup")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibileNever
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleByModeAutoValue
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' The user tooltip wins; an empty or Nothing result becomes "Enter UseActivityGroup".
  ''' </summary>
  Public ReadOnly Property UseActivityGroup_ToolTip As String
    Get
      Dim Result As String = Me.UserDefinedToolTip("UseActivityGroup")
      If Result = "" Then Result = "Enter UseActivityGroup"
      Return Result
    End Get
  End Property

  ''' <summary>
  ''' UseActivity follows the same read order (design mode, ItemModel, lookup view model, False) and
  ''' the same change-tracking sequence as UseActivityGroup. The string "UseActivity" is used as the
  ''' key throughout.
  ''' </summary>
  <VSEditor("tblConfiguration", "UseActivity")> Public Property UseActivity As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      If ItemModel IsNot Nothing Then Return ItemModel.UseActivity
      If Me.LKConfigurationViewModel IsNot Nothing Then Return Me.LKConfigurationViewModel.GetValue(Of Boolean)("UseActivity")
      Return False
    End Get
    Set(value As Boolean)
      ' The captured old value is what PropertyModified receives, even when ChangePropertyValue
      ' finds nothing to change.
      Dim OldValue As Boolean = ItemModel.UseActivity
      If ChangePropertyValue(Of Boolean)(ItemModel.UseActivity, value, "UseActivity") Then
        RaisePropertyChanged("UseActivity")
      End If
      Me.PropertyModified(Of Boolean)("UseActivity", OldValue, True)
    End Set
  End Property
  ''' <summary>
  ''' The caption falls back to the text store's "UseActivity" entry, with "Use Activity" as its
  ''' default, only when no user label is defined.
  ''' </summary>
  Public ReadOnly Property UseActivity_Label As String
    Get
      Dim Result = ""
      If Me.UserGetLabelDsc("UseActivity", Result) = False Then
        Result = EnsembleViewModel.GetTextString("UseActivity", "Use Activity")
      End If
      Return Result
    End Get
  End Property
  ''' <summary>
  ''' VisibleByModeAutoValue shows this switch in Normal mode and in every other mode alike.
  ''' </summary>
  Public ReadOnly Property UseActivity_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("UseActivity")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibileNever
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleByModeAutoValue
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property UseActivity_ToolTip As String
    Get
      Dim Result As String = Me.UserDefinedToolTip("UseActivity")
      If Result = "" Then Result = "Enter UseActivity"
      Return Result
    End Get
  End Property

  ''' <summary>
  ''' UsePupilExams repeats the switch pattern. The same name string is passed to
  ''' ChangePropertyValue, RaisePropertyChanged and PropertyModified, so the notification carries
  ''' this property's name.
  ''' </summary>
  <VSEditor("tblConfiguration", "UsePupilExams")> Public Property UsePupilExams As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      If ItemModel IsNot Nothing Then Return ItemModel.UsePupilExams
      If Me.LKConfigurationViewModel IsNot Nothing Then Return Me.LKConfigurationViewModel.GetValue(Of Boolean)("UsePupilExams")
      Return False
    End Get
    Set(value As Boolean)
      Dim OldValue As Boolean = ItemModel.UsePupilExams
      If ChangePropertyValue(Of Boolean)(ItemModel.UsePupilExams, value, "UsePupilExams") Then
        RaisePropertyChanged("UsePupilExams")
      End If
      Me.PropertyModified(Of Boolean)("UsePupilExams", OldValue, True)
    End Set
  End Property
  ''' <summary>
  ''' A user caption overrides the default "Use Pupil Exams" text.
  ''' </summary>
  Public ReadOnly Property UsePupilExams_Label As String
    Get
      Dim Result = ""
      If Me.UserGetLabelDsc("UsePupilExams", Result) = False Then
        Result = EnsembleViewModel.GetTextString("UsePupilExams", "Use Pupil Exams")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property UsePupilExams_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("UsePupilExams")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibileNever
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleByModeAutoValue
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property UsePupilExams_ToolTip As String
    Get
      Dim Result As String = Me.UserDefinedToolTip("UsePupilExams")
      If Result = "" Then Result = "Enter UsePupilExams"
      Return Result
    End Get
  End Property

  ''' <summary>
  ''' UseSubjects uses the same read fallback and write sequence; with no ItemModel and no lookup
  ''' view model it reads False.
  ''' </summary>
  <VSEditor("tblConfiguration", "UseSubjects")> Public Property UseSubjects As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      If ItemModel IsNot Nothing Then Return ItemModel.UseSubjects
      If Me.LKConfigurationViewModel IsNot Nothing Then Return Me.LKConfigurationViewModel.GetValue(Of Boolean)("UseSubjects")
      Return False
    End Get
    Set(value As Boolean)
      ' Requires a non-null ItemModel, like the other switch setters.
      Dim OldValue As Boolean = ItemModel.UseSubjects
      If ChangePropertyValue(Of Boolean)(ItemModel.UseSubjects, value, "UseSubjects") Then
        RaisePropertyChanged("UseSubjects")
      End If
      Me.PropertyModified(Of Boolean)("UseSubjects", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property UseSubjects_Label As String
    Get
      Dim Result = ""
      If Me.UserGetLabelDsc("UseSubjects", Result) = False Then
        Result = EnsembleViewModel.GetTextString("UseSubjects", "Use Subjects")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property UseSubjects_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("UseSubjects")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibileNever
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleByModeAutoValue
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property UseSubjects_ToolTip As String
    Get
      Dim Result As String = Me.UserDefinedToolTip("UseSubjects")
      If Result = "" Then Result = "Enter UseSubjects"
      Return Result
    End Get
  End Property

  ''' <summary>
  ''' UseTeacherContracts keeps the same pattern; its label, visibility and tooltip are all keyed by
  ''' "UseTeacherContracts".
  ''' </summary>
  <VSEditor("tblConfiguration", "UseTeacherContracts")> Public Property UseTeacherContracts As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      If ItemModel IsNot Nothing Then Return ItemModel.UseTeacherContracts
      If Me.LKConfigurationViewModel IsNot Nothing Then Return Me.LKConfigurationViewModel.GetValue(Of Boolean)("UseTeacherContracts")
      Return False
    End Get
    Set(value As Boolean)
      Dim OldValue As Boolean = ItemModel.UseTeacherContracts
      If ChangePropertyValue(Of Boolean)(ItemModel.UseTeacherContracts, value, "UseTeacherContracts") Then
        RaisePropertyChanged("UseTeacherContracts")
      End If
      Me.PropertyModified(Of Boolean)("UseTeacherContracts", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property UseTeacherContracts_Label As String
    Get
      Dim Result = ""
      If Me.UserGetLabelDsc("UseTeacherContracts", Result) = False Then
        Result = EnsembleViewModel.GetTextString("UseTeacherContracts", "Use Teacher Contracts")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property UseTeacherContracts_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("UseTeacherContracts")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibileNever
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleByModeAutoValue
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property UseTeacherContracts_ToolTip As String
    Get
      Dim Result As String = Me.UserDefinedToolTip("UseTeacherContracts")
      If Result = "" Then Result = "Enter UseTeacherContracts"
      Return Result
    End Get
  End Property

  ''' <summary>
  ''' UseLocalAuthority uses the same pattern; outside design mode its value comes from ItemModel
  ''' whenever one is present, even if the lookup view model is also set.
  ''' </summary>
  <VSEditor("tblConfiguration", "UseLocalAuthority")> Public Property UseLocalAuthority As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      If ItemModel IsNot Nothing Then Return ItemModel.UseLocalAuthority
      If Me.LKConfigurationViewModel IsNot Nothing Then Return Me.LKConfigurationViewModel.GetValue(Of Boolean)("UseLocalAuthority")
      Return False
    End Get
    Set(value As Boolean)
      Dim OldValue As Boolean = ItemModel.UseLocalAuthority
      If ChangePropertyValue(Of Boolean)(ItemModel.UseLocalAuthority, value, "UseLocalAuthority") Then
        RaisePropertyChanged("UseLocalAuthority")
      End If
      Me.PropertyModified(Of Boolean)("UseLocalAuthority", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property UseLocalAuthority_Label As String
    Get
      Dim Result = ""
      If Me.UserGetLabelDsc("UseLocalAuthority", Result) = False Then
        Result = EnsembleViewModel.GetTextString("UseLocalAuthority", "Use Local Authority")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property UseLocalAuthority_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("UseLocalAuthority")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibileNever
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleByModeAutoValue
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property UseLocalAuthority_ToolTip As String
    Get
      Dim Result As String = Me.UserDefinedToolTip("UseLocalAuthority")
      If Result = "" Then Result = "Enter UseLocalAuthority"
      Return Result
    End Get
  End Property

  ''' <summary>
  ''' AutoInviteZendevio follows the same switch pattern, with "AutoInviteZendevio" as the key for
  ''' the model, lookup, caption, visibility and tooltip.
  ''' </summary>
  <VSEditor("tblConfiguration", "AutoInviteZendevio")> Public Property AutoInviteZendevio As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      If ItemModel IsNot Nothing Then Return ItemModel.AutoInviteZendevio
      If Me.LKConfigurationViewModel IsNot Nothing Then Return Me.LKConfigurationViewModel.GetValue(Of Boolean)("AutoInviteZendevio")
      Return False
    End Get
    Set(value As Boolean)
      Dim OldValue As Boolean = ItemModel.AutoInviteZendevio
      If ChangePropertyValue(Of Boolean)(ItemModel.AutoInviteZendevio, value, "AutoInviteZendevio") Then
        RaisePropertyChanged("AutoInviteZendevio")
      End If
      Me.PropertyModified(Of Boolean)("AutoInviteZendevio", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property AutoInviteZendevio_Label As String
    Get
      Dim Result = ""
      If Me.UserGetLabelDsc("AutoInviteZendevio", Result) = False Then
        Result = EnsembleViewModel.GetTextString("AutoInviteZendevio", "Auto Invite Zendevio")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property AutoInviteZendevio_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("AutoInviteZendevio")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibileNever
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleByModeAutoValue
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property AutoInviteZendevio_ToolTip As String
    Get
      Dim Result As String = Me.UserDefinedToolTip("AutoInviteZendevio")
      If Result = "" Then Result = "Enter AutoInviteZendevio"
      Return Result
    End Get
  End Property

  ''' <summary>
  ''' A positive user width wins; zero or a negative value falls back to 800. For example,
  ''' UserGetFormWidth() = 0 gives 800 and 1024 gives 1024. UserGetFormWidth is called twice on the
  ''' positive path, so it must return the same value on both calls.
  ''' </summary>
  Public ReadOnly Property FormWidth As Integer
    Get
      If Me.UserGetFormWidth() > 0 Then
        Return Me.UserGetFormWidth()
      Else
        Return 800
      End If
    End Get
  End Property
  ''' <summary>
  ''' Height follows the same rule with a default of 2090: a user height of -1 or 0 gives 2090, and
  ''' 1500 gives 1500.
  ''' </summary>
  Public ReadOnly Property FormHeight As Integer
    Get
      If Me.UserGetFormHeight() > 0 Then
        Return Me.UserGetFormHeight()
      Else
        Return 2090
      End If
    End Get
  End Property

  ''' <summary>
  ''' Typed view of the base LKViewModel. CType of Nothing yields Nothing, so the switch getters'
  ''' IsNot Nothing checks work, but an LKViewModel of a different type makes CType throw
  ''' InvalidCastException.
  ''' </summary>
  Public ReadOnly Property LKConfigurationViewModel As LKConfigurationViewModel
    Get
      Return CType(LKViewModel, LKConfigurationViewModel)
    End Get
  End Property

  ''' <summary>
  ''' Parameterless constructor, used by ConfigurationViewModel_DesignMode; it leaves all parent
  ''' references unset.
  ''' </summary>
  Public Sub New()
    MyBase.New()

  End Sub

  ''' <summary>
  ''' Links the card to its parents. When no separate ViewModel is passed, ParentViewModel defaults
  ''' to the parent record card itself.
  ''' </summary>
  Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ViewModel As ICommonViewModel = Nothing)
    MyBase.New()
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel

    If ViewModel Is Nothing Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ViewModel
    End If
  End Sub

  Protected Overrides Sub LoadLinkedTables()

  End Sub

  ''' <summary>
  ''' Only assigns Configuration; Language, CountryCode and the language cache are not refreshed
  ''' here.
  ''' </summary>
  Public Overrides Sub SetRecordID(ID As Guid)
    Me.Configuration = ID
  End Sub

#Region "Local vars"
  ''' <summary>
  ''' Full language list, archived entries included. While it is Nothing, Language_LanguageLK and
  ''' every Language_* value getter return Nothing (False for Language_Archive).
  ''' </summary>
  Public Property LanguageLK As List(Of LKLanguageViewModel)
  ''' <summary>
  ''' Builds a fresh list of non-archived languages on every read, so each binding refresh gets a
  ''' new instance; returns Nothing when LanguageLK is unset.
  ''' </summary>
  Public ReadOnly Property AvailableLanguageLK As List(Of LKLanguageViewModel)
    Get
      If LanguageLK IsNot Nothing Then
        Return LanguageLK.Where(Function(f) f.Archive = False).ToList
      Else
        Return Nothing
      End If
    End Get
  End Property
  ''' <summary>
  ''' Resolves the current Language ID to its lookup entry, caching the result in
  ''' m_Language_LanguageLK so repeated reads skip the linear scan while the ID stays the same.
  ''' </summary>
  Public Property Language_LanguageLK As LKLanguageViewModel
    Get
      If LanguageLK Is Nothing Then
        Return Nothing
      Else
        ' Rescans only when the cache is empty or stale. For example, if Language changes from A
        ' to B, the cached entry's ID A no longer matches, so the loop picks the entry with ID B,
        ' or leaves Nothing when no entry matches.
        If m_Language_LanguageLK Is Nothing OrElse m_Language_LanguageLK.ID <> Me.Language Then
          m_Language_LanguageLK = Nothing
          For Each item As LKLanguageViewModel In LanguageLK
            If item.ID = Me.Language Then
              m_Language_LanguageLK = item
              Exit For
            End If
          Next
        End If

        Return m_Language_LanguageLK
      End If
    End Get
    Set(value As LKLanguageViewModel)
      ' Stores the chosen entry and copies its ID into Language only when the two differ.
      ' Assigning Nothing clears the cache but leaves Language untouched, so the next read finds
      ' the entry for the existing ID again.
      m_Language_LanguageLK = value
      If m_Language_LanguageLK IsNot Nothing Then
        ' Visual Basic evaluates this as (Me.Language = ID) = False, which is true only when the
        ' IDs differ.
        If Me.Language = m_Language_LanguageLK.ID = False Then
          Me.Language = m_Language_LanguageLK.ID
          ' Modified remains true if it has ever been set
          Modified = True
        End If
      End If
    End Set
  End Property

  ''' <summary>
  ''' Every Language_* value reads through Language_LanguageLK, so it tracks the current Language
  ''' ID. In design mode it returns placeholder text instead.
  ''' </summary>
  Public ReadOnly Property Language_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then Return "(DisplayName)"
      Dim i As LKLanguageViewModel = Language_LanguageLK
      If i Is Nothing Then Return Nothing
      Return i.DisplayName
    End Get
  End Property
  <VSEditor("tblLanguage", "LanguageCode", MaxLength:=5)> Public ReadOnly Property Language_LanguageCode As String
    Get
      If Bootstrapper.isDesignMode Then Return "(LanguageCode Value)"
      Dim i As LKLanguageViewModel = Language_LanguageLK
      If i Is Nothing Then Return Nothing
      Return i.LanguageCode
    End Get
  End Property
  Public ReadOnly Property Language_LanguageCode_Label As String
    Get
      Dim Result = ""
      If Me.UserGetLabelDsc("Language_LanguageCode", Result) = False Then
        Result = EnsembleViewModel.GetTextString("LanguageCode", "Language Code")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property Language_LanguageCode_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Language_LanguageCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibileNever
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleByModeAutoValue
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
            ' Under VisibleByModeAutoValue in Normal mode, the code field hides when empty
            ' (Nothing counts as ""); any other mode shows it.
            If Me.Language_LanguageCode = "" Then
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
  ''' Description column of tblLanguage, limited to 30 characters by its VSEditor attribute; it
  ''' returns Nothing when no language matches.
  ''' </summary>
  <VSEditor("tblLanguage", "LanguageDsc", MaxLength:=30)> Public ReadOnly Property Language_LanguageDsc As String
    Get
      If Bootstrapper.isDesignMode Then Return "(LanguageDsc Value)"
      Dim i As LKLanguageViewModel = Language_LanguageLK
      If i Is Nothing Then Return Nothing
      Return i.LanguageDsc
    End Get
  End Property
  Public ReadOnly Property Language_LanguageDsc_Label As String
    Get
      Dim Result = ""
      If Me.UserGetLabelDsc("Language_LanguageDsc", Result) = False Then
        Result = EnsembleViewModel.GetTextString("LanguageDsc", "Language")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property Language_LanguageDsc_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Language_LanguageDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibileNever
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleByModeAutoValue
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
            ' Like the code field, the description hides in Normal mode when it is empty or
            ' Nothing.
            If Me.Language_LanguageDsc = "" Then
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
  <VSEditor("tblLanguage", "Archive")> Public ReadOnly Property Language_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      Dim i As LKLanguageViewModel = Language_LanguageLK
      ' Returning Nothing from a Boolean property yields False in Visual Basic, so a missing
      ' language reads as not archived.
      If i Is Nothing Then Return Nothing
      Return i.Archive
    End Get
  End Property
  Public ReadOnly Property Language_Archive_Label As String
    Get
      Dim Result = ""
      If Me.UserGetLabelDsc("Language_Archive", Result) = False Then
        Result = EnsembleViewModel.GetTextString("Archive", "Archive")
      End If
      Return Result
    End Get
  End Property
  ''' <summary>
  ''' Unlike the code and description fields, the archive flag under VisibleByModeAutoValue is shown
  ''' in every mode regardless of its value.
  ''' </summary>
  Public ReadOnly Property Language_Archive_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Language_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibileNever
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleByModeAutoValue
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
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

  ''' <summary>
  ''' Returns a new view model built with the parameterless constructor and backed by a fresh, empty
  ''' ConfigurationModel assigned through ItemModelBase. No parent or lookup references are set.
  ''' </summary>
  Public Shared ReadOnly Property ConfigurationViewModel_DesignMode As ConfigurationViewModel
      Get
          Dim r = New ConfigurationViewModel()
          Dim m = New Models.ConfigurationModel()
          r.ItemModelBase = m
          Return r
      End Get
  End Property


  ' this is local as the API Keys are stored in parits
  Public Property APIKey1 As String
    Get
      ' Backed by m_APIKey1 rather than ItemModel. A change raises PropertyChanged but, unlike
      ' MediaData, does not set Modified.
      Return m_APIKey1
    End Get
    Set(value As String)
      If ChangePropertyValue(Of String)(m_APIKey1, value) Then
        RaisePropertyChanged("APIKey1")
      End If
    End Set
  End Property
  Public Property APIKey2 As String
    Get
      Return m_APIKey2
    End Get
    Set(value As String)
      ' Same handling as APIKey1: a notification is raised on change, and no Modified flag is set.
      If ChangePropertyValue(Of String)(m_APIKey2, value) Then
        RaisePropertyChanged("APIKey2")
      End If
    End Set
  End Property

  ' local because it is stored in configuration parits column
  Public Property MediaData As Byte()
    Get
      Return m_MediaData
    End Get
    Set(value As Byte())
      ' On a real change this sets Modified and MediaHasChanged and derives LogoExists. An
      ' assignment that ChangePropertyValue treats as unchanged leaves all three flags as they
      ' were.
      If ChangePropertyValue(Of Byte())(m_MediaData, value) Then
        RaisePropertyChanged("MediaData")
        Modified = True
        MediaHasChanged = True
        ' Nothing marks no logo; any non-null array, even an empty one, sets LogoExists to True.
        If value Is Nothing Then
          LogoExists = False
        Else
          LogoExists = True
        End If
      End If
    End Set
  End Property

  ' local because it is stored in configuration parits column
  ''' <summary>
  ''' Unlike MediaData, changing ContentType does not set Modified or MediaHasChanged.
  ''' </summary>
  Public Property ContentType() As String
    Get
      Return m_ContentType
    End Get
    Set(value As String)
      If ChangePropertyValue(Of String)(m_ContentType, value) Then
        RaisePropertyChanged("ContentType")
      End If
    End Set
  End Property

#Region "Language"

  Public ReadOnly Property UseAPIKeys_Label As String
    Get
      ' Each caption passes a resource key and an English default text to
      ' Language.GetLanguageString.
      Return Global.Tortenix.ViewModels.Language.GetLanguageString("UseAPIKeys_Label", "Use the API Keys to connect to your data via third party software.  Use the 'Generate New API keys' button to create your initial pair of keys or to cancel existing keys and create new ones.  Note any thoird party software using the original keys will need to be updated with the new keys")
    End Get
  End Property
  Public ReadOnly Property APIKey_Label As String
    Get
      Return Global.Tortenix.ViewModels.Language.GetLanguageString("APIKey_Label", "API Key 1 : ")
    End Get
  End Property

  Public ReadOnly Property APIKey_ToolTip As String
    Get
      ' Tooltip text paired with APIKey1 on the API keys tab.
      Return Global.Tortenix.ViewModels.Language.GetLanguageString("APIKey_ToolTip", "Copy APIKey1")
    End Get
  End Property

  Public ReadOnly Property APIKey2_Label As String
    Get
      Return Global.Tortenix.ViewModels.Language.GetLanguageString("APIKey2_Label", "API Key 2 : ")
    End Get
  End Property
  Public ReadOnly Property APIKey2_ToolTip As String
    Get
      Return Global.Tortenix.ViewModels.Language.GetLanguageString("APIKey2_ToolTip", "Copy APIKey2")
    End Get
  End Property

  Public ReadOnly Property TabDetail_Label As String
    Get
      ' Tab captions use the same key-plus-default lookup, one key per tab.
      Return Global.Tortenix.ViewModels.Language.GetLanguageString("TabDetail_Label", "Detail")
    End Get
  End Property

  Public ReadOnly Property TabTuition_Options_Label As String
    Get
      Return Global.Tortenix.ViewModels.Language.GetLanguageString("TabTuition_Options_Label", "Tuition Options")
    End Get
  End Property

  Public ReadOnly Property TabFinance_Options_Label As String
    Get
      Return Global.Tortenix.ViewModels.Language.GetLanguageString("TabFinance_Options_Label", "Finance Options")
    End Get
  End Property


  Public ReadOnly Property TabEmail_Templates_Label As String
    Get
      Return Global.Tortenix.ViewModels.Language.GetLanguageString("TabEmail_Templates_Label", "Email Templates")
    End Get
  End Property


  Public ReadOnly Property TabAPI_Keys_Label As String
    Get
      Return Global.Tortenix.ViewModels.Language.GetLanguageString("TabAPI_Keys_Label", "API Keys")
    End Get
  End Property

#End Region


  ''' <summary>
  ''' Set to True by the MediaData setter on a real change; nothing in this class resets it.
  ''' </summary>
  Private Property MediaHasChanged As Boolean = False


  Public Property Country As Country
    Get
      ' Derived on every read from CountryCode, so the result always reflects the current code.
      If Bootstrapper.isDesignMode Then Return Nothing
      ' Returns Nothing when no entry in ZendevioCountryList has a Country3Code equal to
      ' CountryCode.
      Return ZendevioCountryList.FirstOrDefault(Function(x) x.Country3Code = Me.CountryCode)
    End Get
    Set(value As Country)
      ' Nothing is ignored, so the country cannot be cleared through this property; only
      ' CountryCode itself can be emptied.
      If value IsNot Nothing Then
        'this is now being referenced by a form
        Me.CountryCode = value.Country3Code
        RaisePropertyChanged("Country")
        ' CultureDefList is notified along with Country, so bindings on it re-read after a country
        ' change.
        RaisePropertyChanged("CultureDefList")
      End If
    End Set
  End Property

  Public ReadOnly Property CountryName As String
    Get
      ' An empty or Nothing CountryCode returns "" before any search. Otherwise the name is taken
      ' from the first CountryList entry whose Country3Code equals CountryCode.
      If Me.CountryCode = "" Then Return ""
      Return CountryList.Where(Function(x) x.Country3Code = Me.CountryCode).FirstOrDefault.CountryName
    End Get
  End Property
  Public ReadOnly Property CountryName_Visible As Boolean
    Get
      ' Visible exactly when CountryCode is non-empty, which matches the early return in
      ' CountryName.
      If Me.CountryCode = "" Then Return False
      Return True

    End Get
  End Property

  Public ReadOnly Property CountryName_Label As String
    Get
      Return Global.Tortenix.ViewModels.Language.GetLanguageString("CountryName_Label", "Country")
    End Get
  End Property

  Public ReadOnly Property CountryList() As List(Of Country)
    Get
      ' Returns ZendevioCountryList itself, so CountryName and the Country getter search the same
      ' list.
      Return ZendevioCountryList
    End Get
  End Property

End Class
