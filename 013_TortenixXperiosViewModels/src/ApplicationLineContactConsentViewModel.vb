' Exposes one contact-consent record of an application line to the UI as bindable properties,
' wrapping a model held in the base class's ItemModelBase. Each model field has a getter and
' setter that read and write the model, raise change notifications and flag the item and its
' attached parent collection as modified. Each field also has label, visibility and tooltip
' companions that consult user-code hooks first. The constructor wires the item to its parent
' collection, and the async overrides load one record by ID through the data proxy or save it
' back, running user-code hooks around the update.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' Item-level view model; the matching collection view model owns the VmList this item joins when
''' it is constructed as attached.
''' </summary>
Public Class ApplicationLineContactConsentViewModel
  Inherits ListModifyItemBaseViewModel

#Region "Call Backs"
#End Region

#Region "Class"
  Public ReadOnly Property ParentCollection As ApplicationLineContactConsentViewModelCollection
    Get
      ' CType on a reference returns Nothing when ParentListCollection is Nothing, but throws if
      ' it holds a collection of another type. The setters dereference this only when Attached is
      ' True.
      Return CType(ParentListCollection, ApplicationLineContactConsentViewModelCollection)
    End Get
  End Property

  Public Property ItemModel As ApplicationLineContactConsentModel
    Get
      ' Typed view over ItemModelBase. Every model property below falls back to its type's default
      ' value, and every setter does nothing, while this is Nothing.
      Return CType(ItemModelBase, ApplicationLineContactConsentModel)
    End Get
    Set(value As ApplicationLineContactConsentModel)
      ItemModelBase = value
    End Set
  End Property

#End Region

#Region "Model Properties"
  <VSEditor("tblApplicationLineContactConsent", "ApplicationLine")>
  Public Property ApplicationLine As Guid
    Get
      ' In the designer there is no model, so a default is returned for preview instead of
      ' touching ItemModel.
      If Bootstrapper.IsDesignMode = True Then
        Return Nothing
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.ApplicationLine
      End If
      Return Nothing
    End Get
    Set
      ' Assignments made before a model is attached are silently dropped.
      If ItemModel IsNot Nothing Then
        Dim oldValue As Guid = ItemModel.ApplicationLine
        ' Only the PropertyChanged notification depends on ChangePropertyValue reporting a change.
        ' The modified flags and PropertyModified below run even when the same value is assigned
        ' again.
        If ChangePropertyValue(ItemModel.ApplicationLine, Value, "ApplicationLine") Then
          RaisePropertyChanged("ApplicationLine")
        End If
        ItemModel.MarkAsModified()
        ' The parent collection is flagged only for attached items, since a detached item is not
        ' in the collection's VmList.
        If Attached = True Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("ApplicationLine", oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property ApplicationLine_Label As String
    Get
      Dim LanguageString As String = ""
      ' A label supplied by the user-code hook wins. Otherwise the language table is queried with
      ' the English text as the fallback.
      If UserGetLabelDsc("ApplicationLine", LanguageString) = False Then LanguageString = XperiosLanguage.GetLanguageString("ApplicationLine", "Application Line")
      Return LanguageString
    End Get
  End Property
  Public ReadOnly Property ApplicationLine_Visible As Boolean
    Get
      ' Visibility is decided by the user-code hook when it returns accepted or rejected.
      Select Case UserCodeCheckVisibility("ApplicationLine")
        Case CheckVisibilityEnum.accepted : Return False
        Case CheckVisibilityEnum.rejected : Return True
        ' When the hook returns unknown, the nested Select resolves to True in every view mode, so
        ' the field is shown.
        Case CheckVisibilityEnum.unknown
          Select Case ViewMode
            Case Else : Select True
              Case True
                Return True
              Case Else : Return False
            End Select
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property ApplicationLine_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("ApplicationLine")
      If ToolTip = "" Then ToolTip = ""
      Return ToolTip
    End Get
  End Property

  <VSEditor("tblApplicationLineContactConsent", "ApplicationLineContactConsent")>
  Public Property ApplicationLineContactConsent As Guid
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return Nothing
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.ApplicationLineContactConsent
      End If
      Return Nothing
    End Get
    Set
      If ItemModel IsNot Nothing Then
        Dim oldValue As Guid = ItemModel.ApplicationLineContactConsent
        If ChangePropertyValue(ItemModel.ApplicationLineContactConsent, Value, "ApplicationLineContactConsent") Then
          RaisePropertyChanged("ApplicationLineContactConsent")
        End If
        ItemModel.MarkAsModified()
        If Attached = True Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("ApplicationLineContactConsent", oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property ApplicationLineContactConsent_Label As String
    Get
      Dim LanguageString As String = ""
      If UserGetLabelDsc("ApplicationLineContactConsent", LanguageString) = False Then LanguageString = XperiosLanguage.GetLanguageString("ApplicationLineContactConsent", "Application Line Contact Consent")
      Return LanguageString
    End Get
  End Property
  Public ReadOnly Property ApplicationLineContactConsent_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ApplicationLineContactConsent")
        Case CheckVisibilityEnum.accepted : Return False
        Case CheckVisibilityEnum.rejected : Return True
        Case CheckVisibilityEnum.unknown
          Select Case ViewMode
            Case Else : Select True
              Case True
                Return True
              Case Else : Return False
            End Select
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property ApplicationLineContactConsent_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("ApplicationLineContactConsent")
      If ToolTip = "" Then ToolTip = ""
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' Read-only text form of ConsentDate. It is refreshed by the ConsentDate setter, which raises
  ''' its change notification.
  ''' </summary>
  Public ReadOnly Property ConsentDate_Formatted As String
    Get
      Dim ReturnValue As String = ""
      ' A user-code formatter takes precedence. When it declines, an empty date gives an empty
      ' string.
      If UserGetFormattedValue("ConsentDate", ReturnValue) = False Then
        If ConsentDate.HasValue Then
          ' The date is formatted with the current UI culture as a two-digit day, the culture's
          ' abbreviated month name and a two-digit year, joined by hyphens.
          ReturnValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ConsentDate)
        End If
      End If
      Return ReturnValue
    End Get
  End Property
  <VSEditor("tblApplicationLineContactConsent", "ConsentDate")>
  Public Property ConsentDate As Date?
    Get
      If Bootstrapper.IsDesignMode = True Then
        ' Fixed sample value so the designer has a date to render.
        Return CDate("01-Jan-2000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.ConsentDate.HasValue Then Return ItemModel.ConsentDate
      End If
      Return Nothing
    End Get
    Set
      If ItemModel IsNot Nothing Then
        Dim oldValue As Date? = ItemModel.ConsentDate
        ' ConsentDate_Formatted and ConsentDate_Visible derive from this value, so they are
        ' notified together with it when it changes.
        If ChangePropertyValue(ItemModel.ConsentDate, Value, "ConsentDate") Then
          RaisePropertyChanged("ConsentDate")
          RaisePropertyChanged("ConsentDate_Formatted")
          RaisePropertyChanged("ConsentDate_Visible")
        End If
        ItemModel.MarkAsModified()
        If Attached = True Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("ConsentDate", oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property ConsentDate_Label As String
    Get
      Dim LanguageString As String = ""
      If UserGetLabelDsc("ConsentDate", LanguageString) = False Then LanguageString = XperiosLanguage.GetLanguageString("ConsentDate", "Consent Date")
      Return LanguageString
    End Get
  End Property
  ''' <summary>
  ''' Checkbox-style front end for ConsentDate: checked means a date is present.
  ''' </summary>
  Public Property ConsentDate_IsChecked As Boolean
    Get
      Return ConsentDate.HasValue
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = ConsentDate.HasValue
      If value Then
        ' Checking stores today's date with the time stripped. Clearing stores Nothing. Both go
        ' through the ConsentDate setter, so the model is marked modified there.
        ConsentDate = Date.Now.Date
      Else
        ConsentDate = Nothing
      End If
      RaisePropertyChanged("ConsentDate_IsChecked")
      RaisePropertyChanged("ConsentDate_Visible")
      ' The old value is captured before the change, so unchecking an item that had a date reports
      ' True as the previous state.
      PropertyModified("ConsentDate_IsChecked", oldValue, True)
    End Set
  End Property
  Public ReadOnly Property ConsentDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ConsentDate")
        Case CheckVisibilityEnum.accepted : Return False
        Case CheckVisibilityEnum.rejected : Return True
        Case CheckVisibilityEnum.unknown
          Select Case ViewMode
            ' In Add mode the date is hidden until it has a value. For example, a new item with no
            ' date returns False, and after ConsentDate_IsChecked is set to True it returns True.
            Case ViewModeEnum.Add : If ConsentDate.HasValue = False Then Return False Else Return True
            Case Else : Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property ConsentDate_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("ConsentDate")
      If ToolTip = "" Then ToolTip = ""
      Return ToolTip
    End Get
  End Property

  <VSEditor("tblApplicationLineContactConsent", "ConsentGiven")>
  Public Property ConsentGiven As Boolean
    Get
      If Bootstrapper.IsDesignMode = True Then
        ' Nothing converted to Boolean gives False, so design mode and a missing model both read
        ' as not given.
        Return Nothing
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.ConsentGiven
      End If
      Return Nothing
    End Get
    Set
      If ItemModel IsNot Nothing Then
        Dim oldValue As Boolean = ItemModel.ConsentGiven
        If ChangePropertyValue(ItemModel.ConsentGiven, Value, "ConsentGiven") Then
          RaisePropertyChanged("ConsentGiven")
        End If
        ItemModel.MarkAsModified()
        If Attached = True Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("ConsentGiven", oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property ConsentGiven_Label As String
    Get
      Dim LanguageString As String = ""
      If UserGetLabelDsc("ConsentGiven", LanguageString) = False Then LanguageString = XperiosLanguage.GetLanguageString("ConsentGiven", "Consent Given")
      Return LanguageString
    End Get
  End Property
  Public ReadOnly Property ConsentGiven_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ConsentGiven")
        Case CheckVisibilityEnum.accepted : Return False
        Case CheckVisibilityEnum.rejected : Return True
        Case CheckVisibilityEnum.unknown
          Select Case ViewMode
            Case Else : Select True
              Case True
                Return True
              Case Else : Return False
            End Select
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property ConsentGiven_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("ConsentGiven")
      If ToolTip = "" Then ToolTip = ""
      Return ToolTip
    End Get
  End Property

  <VSEditor("tblApplicationLineContactConsent", "ConsentQuestion")>
  Public Property ConsentQuestion As Guid
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return Nothing
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.ConsentQuestion
      End If
      Return Nothing
    End Get
    Set
      If ItemModel IsNot Nothing Then
        Dim oldValue As Guid = ItemModel.ConsentQuestion
        If ChangePropertyValue(ItemModel.ConsentQuestion, Value, "ConsentQuestion") Then
          RaisePropertyChanged("ConsentQuestion")
        End If
        ItemModel.MarkAsModified()
        If Attached = True Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("ConsentQuestion", oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property ConsentQuestion_Label As String
    Get
      Dim LanguageString As String = ""
      If UserGetLabelDsc("ConsentQuestion", LanguageString) = False Then LanguageString = XperiosLanguage.GetLanguageString("ConsentQuestion", "Consent Question")
      Return LanguageString
    End Get
  End Property
  Public ReadOnly Property ConsentQuestion_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ConsentQuestion")
        Case CheckVisibilityEnum.accepted : Return False
        Case CheckVisibilityEnum.rejected : Return True
        Case CheckVisibilityEnum.unknown
          Select Case ViewMode
            Case Else : Select True
              Case True
                Return True
              Case Else : Return False
            End Select
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property ConsentQuestion_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("ConsentQuestion")
      If ToolTip = "" Then ToolTip = ""
      Return ToolTip
    End Get
  End Property


#End Region

#Region "View Model Properties"
  Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
    Get
      ' A standalone item with no parent collection has no parent view models.
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentUpdateableViewModel
    End Get
  End Property

  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentContainerViewModel
    End Get
  End Property
#End Region

  ''' <summary>
  ''' Fields are assigned before the attach step and before InitialiseViewModel, so both see the
  ''' parent collection, model and flags already set. Passing Attach as True with a Nothing
  ''' collection fails at the VmList access.
  ''' </summary>
  Public Sub New(ParentCollection As ApplicationLineContactConsentViewModelCollection, Attach As Boolean, ItemModel As IBaseModel,
                 Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = True)
    MyBase.ParentListCollection = ParentCollection
    Me.ItemModelBase = ItemModel
    Me.LKViewModel = LKViewModel
    Me.Attached = Attach
    Me.ComplexViewModel = ComplexViewModel
    If Attach Then Me.ParentCollection.VmList.Add(Me)
    ' Type description string stored on the base class for this item kind.
    Me.ItemTypeDsc = "ApplicationLineContactConsents"
    InitialiseViewModel()
  End Sub

#Region "Overrides"

  ''' <summary>
  ''' Shadows rather than overrides the base method. It skips the server call when a model is
  ''' already held and otherwise delegates to the parameterless GetItemAsync.
  ''' </summary>
  Public Shadows Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
    If ItemModel IsNot Nothing Then Return New ServerReplyContext
    Return Await GetItemAsync()
  End Function

  Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    ' Reloads using the key of the currently held model.
    Return Await GetItemAsync(ApplicationLineContactConsent, IncludeDependantsMask)
  End Function

  Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Me.IncludeDependantsMask = IncludeDependantsMask
    ' When the base class reports no update is required, a fresh reply is returned and the held
    ' model is left as it is.
    If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext
    ' Lookups are loaded here only for standalone items. Items inside a collection rely on the
    ' collection instead.
    If ParentCollection Is Nothing Then LookupsLoaded = Await LoadLookupsAsync()
    BeforeGetItem()
    Dim ModelReply = Await New DataProxy.ApplicationLineContactConsentProxy(UseMaster, False).GetApplicationLineContactConsentAsync(ID)
    If ModelReply.Success Then
      ' The proxy can succeed yet return no record. That case is turned into a failed reply whose
      ' error message includes the requested ID.
      If ModelReply.Model Is Nothing Then
        ModelReply.ResultInformation = ""
        ModelReply.Success = False
        ModelReply.ErrorContext = New ErrorContext(String.Format("ApplicationLineContactConsent with ID {0} not found", ID), "", "")
        Return ModelReply.ToServerReplyContext
      End If
      ' The model is replaced only on success. On a failed call the previous ItemModel stays in
      ' place and the proxy's reply is passed back.
      ItemModel = ModelReply.Model
      Await LoadLinkedTablesAsync()
      Await AfterGetItemAsync()
      ' Modified is cleared last, so changes made by the load hooks do not leave a freshly loaded
      ' item marked as modified.
      Modified = False
    End If
    Return ModelReply.ToServerReplyContext
  End Function

  Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
    ' This record has no linked tables, so both linked-table methods complete immediately with a
    ' fresh reply.
    Return Await Task.FromResult(New ServerReplyContext)
  End Function

  Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
    Return Await Task.FromResult(New ServerReplyContext)
  End Function


  ''' <summary>
  ''' The pipeline is the before-update hook, then the proxy update of ItemModel, then the
  ''' after-update hook. The first failed reply is returned unchanged and the later steps are
  ''' skipped.
  ''' </summary>
  Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
    Dim ReplyCtx As ServerReplyContext = Await BeforeUpdateUserCodeAsync()
    If ReplyCtx.Success = False Then Return ReplyCtx
    ReplyCtx = Await New DataProxy.ApplicationLineContactConsentProxy(UseMaster, False).UpdateApplicationLineContactConsentAsync(ItemModel)
    If ReplyCtx.Success = False Then Return ReplyCtx
    ReplyCtx = Await AfterUpdateUserCodeAsync()
    ' Modified stays True if any step fails, so the item still counts as unsaved and can be saved
    ' again.
    If ReplyCtx.Success = True Then Modified = False
    Return ReplyCtx
  End Function

  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
    ' There are no lookups for this record, so loading always succeeds and marks lookups as
    ' loaded.
    LookupsLoaded = True
    Return Await Task.FromResult(True)
  End Function

#End Region

End Class
