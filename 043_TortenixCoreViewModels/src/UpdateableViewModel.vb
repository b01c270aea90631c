' Base for view models backed by a database row. It keeps a modified flag in step with the item
' model's object state and answers state checks from that state. It drives the toolbar, busy
' indicator, tab selection and view mode through change-notifying properties. Setting Modified to
' True marks an unchanged item model as modified, and each real change of Modified refreshes
' ObjectStateDsc and forces RefreshToolBar; tab changes can force a refresh as well.
' StartScreenUpdate and EndScreenUpdate bracket long work by toggling IsBusy and toolbar
' visibility, and UpdateRequiredAsync asks whether a modified screen should be saved before
' running the check and the save.
Imports Tortenix.Core

''' <summary>
''' UpdateableViewModel has the properties for models that have a database table
''' </summary>
Partial Public MustInherit Class UpdateableViewModel
  Inherits UpdateableBaseViewModel
  Implements IUpdateableViewModel
  ' The V5 view models pass record cards and list items on as the ICommonViewModel of their
  ' child collections.
  Implements ICommonViewModel

  ''' <summary>
  ''' True when a class below BaseType overrides the method Name that takes ParameterTypes. A
  ''' method that stands under a V5 name and an Async name calls its twin only when a class
  ''' overrides the twin.
  ''' </summary>
  Protected Function IsOverridden(BaseType As Type, Name As String, ParamArray ParameterTypes() As Type) As Boolean
    ' The search runs on the runtime type, so an override in any subclass is the method returned,
    ' its DeclaringType is that subclass and the check is True. With no match GetMethod gives
    ' Nothing and the result is False; passing no ParameterTypes matches only a parameterless
    ' method.
    Dim Method = Me.GetType().GetMethod(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic, Nothing, ParameterTypes, Nothing)
    Return Method IsNot Nothing AndAlso Method.DeclaringType IsNot BaseType
  End Function

  Public Property UseMaster As Boolean = False Implements IUpdateableViewModel.UseMaster
  Public Property IsAnonymous As Boolean = False Implements IUpdateableViewModel.IsAnonymous

  Public Overridable Property ComplexViewModel As Boolean = True


  'Tracking changes for this model
  Private m_Modified As Boolean
  Public Overrides Property Modified As Boolean Implements IUpdateableViewModel.Modified, ICommonViewModel.Modified
    Get
      Return m_Modified
    End Get
    Set(value As Boolean)
      ' Runs whenever True is assigned, even if Modified was already True, so an item model left
      ' Unchanged is marked modified; assigning False never touches the model.
      If value = True AndAlso ItemModelBase IsNot Nothing AndAlso ItemModelBase.IsUnchanged Then
        ItemModelBase.MarkAsModified()
      End If
      ' The rest runs only on a real change, so repeated assignments raise no notification, call
      ' no hook and cause no toolbar refresh.
      If m_Modified <> value Then
        m_Modified = value
        ' ModifiedChanged runs before PropertyChanged is raised, so an override sees the new value
        ' before bindings are told of it.
        ModifiedChanged()
        RaisePropertyChanged(NameOf(Modified))
        'Mark as modified 
        If ItemModelBase IsNot Nothing Then
          ' ObjectStateDsc takes the enum member's name for Added, Modified or Unchanged; Deleted,
          ' any other state or a missing item model keeps the previous text.
          Select Case ItemModelBase.ObjectState
            Case DataEnums.ObjectStateEnum.Added
              ObjectStateDsc = NameOf(DataEnums.ObjectStateEnum.Added)
            Case DataEnums.ObjectStateEnum.Modified
              ObjectStateDsc = NameOf(DataEnums.ObjectStateEnum.Modified)
            Case DataEnums.ObjectStateEnum.Unchanged
              ObjectStateDsc = NameOf(DataEnums.ObjectStateEnum.Unchanged)
          End Select
        End If
        ' Forced so that visibility and tooltips are recomputed even after the first refresh has
        ' set ToolBarRefeshed.
        RefreshToolBar(True)
      End If
    End Set
  End Property

  Public Property ObjectState As DataEnums.ObjectStateEnum Implements IUpdateableViewModel.ObjectState, ICommonViewModel.ObjectState
    Get
      ' With no item model the state reads as Unchanged, so IsUnchanged returns True and IsAdded,
      ' IsModified and IsDeleted return False.
      If ItemModelBase IsNot Nothing Then
        Return ItemModelBase.ObjectState
      Else
        Return DataEnums.ObjectStateEnum.Unchanged
      End If
    End Get
    Set(value As DataEnums.ObjectStateEnum)
      ' Writes straight to the item model, so ItemModelBase must be set before a state is
      ' assigned; no change notification is raised here.
      ItemModelBase.ObjectState = value
    End Set
  End Property

  ''' <summary>
  ''' Starts as Unchanged, matching the state reported while no item model is set.
  ''' </summary>
  Private m_ObjectStateDsc As String = "Unchanged"
  Public Property ObjectStateDsc As String Implements ICommonViewModel.ObjectStateDsc
    Get
      Return m_ObjectStateDsc
    End Get
    Set(value As String)
      If ChangePropertyValue(m_ObjectStateDsc, value) Then
        RaisePropertyChanged(NameOf(ObjectStateDsc))
      End If
    End Set
  End Property

  'Generic Updateable Properties
  Private m_ItemModelBase As IBaseModel
  Public Property ItemModelBase As IBaseModel Implements IUpdateableViewModel.ItemModelBase, ICommonViewModel.ItemModelBase
    Get
      Return m_ItemModelBase
    End Get
    Set(value As IBaseModel)
      ' A new model brings no Modified or ObjectStateDsc update, but ObjectState and the Is checks
      ' follow it at once because they read the model on each call.
      If ChangePropertyValue(m_ItemModelBase, value) Then
        RaisePropertyChanged(NameOf(ItemModelBase))
      End If
    End Set
  End Property

  'Implemented Item Type
  Private m_ItemTypeDsc As String = ""

  Public Property ItemTypeDsc As String Implements IUpdateableViewModel.ItemTypeDsc
    Get
      Return m_ItemTypeDsc
    End Get
    Set(value As String)
      If ChangePropertyValue(m_ItemTypeDsc, value) Then
        RaisePropertyChanged(NameOf(ItemTypeDsc))
        ' ItemTypeTitle is raised by name as well, so bindings to it refresh when the type text
        ' changes.
        RaisePropertyChanged("ItemTypeTitle")
      End If

    End Set
  End Property

  Public ReadOnly Property Version As String
    Get
      Return "1"
    End Get
  End Property

  ''' <summary>
  ''' Empty hook; a subclass overrides it to react when a child updateable view model reports a
  ''' change.
  ''' </summary>
  Public Overridable Sub ChildViewModelChanged(ChildViewModel As IUpdateableViewModel) Implements IUpdateableViewModel.ChildViewModelChanged

  End Sub

  Private m_IsPopout As Boolean
  Public Property IsPopout As Boolean Implements IUpdateableViewModel.IsPopout
    Get
      Return m_IsPopout
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_IsPopout, value) Then
        RaisePropertyChanged(NameOf(IsPopout))
      End If
    End Set
  End Property

  Public ReadOnly Property Help_ToolTip As String
    Get
      Return "Show Help for this Window"
    End Get
  End Property

  Public Overridable ReadOnly Property ToolBarItemsEnumerable() As IEnumerable(Of ToolBarItem) Implements IUpdateableViewModel.ToolBarItemsEnumerable
    Get
      ' The Where filter is evaluated lazily, so each enumeration sees the current items and their
      ' current ToolBarItemActive values.
      Return ToolBarItems.Where(Function(x) x.ToolBarItemActive)
    End Get
  End Property


  ''' <summary>
  ''' Held as Object but created as a NotifyingList; the getter casts it with CType, so whatever is
  ''' stored must be a List(Of ToolBarItem) or Nothing.
  ''' </summary>
  Private m_ToolBarItems As Object = New NotifyingList(Of ToolBarItem)
  Public Overridable Property ToolBarItems As List(Of ToolBarItem) Implements IUpdateableViewModel.ToolBarItems
    Get
      Return CType(m_ToolBarItems, List(Of ToolBarItem))
    End Get
    Set(value As List(Of ToolBarItem))
      If ChangePropertyValue(m_ToolBarItems, value) Then
        RaisePropertyChanged(NameOf(ToolBarItems))
      End If
    End Set
  End Property

  ''' <summary>
  ''' The tool bar as ICommonViewModel hands it out: a copy of ToolBarItems; setting it replaces
  ''' ToolBarItems.
  ''' </summary>
  Private Property ICommonViewModel_ToolBarItems As System.Collections.ObjectModel.ObservableCollection(Of ToolBarItem) Implements ICommonViewModel.ToolBarItems
    Get
      ' Each read builds a new ObservableCollection from ToolBarItems, so adding to the returned
      ' collection leaves the toolbar unchanged until the collection is assigned back.
      Return New System.Collections.ObjectModel.ObservableCollection(Of ToolBarItem)(ToolBarItems)
    End Get
    Set(value As System.Collections.ObjectModel.ObservableCollection(Of ToolBarItem))
      ' Nothing clears the property; otherwise the items are copied into a plain List that
      ' replaces the stored list, including the NotifyingList created with the object.
      ToolBarItems = If(value Is Nothing, Nothing, value.ToList)
    End Set
  End Property

  Public Function IsModified() As Boolean Implements IUpdateableViewModel.IsModified
    Return ObjectState = DataEnums.ObjectStateEnum.Modified
  End Function

  Public Function IsUnchanged() As Boolean Implements IUpdateableViewModel.IsUnchanged
    Return ObjectState = DataEnums.ObjectStateEnum.Unchanged
  End Function

  Public Function IsNotUnchanged() As Boolean Implements IUpdateableViewModel.IsNotUnchanged
    Return ObjectState <> DataEnums.ObjectStateEnum.Unchanged
  End Function

  Public Function IsAdded() As Boolean Implements IUpdateableViewModel.IsAdded
    Return ObjectState = DataEnums.ObjectStateEnum.Added
  End Function

  ''' <summary>
  ''' Each combined check reads ObjectState once per compared state with a non-short-circuit Or;
  ''' with no item model, for example, IsAddedOrModified is False and IsUnchangedAddedOrModified is
  ''' True.
  ''' </summary>
  Public Function IsAddedOrModified() As Boolean Implements IUpdateableViewModel.IsAddedOrModified
    If ObjectState = DataEnums.ObjectStateEnum.Added Or
        ObjectState = DataEnums.ObjectStateEnum.Modified Then
      Return True
    Else
      Return False
    End If
  End Function

  Public Function IsAddedOrModifiedOrDeleted() As Boolean Implements IUpdateableViewModel.IsAddedOrModifiedOrDeleted
    If ObjectState = DataEnums.ObjectStateEnum.Added Or
        ObjectState = DataEnums.ObjectStateEnum.Modified Or
        ObjectState = DataEnums.ObjectStateEnum.Deleted Then
      Return True
    Else
      Return False
    End If
  End Function

  Public Function IsModifiedOrDeleted() As Boolean Implements IUpdateableViewModel.IsModifiedOrDeleted
    If ObjectState = DataEnums.ObjectStateEnum.Modified Or
        ObjectState = DataEnums.ObjectStateEnum.Deleted Then
      Return True
    Else
      Return False
    End If
  End Function

  Public Function IsAddedOrDeleted() As Boolean Implements IUpdateableViewModel.IsAddedOrDeleted
    If ObjectState = DataEnums.ObjectStateEnum.Added Or
        ObjectState = DataEnums.ObjectStateEnum.Deleted Then
      Return True
    Else
      Return False
    End If
  End Function

  Public Function IsUnchangedAddedOrModified() As Boolean Implements IUpdateableViewModel.IsUnchangedAddedOrModified
    If ObjectState = DataEnums.ObjectStateEnum.Added Or
        ObjectState = DataEnums.ObjectStateEnum.Modified Or
        ObjectState = DataEnums.ObjectStateEnum.Unchanged Then
      Return True
    Else
      Return False
    End If
  End Function

  Public Function IsDeleted() As Boolean Implements IUpdateableViewModel.IsDeleted
    Return ObjectState = DataEnums.ObjectStateEnum.Deleted
  End Function

  Public Overrides Sub InitialiseViewModel()
    MyBase.InitialiseViewModel()
    ' Goes through the setter, which ignores a repeat, so the tab hooks run only if a tab other
    ' than 0 was selected.
    SelectedTabIndex = 0
  End Sub


  ''' <summary>
  ''' Empty hook called by the Modified setter after each real change and before PropertyChanged is
  ''' raised.
  ''' </summary>
  Public Overridable Sub ModifiedChanged() Implements IUpdateableViewModel.ModifiedChanged

  End Sub

  Private m_FocusedControl As String
  Public Property FocusedControl As String Implements IUpdateableViewModel.FocusedControl
    Get
      Return m_FocusedControl
    End Get
    Set(value As String)
      If ChangePropertyValue(m_FocusedControl, value) Then
        RaisePropertyChanged(NameOf(FocusedControl))
        ' Runs after the notification and only on a real change of the control name.
        FocusedControlChanged()
      End If
    End Set
  End Property

  Private m_FocusedViewModel As IUpdateableViewModel

  Public Overridable Property FocusedViewModel As IUpdateableViewModel Implements IUpdateableViewModel.FocusedViewModel
    Get
      Return m_FocusedViewModel

    End Get
    Set(value As IUpdateableViewModel)
      If ChangePropertyValue(m_FocusedViewModel, value) Then
        RaisePropertyChanged(NameOf(FocusedViewModel))
      End If
    End Set
  End Property

  Public Overridable Sub FocusedControlChanged()

  End Sub

  Private m_IsBusy As Boolean = False
  Public Property IsBusy As Boolean
    Get
      Return m_IsBusy
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_IsBusy, value) Then
        ' Any change of IsBusy, on or off, resets UpdateProgress to 0, and with it BusyProgress.
        UpdateProgress = 0
        RaisePropertyChanged(NameOf(IsBusy))
      End If
    End Set
  End Property

  Private m_BusyIndeterminate As Boolean = False
  Public Property BusyIndeterminate As Boolean Implements IUpdateableViewModel.BusyIndeterminate
    Get
      Return m_BusyIndeterminate
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_BusyIndeterminate, value) Then
        RaisePropertyChanged(NameOf(BusyIndeterminate))
      End If
    End Set
  End Property

  Public ReadOnly Property BusyProgress As Double
    Get
      ' Fraction of stages done: UpdateProgress 3 of UpdateStages 4 gives 0.75. A zero or negative
      ' value in either gives 0, avoiding division by zero, and the result is not capped, so 5 of
      ' 4 gives 1.25.
      If UpdateProgress > 0 AndAlso UpdateStages > 0 Then
        Return UpdateProgress / UpdateStages
      Else
        Return 0
      End If
    End Get
  End Property

  Private m_UpdateStages As Double = 0
  Public Property UpdateStages As Double Implements IUpdateableViewModel.UpdateStages
    Get
      Return m_UpdateStages
    End Get
    Set(value As Double)
      If ChangePropertyValue(m_UpdateStages, value) Then
        RaisePropertyChanged(NameOf(UpdateStages))
        ' ProgressAnimation is derived from UpdateStages, so its change is raised here.
        RaisePropertyChanged("ProgressAnimation")
      End If
    End Set
  End Property

  Public ReadOnly Property ProgressAnimation As String
    Get
      ' More than one stage selects ProgressRing; 0 or 1 stage, the starting value, selects
      ' SpinnerBars.
      If UpdateStages > 1 Then
        Return "ProgressRing"
      Else
        Return "SpinnerBars"
      End If
    End Get
  End Property


  Private m_BusyContent As String
  Public Property BusyContent As String Implements IUpdateableViewModel.BusyContent
    Get
      Return m_BusyContent
    End Get
    Set(value As String)
      If ChangePropertyValue(m_BusyContent, value) Then
        RaisePropertyChanged(NameOf(BusyContent))
      End If
    End Set
  End Property

  Private m_UpdateProgress As Double
  Public Property UpdateProgress As Double Implements IUpdateableViewModel.UpdateProgress
    Get
      Return m_UpdateProgress
    End Get
    Set(value As Double)
      If ChangePropertyValue(m_UpdateProgress, value) Then
        RaisePropertyChanged(NameOf(UpdateProgress))
        ' BusyProgress is derived from UpdateProgress, so bindings to it are refreshed too.
        RaisePropertyChanged(NameOf(BusyProgress))
      End If
    End Set
  End Property

  Public Property UpdateInProgress As Boolean Implements IUpdateableViewModel.UpdateInProgress

  Public Sub StartScreenUpdate(Optional ByVal BusyContent As String = "Updating",
                               Optional ByVal UpdateStages As Integer = 0) Implements IUpdateableViewModel.StartScreenUpdate
    ' If IsBusy is already True its setter does nothing, so the explicit UpdateProgress = 0 below
    ' is what restarts progress; UpdateStages left at 0 keeps BusyProgress at 0 and selects the
    ' spinner animation.
    IsBusy = True
    ToolBarItemsVisible = False
    Me.UpdateStages = UpdateStages
    Me.UpdateProgress = 0
    Me.BusyContent = BusyContent
  End Sub

  Public Sub EndScreenUpdate() Implements IUpdateableViewModel.EndScreenUpdate
    ' Clearing IsBusy also resets UpdateProgress to 0; BusyContent and UpdateStages keep their
    ' values until the next StartScreenUpdate.
    ToolBarItemsVisible = True
    IsBusy = False
  End Sub

  'Tabbing support
  Public Overridable Sub ClearDetails() Implements IUpdateableViewModel.ClearDetails

  End Sub
  ''' <summary>
  ''' Protected, so a subclass that writes the field directly skips the setter's range check,
  ''' notifications and tab hooks.
  ''' </summary>
  Protected m_SelectedTabIndex As Integer

  Public Property SelectedTabIndex As Integer Implements IUpdateableViewModel.SelectedTabIndex
    Get
      Return m_SelectedTabIndex
    End Get
    Set(value As Integer)
      ' Negative indexes and repeats are ignored, so TabIndexChanged and TabIndexChangedAsync
      ' run only for a new non-negative index. TabIndexChangedAsync runs on a thread-pool
      ' thread and is not awaited: overrides must not assume the UI thread, and the setter
      ' returns before they finish.
      If (value >= 0) AndAlso (value <> m_SelectedTabIndex) Then
        m_SelectedTabIndex = value
        RaisePropertyChanged(NameOf(SelectedTabIndex))
        RaisePropertyChanged("TabIconColour")
        ' The field and notifications are updated first, so TabIndexChanged already reads the new
        ' SelectedTabIndex.
        TabIndexChanged(value)
        Task.Run(Async Function()
                   Await Me.TabIndexChangedAsync(value).ConfigureAwait(False)
                 End Function)
      End If
    End Set
  End Property

  ''' <summary>
  ''' Called by the setter after the new index is stored, so PreviousSelectedTabIndex is compared
  ''' with, and then set to, the new index. Going from tab 0 to tab 2 sets it to 2 and forces one
  ''' toolbar refresh, while the SelectedTabIndex assignment is a repeat that the setter ignores.
  ''' </summary>
  Public Overridable Sub TabIndexChanged(NewTabIndex As Integer)
    If PreviousSelectedTabIndex <> SelectedTabIndex Then
      PreviousSelectedTabIndex = SelectedTabIndex
      SelectedTabIndex = NewTabIndex
      RefreshToolBar(True)
    End If

  End Sub
  Private m_PreviousSelectedTabIndex As Integer
  Public Property PreviousSelectedTabIndex As Integer
    Get
      Return m_PreviousSelectedTabIndex
    End Get
    Set(value As Integer)
      If ChangePropertyValue(m_PreviousSelectedTabIndex, value) Then
        RaisePropertyChanged(NameOf(PreviousSelectedTabIndex))
      End If
    End Set
  End Property

  Public Overridable Function FilterLookup(Of T As ILKBaseViewModel)(LKName As String, LKList As List(Of T)) As List(Of T)
    ' This default ignores LKName and returns a new list without archived entries, leaving LKList
    ' as it is.
    Return LKList.Where(Function(x) x.Archive = False).ToList
  End Function

  Public Overrides Property ViewMode As TortenixCoreEnums.ViewModeEnum
    Get
      Return m_ViewMode
    End Get
    Set(value As TortenixCoreEnums.ViewModeEnum)
      If ChangePropertyValue(m_ViewMode, value) Then
        RaisePropertyChanged(NameOf(ViewMode))
        ' ViewModeVisible and EditModeVisible are computed from ViewMode, so both are raised
        ' before the ViewModeChanged hook runs.
        RaisePropertyChanged(NameOf(ViewModeVisible))
        RaisePropertyChanged(NameOf(EditModeVisible))
        ViewModeChanged()
      End If
    End Set
  End Property

  Public ReadOnly Property ViewModeVisible As Boolean
    Get
      ' At most one of ViewModeVisible and EditModeVisible is True; any other ViewMode value makes
      ' both False.
      If TortenixCoreEnums.ViewModeEnum.ViewMode = ViewMode Then
        Return True
      Else
        Return False
      End If
    End Get
  End Property
  Public ReadOnly Property EditModeVisible As Boolean
    Get
      If TortenixCoreEnums.ViewModeEnum.EditMode = ViewMode Then
        Return True
      Else
        Return False
      End If
    End Get
  End Property

  Public Overrides Sub ViewModeChanged()

  End Sub

  Public Overridable Property CloseAction As Action Implements IUpdateableViewModel.CloseAction
    Get
      Return m_CloseAction
    End Get
    Set(value As Action)
      If ChangePropertyValue(m_CloseAction, value) Then
        RaisePropertyChanged(NameOf(CloseAction))
      End If
    End Set
  End Property

  Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
    ' This class gives Nothing, no answer, for every key.
    Return Nothing
  End Function

  'Toolbar items
  Public Overridable Sub RefreshToolBar(Optional ForceRefresh As Boolean = False) Implements IUpdateableViewModel.RefreshToolBar
    ' Unforced calls recompute item visibility and tooltips only until the first refresh; after
    ' that ToolBarRefeshed stays True and only ForceRefresh repeats the pass.
    If Not ToolBarRefeshed OrElse ForceRefresh Then
      For Each item In ToolBarItems
        item.SetVisibility()
        item.SetTooltip()
      Next
      ' Runs after every item has had SetVisibility and SetTooltip, over the same list.
      HideToolBarSeparators(ToolBarItems)
    End If
    ToolBarRefeshed = True
  End Sub

  Public Property ToolBarItemsVisible As Boolean
    Get
      Return m_ToolBarItemsVisible
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_ToolBarItemsVisible, value) Then
        RaisePropertyChanged(NameOf(ToolBarItemsVisible))
      End If
    End Set
  End Property

  Private m_ToolBarItemsVisible As Boolean = True
  Private m_CloseAction As Action
  ''' <summary>
  ''' Starts in ViewMode, so ViewModeVisible is True and EditModeVisible is False until the mode
  ''' changes.
  ''' </summary>
  Private m_ViewMode As TortenixCoreEnums.ViewModeEnum = TortenixCoreEnums.ViewModeEnum.ViewMode

  'Communitaction Tools
  Public Sub DefineCommunicationTools()

    ' Appends a separator and five buttons without checking for existing keys, so call this once
    ' per view model. Each tooltip comes from TortenixLanguage with the key and the text given,
    ' and each visibility delegate calls ShowCommunicationTools with its own key.
    ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "SepCommunications",
                                           .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})

    ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "SecureMessage",
                                           .ToolBarToolTip = TortenixLanguage.GetLanguageString("SecureMessage", "Secure Messaging"),
                                           .ToolBarItemVisibleAction = Function() ShowCommunicationTools("SecureMessage")})

    ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "SendMail",
                                           .ToolBarToolTip = TortenixLanguage.GetLanguageString("SendMail", "Send Email to Contact"),
                                           .ToolBarItemVisibleAction = Function() ShowCommunicationTools("SendMail")})

    ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "SendSMS",
                                           .ToolBarToolTip = TortenixLanguage.GetLanguageString("SendSMS", "Send SMS to Contact"),
                                           .ToolBarItemVisibleAction = Function() ShowCommunicationTools("SendSMS")})

    ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Messaging",
                                           .ToolBarToolTip = TortenixLanguage.GetLanguageString("Messaging", "Conference Messaging"),
                                           .ToolBarItemVisibleAction = Function() ShowCommunicationTools("Messaging")})

    ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "AddJournalEntry",
                                           .ToolBarToolTip = TortenixLanguage.GetLanguageString("AddJournalEntry", "Add Journal Entry"),
                                           .ToolBarItemVisibleAction = Function() ShowCommunicationTools("AddJournalEntry")})

  End Sub

  Public Overridable Function ShowCommunicationTools(ToolBarItemKey As String) As Boolean?
    ' The default answers False for every key; a subclass overrides it to choose which
    ' communication buttons the visibility delegates allow.
    Return False
  End Function

  Public Overridable Async Function ProcessCommunicationCommandAsync(Param As String) As Task(Of CommandReplyContext)
    ' The default completes at once with a CommandReplyContext built from False and runs no
    ' command.
    Return Await Task.FromResult(New CommandReplyContext(False))

  End Function

  ''' <summary>
  ''' Tells the user if a RecordCard Update is Required, and implements the users selection
  ''' Updates Record Card if Modified, RecordCard is Pin Locked or the User Chooses Save
  ''' Override to add details relating to a particular RecordCard and also for the calling of the particular SaveThisItem method or Procedure 
  ''' </summary>
  Public Function UpdateRequired() As Boolean
    Dim Response As Integer

    If Modified Then
      ' Response codes: -1 cancels and returns False, 1 starts SaveDataAsync and returns True, and
      ' any other answer returns True without saving.
      Response = Question("Update Required to " & ItemTypeDsc & " Record Card", "Would you like to save changes?", True)

      If Response = -1 Then Return False

      If Response = 1 Then
        SaveDataAsync()
        Return True
      End If
    End If

    Return True

  End Function

  ''' <summary>
  ''' Asks whether to save a modified screen: Cancel (-1) returns False, Yes (1) saves once
  ''' OKToSaveAsync passes and returns whether the save succeeded, a refusal being shown; No carries
  ''' on without saving. An unmodified screen returns True.
  ''' </summary>
  Public Overrides Async Function UpdateRequiredAsync() As Task(Of Boolean)
    If Not Modified Then Return True
    Dim Response As Integer = Await QuestionAsync("Update Required to " & ItemTypeDsc, "Would you like to save changes?", True)
    If Response = -1 Then Return False
    If Response = 1 Then
      ' Uses OKToSaveAsync; when it refuses, its ErrorContext is shown and its failed reply is the
      ' one returned.
      Dim UpdateReply As ServerReplyContext = Await OKToSaveAsync()
      If UpdateReply.Success Then
        ' The save reply replaces the check reply, so the returned value is whether the save
        ' itself succeeded.
        UpdateReply = Await SaveDataAsync()
      Else
        DisplayErrorMessage("Save", UpdateReply.ErrorContext, True, Nothing)
      End If
      Return UpdateReply.Success
    End If
    Return True
  End Function

  ''' <summary>
  ''' Checks a screen before it is saved; the default lets every save go ahead.
  ''' </summary>
  Protected Overridable Function OKToSave() As ServerReplyContext
    Return New ServerReplyContext
  End Function

End Class
