' Adds the editing surface of the portal parameter view model: a footer-modified flag, a
' whole-pixel view of the button radius theme string, localized tab and card header labels,
' configuration-driven visibility rules, toolbar hooks and item loading. Loading runs through the
' parameterless GetItemAsync, which stores the dependants mask, returns early when no update is
' needed, then loads lookups, calls BeforeGetItem and fetches the single model through the proxy.
' On success it loads linked tables and runs AfterGetItemAsync before clearing Modified. The ID
' overload only records the ID and delegates, because the proxy call takes no ID.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports SkiaSharp

Partial Public Class ParameterPortalViewModel

  Public Property FooterHTMLModified As Boolean
    Get
      Return m_FooterHTMLModified
    End Get
    Set(Value As Boolean)
      ' The change notification is raised only when ChangePropertyValue reports True, so setting
      ' the same value again stays silent.
      If ChangePropertyValue(m_FooterHTMLModified, Value) Then
        RaisePropertyChanged(NameOf(FooterHTMLModified))
      End If
    End Set
  End Property

  Public Property Theme_ButtonRadius_PX As Integer
    Get
      ' A blank radius string reads as 0 rather than failing.
      If String.IsNullOrWhiteSpace(Theme_ButtonRadius) Then
        Return 0
      Else

        Dim RadiusValue As Integer
        ' Trimming, lowercasing and stripping "px" lets " 12PX " parse as 12, while a value such
        ' as "1.5em" fails the parse and reads as 0.
        If Integer.TryParse(Theme_ButtonRadius.Trim.ToLower.Replace("px", ""), RadiusValue) Then
          Return RadiusValue
        Else
          Return 0
        End If

      End If
    End Get
    Set(Value As Integer)
      ' The setter always writes the "px" suffix, so 12 becomes "12px" and reads back as 12, and
      ' -4 becomes "-4px" and reads back as -4.
      Theme_ButtonRadius = $"{Value}px"
    End Set
  End Property


  Public ReadOnly Property TabDetail_Label As String
    Get
      ' Each label looks up its own language key and falls back to the English text when no
      ' translation exists.
      Return XperiosLanguage.GetLanguageString("TabDetail_Label", "Detail")
    End Get
  End Property

  Public ReadOnly Property TabLogos_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("TabLogos_Label", "Logos")
    End Get
  End Property

  Public ReadOnly Property TabPrivacy_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("TabPrivacy_Label", "Privacy")
    End Get
  End Property

  Public ReadOnly Property TabGDPR_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("TabGDPR_Label", "GDPR")
    End Get
  End Property

  Public ReadOnly Property TabMedical_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("TabMedical_Label", "Medical")
    End Get
  End Property

  Public ReadOnly Property TabOption_Page_Label As String
    Get
      ' The key here is "TabOptionPage_Label", with no underscore before Page, so translations
      ' must use that spelling rather than the property name.
      Return XperiosLanguage.GetLanguageString("TabOptionPage_Label", "Option Page")
    End Get
  End Property

  Public ReadOnly Property TabTheme_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("TabTheme_Label", "Theme")
    End Get
  End Property


#Region "Labels"

  'Card Headers

  Public ReadOnly Property TabFooter_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("TabFooter_Label", "Footer")
    End Get
  End Property

  Public ReadOnly Property Header_Header As String
    Get
      Return XperiosLanguage.GetLanguageString("Header_Header", "Header")
    End Get
  End Property

  Public ReadOnly Property Organisation_Header As String
    Get
      Return XperiosLanguage.GetLanguageString("Organisation_Header", "Organisation")
    End Get
  End Property

  Public ReadOnly Property Individual_Header As String
    Get
      Return XperiosLanguage.GetLanguageString("Individual_Header", "Individual")
    End Get
  End Property

  Public ReadOnly Property Connection_Header As String
    Get
      Return XperiosLanguage.GetLanguageString("Connection_Header", "Connection")
    End Get
  End Property

  Public ReadOnly Property Banner_Header As String
    Get
      Return XperiosLanguage.GetLanguageString("Banner_Header", "Banner")
    End Get
  End Property
#End Region


  Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
    'Validate Property Name (to ensure IDE pickup on changes)
    Select Case PropertyName
      Case NameOf(AgeOfResponsibilityText)
        ' These two properties are hidden when their configuration flag is off, and otherwise
        ' answer Notspecified directly without consulting the base class.
        If XperiosViewModel.CurrentConfiguration.UseShareInfo = False Then
          Return TortenixCoreEnums.CheckVisibilityEnum.Hide
        End If
        Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
      Case NameOf(PronounQuestion)
        If XperiosViewModel.CurrentConfiguration.UsePronouns = False Then
          Return TortenixCoreEnums.CheckVisibilityEnum.Hide
        End If
        Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
    End Select
    ' Any other property name falls through to the base rules.
    Return MyBase.UserCodeCheckVisibility(PropertyName)

  End Function

#Region "Icons"


  Public Overrides ReadOnly Property ItemTypeIconPath As String
    Get
      Return "ParameterPortal"
    End Get
  End Property


#End Region

#Region "Control Focus Management"

  Public Overrides Sub FocusedControlChanged()
    'Determine if we need to refresh our toolbar tools
    If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
      ' The toolbar is rebuilt on focus changes only in edit mode, so other view modes keep their
      ' current tools.
      ToolbarCoordinator.RefreshToolbarOnce()
    End If
  End Sub

#End Region

  'This function is called to define the toolbar tabs and tools that will be presented when 
  ' a user interface control has focus.  This function is called when a control gains focus and
  ' after the API calls CurrentViewCoordinator.ProcessCommand("RefreshToolbar"), which is typically
  ' called in the FocusedControlChanged event
  Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)

    'Call the base class to add on the fields at the end of the list
    Call MyBase.DefineMenuToolBar()

    ' The base call's own return value is discarded, and the ToolBarItems property is returned
    ' instead.
    Return ToolBarItems

  End Function

  Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
    Return MyBase.ShowToolBarTool(ToolBarItemKey)
  End Function

#Region "Item Methods"

  Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    'Set the ID and action
    Me.ID = ID

    'Call the main call with large record mask
    Return Await GetItemAsync(IncludeDependantsMask)
  End Function


  Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

    'Set Mask
    Me.IncludeDependantsMask = IncludeDependantsMask

    'Check whether an update is required
    If Await UpdateRequiredAsync() = False Then
      ' An empty reply is returned here, leaving the current ItemModel and Modified flag
      ' untouched.
      Return New ServerReplyContext
    End If

    'Load Lookups
    Me.LookupsLoaded = Await LoadLookupsAsync()


    'Make before calls
    BeforeGetItem()

    'Get the record
    Dim rStatus As ServerModelReplyContext(Of ParameterPortalModel) = Await New ParameterPortalProxy(UseMaster, False).GetParameterPortalModelAsync()

    ' When the proxy call fails, ItemModel keeps its previous value and the proxy's reply is
    ' passed back as is.
    If rStatus.Success Then

      ' A successful call with no model is turned into a failure whose error message includes the
      ' stored ID.
      If rStatus.Model Is Nothing Then
        rStatus.ResultInformation = ""
        rStatus.Success = False
        rStatus.ErrorContext = New ErrorContext($"ParameterPortal with ID {ID} not found", "", "")
        Return rStatus.ToServerReplyContext()
      Else
        ItemModel = rStatus.Model
      End If

      'Load Associated Tables
      Await LoadLinkedTablesAsync()

      'Mark as some User Code methods may mark the instance dirty, re-mark as clean
      Await AfterGetItemAsync()
      Modified = False

    End If

    ' Both success and proxy failure replies are converted here, so callers always receive a
    ' ServerReplyContext.
    Return rStatus.ToServerReplyContext()

  End Function


  Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)

    ' This view model has no lookup item, so it always answers with an empty reply.
    Return Await Task.FromResult(New ServerReplyContext)

  End Function


  Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

    ' There are no linked tables to load, so the call made from GetItemAsync always completes at
    ' once with an empty reply.
    Return Await Task.FromResult(New ServerReplyContext)

  End Function


#End Region

End Class
