' Provides an abstract base for editable view models: it tracks whether the bound model has
' unsaved changes, mirrors the model's object state as a text label, owns the toolbar item list
' and the busy and progress indicators, and links each view model to a root, a display container
' and a display panel. Setting Modified or ViewMode pushes refreshes through the toolbar
' coordinator, which is reached through the display panel that a child view model takes from its
' root. Subclasses supply the toolbar definition and command handling and override the save,
' validation and visibility hooks. UpdateRequiredAsync and ConfirmUndo ask the user before saving
' or discarding changes, and StartScreenUpdate and EndScreenUpdate bracket long work, either
' marshalled to the UI thread or scoped by a UnitOfScreenUpdate in WithScreenUpdateAsync.
Imports Tortenix.Xperios.Core

Public MustInherit Class UpdateableViewModel
    Inherits BaseViewModel
    Implements IUpdateableViewModel

    ''' <summary>
    ''' Raised only by RaisePropertyValueChanged, separately from the general property-change
    ''' notification; PropertyModified raises it once for each edited property name, whether or not
    ''' the Modified flag is set.
    ''' </summary>
    Public Event PropertyValueChanged As IUpdateableViewModel.PropertyValueChangedEventHandler Implements IUpdateableViewModel.PropertyValueChanged

    ''' <summary>
    ''' Holds the coordinator's CallList as it was at the end of the last RefreshToolBar; each
    ''' refresh replaces the reference rather than merging into it.
    ''' </summary>
    Private _previousCallList As List(Of String) = New List(Of String)()

    ''' <summary>
    ''' A panel assigned directly to this view model; DisplayPanelViewModel prefers it over the
    ''' root's panel.
    ''' </summary>
    Private _displayPanelViewModel As IDisplayPanelViewModel

    ''' <summary>
    ''' Subclasses build their own toolbar items here.
    ''' </summary>
    Public MustOverride Function DefineMenuToolBar() As List(Of ToolBarItem) Implements IUpdateableViewModel.DefineMenuToolBar

    ''' <summary>
    ''' Subclasses route toolbar and other commands here and report the outcome in the reply
    ''' context.
    ''' </summary>
    Public MustOverride Function ProcessCommandAsync(ByVal Param As Object) As Task(Of CommandReplyContext) Implements IUpdateableViewModel.ProcessCommandAsync

    Protected Sub New()
        MyBase.New()
    End Sub

#Region " Properties "

    ''' <summary>
    ''' Guard for the IsOverflowing setter, so the console lookup visibility is switched only while
    ''' this flag is False; once set it stays True unless a subclass clears it.
    ''' </summary>
    Private _ignoreNextScrollChanged As Boolean = False

    Public Property UseMaster() As Boolean

    Public Property IsAnonymous As Boolean Implements IUpdateableViewModel.IsAnonymous

    Public Overridable Property ComplexViewModel() As Boolean = True

#Region " Modified Base "

    Private m_Modified As Boolean
    ''' <summary>
    ''' Starts as "Unchanged", matching what ObjectState reports when no model is attached.
    ''' </summary>
    Private m_ObjectStateDsc As String = "Unchanged"

    Public Overridable Property Modified As Boolean Implements IUpdateableViewModel.Modified
        Get
            Return m_Modified
        End Get
        Set(value As Boolean)
            ' This step runs before the change check, so every set to True marks an unchanged
            ' model as modified, even when the flag was already True. Setting False never touches
            ' the model's state.
            If value AndAlso Me.ItemModelBase IsNot Nothing AndAlso Me.ItemModelBase.IsUnchanged() Then
                Me.ItemModelBase.MarkAsModified()
            End If
            If m_Modified <> value Then
                m_Modified = value
                ' The subclass hook runs before PropertyChanged, so any state it derives is
                ' already updated when bindings re-read Modified.
                ModifiedChanged()
                RaisePropertyChanged("Modified")
                If ItemModelBase IsNot Nothing Then
                    ' Maps the model's state to a label, for example a new record shows "Added". A
                    ' state not listed here, such as Deleted, leaves the previous label in place.
                    Select Case Me.ItemModelBase.ObjectState
                        Case DataEnums.ObjectStateEnum.[New]
                            Me.ObjectStateDsc = "Added"
                        Case DataEnums.ObjectStateEnum.Dirty
                            Me.ObjectStateDsc = "Modified"
                        Case DataEnums.ObjectStateEnum.Unmodified
                            Me.ObjectStateDsc = "Unchanged"
                    End Select
                End If
                ' With no reachable display panel the coordinator is Nothing and no toolbar
                ' refresh happens.
                Me.ToolbarCoordinator()?.RefreshToolbarInline()
            End If
        End Set
    End Property

    Public Property ObjectState() As DataEnums.ObjectStateEnum Implements IUpdateableViewModel.ObjectState
        Get
            ' With no model attached, every state predicate below sees Unmodified.
            If Me.ItemModelBase Is Nothing Then
                Return DataEnums.ObjectStateEnum.Unmodified
            Else
                Return Me.ItemModelBase.ObjectState()
            End If
        End Get
        Set(value As DataEnums.ObjectStateEnum)
            Me.ItemModelBase.ObjectState = value
        End Set
    End Property
    Public Property ObjectStateDsc() As String
        Get
            Return m_ObjectStateDsc
        End Get
        Set(ByVal value As String)
            ' The notification fires only when ChangePropertyValue reports that the stored value
            ' changed; the other setters in this class follow the same pattern.
            If Me.ChangePropertyValue(Of String)(m_ObjectStateDsc, value) Then
                RaisePropertyChanged("ObjectStateDsc")
            End If
        End Set
    End Property


    Private m_ItemModelBase As IBaseModel

    Public Property ItemModelBase As IBaseModel Implements IUpdateableViewModel.ItemModelBase
        Get
            Return m_ItemModelBase
        End Get
        Set(value As IBaseModel)
            If Me.ChangePropertyValue(Of IBaseModel)(m_ItemModelBase, value) Then
                Me.RaisePropertyChanged("ItemModelBase")
            End If
        End Set
    End Property

    Private m_ItemTypeDsc As String = ""
    Public Property ItemTypeDsc As String Implements IUpdateableViewModel.ItemTypeDsc
        Get
            Return m_ItemTypeDsc
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Of String)(m_ItemTypeDsc, value) Then
                RaisePropertyChanged("ItemTypeDsc")
                ' ItemTypeTitle is notified as well, so anything bound to that name re-reads it
                ' whenever the description changes.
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
    ''' Empty hook for subclasses that react when a child view model changes.
    ''' </summary>
    Public Overridable Sub ChildViewModelChanged(ChildViewModel As IUpdateableViewModel) Implements IUpdateableViewModel.ChildViewModelChanged

    End Sub

    Private m_IsOverflowing As Boolean
    Public Property IsOverflowing As Boolean Implements IUpdateableViewModel.IsOverflowing
        Get
            Return m_IsOverflowing
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(m_IsOverflowing, value) Then
                Me.RaisePropertyChanged("IsOverflowing")
                ' Applies only to a docked container whose lookup collection is embedded in the
                ' console. The lookup is shown when content fits and hidden when it overflows, so
                ' IsOverflowing = True calls SetLookupVisibility(False).
                If DisplayContainerViewModel IsNot Nothing AndAlso Not DisplayContainerViewModel.IsPopout Then
                    If Me.DisplayContainerViewModel.LKViewModelCollection IsNot Nothing AndAlso DisplayContainerViewModel.LKViewModelCollection.EmbeddedInConsole Then
                        If Not _ignoreNextScrollChanged Then
                            _ignoreNextScrollChanged = True
                            XperiosViewModel.ConsoleViewModel.SetLookupVisibility(Not value)
                        End If

                    End If
                End If
            End If
        End Set
    End Property

    Private m_ParentViewModel As IUpdateableViewModel
    Public Property ParentViewModel As IUpdateableViewModel Implements IUpdateableViewModel.ParentViewModel
        Get
            Return m_ParentViewModel
        End Get
        Set(value As IUpdateableViewModel)
            If Me.ChangePropertyValue(Of IUpdateableViewModel)(m_ParentViewModel, value) Then
                Me.RaisePropertyChanged("ParentViewModel")
            End If
        End Set
    End Property

    Private m_RootViewModel As IUpdateableViewModel
    ''' <summary>
    ''' Set only through SetRootViewModel; Nothing until then.
    ''' </summary>
    Public Overridable ReadOnly Property RootViewModel As IUpdateableViewModel Implements IUpdateableViewModel.RootViewModel
        Get
            Return m_RootViewModel
        End Get
    End Property

    Private m_DisplayContainerViewModel As IContainerViewModel
    Public ReadOnly Property DisplayContainerViewModel As IContainerViewModel Implements IUpdateableViewModel.DisplayContainerViewModel
        Get
            ' A child delegates to its root, so every view model under root R reports R's
            ' container. A view model that is its own root, or has none, returns its own field.
            If Me.RootViewModel IsNot Nothing AndAlso Me IsNot Me.RootViewModel Then
                Return Me.RootViewModel.DisplayContainerViewModel
            Else
                Return m_DisplayContainerViewModel
            End If
        End Get
    End Property


    Public ReadOnly Property Help_ToolTip() As String
        Get
            Return "Show Help for this Window"
        End Get
    End Property
#End Region

#Region " Toolbar Properties"

    Public Overridable ReadOnly Property ToolBarItemsEnumerable As IEnumerable(Of ToolBarItem) Implements IUpdateableViewModel.ToolBarItemsEnumerable
        Get
            ' The filter is lazy, so each enumeration reflects the list and each item's
            ' ToolBarItemActive at that moment.
            Return ToolBarItems.Where(Function(x) x.ToolBarItemActive)
        End Get
    End Property
    ''' <summary>
    ''' The list name carries the runtime type so that each subclass's toolbar list can be told
    ''' apart.
    ''' </summary>
    Private m_ToolBarItems As New NotifyingList(Of ToolBarItem)() With {.Name = Me.GetType.ToString & " ToolBarItems"}
    Public Overridable Property ToolBarItems() As NotifyingList(Of ToolBarItem) Implements IUpdateableViewModel.ToolBarItems
        Get
            Return m_ToolBarItems
        End Get
        Set(value As NotifyingList(Of ToolBarItem))
            If Me.ChangePropertyValue(Of NotifyingList(Of ToolBarItem))(m_ToolBarItems, value) Then
                RaisePropertyChanged("ToolBarItems")
            End If
        End Set
    End Property

    Public ReadOnly Property DisplayPanelViewModel As IDisplayPanelViewModel Implements IUpdateableViewModel.DisplayPanelViewModel
        Get
            ' Lookup order is: own panel, then Nothing when this view model is its own root, then
            ' the root's panel. The self-root check stops the root from asking itself again
            ' without end.
            If Me._displayPanelViewModel IsNot Nothing Then Return Me._displayPanelViewModel
            If Me Is Me.RootViewModel Then Return Nothing
            Return RootViewModel?.DisplayPanelViewModel
        End Get
    End Property

    Public ReadOnly Property ToolbarCoordinator As ToolbarRefreshCoordinator Implements IUpdateableViewModel.ToolbarCoordinator
        Get
            ' Nothing whenever no panel can be reached, which is why most callers here use the
            ' null-conditional operator.
            Return Me.DisplayPanelViewModel?.ToolbarCoordinator
        End Get
    End Property

    Public Function IsModified() As Boolean Implements IUpdateableViewModel.IsModified

        ' All of these predicates read ObjectState, so with no model only IsUnchanged,
        ' IsNotUnchanged's negation aside, and IsUnchangedAddedOrModified return True.
        Return Me.ObjectState = DataEnums.ObjectStateEnum.Dirty

    End Function
    Public Function IsUnchanged() As Boolean Implements IUpdateableViewModel.IsUnchanged

        Return Me.ObjectState = DataEnums.ObjectStateEnum.Unmodified

    End Function
    Public Function IsNotUnchanged() As Boolean Implements IUpdateableViewModel.IsNotUnchanged

        Return Not IsUnchanged()

    End Function
    Public Function IsAdded() As Boolean Implements IUpdateableViewModel.IsAdded

        Return Me.ObjectState = DataEnums.ObjectStateEnum.New

    End Function
    Public Function IsAddedOrModified() As Boolean Implements IUpdateableViewModel.IsAddedOrModified

        ' Or evaluates both comparisons, reading ObjectState twice; the result matches OrElse
        ' because the reads have no side effects here.
        Return Me.ObjectState = DataEnums.ObjectStateEnum.New Or Me.ObjectState = DataEnums.ObjectStateEnum.Dirty

    End Function
    Public Function IsAddedOrModifiedOrDeleted() As Boolean Implements IUpdateableViewModel.IsAddedOrModifiedOrDeleted

        Return Me.ObjectState = DataEnums.ObjectStateEnum.New Or Me.ObjectState = DataEnums.ObjectStateEnum.Dirty Or Me.ObjectState = DataEnums.ObjectStateEnum.Deleted

    End Function
    Public Function IsModifiedOrDeleted() As Boolean Implements IUpdateableViewModel.IsModifiedOrDeleted

        Return Me.ObjectState = DataEnums.ObjectStateEnum.Dirty Or Me.ObjectState = DataEnums.ObjectStateEnum.Deleted

    End Function
    Public Function IsAddedOrDeleted() As Boolean Implements IUpdateableViewModel.IsAddedOrDeleted

        Return Me.ObjectState = DataEnums.ObjectStateEnum.New Or Me.ObjectState = DataEnums.ObjectStateEnum.Deleted

    End Function
    Public Function IsUnchangedAddedOrModified() As Boolean Implements IUpdateableViewModel.IsUnchangedAddedOrModified

        Return Me.ObjectState = DataEnums.ObjectStateEnum.New Or Me.ObjectState = DataEnums.ObjectStateEnum.Dirty Or Me.ObjectState = DataEnums.ObjectStateEnum.Unmodified

    End Function
    Public Function IsDeleted() As Boolean Implements IUpdateableViewModel.IsDeleted

        Return Me.ObjectState = DataEnums.ObjectStateEnum.Deleted

    End Function

#End Region

    ''' <summary>
    ''' Plain auto-property for drag-over highlighting; nothing in this class reads it.
    ''' </summary>
    Public Overridable Property IsDragMouseOver As Boolean Implements IUpdateableViewModel.IsDragMouseOver

#Region " Title Properties "

    Private m_DialogHeader_Visible As Boolean
    Public Property DialogHeader_Visible As Boolean Implements IUpdateableViewModel.DialogHeader_Visible
        Get
            Return m_DialogHeader_Visible
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(m_DialogHeader_Visible, value) Then
                Me.RaisePropertyChanged("DialogHeader_Visible")
            End If
        End Set
    End Property

    Private m_DialogName As String
    Public Property DialogName As String Implements IUpdateableViewModel.DialogName
        Get
            Return m_DialogName
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Of String)(m_DialogName, value) Then
                Me.RaisePropertyChanged("DialogName")
            End If
        End Set
    End Property

    Private m_IconPath As String
    Public Property IconPath As String Implements IUpdateableViewModel.IconPath
        Get
            Return m_IconPath
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Of String)(m_IconPath, value) Then
                Me.RaisePropertyChanged("IconPath")
            End If
        End Set
    End Property


#End Region

    Public Sub SetDisplayContainerViewModel(ByVal DisplayContainerViewModel As IContainerViewModel) Implements IUpdateableViewModel.SetDisplayContainerViewModel
        ' Stored locally and read only when this view model has no root or is its own root;
        ' children ignore it.
        m_DisplayContainerViewModel = DisplayContainerViewModel
        RaisePropertyChanged("DisplayContainerViewModel")
    End Sub

    Public Sub SetRootViewModel(ByVal RootViewModel As IUpdateableViewModel) Implements IUpdateableViewModel.SetRootViewModel
        ' No validation; passing Me makes this view model a root, which changes how
        ' DisplayContainerViewModel and DisplayPanelViewModel resolve.
        m_RootViewModel = RootViewModel
        RaisePropertyChanged("RootViewModel")
    End Sub
    Public Sub SetDisplayPanelViewModel(DisplayPanelViewModel As IDisplayPanelViewModel) Implements IUpdateableViewModel.SetDisplayPanelViewModel
        ' No change notification is raised, so the new panel and its coordinator take effect on
        ' later reads.
        _displayPanelViewModel = DisplayPanelViewModel
    End Sub


#End Region

#Region " Functions and Procedures "

#Region " Save Methods and Modified Methods "

    Public Overridable Function SaveDataAsync() As Task(Of ServerReplyContext) Implements IUpdateableViewModel.SaveDataAsync

        ' Default save does no work; UpdateRequiredAsync calls it after OKToSaveAsync reports
        ' success.
        Return Task.FromResult(New ServerReplyContext)

    End Function

    Public Overridable Function OKToExitAsync() As Task(Of Boolean) Implements IUpdateableViewModel.OKToExitAsync

        ' Default allows closing without any check.
        Return Task.FromResult(True)

    End Function

    Public Overridable Function OKToSaveAsync() As Task(Of ServerReplyContext) Implements IUpdateableViewModel.OKToSaveAsync

        ' Default validation returns a fresh reply context; UpdateRequiredAsync saves only when
        ' its Success is True.
        Return Task.FromResult(New ServerReplyContext)

    End Function

    Public Overridable Sub PropertyModified(Of P)(ByVal PropertyName As String, ByVal OldValue As P, Optional SetModified As Boolean = True) Implements IUpdateableViewModel.PropertyModified

        ' With SetModified = False only the value-change event fires and the Modified flag stays
        ' as it is.
        If SetModified Then
            Me.Modified = True
        End If
        RaisePropertyValueChanged(PropertyName)

    End Sub

    Public Overridable Sub AfterViewModeChanged() Implements IUpdateableViewModel.AfterViewModeChanged

    End Sub

    Public Sub RaisePropertyValueChanged(PropertyName As String)
        ' A new event args object is created on each call, carrying only the property name.
        RaiseEvent PropertyValueChanged(Me, New PropertyValueChangedEventArgs(PropertyName))
    End Sub

    ''' <summary>
    ''' Hook called from ViewModeChanged on each mode change.
    ''' </summary>
    Protected Overridable Sub RefreshVisibility()


    End Sub

    ''' <summary>
    ''' Empty hook for subclasses.
    ''' </summary>
    Protected Overridable Sub UserRefreshVisibility()


    End Sub

#End Region
#Region " Modified Notifications "

    Private m_HtmlEditorIsVisible As Boolean = True
    ''' <summary>
    ''' Defaults to True; only the notification logic lives here.
    ''' </summary>
    Public Property HtmlEditorIsVisible As Boolean
        Get
            Return m_HtmlEditorIsVisible
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(m_HtmlEditorIsVisible, value) Then
                RaisePropertyChanged("HtmlEditorIsVisible")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Called from the Modified setter only when the flag actually changes, before PropertyChanged
    ''' fires.
    ''' </summary>
    Public Overridable Sub ModifiedChanged() Implements IUpdateableViewModel.ModifiedChanged

    End Sub

#End Region

#Region " Focus "

    Private m_FocusedControl As String

    ''' <summary>
    ''' If set the control is given the focus when the page is loaded
    ''' </summary>
    Public Property FocusedControl() As String Implements IUpdateableViewModel.FocusedControl
        Get
            Return m_FocusedControl
        End Get
        Set(ByVal value As String)
            If Me.ChangePropertyValue(Of String)(m_FocusedControl, value) Then
                RaisePropertyChanged("FocusedControl")
                ' The hook runs after the notification, and only on a real change of control name.
                FocusedControlChanged()
            End If
        End Set
    End Property

    Private m_FocusedViewModel As IUpdateableViewModel

    ''' <summary>
    ''' If set the viewModel is given the focus when the page is loaded
    ''' </summary>
    Public Overridable Property FocusedViewModel As IUpdateableViewModel Implements IUpdateableViewModel.FocusedViewModel
        Get
            Return m_FocusedViewModel
        End Get
        Set(ByVal value As IUpdateableViewModel)
            If Me.ChangePropertyValue(Of IUpdateableViewModel)(m_FocusedViewModel, value) Then
                RaisePropertyChanged("FocusedViewModel")
            End If
        End Set
    End Property


    Public Overridable Sub FocusedControlChanged()

    End Sub

#End Region

#Region " Busy Indicator "
    Public Overridable Property IsBusy As Boolean
        Get
            Return m_IsBusy
        End Get
        Set(value As Boolean)
            ' Each change of IsBusy, on or off, resets UpdateProgress to 0, so progress never
            ' carries over between busy periods.
            If Me.ChangePropertyValue(Of Boolean)(m_IsBusy, value) Then
                UpdateProgress = 0
                RaisePropertyChanged("IsBusy")
            End If
        End Set
    End Property
    Dim m_IsBusy As Boolean = False
    Public Property BusyIndeterminate As Boolean Implements IUpdateableViewModel.BusyIndeterminate
        Get
            Return m_BusyIndeterminate
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(m_BusyIndeterminate, value) Then
                Me.RaisePropertyChanged("BusyIndeterminate")
            End If
        End Set
    End Property
    Dim m_BusyIndeterminate As Boolean = False
    ReadOnly Property BusyProgress As Double
        Get
            ' Gives a fraction, not a percentage: UpdateProgress 3 with UpdateStages 4 gives 0.75.
            ' Either value at or below zero gives 0, which also avoids dividing by zero.
            If UpdateProgress <= 0 OrElse UpdateStages <= 0 Then Return 0
            Return UpdateProgress / UpdateStages
        End Get
    End Property
    Public Property UpdateStages As Double Implements IUpdateableViewModel.UpdateStages
        Get
            Return m_UpdateStages
        End Get
        Set(value As Double)
            If Me.ChangePropertyValue(Of Double)(m_UpdateStages, value) Then
                RaisePropertyChanged("UpdateStages")
                ' ProgressAnimation is notified too because it is computed from UpdateStages.
                RaisePropertyChanged("ProgressAnimation")
            End If
        End Set
    End Property
    Dim m_UpdateStages As Double = 0
    Public ReadOnly Property ProgressAnimation As String
        Get
            ' Zero or one stage gives "SpinnerBars" and two or more give "ProgressRing"; for
            ' example UpdateStages 3 shows the ring.
            Return If(UpdateStages <= 1, "SpinnerBars", "ProgressRing")
        End Get
    End Property
    Public Property BusyContent As String Implements IUpdateableViewModel.BusyContent
        Get
            Return m_BusyContent
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Of String)(m_BusyContent, value) Then
                RaisePropertyChanged("BusyContent")
            End If
        End Set
    End Property
    Dim m_BusyContent As String
    Public Property UpdateProgress As Double Implements IUpdateableViewModel.UpdateProgress
        Get
            Return m_UpdateProgress
        End Get
        Set(value As Double)
            If Me.ChangePropertyValue(Of Double)(m_UpdateProgress, value) Then
                RaisePropertyChanged("UpdateProgress")
                ' BusyProgress has no setter, so it is announced here whenever its numerator
                ' changes.
                RaisePropertyChanged("BusyProgress")
            End If
        End Set
    End Property
    Dim m_UpdateProgress As Double

    ''' <summary>
    ''' Plain auto-property; nothing in this class reads or writes it.
    ''' </summary>
    Public Property UpdateInProgress As Boolean Implements IUpdateableViewModel.UpdateInProgress

#End Region


    ''' <summary>
    ''' Private, so it is reachable only through IUpdateableViewModel. It runs StartScreenUpdate
    ''' through the platform helper's UI invoke so the busy bindings change on the UI thread.
    ''' </summary>
    Private Sub InvokeStartScreenUpdate(Optional ByVal BusyContent As String = "Updating", Optional UpdateStages As Integer = 0) Implements IUpdateableViewModel.InvokeStartScreenUpdate
        Bootstrapper.PlatformHelper.InvokeUI(Sub() Me.StartScreenUpdate(BusyContent, UpdateStages))
    End Sub

    Private Sub StartScreenUpdate(Optional ByVal BusyContent As String = "Updating", Optional UpdateStages As Integer = 0) Implements IUpdateableViewModel.StartScreenUpdate
        ' IsBusy is set first because its setter resets UpdateProgress. Toolbar items are then
        ' hidden while the view is busy.
        Me.IsBusy = True
        Me.ToolBarItemsVisible = False
        Me.UpdateStages = UpdateStages
        Me.UpdateProgress = 0
        Me.BusyContent = BusyContent
    End Sub

    Private Sub InvokeEndScreenUpdate() Implements IUpdateableViewModel.InvokeEndScreenUpdate
        ' Post queues EndScreenUpdate on the UI context and returns at once, so the busy state may
        ' still be on when this method returns.
        Bootstrapper.UIThread_Context.Post(AddressOf EndScreenUpdate, Nothing)
    End Sub

    Private Sub EndScreenUpdate() Implements IUpdateableViewModel.EndScreenUpdate
        ' Restores the toolbar items hidden by StartScreenUpdate; clearing IsBusy also resets
        ' UpdateProgress to 0.
        Me.ToolBarItemsVisible = True
        Me.IsBusy = False
    End Sub

    Public Function ConfirmUndo() As Boolean Implements IUpdateableViewModel.ConfirmUndo

        ' With no unsaved changes the undo goes ahead without asking.
        If Me.Modified Then

            Select Case Question("The undo will return the " & Me.ItemTypeDsc & " record to the previous state ", "Would you like to continue?", True)

                Case DialogResult.Yes
                    ' Only Yes clears the flag. Clearing Modified does not restore the model's
                    ' data, and ObjectStateDsc is refreshed from whatever state the model now
                    ' holds.
                    Me.Modified = False
                    Return True
                Case DialogResult.No
                    ' Do nothing
                    Return False
                ' No, and any other answer from the dialog, returns False and leaves the flag set.
                Case Else
                    Return False
            End Select
        Else
            Return True
        End If

    End Function

    Public Overridable Sub ClearDetails() Implements IUpdateableViewModel.ClearDetails

        ' Resets to the first tab; this goes through the setter, so a change also triggers
        ' TabIndexChangedAsync.
        Me.SelectedTabIndex = 0

    End Sub
#Region " Tab functionality "
    Protected m_SelectedTabIndex As Integer
    Public Property SelectedTabIndex() As Integer Implements IUpdateableViewModel.SelectedTabIndex
        Get
            Return m_SelectedTabIndex
        End Get
        Set(value As Integer)
            ' Negative values and the current index are ignored; for example -1 leaves the
            ' selection as it is and raises nothing.
            If value >= 0 AndAlso value <> m_SelectedTabIndex Then
                m_SelectedTabIndex = value
                RaisePropertyChanged("SelectedTabIndex")
                RaisePropertyChanged("TabIconColour")
                ' TabIndexChangedAsync runs on the thread pool and is not awaited, so the setter
                ' returns before the work ends and any exception stays inside the discarded task.
                Task.Run(Async Function()
                             Await Me.TabIndexChangedAsync(value).ConfigureAwait(False)
                         End Function)

            End If
        End Set
    End Property


#End Region

    Public Overridable Function FilterLookup(Of T As ILKBaseViewModel)(LKName As String, LKList As List(Of T)) As List(Of T)

        ' A missing list gives Nothing and an empty list gives an empty list; otherwise a new list
        ' holds only the items whose Archive is False.
        If LKList Is Nothing Then Return Nothing
        Return LKList.Where(Function(x) x.Archive = False).ToList()

    End Function

    ''' <summary>
    ''' New instances start in view mode.
    ''' </summary>
    Private m_ViewMode As TortenixCoreEnums.ViewModeEnum = TortenixCoreEnums.ViewModeEnum.ViewMode

    Public Overridable Property ViewMode As TortenixCoreEnums.ViewModeEnum Implements IUpdateableViewModel.ViewMode
        Get
            Return m_ViewMode
        End Get
        Set(value As TortenixCoreEnums.ViewModeEnum)
            If Me.ChangePropertyValue(Of TortenixCoreEnums.ViewModeEnum)(m_ViewMode, value) Then

                ' When no coordinator is reachable, Using receives Nothing and simply runs the
                ' body with no scope to dispose.
                Using Me.ToolbarCoordinator?.BeginScope
                    ViewModeChanged()

                    ' Leaving a mode always clears Modified. If the flag was set, the Modified
                    ' setter refreshes the toolbar inline instead of this refresh request, so one
                    ' of the two paths runs on each change.
                    If Me.Modified = False Then
                        Me.ToolbarCoordinator?.RequestToolbarRefresh()
                    Else
                        Me.Modified = False
                    End If

                    ' Runs last, after visibility and the Modified flag have settled for the new
                    ' mode.
                    AfterViewModeChanged()
                End Using
            End If
        End Set
    End Property

    Public ReadOnly Property ViewModeVisible As Boolean
        Get
            ' Both visibility flags are False for any mode other than view or edit.
            Return ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode
        End Get
    End Property

    Public ReadOnly Property EditModeVisible As Boolean
        Get
            Return ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode
        End Get
    End Property
    Public Overridable Sub ViewModeChanged() Implements IUpdateableViewModel.ViewModeChanged
        ' Both derived flags are announced before the subclass hook recomputes its own visibility.
        Me.RaisePropertyChanged("ViewModeVisible")
        Me.RaisePropertyChanged("EditModeVisible")
        RefreshVisibility()

    End Sub


    Dim m_CloseAction As Action
    Public Overridable Property CloseAction As Action Implements IUpdateableViewModel.CloseAction
        Get
            Return m_CloseAction
        End Get
        Set(value As Action)
            ' Holds the callback a host can use to close this view; only change notification
            ' happens here.
            If Me.ChangePropertyValue(Of Action)(m_CloseAction, value) Then
                RaisePropertyChanged("CloseAction")
            End If
        End Set
    End Property

    Public Overridable Function ShowToolBarTool(ToolBarItemKey As String) As Boolean? Implements IUpdateableViewModel.ShowToolBarTool

        ' Returns Nothing by default, giving no answer for any key; subclasses may return True or
        ' False.
        Return Nothing

    End Function

    ''' <summary>
    ''' Hidden by StartScreenUpdate and shown again by EndScreenUpdate.
    ''' </summary>
    Private m_ToolBarItemsVisible As Boolean = True

    Public Property ToolBarItemsVisible As Boolean
        Get
            Return m_ToolBarItemsVisible
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(m_ToolBarItemsVisible, value) Then
                Me.RaisePropertyChanged("ToolBarItemsVisible")
            End If
        End Set
    End Property

    Dim _LastRefresh As DateTime
    ''' <summary>
    ''' Local time of the last RefreshToolBar call.
    ''' </summary>
    Private Property LastRefresh As DateTime
        Get
            Return _LastRefresh
        End Get
        Set(value As DateTime)
            _LastRefresh = value
        End Set
    End Property

    Public Sub RefreshToolBar() Implements IUpdateableViewModel.RefreshToolBar
        LastRefresh = Date.Now

        ' Iterates a copy, so handlers that add or remove items during a refresh cannot break the
        ' loop.
        For Each TbI In ToolBarItems.ToList
            ' Visibility and tooltip are guarded separately, so one failing item, or one failing
            ' step, does not stop the rest; each failure is reported with the item's key.
            Try
                TbI.SetVisibility()
            Catch ex As Exception
                UpdateableViewModel.DisplayErrorMessage("ToolBarItem.SetVisibility", TbI.ToolBarItemKey, True)
            End Try
            Try
                TbI.SetTooltip()
            Catch ex As Exception
                UpdateableViewModel.DisplayErrorMessage("ToolBarItem.SetTooltip", TbI.ToolBarItemKey, True)
            End Try
        Next

        ' Separators are set after every item's visibility is known, because their own visibility
        ' depends on it.
        Me.HideToolBarSeparators()

        ' Without a coordinator the previous snapshot is kept.
        If ToolbarCoordinator IsNot Nothing Then _previousCallList = ToolbarCoordinator.CallList

    End Sub

    Public Overridable Sub HideToolBarSeparators()

        ' A separator stays visible only if at least one visible non-separator item follows it
        ' before the next separator or the end. For items Sep1, A hidden, Sep2, B visible: Sep1 is
        ' hidden and Sep2 is shown. Items before the first separator affect no separator.
        Dim PreviousSeparatorToolBarItem As ToolBarItem = Nothing
        Dim SeparatorAction As Boolean = False
        For Each TbI In Me.ToolBarItems
            If TbI.ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator Then
                If PreviousSeparatorToolBarItem IsNot Nothing Then PreviousSeparatorToolBarItem.ToolBarItemVisible = SeparatorAction
                PreviousSeparatorToolBarItem = TbI
                SeparatorAction = False
            Else
                If TbI.ToolBarItemVisible Then SeparatorAction = True
            End If
        Next
        ' Settles the last separator, so one with nothing visible after it is hidden.
        If PreviousSeparatorToolBarItem IsNot Nothing Then PreviousSeparatorToolBarItem.ToolBarItemVisible = SeparatorAction

    End Sub

    Public Sub DefineCommunicationTools()

        ' Appends a separator and five items. Each item's visibility goes through
        ' ShowCommunicationTools with its own key. All keys except "Messaging" are handled by
        ' ProcessCommunicationCommandAsync.
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "SepCommunications", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "SecureMessage", .ToolBarToolTip = TortenixLanguage.GetLanguageString("SecureMessage", "Secure Messaging"), .ToolBarItemVisibleAction = Function() Me.ShowCommunicationTools("SecureMessage")})
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "SendMail", .ToolBarToolTip = TortenixLanguage.GetLanguageString("SendMail", "Send Email to Contact"), .ToolBarItemVisibleAction = Function() Me.ShowCommunicationTools("SendMail")})
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "SendSMS", .ToolBarToolTip = TortenixLanguage.GetLanguageString("SendSMS", "Send SMS to Contact"), .ToolBarItemVisibleAction = Function() Me.ShowCommunicationTools("SendSMS")})
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Messaging", .ToolBarToolTip = TortenixLanguage.GetLanguageString("Messaging", "Conference Messaging"), .ToolBarItemVisibleAction = Function() Me.ShowCommunicationTools("Messaging")})
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "AddJournalEntry", .ToolBarToolTip = TortenixLanguage.GetLanguageString("AddJournalEntry", "Add Journal Entry"), .ToolBarItemVisibleAction = Function() Me.ShowCommunicationTools("AddJournalEntry")})

    End Sub

    Public Overridable Function ShowCommunicationTools(ToolBarItemKey As String) As Boolean?

        ' Returns False for every key; subclasses override it to enable each tool.
        Return False

    End Function

#Region " TEXT_CHANGED_COMMAND "
    Private m_TextChangedCommand As Object
    Public ReadOnly Property TextChangedCommand() As Object
        Get
            ' Built on first read through the command factory resolved from the bootstrapper, then
            ' cached for later reads.
            If m_TextChangedCommand Is Nothing Then
                Dim CommandFactory As ICommandFactory = CType(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
                m_TextChangedCommand = CommandFactory.CreateTextChangedCommandInstance(AddressOf TextChangedCommandExecute, AddressOf TextChangedCommandCanExecute)
            End If
            Return m_TextChangedCommand
        End Get
    End Property
    Public Sub TextChangedCommandExecute(parameter As Object)
        ' The command parameter is read as a property name; the old value is passed as an empty
        ' string and the view model is marked modified.
        Me.PropertyModified(Of String)(CStr(parameter), "", True)
    End Sub
    Public Function TextChangedCommandCanExecute(parameter As Object) As Boolean
        ' The command can always run.
        Return True
    End Function
#End Region

    Public Shared Async Function WithScreenUpdateAsync(Of T)(ByVal owner As IUpdateableViewModel, ByVal BusyContent As String, ByVal UpdateStages As Integer, ByVal operation As Func(Of Task(Of T))) As Task(Of T)
        ' The screen-update scope encloses the awaited operation, so it is disposed after
        ' completion even if the operation throws.
        Using New UnitOfScreenUpdate(owner, BusyContent, UpdateStages, 2)
            Dim result As T = Await operation()
            Return result
        End Using
    End Function

    Public Overridable Async Function TabIndexChangedAsync(NewTabIndex As Integer) As Task

        ' By default each tab change refreshes the toolbar at once. This runs on the thread-pool
        ' thread started by the SelectedTabIndex setter.
        Me.ToolbarCoordinator.RefreshToolbarInline()
        Await Task.CompletedTask

    End Function

#Region " COMMUNICATIONS COMMAND "
    Public Async Function ProcessCommunicationCommandAsync(ByVal Param As String) As Task(Of CommandReplyContext)
        ' Unknown keys, "Messaging" among them, give a failed reply so the caller can try other
        ' handlers; each known key opens the matching communication mode.
        Select Case Param
            Case "SendMail"
                Await SendMessageAsync(CommunicationsViewModel.CommunicationModeEnum.Email)
                Return New CommandReplyContext(True)
            Case "SendSMS"
                Await SendMessageAsync(CommunicationsViewModel.CommunicationModeEnum.SMS)
                Return New CommandReplyContext(True)
            Case "SecureMessage"
                Await SendMessageAsync(CommunicationsViewModel.CommunicationModeEnum.SecureMessage)
                Return New CommandReplyContext(True)
            Case "AddJournalEntry"
                Await SendMessageAsync(CommunicationsViewModel.CommunicationModeEnum.JournalEntry)
                Return New CommandReplyContext(True)
            Case Else
                Return New CommandReplyContext(False)
        End Select
    End Function
    Public Overridable Async Function SendMessageAsync(CommunicationMode As CommunicationsViewModel.CommunicationModeEnum) As Task

        ' Opens with the root and this view model, and fills the default contact list before the
        ' view loader resolved from the bootstrapper shows it; the method completes without
        ' waiting for the user.
        Dim x As New CommunicationsViewModel(Me.RootViewModel, Me, CommunicationMode)
        x.DefineStandardContactList()
        Dim vl As IViewLoader = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader)
        vl.ProcessCommunication(x)
        Await Task.CompletedTask

    End Function
#End Region


    Public Overridable Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext) Implements IUpdateableViewModel.InitialiseDataloadAsync

        ' Default load does no work and returns a fresh reply context.
        Dim x As ServerReplyContext = Await Task.FromResult(New ServerReplyContext)
        Return x

    End Function

    Public Overridable Async Function UpdateRequiredAsync() As Task(Of Boolean) Implements IUpdateableViewModel.UpdateRequiredAsync

        ' With nothing modified it returns True without asking.
        If Me.Modified Then
            Dim Message = "Update Required"
            ' Record-card view models add their display name, so a card named Smith shows "Update
            ' Required to Smith".
            If GetType(IRecordCardBaseViewModel).IsAssignableFrom(Me.GetType()) Then Message &= " to " & CType(Me, IRecordCardBaseViewModel).DisplayName
            Select Case Question(Message, "Would you like to save changes?", True)
                ' OK saves only after OKToSaveAsync succeeds, then clears Modified and returns
                ' True; a failed check returns False and keeps the changes.
                Case DialogResult.OK
                    Dim x = Await Me.OKToSaveAsync()
                    If x.Success Then
                        Dim y = Await Me.SaveDataAsync
                        Me.Modified = False
                        Return True
                    Else
                        Return False
                    End If
                ' Cancel keeps the changes and returns False so the caller stays.
                Case DialogResult.Cancel
                    Return False
                ' Any other answer discards the changes flag without saving and lets the caller go
                ' on.
                Case Else
                    Me.Modified = False
                    Return True
            End Select
        End If

        Return True

    End Function

#End Region


End Class
