' Holds the contact view model's bound members for town, website and work email, the business type
' lookup, the child activity collections, the load flags and the display modes. Each field getter
' returns a placeholder in design mode, otherwise reads the loaded ItemModel, and otherwise falls
' back to LKContactViewModel by column name; setters write only to ItemModel. The matching _Label,
' _Visible and _ToolTip members ask user-defined hooks first (UserGetLabelDsc,
' UserCodeCheckVisibility, UserDefinedToolTip) and only then use language strings or built-in
' rules. Most stored properties go through ChangePropertyValue and raise their notification only
' when it reports a change. The view checks such as IsOnFinanceView read this model's
' SelectedTabIndex together with the tab indices of its child view models.
Imports Tortenix.Xperios.Collections
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Services

Partial Public Class ContactViewModel
  Implements IActivityServiceViewModel


  ''' <summary>
  ''' Town is resolved in a fixed order: the design-mode placeholder, then the loaded ItemModel,
  ''' then the LK lookup via GetValue by column name "Town". With neither source present the getter
  ''' returns Nothing.
  ''' </summary>
  <VSEditor("tblContact", "Town", MaxLength:=50)>
  Public Property Town As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Town Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Town
      ElseIf LKContactViewModel IsNot Nothing Then
        Return LKContactViewModel.GetValue(Of String)("Town")
      End If
      Return Nothing
    End Get
    Set(value As String)
      ' A Nothing value is dropped rather than written, so a binding cannot set the field to
      ' Nothing, though an empty string still goes through. When ItemModel is Nothing, for example
      ' on a lookup-only instance, the assignment is ignored.
      If value IsNot Nothing Then

        If ItemModel IsNot Nothing Then
          ' The prior value is captured before ChangePropertyValue runs, so PropertyModified
          ' receives what the field held before this assignment.
          Dim OldValue As String = ItemModel.Town
          If ChangePropertyValue(ItemModel.Town, value, "Town") Then
            RaisePropertyChanged("Town")
          End If
          ' This runs for every non-Nothing assignment while ItemModel is loaded, even when
          ' ChangePropertyValue reports no change and no notification was raised.
          PropertyModified("Town", OldValue, True)
        End If

      End If
    End Set
  End Property
  ''' <summary>
  ''' Created as an empty list when the instance is built, so it is never Nothing at the start.
  ''' </summary>
  Private LoadedNonWorkingTime As List(Of Guid) = New List(Of Guid)
  Public ReadOnly Property Town_Label As String
    Get
      ' DynLabel starts empty and is returned unchanged when UserGetLabelDsc returns True, so the
      ' user label comes back through that argument. On False, the language key "Town" is used,
      ' with "Town" as its default text.
      Dim DynLabel As String = ""
      If UserGetLabelDsc("Town", DynLabel) = False Then
        Return XperiosLanguage.GetLanguageString("Town", "Town")
      End If
      Return DynLabel

    End Get
  End Property
  Public ReadOnly Property Town_Visible As Boolean
    Get
      ' A user-code Hide or Show decides the result outright. With no user decision, the field
      ' hides only in View mode and only when Town is empty; every other view mode shows it.
      ' Because VB string comparison treats Nothing as equal to "", a missing value hides the
      ' field too. For example, View mode with Town Nothing gives False, while any other mode with
      ' Town "" gives True. Any other enum value hides the field.
      Select Case UserCodeCheckVisibility("Town")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Town = "" Then Return False Else Return True
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' A user-defined tooltip wins. An empty or Nothing result falls back to the language key
  ''' Town_ToolTip, whose default is "Enter Town".
  ''' </summary>
  Public ReadOnly Property Town_ToolTip As String
    Get
      'Try to get the dsc from the user file
      Dim Result As String = UserDefinedToolTip("Town")
      'Try to get the language text
      If Result = "" Then Result = XperiosLanguage.GetLanguageString("Town_ToolTip", "Enter Town")
      Return Result
    End Get
  End Property
  ''' <summary>
  ''' WebSiteURL follows the same read order and setter rules as Town: design placeholder,
  ''' ItemModel, then the LK lookup, with Nothing assignments ignored.
  ''' </summary>
  <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
  Public Property WebSiteURL As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(WebSiteURL Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.WebSiteURL
      ElseIf LKContactViewModel IsNot Nothing Then
        Return LKContactViewModel.GetValue(Of String)("WebSiteURL")
      End If
      Return Nothing
    End Get
    Set(value As String)
      If value IsNot Nothing Then

        If ItemModel IsNot Nothing Then
          Dim OldValue As String = ItemModel.WebSiteURL
          If ChangePropertyValue(ItemModel.WebSiteURL, value, "WebSiteURL") Then
            RaisePropertyChanged("WebSiteURL")
          End If
          ' As for Town, the modification is recorded even when the value did not actually change.
          PropertyModified("WebSiteURL", OldValue, True)
        End If

      End If
    End Set
  End Property
  ''' <summary>
  ''' The label is taken from the user hook, or else from the language key "WebSiteURL" with the
  ''' default "Web Site URL".
  ''' </summary>
  Public ReadOnly Property WebSiteURL_Label As String
    Get
      Dim DynLabel As String = ""
      If UserGetLabelDsc("WebSiteURL", DynLabel) = False Then
        Return XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
      End If
      Return DynLabel

    End Get
  End Property
  ''' <summary>
  ''' The same visibility rule as Town: in View mode with no user decision, an empty or Nothing URL
  ''' hides the field.
  ''' </summary>
  Public ReadOnly Property WebSiteURL_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("WebSiteURL")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If WebSiteURL = "" Then Return False Else Return True
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' The user tooltip comes first; if it is empty, the language key WebSiteURL_ToolTip is used.
  ''' </summary>
  Public ReadOnly Property WebSiteURL_ToolTip As String
    Get
      'Try to get the dsc from the user file
      Dim Result As String = UserDefinedToolTip("WebSiteURL")
      'Try to get the language text
      If Result = "" Then Result = XperiosLanguage.GetLanguageString("WebSiteURL_ToolTip", "Enter Web Site URL")
      Return Result
    End Get
  End Property
  ''' <summary>
  ''' WorkEmail uses the same three-source getter and the same Nothing-ignoring setter as Town and
  ''' WebSiteURL.
  ''' </summary>
  <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
  Public Property WorkEmail As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(WorkEmail Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.WorkEmail
      ElseIf LKContactViewModel IsNot Nothing Then
        Return LKContactViewModel.GetValue(Of String)("WorkEmail")
      End If
      Return Nothing
    End Get
    Set(value As String)
      If value IsNot Nothing Then

        If ItemModel IsNot Nothing Then
          Dim OldValue As String = ItemModel.WorkEmail
          If ChangePropertyValue(ItemModel.WorkEmail, value, "WorkEmail") Then
            RaisePropertyChanged("WorkEmail")
          End If
          PropertyModified("WorkEmail", OldValue, True)
        End If

      End If
    End Set
  End Property
  Public ReadOnly Property WorkEmail_Label As String
    Get
      Dim DynLabel As String = ""
      If UserGetLabelDsc("WorkEmail", DynLabel) = False Then
        Return XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
      End If
      Return DynLabel

    End Get
  End Property
  ''' <summary>
  ''' In View mode with no user decision, a contact without a work email hides the field; edit modes
  ''' show it regardless.
  ''' </summary>
  Public ReadOnly Property WorkEmail_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("WorkEmail")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If WorkEmail = "" Then Return False Else Return True
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property WorkEmail_ToolTip As String
    Get
      'Try to get the dsc from the user file
      Dim Result As String = UserDefinedToolTip("WorkEmail")
      'Try to get the language text
      If Result = "" Then Result = XperiosLanguage.GetLanguageString("WorkEmail_ToolTip", "Enter Work Email")
      Return Result
    End Get
  End Property
  ''' <summary>
  ''' Design mode returns "AB". Otherwise the user-file abbreviation from GetAbbrv wins. If that is
  ''' empty, the value comes from LKViewModel.AbbrvDsc when a lookup model exists, or else from
  ''' CoreFunctions.GetAbbreviation applied to DisplayName.
  ''' </summary>
  Public ReadOnly Property AbbrvDsc As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "AB"
      End If
      'Try to get the dsc from the user file
      Dim DynAbbrvDsc As String = GetAbbrv()
      'Try to get abbreviation from the Display Name
      If DynAbbrvDsc = "" Then
        If LKViewModel Is Nothing Then
          ' The abbreviation comes from DisplayName, so it follows the same fallback chain: the
          ' user name, then the individual's names or the contact name.
          DynAbbrvDsc = CoreFunctions.GetAbbreviation(DisplayName)
        Else
          DynAbbrvDsc = LKViewModel.AbbrvDsc
        End If
      End If
      Return DynAbbrvDsc

    End Get
  End Property
  ''' <summary>
  ''' The user-file name from GetDisplayName wins. Otherwise a present LKViewModel supplies its
  ''' DisplayName. Otherwise the name is built from ItemModel, and with no ItemModel the result is
  ''' "".
  ''' </summary>
  Public Overrides ReadOnly Property DisplayName As String
    Get
      Dim tmpstr As String
      'Try to get the dsc from the user file
      tmpstr = GetDisplayName()

      If tmpstr = "" Then
        If LKViewModel Is Nothing Then
          If ItemModel IsNot Nothing Then
            ' Individuals are named from their first and last names, other contacts from
            ' ContactName. For example, FirstName "Ann" with LastName "Lee" gives "Ann Lee".
            If ItemModel.Individual Then
              tmpstr = ItemModel.FirstName & " " & ItemModel.LastName
            Else
              tmpstr = ItemModel.ContactName
            End If
            ' A non-individual contact with an empty ContactName that is still flagged IsAdded is
            ' shown as "Adding New Record" instead of a blank name.
            If tmpstr = "" Then
              If ItemModel.IsAdded Then tmpstr = "Adding New Record"
            End If
          Else
            tmpstr = ""
          End If
        Else
          tmpstr = LKViewModel.DisplayName
        End If
      End If
      Return tmpstr
    End Get
  End Property
  ''' <summary>
  ''' Exposes LKViewModel under the LKContactViewModel type, so the field getters can call
  ''' GetValue(Of T) by column name.
  ''' </summary>
  Public ReadOnly Property LKContactViewModel As LKContactViewModel
    Get
      Return LKViewModel
    End Get
  End Property
  ''' <summary>
  ''' Backing store for the parent record, set only through SetParentExtractViewModel.
  ''' </summary>
  Private Property ParentExtractViewModel As ContactViewModel
    Get
      Return _ParentExtractViewModel
    End Get
    Set(value As ContactViewModel)
      _ParentExtractViewModel = value
    End Set
  End Property

  Public Sub New()
    MyBase.New()

  End Sub
  ''' <summary>
  ''' The root is set first, then the parent and the ComplexViewModel flag, and InitialiseViewModel
  ''' is called last so that it runs with all three already in place.
  ''' </summary>
  Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
    MyBase.New()
    SetRootViewModel(RootViewModel)
    Me.ParentViewModel = ParentViewModel
    Me.ComplexViewModel = ComplexViewModel
    InitialiseViewModel()
  End Sub
  ''' <summary>
  ''' Reports success without loading any lookup values here.
  ''' </summary>
  Protected Overrides Function SetLookupValues() As Boolean
    Return True
  End Function
  ''' <summary>
  ''' The argument is typed as IRecordCardBaseViewModel but is stored in a ContactViewModel
  ''' property. The implicit conversion throws InvalidCastException at run time if a different
  ''' implementation is passed; Nothing passes through.
  ''' </summary>
  Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
    Me.ParentExtractViewModel = ParentExtractViewModel
  End Sub
  Protected Overrides Sub ClearDependencyLists()
  End Sub
  ''' <summary>
  ''' Maps the generic record identifier onto this record's ContactID.
  ''' </summary>
  Public Overrides Sub SetRecordID(ID As Guid)
    ContactID = ID
  End Sub

  ''' <summary>
  ''' The full business type lookup list, assigned from outside and stored without copying the list.
  ''' </summary>
  Public Property BusinessTypeLK As List(Of LKBusinessTypeViewModel)
    Get
      Return _BusinessTypeLK
    End Get
    Set(value As List(Of LKBusinessTypeViewModel))
      _BusinessTypeLK = value
    End Set
  End Property
  ''' <summary>
  ''' AvailableBusinessTypeLK is filtered through FilterLookup under the key "BusinessType". It
  ''' returns Nothing, rather than an empty list, while BusinessTypeLK is unset.
  ''' </summary>
  Public ReadOnly Property AvailableBusinessTypeLK As List(Of LKBusinessTypeViewModel)
    Get
      If BusinessTypeLK IsNot Nothing Then
        Return FilterLookup(Of LKBusinessTypeViewModel)("BusinessType", BusinessTypeLK)
      Else
        Return Nothing
      End If
    End Get
  End Property
  <VSEditor("tblBusinessType", "BusinessTypeDsc", MaxLength:=30)>
  Public ReadOnly Property BusinessType_BusinessTypeDsc As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(BusinessTypeDsc Value)"
      Else
        ' The null-conditional access gives Nothing when no business type lookup is selected.
        Return BusinessType_BusinessTypeLK?.BusinessTypeDsc
      End If
    End Get
  End Property
  Public ReadOnly Property BusinessType_BusinessTypeDsc_Label As String
    Get
      Dim DynLabel As String = ""
      If UserGetLabelDsc("BusinessType_BusinessTypeDsc", DynLabel) = False Then
        Return XperiosLanguage.GetLanguageString("BusinessTypeDsc", "Business Type")
      End If
      Return DynLabel

    End Get
  End Property
  Public ReadOnly Property BusinessType_BusinessTypeDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("BusinessType_BusinessTypeDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode an unselected business type gives Nothing, which compares equal to ""
            ' and so hides the description.
            If BusinessType_BusinessTypeDsc = "" Then Return False Else Return True
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' The category comes from the selected business type lookup. If() maps a missing lookup to 0,
  ''' and a design-time instance shows 1.
  ''' </summary>
  <VSEditor("tblBusinessType", "BusinessTypeCategory")>
  Public ReadOnly Property BusinessType_BusinessTypeCategory As Integer
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        Return If(BusinessType_BusinessTypeLK?.BusinessTypeCategory, 0)
      End If
    End Get
  End Property
  Public ReadOnly Property BusinessType_BusinessTypeCategory_Formatted As String
    Get
      Dim Dsc As String = ""
      ' A user-formatted value takes precedence. Otherwise the integer is matched against the
      ' BusinessTypeCategoryEnum members and given its English name, and any unmatched value
      ' yields "".
      If UserGetFormattedValue("BusinessType_BusinessTypeCategory", Dsc) = True Then Return Dsc
      Select Case BusinessType_BusinessTypeCategory
        Case BusinessTypeModel.BusinessTypeCategoryEnum.School : Return "School"
        Case BusinessTypeModel.BusinessTypeCategoryEnum.Charity : Return "Charity"
        Case BusinessTypeModel.BusinessTypeCategoryEnum.Business : Return "Business"
        Case BusinessTypeModel.BusinessTypeCategoryEnum.College : Return "College"
        Case BusinessTypeModel.BusinessTypeCategoryEnum.Conservatoire : Return "Conservatoire"
        Case BusinessTypeModel.BusinessTypeCategoryEnum.Choir : Return "Choir"
        Case BusinessTypeModel.BusinessTypeCategoryEnum.Club : Return "Club"
        Case BusinessTypeModel.BusinessTypeCategoryEnum.Group : Return "Group"
        Case BusinessTypeModel.BusinessTypeCategoryEnum.Orchestra : Return "Orchestra"
        Case Else : Return ""
      End Select
    End Get
  End Property
  Public ReadOnly Property BusinessType_BusinessTypeCategory_Label As String
    Get
      Dim DynLabel As String = ""
      If UserGetLabelDsc("BusinessType_BusinessTypeCategory", DynLabel) = False Then
        Return XperiosLanguage.GetLanguageString("BusinessTypeCategory", "Business Type Category")
      End If
      Return DynLabel

    End Get
  End Property
  Public ReadOnly Property BusinessType_BusinessTypeCategory_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("BusinessType_BusinessTypeCategory")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' This check uses 0 as its empty marker, so a contact with no business type lookup
            ' hides the category in View mode.
            If BusinessType_BusinessTypeCategory = 0 Then Return False Else Return True
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' The per-category visibility members have no view-mode rule, so an unspecified user decision
  ''' shows the option, unlike the field-level _Visible members.
  ''' </summary>
  Public ReadOnly Property BusinessType_BusinessTypeCategory_School_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("BusinessType_BusinessTypeCategory_School")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property BusinessType_BusinessTypeCategory_Charity_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("BusinessType_BusinessTypeCategory_Charity")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property BusinessType_BusinessTypeCategory_Business_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("BusinessType_BusinessTypeCategory_Business")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property BusinessType_BusinessTypeCategory_College_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("BusinessType_BusinessTypeCategory_College")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property BusinessType_BusinessTypeCategory_Conservatoire_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("BusinessType_BusinessTypeCategory_Conservatoire")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property BusinessType_BusinessTypeCategory_Choir_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("BusinessType_BusinessTypeCategory_Choir")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property BusinessType_BusinessTypeCategory_Club_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("BusinessType_BusinessTypeCategory_Club")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property BusinessType_BusinessTypeCategory_Group_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("BusinessType_BusinessTypeCategory_Group")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property BusinessType_BusinessTypeCategory_Orchestra_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("BusinessType_BusinessTypeCategory_Orchestra")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' The label uses the shared language key "Archive", while the user hook is keyed as
  ''' "BusinessType_Archive".
  ''' </summary>
  Public ReadOnly Property BusinessType_Archive_Label As String
    Get
      Dim DynLabel As String = ""
      If UserGetLabelDsc("BusinessType_Archive", DynLabel) = False Then
        Return XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
      Return DynLabel

    End Get
  End Property
  ''' <summary>
  ''' With no user decision, the archive field is shown in every view mode.
  ''' </summary>
  Public ReadOnly Property BusinessType_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("BusinessType_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
          End Select
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The child activity collections are exposed through IActivityServiceViewModel. Each setter
  ''' passes an empty name to ChangePropertyValue and raises its own notification only when a change
  ''' is reported, so assigning the same instance again is silent.
  ''' </summary>
  Public Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection Implements IActivityServiceViewModel.ContactLedgerViewModelCollection
    Get
      Return m_ContactLedgerViewModelCollection
    End Get
    Set(ByVal value As ContactLedgerViewModelCollection)
      If ChangePropertyValue(m_ContactLedgerViewModelCollection, value, "") = True Then
        RaisePropertyChanged("ContactLedgerViewModelCollection")
      End If
    End Set
  End Property
  'Diary
  Public Property DiaryViewModelCollection As DiaryViewModelCollection Implements IActivityServiceViewModel.DiaryViewModelCollection
    Get
      Return m_DiaryViewModelCollection
    End Get
    Set(ByVal value As DiaryViewModelCollection)
      If ChangePropertyValue(m_DiaryViewModelCollection, value, "") = True Then
        RaisePropertyChanged("DiaryViewModelCollection")
      End If
    End Set
  End Property
  'ContactActivity

  Public Property ContactActivityViewModelCollection As ContactActivityViewModelCollection Implements IActivityServiceViewModel.ContactActivityViewModelCollection
    Get
      Return m_ContactActivityViewModelCollection
    End Get
    Set(ByVal value As ContactActivityViewModelCollection)
      If ChangePropertyValue(m_ContactActivityViewModelCollection, value, "") = True Then
        RaisePropertyChanged("ContactActivityViewModelCollection")
      End If
    End Set
  End Property

  'ActivityPlan
  Public Property ActivityPlanViewModelCollection As ActivityPlanViewModelCollection Implements IActivityServiceViewModel.ActivityPlanViewModelCollection
    Get
      Return m_ActivityPlanViewModelCollection
    End Get
    Set(ByVal value As ActivityPlanViewModelCollection)
      If ChangePropertyValue(m_ActivityPlanViewModelCollection, value, "") = True Then
        RaisePropertyChanged("ActivityPlanViewModelCollection")
      End If
    End Set
  End Property
  'PupilActivity
  Public Property PupilActivityViewModelCollection As PupilActivityViewModelCollection Implements IActivityServiceViewModel.PupilActivityViewModelCollection
    Get
      Return m_PupilActivityViewModelCollection
    End Get
    Set(ByVal value As PupilActivityViewModelCollection)
      If ChangePropertyValue(m_PupilActivityViewModelCollection, value, "") = True Then
        RaisePropertyChanged("PupilActivityViewModelCollection")
      End If
    End Set
  End Property
  'ResourceAssignment
  Public Property ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection Implements IActivityServiceViewModel.ResourceAssignmentViewModelCollection
    Get
      Return m_ResourceAssignmentViewModelCollection
    End Get
    Set(ByVal value As ResourceAssignmentViewModelCollection)
      If ChangePropertyValue(m_ResourceAssignmentViewModelCollection, value, "") = True Then
        RaisePropertyChanged("ResourceAssignmentViewModelCollection")
      End If
    End Set
  End Property
  ''' <summary>
  ''' With no current tab, CurrentTabViewModel()?.GetType() is Nothing, and
  ''' IsAssignableFrom(Nothing) returns False, so the result is False. Only a current tab that
  ''' implements IActivityClientViewModel is asked for IsOnScheduleView.
  ''' </summary>
  Public ReadOnly Property IsChildOnScheduleView As Boolean Implements IActivityServiceViewModel.IsChildOnScheduleView
    Get
      If GetType(IActivityClientViewModel).IsAssignableFrom(CurrentTabViewModel()?.GetType()) Then
        Return DirectCast(CurrentTabViewModel(), IActivityClientViewModel).IsOnScheduleView
      End If
      Return False
    End Get
  End Property
  ''' <summary>
  ''' Uses the same tab check as IsChildOnScheduleView, but asks the current tab for IsOnDiaryView.
  ''' </summary>
  Public ReadOnly Property IsChildOnDiaryView As Boolean Implements IActivityServiceViewModel.IsChildOnDiaryView
    Get
      If GetType(IActivityClientViewModel).IsAssignableFrom(CurrentTabViewModel()?.GetType()) Then
        Return DirectCast(CurrentTabViewModel(), IActivityClientViewModel).IsOnDiaryView
      End If
      Return False
    End Get
  End Property
  ''' <summary>
  ''' On tab 2, debtor sub-tabs 2 and 3 always count as finance, while debtor sub-tab 1 counts only
  ''' when the current pupil activity list is on its finance tab. AndAlso short-circuits, so a child
  ''' view model such as DebtorViewModel is read only when the outer tab index matches.
  ''' </summary>
  Public ReadOnly Property IsOnFinanceView As Boolean Implements IActivityServiceViewModel.IsOnFinanceView
    Get
      If SelectedTabIndex = 2 AndAlso (DebtorViewModel.SelectedTabIndex = 2 OrElse DebtorViewModel.SelectedTabIndex = 3 OrElse (DebtorViewModel.SelectedTabIndex = 1 AndAlso PupilActivityViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso PupilActivityViewModelCollection.CurrentListViewModel.OnFinanceTab)) Then
        Return True
      End If
      If SelectedTabIndex = 7 AndAlso PupilViewModel.SelectedTabIndex = 1 AndAlso PupilActivityViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso PupilActivityViewModelCollection.CurrentListViewModel.OnFinanceTab Then
        Return True
      End If
      ' Tabs 3, 4 and 5 need their child at a set sub-tab, the activity plan on Participants, and
      ' the current pupil activity list on finance. For example, tab 3 with SchoolViewModel at 1,
      ' Participants selected and OnFinanceTab True gives True.
      If SelectedTabIndex = 3 AndAlso SchoolViewModel.SelectedTabIndex = 1 AndAlso ActivityPlanViewModelCollection.ActivityPlanSelectedTab = ActivityPlanViewModelCollection.ActivityPlanTabEnum.Participants AndAlso PupilActivityViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso PupilActivityViewModelCollection.CurrentListViewModel.OnFinanceTab Then
        Return True
      End If
      If SelectedTabIndex = 4 AndAlso CentreViewModel.SelectedTabIndex = 1 AndAlso ActivityPlanViewModelCollection.ActivityPlanSelectedTab = ActivityPlanViewModelCollection.ActivityPlanTabEnum.Participants AndAlso PupilActivityViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso PupilActivityViewModelCollection.CurrentListViewModel.OnFinanceTab Then
        Return True
      End If
      If SelectedTabIndex = 5 AndAlso TeacherViewModel.SelectedTabIndex = 2 AndAlso ActivityPlanViewModelCollection.ActivityPlanSelectedTab = ActivityPlanViewModelCollection.ActivityPlanTabEnum.Participants AndAlso PupilActivityViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso PupilActivityViewModelCollection.CurrentListViewModel.OnFinanceTab Then
        Return True
      End If
      Return False
    End Get
  End Property
  Public ReadOnly Property IsOnPaymentScheduleView As Boolean Implements IActivityServiceViewModel.IsOnPaymentScheduleView
    Get
      ' Only the debtor tab (2) with the debtor sub-tab 4 counts as the payment schedule view.
      If SelectedTabIndex = 2 AndAlso DebtorViewModel.SelectedTabIndex = 4 Then
        Return True
      End If
      Return False
    End Get
  End Property
  Public ReadOnly Property DisplayNameWithTitle As String
    Get
      ' Title is the receiver of CombineWithSpace, so DisplayName is added after the title.
      Return Title.CombineWithSpace(DisplayName)
    End Get
  End Property
  ''' <summary>
  ''' Each load flag raises only its own name, and only when ChangePropertyValue reports a change.
  ''' </summary>
  Public Property UserLoaded As Boolean
    Get
      Return m_UserLoaded
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_UserLoaded, value, "") = True Then
        RaisePropertyChanged("UserLoaded")
      End If
    End Set
  End Property
  Public Property DebtorLoaded As Boolean
    Get
      Return m_DebtorLoaded
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_DebtorLoaded, value, "") = True Then
        RaisePropertyChanged("DebtorLoaded")
      End If
    End Set
  End Property
  Public Property SchoolLoaded As Boolean
    Get
      Return m_SchoolLoaded
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_SchoolLoaded, value, "") = True Then
        RaisePropertyChanged("SchoolLoaded")
      End If
    End Set
  End Property
  Public Property CentreLoaded As Boolean
    Get
      Return m_CentreLoaded
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_CentreLoaded, value, "") = True Then
        RaisePropertyChanged("CentreLoaded")
      End If
    End Set
  End Property
  Public Property PupilLoaded As Boolean
    Get
      Return m_PupilLoaded
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_PupilLoaded, value, "") = True Then
        RaisePropertyChanged("PupilLoaded")
      End If
    End Set
  End Property
  Public Property BookerLoaded As Boolean
    Get
      Return m_BookerLoaded
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_BookerLoaded, value, "") = True Then
        RaisePropertyChanged("BookerLoaded")
      End If
    End Set
  End Property
  Public Property TeacherLoaded As Boolean
    Get
      Return m_TeacherLoaded
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_TeacherLoaded, value, "") = True Then
        RaisePropertyChanged("TeacherLoaded")
      End If
    End Set
  End Property
  Public ReadOnly Property FullName As String
    Get
      ' The parts are joined in the order Title, FirstName, MiddleName, LastName through chained
      ' CombineWithSpace calls.
      Return Title.CombineWithSpace(FirstName).CombineWithSpace(MiddleName).CombineWithSpace(LastName)
    End Get
  End Property
  Public Property ActivityJournalLoaded As Boolean
    Get
      Return m_ActivityJournalLoaded
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_ActivityJournalLoaded, value, "") = True Then
        RaisePropertyChanged("ActivityJournalLoaded")
        ' TabVisible is raised along with the flag, so bindings on it re-read its value whenever
        ' the journal load state changes.
        RaisePropertyChanged("TabVisible")
      End If
    End Set
  End Property

  Public Property NonWorkingTimeViewModelCollection As NonWorkingTimeViewModelCollection
    Get
      Return m_NonWorkingTimeViewModelCollection
    End Get
    Set(ByVal value As NonWorkingTimeViewModelCollection)
      If ChangePropertyValue(m_NonWorkingTimeViewModelCollection, value, "") = True Then
        RaisePropertyChanged("NonWorkingTimeViewModelCollection")
      End If
    End Set
  End Property
  Private m_SelectedSubTabIndex As Integer = 0
  Public Property SelectedSubTabIndex As Integer
    Get
      Return m_SelectedSubTabIndex
    End Get
    Set(value As Integer)
      ' The property notification is raised only when the index actually changes.
      If ChangePropertyValue(m_SelectedSubTabIndex, value, "") Then
        RaisePropertyChanged("SelectedSubTabIndex")
        Task.Run(Async Function()
                 End Function)
      End If
    End Set
  End Property

  Public Property ContactDisplayMode As ContactDisplayModeEnum
    Get
      Return m_ContactDisplayMode
    End Get
    Set(value As ContactDisplayModeEnum)
      ' When the mode changes, the toolbar is refreshed in line before any background work starts.
      If ChangePropertyValue(m_ContactDisplayMode, value, "") = True Then
        RaisePropertyChanged("ContactDisplayMode")
        ToolbarCoordinator.RefreshToolbarInline()
        ' Entering EditMode while an association collection exists starts
        ' PopulateContactAssociationViewModelCollectionLists(-1) on a background task that is not
        ' awaited, so the setter returns before those lists are filled.
        If value = ContactDisplayModeEnum.EditMode AndAlso ContactAssociationViewModelCollection IsNot Nothing Then
          Task.Run(Async Function() Await ContactAssociationViewModelCollection.PopulateContactAssociationViewModelCollectionLists(-1))
        End If
      End If
    End Set
  End Property

End Class
