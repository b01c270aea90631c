Imports System.Threading
Imports Tortenix.Xperios.Core

''' <summary>
''' Base class for collections of LK views that implement <see cref="IHelpPopup" />.
''' </summary>
Public MustInherit Class LKBaseViewModelCollection
    Inherits BaseViewModel
    Implements ILKBaseViewModelCollection, IHelpPopup

#Region "Fields"

    ''' <summary>
    ''' Flag indicating whether the collection is currently retrieving data.
    ''' </summary>
    Protected Friend GettingData As Boolean = False

    ''' <summary>
    ''' Track the currently selected item in the lookup list.
    ''' </summary>
    Private _latestCurrentListViewModel As IBaseViewModel

    ''' <summary>
    ''' A lock used for thread syncronisation when working with the _debounceTask object.
    ''' </summary>
    Private ReadOnly _debounceTaskLock As New Object()

    ''' <summary>
    ''' A placeholder for an async operation that's complete so that 
    ''' <see cref="ProcessCurrentLKModelAsync(ILKBaseViewModel)"/> can be called without being re-entrant
    ''' while awaiting an async call or being forced to use Monitor.Enter or a Semaphore.
    ''' </summary>
    Private _debounceTask As Task = Task.CompletedTask
#End Region

    ''' <summary>
    ''' Used to hide or show the reference column.
    ''' </summary>
    Private m_EmbeddedInConsole As Boolean

    ''' <summary>
    ''' Sets the opacity of all LK objects.
    ''' </summary>
    Private m_LookupOpacity As Decimal = 1

    ''' <summary>
    ''' Specifies if the LK is to update on def cat change.
    ''' </summary>
    ''' <remarks>This prevents the LK from flickering.</remarks>
    Private m_AutoSelect As Boolean = True

    ''' <summary>
    ''' The menu item with this LK.
    ''' </summary>
    Private _MenuItem As MenuItem

    ''' <summary>
    ''' Holds the current LK record.
    ''' </summary>
    ''' <remarks>When null will show the collection.</remarks>
    Protected Friend m_CurrentLKModel As ILKBaseViewModel

    ''' <summary>
    ''' Holds the view model that is being updated.
    ''' </summary>
    Private _SelectedViewModel As IUpdateableViewModel

    ''' <summary>
    ''' The LK filter.
    ''' </summary>
    Private m_LKFilter As String = ""

    ''' <summary>
    ''' The CancellationTokenSource for debouncing search when this LK record is also a Query.
    ''' </summary>
    Private debounceCts As System.Threading.CancellationTokenSource

    ''' <summary>
    ''' The LK filter.
    ''' </summary>
    Private m_LKFilterText As String

    ''' <summary>
    ''' Show or hide help popup.
    ''' </summary>
    Private m_ShowHelpPopup As Boolean = False

    ''' <summary>
    ''' Stores command object.
    ''' </summary>
    Private m_LookupCommand As Object

    ''' <summary>
    ''' If an additional filter are is {true/false}
    ''' </summary>
    Private m_ShowAdditionalFilterArea As Boolean = False

    ''' <summary>
    ''' Display the text in the More Filters button for On
    ''' </summary>
    Private m_ShowAdditionalFilterOn As Boolean

    ''' <summary>
    ''' Filter BO by Type.
    ''' </summary>
    Private m_FilterByType As Boolean

    ''' <summary>
    ''' Display the text in the More Filters button for Off
    ''' </summary>
    Private m_ShowAdditionalFilterOff As Boolean

    ''' <summary>
    ''' Allow the customer reference column to display.
    ''' </summary>
    Private m_DisplayContainerViewModel As DisplayContainerViewModel

    ''' <summary>
    ''' The method that will be called when setting the current selected item.
    ''' </summary>
    Private _SelectedAction As Action(Of ILKBaseViewModel)

    ''' <summary>
    ''' The method that will be called when clearing the list.
    ''' </summary>
    Private _ClearAction As Action
    ''' <summary>
    ''' Flag if the control is fully loaded.
    ''' </summary>
    Private m_isLoaded As Boolean

    Private m_HelpPopupEnabled As Boolean = False

#Region "Properties"

    Public ReadOnly Property MoreFilters_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("MoreFilters_Label", "More Filters")
        End Get
    End Property

    Public ReadOnly Property ShowFilters_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ShowFilters_Label", "Show additional filters")
        End Get
    End Property

    Public ReadOnly Property HideFilters_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("HideFilters_Label", "Hide additional filters")
        End Get
    End Property

    Public Overloads Property EmbeddedInConsole As Boolean Implements ILKBaseViewModelCollection.EmbeddedInConsole
        Get
            Return m_EmbeddedInConsole
        End Get
        Set(value As Boolean)
            ' Notification is raised only when ChangePropertyValue reports the value was
            ' different.
            If ChangePropertyValue(m_EmbeddedInConsole, value) Then
                RaisePropertyChanged("EmbeddedInConsole")
            End If
        End Set
    End Property

    Public Overloads Property LookupOpacity As Decimal Implements ILKBaseViewModelCollection.LookupOpacity
        Get
            Return m_LookupOpacity
        End Get
        Set(value As Decimal)
            If ChangePropertyValue(m_LookupOpacity, value) Then
                RaisePropertyChanged("LookupOpacity")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is used when LK acts as search and selects next document.
    ''' </summary>
    Public Overloads Property AutoSelect As Boolean Implements ILKBaseViewModelCollection.AutoSelect
        Get
            Return m_AutoSelect
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_AutoSelect, value) Then
                RaisePropertyChanged("AutoSelect")
            End If
        End Set
    End Property

    Public Overloads Property MenuItem As MenuItem Implements ILKBaseViewModelCollection.MenuItem
        Get
            Return _MenuItem
        End Get
        Set(value As MenuItem)
            _MenuItem = value
        End Set
    End Property

    Public Overridable Overloads Sub RefreshModifiedItem(ByVal ID As Guid) Implements ILKBaseViewModelCollection.RefreshModifiedItem

    End Sub

    ''' <summary>
    ''' Get or set the current LK record.
    ''' </summary>
    ''' <remarks>When null will show the collection.</remarks>
    Public Overridable Overloads Property CurrentLKModel As ILKBaseViewModel Implements ILKBaseViewModelCollection.CurrentLKModel
        Get
            Return m_CurrentLKModel
        End Get
        Set(value As ILKBaseViewModel)
            ' Compared against the pending selection, not m_CurrentLKModel, so setting the same
            ' pending value again while its 200ms wait runs does nothing.
            If Not Object.Equals(Me._latestCurrentListViewModel, value) Then
                'switch off the help popup BEFORE we go working.
                ShowHelpPopup = False

                ' Check if the ViewModelId has changed.
                Dim currentId As IBaseViewModel = m_CurrentLKModel
                Dim newId As IBaseViewModel = value
                ' Only a real change of record triggers processing: one side becoming Nothing, or
                ' a different ViewModelID. A new instance with the same ID is ignored and does not
                ' update _latestCurrentListViewModel.
                If currentId Is Nothing AndAlso newId IsNot Nothing OrElse (currentId IsNot Nothing AndAlso newId Is Nothing OrElse currentId IsNot Nothing AndAlso newId IsNot Nothing AndAlso currentId.ViewModelID <> newId.ViewModelID) Then
                    ' Execute pending _debounceTask asynchronously without blocking the UI.
                    ' There should not be more than one _debounceTask running at a time.
                    Dim latestValue As ILKBaseViewModel = value
                    ' Recorded before the task starts, so each newer selection supersedes the
                    ' older ones still waiting.
                    Me._latestCurrentListViewModel = latestValue
                    ' The lock guards only the swap of _debounceTask. Superseded tasks are not
                    ' cancelled; they wake and exit on the check below.
                    SyncLock Me._debounceTaskLock
                        ' Re-entrancy is not possible, cos Me._latestCurrentListViewModel is assigned atomically in the UI thread
                        ' Debounce by only processing the _latestCurrentListViewModel once, after 200ms.
                        ' The side effects of ProcessCurrentLKModelAsync should keep Me._latestCurrentListViewModel in sync.
                        Dim previousTask As Task = Me._debounceTask
                        Me._debounceTask = New Func(Of Task)(Async Function()
                                                        ' Debounce window: if the selection changes within
                                                        ' 200ms, only the last value is processed.
                                                        Await Task.Delay(200)
                                                        ' A newer selection replaced this one during the
                                                        ' delay, so this task drops out and leaves the work
                                                        ' to the newer one.
                                                        If Me._latestCurrentListViewModel IsNot latestValue Then Exit Function
                                                        ' Wait for the previous run to finish so runs
                                                        ' do not overlap.
                                                        Await Task.WhenAny(previousTask)
                                                        If Me._latestCurrentListViewModel IsNot latestValue Then Exit Function
                                                        Me._latestCurrentListViewModel = value
                                                        ' This runs on the caller's (UI) context, not
                                                        ' on a thread-pool thread.
                                                        Await Me.ProcessCurrentLKModelAsync(value)
                                                    End Function).Invoke()
                    End SyncLock
                End If
            End If
        End Set
    End Property

    Public Property SelectedViewModel As IUpdateableViewModel Implements ILKBaseViewModelCollection.SelectedViewModel
        Get
            Return _SelectedViewModel
        End Get
        Set(value As IUpdateableViewModel)
            _SelectedViewModel = value
        End Set
    End Property

    Public Overloads Property LKFilter As String Implements ILKBaseViewModelCollection.LKFilter
        Get
            Return m_LKFilter
        End Get
        Set(value As String)
            If ChangePropertyValue(m_LKFilter, value) Then
                ' FilterChanged runs before LKFilterText is updated. The list refresh notification
                ' follows only after the 500ms debounce.
                FilterChanged()
                LKFilterText = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Set the lookup filter text.
    ''' </summary>
    Public WriteOnly Property LKFilterText As String Implements ILKBaseViewModelCollection.LKFilterText
        Set(value As String)
            Dim filter As String = value
            If ChangePropertyValue(m_LKFilterText, filter) Then
                ShowHelpPopup = False
                ' Cancelling the previous token restarts the 500ms wait on every keystroke. Only a
                ' pause in typing applies the filter.
                debounceCts?.Cancel()
                debounceCts = New CancellationTokenSource()
                Dim token = debounceCts.Token
                Task.Run(Async Function()
                             Try
                                 ' Cancellation makes the delay throw, which is swallowed here.
                                 ' The token check below then stops the stale update.
                                 Await Task.Delay(500, token)
                             Catch
                                 'Ignore cancelation
                             End Try
                             If Not token.IsCancellationRequested Then
                                 ' Posted to the UI context so the filter change and the list
                                 ' refresh are raised on the UI thread.
                                 Bootstrapper.UIThread_Context.Post(Sub(state)
                                                                        ' LKFilter sets LKFilterText back to the same text.
                                                                        ' Because m_LKFilterText already holds it, no new
                                                                        ' timer starts and the loop ends.
                                                                        Me.LKFilter = filter
                                                                        RaisePropertyChanged("VMFilteredLK")
                                                                    End Sub, Nothing)
                             End If
                         End Function)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Show or hide help popup.
    ''' </summary>
    Public Overloads Property ShowHelpPopup As Boolean Implements ILKBaseViewModelCollection.ShowHelpPopup
        Get
            Return m_ShowHelpPopup
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ShowHelpPopup, value) Then
                RaisePropertyChanged("ShowHelpPopup")
            End If
        End Set
    End Property

    Public ReadOnly Property LookupCommand As Object Implements ILKBaseViewModelCollection.LookupCommand
        Get
            ' Created once on first read and reused afterwards.
            If m_LookupCommand Is Nothing Then
                Dim _c As ICommandFactory = CType(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
                m_LookupCommand = _c.CreateCommandInstance(AddressOf LookupCommandExecute, AddressOf LookupCommandCanExecute)
            End If
            Return m_LookupCommand
        End Get
    End Property

    Public Property ShowAdditionalFilterArea As Boolean
        Get
            Return m_ShowAdditionalFilterArea
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ShowAdditionalFilterArea, value) Then
                ' The On and Off getters both depend on the area flag, so they are re-raised with
                ' it.
                RaisePropertyChanged("ShowAdditionalFilterArea")
                RaisePropertyChanged("ShowAdditionalFilterOn")
                RaisePropertyChanged("ShowAdditionalFilterOff")
            End If
        End Set
    End Property

    Public Property ShowAdditionalFilterOn As Boolean
        Get
            ' Reads as False whenever the filter area is hidden, whatever the stored flag.
            Return (ShowAdditionalFilterArea AndAlso m_ShowAdditionalFilterOn)
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ShowAdditionalFilterOn, value) Then
                RaisePropertyChanged("ShowAdditionalFilterOn")
                ShowFilterChanged()
            End If
        End Set
    End Property

    Public Property ShowAdditionalFilterOff As Boolean
        Get
            Return (ShowAdditionalFilterArea AndAlso m_ShowAdditionalFilterOff)
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ShowAdditionalFilterOff, value) Then
                RaisePropertyChanged("ShowAdditionalFilterOff")
            End If
        End Set
    End Property

    Public Property FilterByType As Boolean
        Get
            Return m_FilterByType
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_FilterByType, value) Then
                RaisePropertyChanged("FilterByType")
            End If
        End Set
    End Property

    Public ReadOnly Property StartTyping_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("StartTyping_Label", "Start typing a description")
        End Get
    End Property

    ''' <summary>
    ''' Get or set the property that will contain the Reference column.
    ''' </summary>
    Public Overloads Property DisplayContainerViewModel As DisplayContainerViewModel
        Get
            Return m_DisplayContainerViewModel
        End Get
        Set(value As DisplayContainerViewModel)
            If ChangePropertyValue(m_DisplayContainerViewModel, value) Then
                RaisePropertyChanged("DisplayContainerViewModel")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The method that will be called when setting the current selected item.
    ''' </summary>
    Public Overloads Property SelectedAction As Action(Of ILKBaseViewModel) Implements ILKBaseViewModelCollection.SelectedAction
        Get
            Return _SelectedAction
        End Get
        Set(value As Action(Of ILKBaseViewModel))
            _SelectedAction = value
        End Set
    End Property

    ''' <summary>
    ''' The method that will be called when clearing the list.
    ''' </summary>
    Public Overloads Property ClearAction As Action
        Get
            Return _ClearAction
        End Get
        Set(value As Action)
            _ClearAction = value
        End Set
    End Property

    ''' <summary>
    ''' Flag if the control is fully loaded.
    ''' </summary>
    Public Overloads Property IsLoaded As Boolean Implements ILKBaseViewModelCollection.IsLoaded
        Get
            Return m_isLoaded
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_isLoaded, value) Then
                ' The popup appears only once the control has loaded, and only if help is enabled.
                ShowHelpPopup = HelpPopupEnabled
                RaisePropertyChanged("isLoaded")
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Gets or sets the filtered lookup list.
    ''' </summary>
    ''' <value>
    ''' The filtered lookup list.
    ''' </value>
    Public Overridable Function GetFilteredLKList() As IEnumerable(Of LKBaseViewModel) Implements ILKBaseViewModelCollection.GetFilteredLKList
        ' Nothing is returned unless a subclass overrides this, so callers must handle Nothing.
        Return Nothing
    End Function

    ''' <summary>
    ''' LK Filter can change.
    ''' </summary>
    Public Overridable Sub FilterChanged() Implements ILKBaseViewModelCollection.FilterChanged

    End Sub

    ''' <summary>
    ''' Show Filter has changed.
    ''' </summary>
    Public Overridable Sub ShowFilterChanged()

    End Sub

#Region "Methods"

    ''' <summary>
    ''' Clear the latest selected item in the lookup list.
    ''' </summary>
    Public Sub ClearLastSelected() Implements ILKBaseViewModelCollection.ClearLastSelected
        ' Both CurrentLKModel and SetCurrentLKViewModelAsync compare against this field. Clearing
        ' it lets a repeat selection of the same record go through.
        Me._latestCurrentListViewModel = Nothing
    End Sub

    Public Sub RefreshLookupList() Implements ILKBaseViewModelCollection.RefreshLookupList
        RaisePropertyChanged("vmFilteredLK")
    End Sub

    Private Function LookupCommandCanExecute() As Boolean Implements ILKBaseViewModelCollection.LookupCommandCanExecute
        Return True
    End Function

    ''' <summary>
    ''' Executes the LookupCommand command. Input the filter string.
    ''' </summary>
    ''' <param name="Param">The parameter.</param>
    ''' <remarks>This param is used to show or hide the filter on the filter on/off buttons. </remarks>
    Private Sub LookupCommandExecute(ByVal Param As String) Implements ILKBaseViewModelCollection.LookupCommandExecute
        Select Case Param
            Case "FilterOn"
                ' FilterOn switches the additional filters on, so the Off button shows and the On
                ' button hides; FilterOff does the reverse.
                ShowAdditionalFilterOff = True
                ShowAdditionalFilterOn = False
            Case "FilterOff"
                ShowAdditionalFilterOff = False
                ShowAdditionalFilterOn = True
        End Select
    End Sub

    Public Overridable Function GetHelpText(ControlName As String) As String Implements IHelpPopup.GetHelpText
        Return "Enter the first few characters of the name"
    End Function

    Public Function InitialLoadLookupItemAsync() As Task(Of ServerReplyContext) Implements ILKBaseViewModelCollection.InitialLoadLookupItemAsync
        Throw New NotImplementedException()
    End Function

    Public Function LoadLookupItemAsync() As Task(Of ServerReplyContext) Implements ILKBaseViewModelCollection.LoadLookupItemAsync
        Throw New NotImplementedException()
    End Function

    Private Async Function ProcessCurrentLKModelAsync(ByVal value As ILKBaseViewModel) As Task
        ' Cleared at the start of every switch, even one that is later abandoned below.
        XperiosViewModel.ConsoleViewModel.UserHasManuallyShownLookup = False
        If Me.SelectedViewModel IsNot Nothing Then
            If Me.SelectedViewModel.Modified Then
                ' A False answer abandons the switch. CurrentLKModel and the details stay as they
                ' were, and SelectedAction is not called. _latestCurrentListViewModel keeps the
                ' rejected value.
                Dim b = Await Me.SelectedViewModel.UpdateRequiredAsync()
                If b = False Then
                    Exit Function
                End If
            End If
            ' The edited record goes back to view mode once its changes are settled, before the
            ' new record is shown.
            Me.SelectedViewModel.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode
        Else
            If Me.DisplayContainerViewModel IsNot Nothing Then
                ' With no SelectedViewModel, the display container decides whether unsaved changes
                ' block the switch.
                Dim b = Await Me.DisplayContainerViewModel.UpdateRequiredAsync()
                If b = False Then
                    Exit Function
                End If
            End If
        End If

        If EmbeddedInConsole Then
            ' Hidden while the new record loads, and shown again below once the card is selected
            ' or cleared.
            XperiosViewModel.ConsoleViewModel.ShowCollectionDisplayContainer = False
        End If

        If ChangePropertyValue(Me.m_CurrentLKModel, value) Then
            RaisePropertyChanged("CurrentLKModel")
        End If

        If Me.DisplayContainerViewModel IsNot Nothing Then
            If value IsNot Nothing Then
                Await Me.DisplayContainerViewModel.SelectRecordCardAsync()
                If EmbeddedInConsole Then
                    XperiosViewModel.ConsoleViewModel.ShowCollectionDisplayContainer = True
                End If
            Else
                ' A Nothing selection clears the child's details instead of loading a card.
                If Me.DisplayContainerViewModel.ChildViewModel IsNot Nothing Then
                    Me.DisplayContainerViewModel.ChildViewModel.ClearDetails()
                End If
                If EmbeddedInConsole Then
                    XperiosViewModel.ConsoleViewModel.ShowCollectionDisplayContainer = True
                End If
            End If
        End If

        ' Invoked last, after the details are in place, and also when the selection is Nothing.
        Me.SelectedAction?.Invoke(value)
    End Function

    Public Overridable Async Function SetCurrentLKViewModelAsync(ByVal SelectedLKViewModel As ILKBaseViewModel) As Task Implements ILKBaseViewModelCollection.SetCurrentLKViewModelAsync
        'only if not the same object will anything get done.
        If Object.Equals(Me._latestCurrentListViewModel, SelectedLKViewModel) Then Exit Function
        ' Unlike the CurrentLKModel setter, this path skips the debounce and sets the field and
        ' notification before UpdateRequiredAsync runs. The field changes even if the user then
        ' keeps the old record's edits.
        Me.m_CurrentLKModel = SelectedLKViewModel
        Me.RaisePropertyChanged("CurrentLKModel")
        Me._latestCurrentListViewModel = SelectedLKViewModel
        Await Me.ProcessCurrentLKModelAsync(SelectedLKViewModel)
    End Function

    ''' <summary>
    ''' Each list's VMLK hands itself to a row added without its ParentCollection (a card's save
    ''' adds its new row so), as the loaders set it, since the row's IsCurrent reads it.
    ''' </summary>
    Private Sub VMLKChanged(sender As Object, e As ComponentModel.PropertyChangedEventArgs) Handles MyBase.PropertyChanged
        Dim List = If(e.PropertyName = "VMLK", TryCast(CObj(Me).VMLK, Specialized.INotifyCollectionChanged), Nothing)
        If List Is Nothing Then Exit Sub
        RemoveHandler List.CollectionChanged, AddressOf VMLKRowsAdded
        AddHandler List.CollectionChanged, AddressOf VMLKRowsAdded
    End Sub

    Private Sub VMLKRowsAdded(sender As Object, e As Specialized.NotifyCollectionChangedEventArgs)
        For Each Row In If(e.NewItems, New ArrayList).OfType(Of LKBaseViewModel).Where(Function(r) r.ParentCollection Is Nothing)
            Row.ParentCollection = Me
        Next
    End Sub

#End Region

    Public MustOverride Function SetSelectedAsync(ByVal Index As Integer) As Task Implements ILKBaseViewModelCollection.SetSelectedAsync

    Public Overridable Async Function LoadLargeTableLKRecordsAsync() As Task(Of Boolean)
        ' By default no large-table loading is done, and this reports False.
        Return Await Task.FromResult(False)
    End Function

    Public Overridable Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext) Implements ILKBaseViewModelCollection.InitialLoadLookupItemsAsync
        ' Calls LoadLookupItemsAsync with its default empty predicate.
        Return Await Me.LoadLookupItemsAsync()
    End Function

    Public MustOverride Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext) Implements ILKBaseViewModelCollection.LoadLookupItemsAsync

    ''' <summary>
    ''' Show or hide help popup.
    ''' </summary>
    Public Property HelpPopupEnabled As Boolean Implements IHelpPopup.HelpPopupEnabled
        Get
            Return m_HelpPopupEnabled
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_HelpPopupEnabled, value) Then
                ' Before loading, the popup is not shown. The IsLoaded setter applies this value
                ' when loading completes.
                If IsLoaded Then
                    ShowHelpPopup = value
                End If
                RaisePropertyChanged("HelpPopupEnabled")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The selected row is the current one: IsCurrent and the lists' SetSelectedAsync(-1) find it
    ''' again by ID after a reload.
    ''' </summary>
    Public Property SelectedLKModel As ILKBaseViewModel Implements ILKBaseViewModelCollection.SelectedLKModel
        Get
            Return CurrentLKModel
        End Get
        Set(value As ILKBaseViewModel)
            CurrentLKModel = value
        End Set
    End Property
End Class
