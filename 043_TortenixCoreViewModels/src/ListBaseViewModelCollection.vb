Imports System.Collections.ObjectModel
Imports System.Threading
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.ClientServer
Imports Tortenix.Xperios.Models
Imports SkiaSharpDrawingContext

Public Class ListBaseViewModelCollection(Of T As {Class, IListItemBaseViewModel})
    Inherits UpdateableViewModel
    Implements IListBaseViewCollection
    Implements IDragAndDropCollectionViewModel

    ''' <summary>
    ''' The command a list's CommandParameterModel carries to reload the list.
    ''' </summary>
    Public Const RefreshCommand As String = "Refresh"

    ''' <summary>
    ''' Event that gets fired when item is selected or unselected.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Public Event SelectedItemChanged(sender As Object, e As EventArgs)
    ''' <summary>
    ''' The most recent selection requested through CurrentListViewModel. While the debounce
    ''' waits, it can differ from m_CurrentListViewModel.
    ''' </summary>
    Private _latestCurrentListViewModel As IListItemBaseViewModel
    Private _debounceTaskLock As New Object
    Private _debounceTask As Task = Task.CompletedTask
    Private _debounceCts As CancellationTokenSource
    ''' <summary>
    ''' To Componentised Viewmodels
    ''' Note that Compontised Viewmodels have IBaseViewModel as an 
    ''' inherited class.
    ''' They therefore have viewmodelproperty and viewmodelinitialisation 
    ''' calls implemented
    ''' and ensure that all controls of componentised Viewmodel have been loaded before 
    ''' image or viewmodel assignment(s)take place.
    ''' </summary>
    Public Overrides Property ComplexViewModel As Boolean = True
    Private m_FilterOn As Boolean = False

    Private m_ShowSelectCheckBox As Boolean = False

    ''' <summary>
    ''' Defaults to True, so selections wait 200 ms unless this is turned off.
    ''' </summary>
    Private m_DebounceItemSelection As Boolean = True
    ''' <summary>
    ''' When true item selections are processed after a 200 mS delay
    ''' to reduce high frequency selections creating overload 
    ''' loading child viewmodels
    ''' </summary>
    Public Property DebounceItemSelection As Boolean
        Get
            Return m_DebounceItemSelection
        End Get
        Set
            If ChangePropertyValue(Of Boolean)(m_DebounceItemSelection, Value) Then
                RaisePropertyChanged(NameOf(DebounceItemSelection))
            End If
        End Set
    End Property
    ''' <summary>
    ''' At the moment this flag does not function correctly and showing this check box 
    ''' may fail click processing. Please avoid using this until fixed
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property ShowSelectCheckBox As Boolean Implements IListBaseViewCollection.ShowSelectCheckBox
        Get
            Return m_ShowSelectCheckBox
        End Get
        Set

            If ChangePropertyValue(Of Boolean)(m_ShowSelectCheckBox, value) Then
                RaisePropertyChanged(NameOf(ShowSelectCheckBox))

            End If
        End Set
    End Property

    Private m_IsUserClickingCheckbox As Boolean
    Private Property IsUserClickingCheckbox As Boolean
        Get
            Return m_IsUserClickingCheckbox
        End Get
        Set

            If ChangePropertyValue(Of Boolean)(m_IsUserClickingCheckbox, Value) Then
                RaisePropertyChanged(NameOf(IsUserClickingCheckbox))

            End If
        End Set
    End Property

    Private m_SelectedAction As Action(Of T)
    ''' <summary>
    ''' Defines an action that will be triggered when an item is selected in the list viewmodel and 
    ''' when the map is initialised.Module level Maps are of course initialised on first selection, 
    ''' but ancilliary maps need to be initialised to avoid a white map appearing.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SelectedAction As Action(Of T)
        Get
            Return m_SelectedAction
        End Get
        Set
            If ChangePropertyValue(Of Action(Of T))(m_SelectedAction, Value) Then
                RaisePropertyChanged(NameOf(SelectedAction))
            End If
        End Set
    End Property

    Public Overrides Property Modified As Boolean
        Get
            Return MyBase.Modified
        End Get
        Set(value As Boolean)
            MyBase.Modified = value
            ' Only True is passed up, so a dependency view-model can mark its root as modified
            ' but never clear it.
            If value AndAlso IsDependancyViewModel AndAlso RootViewModel IsNot Nothing Then
                RootViewModel.Modified = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Once True, the Dependant viewmodelcollections are loaded to support the parent viewmodel
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private m_LookupsLoaded As Boolean

    Public Property LookupsLoaded As Boolean
        Get
            Return m_LookupsLoaded
        End Get
        Set
            If ChangePropertyValue(Of Boolean)(m_LookupsLoaded, Value) Then
                RaisePropertyChanged(NameOf(LookupsLoaded))
                ' LoadLookupsFinished runs only on a change from False to True; setting True
                ' again does nothing.
                If Value Then
                    LoadLookupsFinished()
                End If
            End If
        End Set
    End Property

    Private m_IsDependancyViewModel As Boolean
    Public Property IsDependancyViewModel As Boolean
        Get
            Return m_IsDependancyViewModel
        End Get
        Set

            If ChangePropertyValue(Of Boolean)(m_IsDependancyViewModel, Value) Then
                RaisePropertyChanged(NameOf(IsDependancyViewModel))

            End If
        End Set
    End Property
    Private m_SelectedDataItem As Object
    Public Property SelectedDataItem As Object
        Get
            Return m_SelectedDataItem
        End Get
        Set
            ' Nothing is ignored, so once set this property never returns to Nothing.
            If Value IsNot Nothing Then
                m_SelectedDataItem = Value
                RaisePropertyChanged(NameOf(SelectedDataItem))

            End If
        End Set
    End Property
    Private m_ViewMode As TortenixCoreEnums.ViewModeEnum = TortenixCoreEnums.ViewModeEnum.ViewMode
    Public Overrides Property ViewMode As TortenixCoreEnums.ViewModeEnum
        Get
            Dim ViewModeEnum As TortenixCoreEnums.ViewModeEnum = m_ViewMode
            ' A root's mode always wins. A value set here is kept, but it is only returned
            ' while there is no root.
            If RootViewModel IsNot Nothing Then
                ViewModeEnum = RootViewModel.ViewMode
            End If
            Return ViewModeEnum
        End Get
        Set
            ' Raises change events on every assignment, even when the value is unchanged.
            m_ViewMode = Value
            ViewModeChanged()
            RaisePropertyChanged(NameOf(ViewMode))
            RaisePropertyChanged("ViewModeVisible")
            RaisePropertyChanged("EditModeVisible")
        End Set
    End Property

    Private m_ListFilter As String = ""
    ''' <summary>
    ''' value is set to select the orders within a combobox or specified criteria
    ''' that may be a selection or search within or by somme specific property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ListFilter As String
        Get
            Return m_ListFilter
        End Get
        Set
            If ChangePropertyValue(Of String)(m_ListFilter, Value) Then

                RefreshCollectionList(DataEnums.SetCurrentRecordEnum.NoRecord)

            End If
        End Set
    End Property

    Private m_VmFilteredList As IEnumerable(Of T)
    ''' <summary>
    ''' Dynamic filtered list of collection based upon current viewmode, title bar / toolbar.
    ''' Be wary that on the initial build of list as viewmodels are created then 
    ''' they return a default copy of the base viewmodel, until a final call is made
    ''' to 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property VmFilteredList As ObservableCollection(Of T)
        Get
            'filter the list according to the base filters and the viewmode.
            If Bootstrapper.IsDesignMode Then
                Return New ObservableCollection(Of T)(VmList)
            Else

                'Only filter out the list on a refresh, Not if the underlying collection
                'is changed.. ie a new record are created.
                'Number will be picked up when the refresh is acted upon..
                If m_VmFilteredList Is Nothing Then
                    m_VmFilteredList = GetFilteredList()
                End If

                ' Each read returns a new ObservableCollection copy, so callers get a
                ' different instance every time, and changes made to it do not reach VmList.
                Return New ObservableCollection(Of T)(m_VmFilteredList.ToList)
            End If

        End Get
    End Property
    Private m_CurrentListViewModel As T

    Public Overridable Property CurrentListViewModel As T
        Get
            Return m_CurrentListViewModel
        End Get
        Set
            ' Value equals the selection already pending or applied, so no new debounce
            ' starts. With more than one item selected, only the toolbar is refreshed, and
            ' only when that option is on.
            If Object.Equals(_latestCurrentListViewModel, Value) Then
                If SelectedViewModelArray.Length > 1 AndAlso Me.RefreshToolBarOnSelectionChanged Then
                    ToolbarCoordinator.RefreshToolbarInline()
                    Return
                End If
            Else

                'get the base viewmodels..
                Dim curBase = TryCast(DirectCast(m_CurrentListViewModel, Object), IBaseViewModel)
                Dim newBase = TryCast(DirectCast(Value, Object), IBaseViewModel)

                ' True when exactly one side is Nothing and False when both are; otherwise the
                ' ViewModelIDs are compared. For example, two different wrapper objects that
                ' share ViewModelID 7 count as unchanged and start no new debounce.
                Dim basicChanged As Boolean = If(curBase Is Nothing OrElse newBase Is Nothing, Not (curBase Is Nothing AndAlso newBase Is Nothing), curBase.ViewModelID <> newBase.ViewModelID)

                ''If the current and new value are different OR the underlying baseviewmodel is different
                ''Then a new Viewmodel is required...Otherwise there is no need to call again..as it is
                ''probably the same base viewmodel and is showing as changed just because it is an overloaded
                ''based viewmodel
                If basicChanged Then
                    _latestCurrentListViewModel = Value
                    ' The lock makes cancelling the old token source and creating the new one
                    ' a single step, so two selections arriving together cannot both keep a
                    ' live token. Each new selection cancels the wait of the one before it.
                    SyncLock _debounceTaskLock

                        _debounceCts?.Cancel()
                        _debounceCts = New CancellationTokenSource
                        Dim debounceToken = _debounceCts.Token
                        _debounceTask = Task.Run(
                            Async Function()
                                Try
                                    ' The Using block disposes the scope whether the task
                                    ' completes, is cancelled or throws. A list in no display
                                    ' panel has no toolbar, so no scope.
                                    Using Me.ToolbarCoordinator?.BeginScope()
                                        ' Read when the task starts. When it is False, the
                                        ' selection still applies on the thread pool, just
                                        ' without the wait.
                                        If DebounceItemSelection Then
                                            ' A 200 ms wait. Cancelling the token ends the delay
                                            ' with a TaskCanceledException, which is caught
                                            ' below.
                                            Await Task.Delay(200, debounceToken)
                                            If debounceToken.IsCancellationRequested Then
                                                'A new Task.Delay has been called. Dont call CurrentViewmodelChanged but exit.
                                                Return
                                            End If
                                        End If

                                        ' After the delay, this checks that the value is still
                                        ' the newest requested selection. A later request
                                        ' makes it stale. So do the direct assignments in
                                        ' IsSelected and SetCurrentListItemAsync, which reset
                                        ' _latestCurrentListViewModel.
                                        ' BeforeCurrentListViewModelChanged can still veto it,
                                        ' and then nothing is assigned or raised.
                                        If Object.Equals(_latestCurrentListViewModel, Value) AndAlso BeforeCurrentListViewModelChanged(m_CurrentListViewModel, Value) Then

                                            m_CurrentListViewModel = Value
                                            RaiseEvent SelectedItemChanged(Me, System.EventArgs.Empty)

                                            Me.SelectedAction?.Invoke(Value)

                                            ' This code runs on a thread-pool thread, so the
                                            ' property notifications go through the UI
                                            ' dispatcher. SelectedItemChanged and SelectedAction
                                            ' above are raised on the pool thread.
                                            Bootstrapper.PlatformHelper.InvokeUI(
                                                Sub()
                                                    RaisePropertyChanged(NameOf(CurrentListViewModel))
                                                    RaisePropertyChanged(NameOf(CurrentListViewModelVisible))
                                                End Sub)

                                            Await CurrentListViewModelChangedAsync(m_CurrentListViewModel)
                                        End If
                                    End Using
                                Catch ex As TaskCanceledException
                                    'the Task Delay has been cancelled--Assume its just cause we have a new selection 
                                    'and exit..No need to send anything
                                Catch ex As OperationCanceledException
                                Catch ex As Exception
                                    Bootstrapper.PlatformHelper.InvokeUI(
                                        Sub()
                                            BaseViewModel.DisplayErrorMessage("Item Selection", ex.Message, True)
                                        End Sub)
                                End Try
                            End Function, debounceToken)
                    End SyncLock
                Else
                    _latestCurrentListViewModel = Value
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property CurrentListViewModelVisible As Boolean
        Get
            Return CurrentListViewModel IsNot Nothing
        End Get
    End Property

    Private m_SelectedViewModelList As New List(Of T)
    ''' <summary>
    ''' Array for when multiple selection enabled
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property SelectedViewModelArray As Object() Implements IListBaseViewCollection.SelectedViewModelArray
        Get
            Return m_SelectedViewModelList.ToArray
        End Get
        Set(value As Object())
            Dim TmpSelectedItemList As New List(Of T)
            If Not value Is Nothing Then
                TmpSelectedItemList = value.OfType(Of T).ToList
            End If

            If Not IsUserClickingCheckbox Then
                If ChangePropertyValue(Of List(Of T))(m_SelectedViewModelList, TmpSelectedItemList) Then

                    RaiseEvent SelectedItemChanged(Me, New System.EventArgs())

                    RaisePropertyChanged(NameOf(SelectedViewModelList))
                    ' This goes through the debounced setter, so CurrentListViewModel can
                    ' change up to 200 ms after the array does.
                    Me.CurrentListViewModel = Me.SelectedViewModelList.FirstOrDefault

                    For Each itm In VmFilteredList
                        itm.RaisePropertyChanged(NameOf(IsSelected))
                    Next
                End If
            End If

            IsUserClickingCheckbox = False

        End Set
    End Property

    Public Overridable ReadOnly Property SelectedViewModelList As IEnumerable(Of T)
        Get
            Return m_SelectedViewModelList
        End Get
    End Property

    Public ReadOnly Property FilteredViewModelList As IEnumerable(Of Object)
        Get
            ' Reads IsSelected on every item in VmList, deleted ones included, rather than on
            ' the filtered list.
            Return VmList.Where(Function(x) x.IsSelected)
        End Get
    End Property

    ''' <summary>
    ''' All items. IE not filtered and not selected.
    ''' </summary>
    Private m_VmList As NotifyingList(Of T) = New NotifyingList(Of T)

    Public Overridable Property VmList As NotifyingList(Of T)
        Get
            Return m_VmList
        End Get
        Set(value As NotifyingList(Of T))
            ' Raises and refreshes on every assignment, even with the same instance, and drops
            ' the cached filtered list.
            m_VmList = value
            RaisePropertyChanged(NameOf(VmList))
            RefreshCollectionList(DataEnums.SetCurrentRecordEnum.NoRecord)
        End Set
    End Property

    Private m_MenuItem As MenuItem
    Public Property MenuItem As MenuItem Implements IListBaseViewCollection.MenuItem
        Get
            Return m_MenuItem
        End Get
        Set
            If ChangePropertyValue(Of MenuItem)(m_MenuItem, Value) Then
                RaisePropertyChanged(NameOf(MenuItem))
            End If
        End Set
    End Property

    ''' <summary>
    ''' The view model whose update this list takes part in, and the container that shows it.
    ''' </summary>
    Public Property ParentUpdateableViewModel As IUpdateableViewModel Implements IListBaseViewCollection.ParentUpdateableViewModel
    Public Property ParentContainerViewModel As IContainerViewModel Implements IListBaseViewCollection.ParentContainerViewModel
    ''' <summary>
    ''' V5's name of ParentUpdateableViewModel where that is a record card.
    ''' </summary>
    Public Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            Return TryCast(ParentUpdateableViewModel, IRecordCardBaseViewModel)
        End Get
        Set(value As IRecordCardBaseViewModel)
            ParentUpdateableViewModel = value
        End Set
    End Property

    Private Property IListBaseViewCollection_ParentViewModel As IUpdateableViewModel Implements IListBaseViewCollection.ParentViewModel
        Get
            Return ParentViewModel
        End Get
        Set(value As IUpdateableViewModel)
            ParentViewModel = value
        End Set
    End Property
    Private m_RefreshToolBarOnSelectionChanged As Boolean = True
    ''' <summary>
    ''' When true any change in selectd items wil;ll 
    ''' prompt a refresh of all hte toolbar commands including splitbuttons ??
    ''' which may not all nbe needed.
    ''' You can turn this off if there is a simple action that will only change
    ''' subsequent toolbars on normal selectionItemChagned event (naot the array SelectedItemChanged event)
    ''' but in general this should be left on to keep all toolbars upto date.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property RefreshToolBarOnSelectionChanged As Boolean
        Get
            Return m_RefreshToolBarOnSelectionChanged
        End Get
        Set
            If ChangePropertyValue(Of Boolean)(m_RefreshToolBarOnSelectionChanged, Value) Then
                RaisePropertyChanged(NameOf(RefreshToolBarOnSelectionChanged))
            End If
        End Set
    End Property

    Default Public Property IsSelected(Itm As IListItemBaseViewModel) As Boolean Implements IListBaseViewCollection.IsSelected
        Get
            ' CType throws InvalidCastException when Itm is not a T.
            Return SelectedViewModelList IsNot Nothing AndAlso SelectedViewModelList.Contains(CType(Itm, T))
        End Get
        Set(value As Boolean)
            If Itm IsNot Nothing Then
                Using ToolbarCoordinator.BeginScope()
                    If value Then
                        If Not SelectedViewModelList.Contains(CType(Itm, T)) Then
                            m_SelectedViewModelList.Add(CType(Itm, T))
                        End If
                    ElseIf SelectedViewModelList.Contains(CType(Itm, T)) Then
                        m_SelectedViewModelList.Remove(CType(Itm, T))
                    End If

                    RaiseEvent SelectedItemChanged(Me, New System.EventArgs())

                    RaisePropertyChanged(NameOf(SelectedViewModelArray))
                    RaisePropertyChanged(NameOf(SelectedViewModelList))

                    SelectedArrayChanged()

                    ' This sets the field directly, bypassing the debounce. Clearing
                    ' _latestCurrentListViewModel makes a pending debounced selection of a
                    ' non-null item fail its check. It also lets the next assignment through
                    ' the property start afresh, even if it repeats the earlier value.
                    m_CurrentListViewModel = SelectedViewModelList.FirstOrDefault
                    _latestCurrentListViewModel = Nothing

                    SelectedAction?.Invoke(CurrentListViewModel)

                    ' Not awaited: the change handler runs on the thread pool and the setter
                    ' carries on immediately.
                    Task.Run(
                        Async Function()
                            Await CurrentListViewModelChangedAsync(CurrentListViewModel)
                        End Function)

                    RaisePropertyChanged(NameOf(CurrentListViewModel))
                    RaisePropertyChanged(NameOf(CurrentListViewModelVisible))

                    For Each Itm In VmFilteredList
                        Itm.RaisePropertyChanged(NameOf(IsSelected))
                    Next

                    ' Set last, so the array assignment the view sends for this same click is
                    ' skipped.
                    IsUserClickingCheckbox = True

                    If RefreshToolBarOnSelectionChanged Then
                        ToolbarCoordinator.RequestToolbarRefresh()
                    End If
                End Using
            End If
        End Set
    End Property

    Public Sub RefreshDependantList()

        ' Deleted items are collected first and removed afterwards, so VmList is not changed
        ' while it is being enumerated.
        Dim ListItemsToRemove = New List(Of T)
        For Each ItemVm In VmList
            If ItemVm.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
                ListItemsToRemove.Add(ItemVm)
            End If
        Next
        For Each ItemVm In ListItemsToRemove
            VmList.Remove(ItemVm)
        Next

        RaisePropertyChanged(NameOf(VmList))


        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.NoRecord)
    End Sub

    Public Overridable Sub ClearCollection(Optional RefreshRequired As Boolean = True)
        'Warning...May need to physically remove the information from the underlying itemmodel
        'but for the moment just clear the list.

        VmList.Clear()

        If RefreshRequired Then
            RefreshCollectionList(DataEnums.SetCurrentRecordEnum.NoRecord)
        End If

    End Sub

    ''' <summary>
    ''' This deletes the underlying ItemModel. 
    ''' Be wary...This may be done without the user seeing this model.
    ''' </summary>

    Public Overridable Sub DeleteCurrent()

        ' The item stays in VmList and is only marked deleted. The refresh then hides it and
        ' makes the first remaining visible item current.
        If Not CurrentListViewModel Is Nothing Then
            'deleting an item May/May not simply remove the item from the Collection of Models 
            'In general we cannot assume that a delete of items is an erasure , as it may be a flag.
            'Therefore delete of item (normally) just means to mark the item as no longer relevant.
            CurrentListViewModel.ItemModelBase.MarkAllAsDeleted()
            'WARNING. Can only delete Header model, no lines are a part of the control Methods


            RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)

        End If
    End Sub

    ''' <summary>
    ''' Marks the current row deleted, as DeleteCurrent does: the row last made current, also while
    ''' CurrentListViewModel's setter is still waiting to apply it (ReportDisciplineViewModel makes a
    ''' row current and removes it at once). KeepCurrent leaves it the current row, for the caller
    ''' to take it out of the list itself; otherwise the list is refreshed and its first row becomes
    ''' current. False when there is no current row.
    ''' </summary>
    Public Function RemoveCurrentRecord(KeepCurrent As Boolean) As Boolean
        Dim Current As T = If(TryCast(_latestCurrentListViewModel, T), CurrentListViewModel)
        If Current Is Nothing Then Return False
        Current.ItemModelBase.MarkAllAsDeleted()
        If Not KeepCurrent Then RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
        Return True
    End Function

    Public Overridable Sub DeleteAll()

        For Each itm In VmList
            itm.ItemModelBase.MarkAllAsDeleted()
        Next

        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.NoRecord)
    End Sub

    Public Overridable Sub SelectAll(Value As Boolean)
        Using ToolbarCoordinator.BeginScope()
            ' False clears the selection; True selects every item currently visible, which
            ' excludes deleted ones.
            If VmFilteredList Is Nothing OrElse (Not Value) Then
                m_SelectedViewModelList.Clear()
            Else
                ' This replaces the list with a new instance holding the visible items.
                ' References obtained earlier from SelectedViewModelList no longer track the
                ' selection.
                m_SelectedViewModelList = VmFilteredList.ToList
            End If
            RaisePropertyChanged(NameOf(SelectedViewModelList))
            RaisePropertyChanged(NameOf(SelectedViewModelArray))

            SelectedArrayChanged()

            For Each itm In VmFilteredList
                itm.RaisePropertyChanged(NameOf(IsSelected))
            Next

            RaiseEvent SelectedItemChanged(Me, New System.EventArgs())

            ToolbarCoordinator.RequestToolbarRefresh()
        End Using
    End Sub

    Public Overridable Sub DeleteSelectedItems()
        ' SelectedViewModelArray holds Object, so ItemModelBase is resolved late-bound at run
        ' time.
        For Each item In SelectedViewModelArray
            item.ItemModelBase.MarkAllAsDeleted()
        Next

        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.NoRecord)
    End Sub

    Public Overridable Sub ClearSelectedArray()
        m_SelectedViewModelList.Clear()
        RaisePropertyChanged(NameOf(SelectedViewModelList))
        RaisePropertyChanged(NameOf(SelectedViewModelArray))
    End Sub

    Public Overridable Property FilterOn As Boolean
        Get

            Return m_FilterOn
        End Get
        Set


            If ChangePropertyValue(Of Boolean)(m_FilterOn, Value) Then
                RaisePropertyChanged(NameOf(FilterOn))

                'Filtered list will have changed.
                RefreshCollectionList(DataEnums.SetCurrentRecordEnum.NoRecord)
            End If

        End Set
    End Property

    ''' <summary>
    ''' Compares counts only. With 5 visible and 5 selected it returns True, and an empty list
    ''' also gives True because 0 = 0. Setting it selects or clears every visible item.
    ''' </summary>
    Public Overridable Property AllItemsSelected As Boolean

        Get
            'Just turn on if the selected list count is equal to the filtered selection count.
            'May need to also think about if the selected memeber is in teh underlying collecion too....
            'but for the moment just keep to count check.
            Return VmFilteredList.Count = SelectedViewModelList.Count
        End Get
        Set(ByVal value As Boolean)

            SelectAll(value)
            RaisePropertyChanged(NameOf(AllItemsSelected))
        End Set
    End Property

    ''' <summary>
    ''' should be used to call when the containing viewmodelcalls this to ensure that
    ''' all input from application can be processed without message delay.
    ''' </summary>
    ''' <param name="ID"></param>
    ''' <remarks></remarks>
    Public Overridable Sub ViewModelInitialisation(ID As System.Guid)

    End Sub

    Public Overridable Sub RefreshCollectionList(Optional SetCurrentRecord As DataEnums.SetCurrentRecordEnum = DataEnums.SetCurrentRecordEnum.NoRecord)

        'Force any classes using VmFilteredList to accept that it is about to change...
        '(depends on a filter being set for when it can change.)
        m_VmFilteredList = Nothing

        RaisePropertyChanged(NameOf(VmFilteredList))

        ' NoRecord leaves the current selection untouched. Any other value selects on the
        ' thread pool without waiting, so the selection may change after this method returns.
        If Not SetCurrentRecord = DataEnums.SetCurrentRecordEnum.NoRecord Then
            Task.Run(
                Async Function()

                    Await SetCurrentListItemAsync(SetCurrentRecord)
                End Function)
        End If

    End Sub

    Public Overridable Sub RefreshCollectionList(CurrentRecord As T)

        'Force any classes using VmFilteredList to accept that it is about to change...
        '(depends on a filter being set for when it can change.)
        m_VmFilteredList = Nothing

        RaisePropertyChanged(NameOf(VmFilteredList))

        ' Always re-selects, even with Nothing, which clears the selection. It runs on the
        ' thread pool and is not awaited.
        Task.Run(
            Async Function()

                Await SetCurrentListItemAsync(CurrentRecord)
            End Function)

    End Sub

    Public Overridable Function GetFilteredList() As IEnumerable(Of T)

        Dim lvmList = VmList
        If lvmList Is Nothing Then
            Return Nothing
        Else

            ' Nothing entries and items marked deleted are left out; everything else in VmList
            ' is kept.
            Return lvmList.Where(Function(x) Not x Is Nothing AndAlso x.ObjectState <> DataEnums.ObjectStateEnum.Deleted)

        End If

    End Function

    Public Overridable Sub RefreshModifiedItem(ID As Guid)

    End Sub

    Public Overridable Sub LoadLookupsFinished()

    End Sub

    ''' <summary>
    ''' Consulted both by the debounced setter and by SetCurrentListItemAsync. Returning False
    ''' leaves the current item, the selection and all events untouched.
    ''' </summary>
    Public Overridable Function BeforeCurrentListViewModelChanged(OriginalListViewModel As T, NewListViewModel As T) As Boolean
        'Return true to allow a chhanged, return false to stop and block chage.
        Return True
    End Function

    Public Overridable Sub SelectedArrayChanged()
        '*********
        'Contains code to re-evaluate the main toolbar AFTER a change in the selectded Collection
        '*********

    End Sub

    Public Overridable Sub OnEventTrigger(Param As Object)

    End Sub

    Public Overridable Sub OnContextMenu(Param As String)

    End Sub

    ''' <summary>
    ''' Catches the FilterChanged event and reacts to the request
    ''' remember a lot of flag and messaging is asynchronous and currently there
    ''' is no way of waiting for a resopnse.
    ''' </summary>
    Public Overridable Sub FilterChanged()

    End Sub

    ''' <summary>
    ''' Catches the message to return item Formated Tehextraction from a selected object
    ''' Normally this is NOT required as the Base funstion will do it for you.
    ''' (Not async)
    ''' </summary>
    ''' <param name="PropertyName"></param>
    ''' <param name="FormattedValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
        Return False
    End Function

    Public Overridable Sub SelectCheckBox()
        Using ToolbarCoordinator.BeginScope()
            ' Clears the skip flag so the next array assignment from the view is applied. The
            ' selection is emptied whenever the checkboxes are shown or hidden.
            IsUserClickingCheckbox = False

            ShowSelectCheckBox = Not ShowSelectCheckBox

            m_SelectedViewModelList.Clear()

            RaisePropertyChanged(NameOf(SelectedViewModelList))
            RaisePropertyChanged(NameOf(SelectedViewModelArray))
            ToolbarCoordinator.RequestToolbarRefresh()
        End Using

    End Sub

#Region " Select Item from list, may not be there."
    Public Overridable Function ListViewModelVisible() As Boolean
        Return True
    End Function

    Private m_MenuBarButtonCommand As Object
    Public ReadOnly Property MenuBarButtonCommand As Object Implements IListBaseViewCollection.MenuBarButtonCommand
        Get
            ' Created on first read and reused after that; the command factory is resolved
            ' from the Bootstrapper at that moment.
            If m_MenuBarButtonCommand Is Nothing Then
                Dim commandFactory As ICommandFactory = CType(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
                m_MenuBarButtonCommand = commandFactory.CreateCommandInstance(Async Function(Param As Object) Await MenuBarButtonCommandExecuteAsync(CStr(Param)), AddressOf MenuBarButtonCommandCanExecute)
            End If
            Return m_MenuBarButtonCommand
        End Get
    End Property
    ''' <summary>
    ''' Disables the button while a command started through MenuBarButtonCommandExecuteAsync is
    ''' running.
    ''' </summary>
    Private Function MenuBarButtonCommandCanExecute() As Boolean
        Return Not ExecutingCommand
    End Function

#End Region


#Region " ToolBar Tip Text Tips."

    ''' <summary>
    ''' This sets up alternate 
    ''' </summary>
    ''' <param name="ToolBarItemKey"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' !!! WARNING DO NOT CUSTOMISE THIS!
    ''' Best practice is to create a dedicated
    ''' SetToolBarToolTip(ToolBarItemKey as string) function in your ViewModel. This allows
    ''' translatability of the menu Item. See below.</remarks>
    Public Overridable Function SetToolBarToolTip(ToolBarItemKey As String) As String
        Return Nothing
    End Function
    Public Overridable Function ShowFilterOnTool() As Boolean
        Return False
    End Function
    Public Overridable Function ShowFilterOffTool() As Boolean
        Return False
    End Function

    Public Overridable Function ShowSelectCheckBoxTool() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Default handler for setting Filter On/Off
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub SetFilter(Value As Boolean)
        'Re-implement this filter to apply a special Where Clause to the 
        '
    End Sub

#End Region


#Region "EventTrigger on select menu item (such as changing filter)"
    Private m_EventTriggerCommand As Object
    Public ReadOnly Property EventTriggerCommand As Object
        Get
            If m_EventTriggerCommand Is Nothing Then
                Dim commandFactory As ICommandFactory = CType(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
                m_EventTriggerCommand = commandFactory.CreateCommandInstance(AddressOf EventTriggerCommandExecute, AddressOf EventTriggerCommandCanExecute)
            End If
            Return m_EventTriggerCommand
        End Get
    End Property
    Private Function EventTriggerCommandCanExecute(Param As Object) As Boolean
        Return True
    End Function
    Private Sub EventTriggerCommandExecute(Param As Object)
        OnEventTrigger(Param)
    End Sub


    Private m_ContextMenuCommand As Object
    Public ReadOnly Property ContextMenuCommand As Object
        Get
            If m_ContextMenuCommand Is Nothing Then
                Dim commandFactory As ICommandFactory = CType(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
                m_ContextMenuCommand = commandFactory.CreateCommandInstance(AddressOf ContextMenuCommandExecute, AddressOf ContextMenuCommandCanExecute)
            End If
            Return m_ContextMenuCommand
        End Get
    End Property
    Private Function ContextMenuCommandCanExecute(Param As Object) As Boolean
        Return True
    End Function
    Private Sub ContextMenuCommandExecute(Param As String)
        OnContextMenu(Param)
    End Sub


    Private m_DropCommandCommand As Object
    Public ReadOnly Property DropCommandCommand As Object Implements IDragAndDropCollectionViewModel.DropCommandCommand
        Get
            If m_DropCommandCommand Is Nothing Then
                Dim commandFactory As ICommandFactory = CType(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
                m_DropCommandCommand = commandFactory.CreateCommandInstance(
                    Async Function(Param As Object)
                        Await DropCommandExecuteAsync(Param)
                    End Function, AddressOf DropCommandCanExecute)
            End If
            Return m_DropCommandCommand
        End Get
    End Property
    Private Function DropCommandCanExecute(Param As Object) As Boolean
        Return DropCanExecute(CType(Param, DropDetail))
    End Function
    Private Async Function DropCommandExecuteAsync(Param As Object) As Task
        Await DropExecuteAsync(CType(Param, DropDetail))
    End Function

#End Region

#Region "Point to Point Drag and Drop support and base Select/UNselect Drag Objects"
    Private m_AllowDrag As Boolean
    ''' <summary>
    ''' Not currectly working! Also it is asking on Long or Short click.
    ''' Hmmmm.
    ''' Will need to see if the Base Listview can do it.
    ''' </summary>

    ''' <remarks></remarks>
    Public Property AllowDrag As Boolean Implements IDragAndDropCollectionViewModel.AllowDrag

        Get
            Return m_AllowDrag
        End Get
        Set
            If ChangePropertyValue(Of Boolean)(m_AllowDrag, Value) Then
                RaisePropertyChanged(NameOf(AllowDrag))

            End If
        End Set

    End Property

    Public Overridable Function DropCanExecute(DropDetail As DropDetail) As Boolean
        Return True
    End Function

    Public Overridable Async Function DropExecuteAsync(DropDetail As DropDetail) As Task
        Await Task.CompletedTask
    End Function

    ''' <summary>
    ''' The drop command's work (DropExecuteAsync), as the drag-and-drop interface calls it.
    ''' </summary>
    Private Function IDragAndDropCollectionViewModel_DropExecuteAsync(DropDetail As DropDetail) As Task Implements IDragAndDropCollectionViewModel.DropExecuteAsync
        Return DropExecuteAsync(DropDetail)
    End Function

    ''' <summary>
    ''' A list holds no record of its own to load (its parent's record holds it).
    ''' </summary>
    Private Function IDragAndDropCollectionViewModel_EnsureItemLoadedAsync() As Task(Of ServerReplyContext) Implements IDragAndDropCollectionViewModel.EnsureItemLoadedAsync
        Return Task.FromResult(New ServerReplyContext)
    End Function

    'A theory about dragging......
    'OnLeftButtonDown, check if the control is draggable - if not then go on the hittest in the xaml (which prevents moving). But allows Left down.
    'Put the control into a draggable mode. (On the viewmodel) 
    'Put Visualstate into draggable state which is a simple translate moved mode.
    'Apply the event system (Left mouse down) to a drag list or drag grid (or block which this exists on).

#End Region


#Region "ViewModel ToolBar Methods"
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)

        ' Cleared first, so repeated calls rebuild the list instead of appending duplicates.
        ToolBarItems.Clear()

        ' Keys must match the Case labels in ShowToolBarTool and ProcessCommandAsync.
        ' NameOf(FilterOn) and NameOf(SelectCheckBox) yield the same strings as the keys
        ' "FilterOn" and "SelectCheckBox".
        ToolBarItems.Add(New ToolBarItem With {
                                        .ToolBarItemKey = "ExitWindow",
                                        .ToolBarToolTip = "Close Window",
                                        .ToolBarItemVisibleAction = Function() ShowToolBarTool("ExitWindow"),
                                        .ToolBarItemToolTipAction = Function() SetToolBarToolTip("ExitWindow")
                                        })

        ToolBarItems.Add(New ToolBarItem With {
                                       .ToolBarItemKey = "SepList",
                                       .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator
                                       })

        ToolBarItems.Add(New ToolBarItem With {
                                        .ToolBarItemKey = "FilterOff",
                                        .ToolBarToolTip = "Show all items",
                                        .ToolBarItemVisibleAction = Function() ShowToolBarTool("FilterOff"),
                                        .ToolBarItemToolTipAction = Function() SetToolBarToolTip("FilterOff")
                                        })


        ToolBarItems.Add(New ToolBarItem With {
                                    .ToolBarItemKey = "FilterOn",
                                    .ToolBarToolTip = "Show filtered items",
                                    .ToolBarItemVisibleAction = Function() ShowToolBarTool(NameOf(FilterOn)),
                                    .ToolBarItemToolTipAction = Function() SetToolBarToolTip(NameOf(FilterOn))
                                    })

        ToolBarItems.Add(New ToolBarItem With {
                                    .ToolBarItemKey = "SelectCheckBox",
                                    .ToolBarToolTip = "Toggle Select Items",
                                    .ToolBarItemVisibleAction = Function() ShowToolBarTool(NameOf(SelectCheckBox)),
                                    .ToolBarItemToolTipAction = Function() SetToolBarToolTip(NameOf(SelectCheckBox))
                                    })

        ToolBarItems.Add(New ToolBarItem With {
                        .ToolBarItemKey = "ExportToExcel",
                        .ToolBarToolTip = TortenixLanguage.GetLanguageString("Open in Excel", "Open in Excel"),
                        .ButtonPath = "ExportToExcel",
                        .ToolBarItemVisibleAction = Function() ShowToolBarTool("ExportToExcel"),
                        .ToolBarItemToolTipAction = Function() SetToolBarToolTip("ExportToExcel")
                        })

        Return ToolBarItems

    End Function

    ''' <summary>
    ''' When CanExecute is called, then 
    ''' </summary>
    ''' <returns>Null, True or False True means show command and execute the menuButtonCommand, False means visible but turned off. Null means not show the item....</returns>
    ''' <remarks></remarks>
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?

        'Dont display filters until a viewmodel is shown.
        'Default is for the filters and SelectMultiple to only be shown if there is a First Child 
        'SubViewModel display.
        If ListViewModelVisible() Then
            ' Nothing, which hides the tool, is returned for unknown keys and whenever
            ' ListViewModelVisible is False.
            Select Case ToolBarItemKey

                Case "Popout"

                    'you should not be able to  POP a Module Viewmodel which is un-named.
                    'Or POP the current child Module level Viewmodel.
                    Return Not DisplayContainerViewModel.IsPopout

                Case NameOf(FilterOn)
                    Return ShowFilterOnTool()
                Case "FilterOff"
                    Return ShowFilterOffTool()
                Case NameOf(SelectCheckBox)
                    Return ShowSelectCheckBoxTool()
                Case "SendMail"
                    Return ShowCommunicationTools(ToolBarItemKey)

                ' The export tool appears only when the concrete class implements
                ' IExcelViewModel, the type ProcessCommandAsync casts to.
                Case "ExportToExcel"
                    'Test if the viewModel is an IExcelViewModel
                    Return TypeOf Me Is IExcelViewModel

                Case "ExitWindow"
                    ' Returns Nothing when there is no display container, which hides the
                    ' close button.
                    Return DisplayContainerViewModel?.IsPopout
            End Select
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' First and Last skip deleted items. When IncludedNotLoadedItems is False they also skip
    ''' items whose ItemLoadedAndNotDeleted is False. None, an empty list or any other value
    ''' leaves SelectedItem as Nothing, which clears the selection.
    ''' </summary>
    Public Overridable Async Function SetCurrentListItemAsync(SetCurrent As DataEnums.SetCurrentRecordEnum, Optional IncludedNotLoadedItems As Boolean = True) As Task
        Dim SelectedItem As T = Nothing
        If SetCurrent = DataEnums.SetCurrentRecordEnum.First AndAlso VmFilteredList IsNot Nothing Then
            If IncludedNotLoadedItems Then
                SelectedItem = VmFilteredList.Where(Function(x) x.ObjectState <> DataEnums.ObjectStateEnum.Deleted).FirstOrDefault
            Else
                SelectedItem = VmFilteredList.Where(Function(x) x.ObjectState <> DataEnums.ObjectStateEnum.Deleted AndAlso x.ItemLoadedAndNotDeleted).FirstOrDefault
            End If

        ElseIf SetCurrent = DataEnums.SetCurrentRecordEnum.Last AndAlso VmFilteredList IsNot Nothing Then
            If IncludedNotLoadedItems Then
                SelectedItem = VmFilteredList.Where(Function(x) x.ObjectState <> DataEnums.ObjectStateEnum.Deleted).LastOrDefault
            Else
                SelectedItem = VmFilteredList.Where(Function(x) x.ObjectState <> DataEnums.ObjectStateEnum.Deleted AndAlso x.ItemLoadedAndNotDeleted).LastOrDefault
            End If

        ElseIf SetCurrent = DataEnums.SetCurrentRecordEnum.None Then
            SelectedItem = Nothing
        End If

        Await SetCurrentListItemAsync(SelectedItem)
    End Function
    ''' <summary>V5's hook of the same change; runs first in CurrentListViewModelChangedAsync, through the form below.</summary>
    Public Overridable Sub CurrentListViewModelChanged()
    End Sub
    ''' <summary>Xperios' form of the same hook, given the new item; runs V5's.</summary>
    Public Overridable Sub CurrentListViewModelChanged(Value As T)
        CurrentListViewModelChanged()
    End Sub

    ''' <summary>
    ''' V5's selection call. V5 passes -1 or -2 (no particular item) and means the first item
    ''' ("Set the first item in the list as the currently selected list item"); an index of the
    ''' filtered list selects that item.
    ''' </summary>
    Public Sub SetSelected(Optional intSelectedIndex As Integer = -1, Optional selectFirst As Boolean = False)
        Dim Item As T = If(intSelectedIndex >= 0, VmFilteredList?.ElementAtOrDefault(intSelectedIndex), Nothing)
        Dim Done = If(Item Is Nothing, SetCurrentListItemAsync(DataEnums.SetCurrentRecordEnum.First), SetCurrentListItemAsync(Item))
    End Sub

    ''' <summary>
    ''' Applies immediately, bypassing the debounce, and replaces any multiple selection with
    ''' just this item. SelectedDataItem ignores Nothing, so clearing the selection leaves its
    ''' previous value in place.
    ''' </summary>
    Public Async Function SetCurrentListItemAsync(SelectedItem As T) As Task

        If BeforeCurrentListViewModelChanged(m_CurrentListViewModel, SelectedItem) Then

            Me.SelectedDataItem = SelectedItem

            m_SelectedViewModelList.Clear()
            If SelectedItem IsNot Nothing Then
                m_SelectedViewModelList.Add(SelectedItem)
            End If

            m_CurrentListViewModel = SelectedItem
            _latestCurrentListViewModel = Nothing

            RaiseEvent SelectedItemChanged(Me, New System.EventArgs())

            SelectedAction?.Invoke(SelectedItem)

            '##PROBLEM## If you have an empty grid going gto a populated grid then tyhe RasiePropertyChanged will not be called as I t was empty..so
            'we need to force the items sources back to null so the Apply Item Sources will pick up.
            'I think setting the ApplyItemSources to always change and to do each tiem means that binding systems dont have to anticipate it.
            'This is how the SelectedViewModelArray works.. i e always assume that it has changed..
            RaisePropertyChanged(NameOf(SelectedViewModelArray))
            RaisePropertyChanged(NameOf(SelectedViewModelList))
            RaisePropertyChanged(NameOf(CurrentListViewModel))
            RaisePropertyChanged(NameOf(CurrentListViewModelVisible))

            SelectedArrayChanged()

            Await CurrentListViewModelChangedAsync(SelectedItem)

        End If

    End Function

    ' LoadLookups is V5's name of LoadLookupsAsync: a list overrides one of the two, and the Async one
    ' calls LoadLookups only where a list overrides that.
    Public Overridable Function LoadLookups() As Task(Of Boolean)
        Return LoadLookupsAsync()
    End Function
    Public Overridable Async Function LoadLookupsAsync() As Task(Of Boolean)
        If IsOverridden(GetType(ListBaseViewModelCollection(Of T)), "LoadLookups") Then Return Await LoadLookups()
        Return Await Task.FromResult(True)
    End Function

    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' By default this reports True after refreshing the toolbar inline, when that option is
    ''' on and the list has a toolbar (it stands in a display panel).
    ''' </summary>
    Public Overridable Async Function CurrentListViewModelChangedAsync(value As T) As Task(Of Boolean)
        CurrentListViewModelChanged(value)
        If RefreshToolBarOnSelectionChanged Then
            ToolbarCoordinator?.RefreshToolbarInline()
        End If
        Return Await Task.FromResult(True)
    End Function

    ''' <summary>
    ''' Unknown keys return a reply of False and handled keys return True. ExitWindow shows an
    ''' error instead of closing when no CloseAction is set, and it closes only when
    ''' OKToExitAsync agrees.
    ''' </summary>
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)

        Select Case CStr(Param)

            Case "ExitWindow"

                If CloseAction Is Nothing Then
                    BaseViewModel.DisplayErrorMessage("Execute Menu", "Using Standard Menu Actions but no Close Action Defined", True)
                Else

                    If Await OKToExitAsync() Then CloseAction.Invoke

                End If

            Case "Popout"

                Await Me.DisplayContainerViewModel.PopoutViewAsync(MenuItem)

            Case NameOf(FilterOn)
                SetFilter(True)
            Case "FilterOff"
                SetFilter(False)
            Case NameOf(SelectCheckBox)
                SelectCheckBox()
            Case "ExportToExcel"

                BaseViewModel.ExportGridToExcel(CType(Me, IExcelViewModel))

            Case Else
                Return Await Task.FromResult(New CommandReplyContext(False))
        End Select

        Return New CommandReplyContext(True)

    End Function

    ''' <summary>
    ''' Returns True whether or not the command ran. A call made while another command is still
    ''' executing does nothing.
    ''' </summary>
    Public Overridable Async Function MenuBarButtonCommandExecuteAsync(Param As String) As Task(Of Boolean)
        'Cannot Execute command on same object if the command is still being executed.
        If Not ExecutingCommand Then

            ExecutingCommand = True
            Select Case Param

                Case "ExitWindow"

                    ' Unlike ProcessCommandAsync, this path invokes CloseAction without asking
                    ' OKToExitAsync first.
                    If CloseAction Is Nothing Then
                        BaseViewModel.DisplayErrorMessage("Execute Menu", "Using Standard Menu Actions but no Close Action Defined", True)
                    Else
                        CloseAction.Invoke
                    End If

                Case "Help"

                    BaseViewModel.DisplayMessage("Help", "Help System not implemented yet")

                    ExecutingCommand = False

                Case Else
                    Await ProcessCommandAsync(Param)
                    ExecutingCommand = False


            End Select
        End If

        ' Always cleared, so the next click is accepted once this call finishes.
        ExecutingCommand = False
        Return True
    End Function

#End Region

End Class
