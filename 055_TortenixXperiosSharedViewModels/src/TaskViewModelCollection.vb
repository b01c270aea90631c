Imports System.ComponentModel
Imports Microsoft.VisualStudio.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Task view model collection that handles displaying of the task list.  This class should be derived by
''' view models that require a list of tasks.
''' </summary>
Public MustInherit Class TaskViewModelCollection
	Inherits UpdateableViewModel
	Implements ITaskViewModelCollection

#Region "Private Data Members"

	''' <summary>
	''' Guards against starting a second polling loop; repeated StartTaskGetList calls are ignored
	''' while it is True. The loop reads it only once per cycle, so clearing it ends polling after
	''' the current fetch and delay.
	''' </summary>
	Private DoGetList As Boolean = False

	''' <summary>
	''' Counts polling loop starts; a loop ends once a newer loop has been started.
	''' </summary>
	Private GetListGeneration As Integer = 0

#End Region

#Region "Protected Data Members"

	''' <summary>
	'''   Parent container view-model.
	''' </summary>
	Protected Property ParentContainerViewModel As IContainerViewModel

#End Region

#Region "Public Properties"

	''' <summary>
	'''   Type of task.  This should typically be a hard-coded identifier such as 'SA' for example.
	'''   A full list can be found in the XDataTypes.xml reference data table.
	''' </summary>
	''' <remarks>
	'''   A 'SHORT_STRING' (2 character) reference data field in XDataTypes.xml
	''' </remarks>
	Public Property TaskType() As String
		Get
			Return m_TaskType
		End Get
		Set
			If (ChangePropertyValue(m_TaskType, Value)) Then RaisePropertyChanged()
		End Set
	End Property

	Private m_TaskType As String

	''' <summary>
	'''   Type of task description.  This is a plain-english description providing enough context to understand the task.
	'''   A full list can be found in the XDataTypes.xml reference data table.
	''' </summary>
	''' <remarks>
	'''   A 'VSHORT_STRING' (20 character wide) reference data field in XDataTypes.xml
	''' </remarks>
	Public Property TaskTypeDescription() As String
		Get
			Return m_TaskTypeDescription
		End Get
		Set
			If (ChangePropertyValue(m_TaskTypeDescription, Value)) Then RaisePropertyChanged()
		End Set
	End Property

	Private m_TaskTypeDescription As String

	''' <summary>
	'''   List of task view-models held by the container.
	''' </summary>
	Public Property TaskViewModelList() As List(Of TaskViewModel)
		Get
			Return m_TaskViewModelList
		End Get
		Set
			If (ChangePropertyValue(m_TaskViewModelList, Value)) Then RaisePropertyChanged()
		End Set
	End Property

	''' <summary>
	''' Stays Nothing until a derived class assigns it. It must be set before TaskList or
	''' CollectionVisible is read, because the query in TaskList runs over it.
	''' </summary>
	Private m_TaskViewModelList As List(Of TaskViewModel)

	''' <summary>
	'''   Text help text in the case of this menu
	''' </summary>
	Protected Friend Property HelpText() As String

	''' <summary>
	'''   Property that holds the count of the number of tasks (linked for example by key) in the tasklist.
	''' </summary>
	Public Property TaskCount() As Integer
		Get
			Return m_TaskCount
		End Get
		Set
			If (ChangePropertyValue(m_TaskCount, Value)) Then RaisePropertyChanged()
		End Set
	End Property

	Private m_TaskCount As Integer

	''' <summary>
	'''   Text based key (linking key in the parent derived view-model) must be held in a string
	'''   Temporary approach for Contact header pending outstanding need for values in an array
	'''   or similar object in order to build the filter from multiple strings
	''' </summary>
	Public Property LKFilter() As String
		Get
			Return m_LKFilter
		End Get
		Set
			If (ChangePropertyValue(m_LKFilter, Value)) Then RaisePropertyChanged()
		End Set
	End Property

	Private m_LKFilter As String

	''' <summary>
	''' Builds a new filtered and sorted list on every read, so changes to Visible or Label show
	''' only once TaskList is read again. Items are ordered by Label with the default string
	''' comparison.
	''' </summary>
	Public ReadOnly Property TaskList() As IEnumerable(Of TaskViewModel)
		Get
			'Filter the results
			Return (From x In Me.TaskViewModelList Where x.Visible Order By x.Label).ToList
		End Get
	End Property

	''' <summary>
	'''   Controls the visibility of the menu if more than zero data items exists.
	'''   Deliberately not INotifyPropertyChanged compatible - this value is always triggered
	'''   INotifyPropertyChanged when the Me.TaskList.Count property is updated.
	''' </summary>
	Public ReadOnly Property CollectionVisible() As Boolean
		Get
			' Reads TaskList, so every call refilters and resorts the whole list. The result is
			' False when no items are visible, even if TaskViewModelList holds hidden items.
			If Me.TaskList.Count = 0 Then
				Return False
			Else
				Return True
			End If

		End Get
	End Property

	''' <summary>
	'''   Property that stores the selected item in the collection.
	'''   When this property is set the item is immediately selected for processing.
	''' </summary>
	Public Property SelectedItem() As TaskViewModel
		Get
			Return m_SelectedItem
		End Get
		Set(ByVal Value As TaskViewModel)
			' Processing starts only when ChangePropertyValue reports a change. Setting Nothing
			' raises the notification but processes nothing.
			If ChangePropertyValue(m_SelectedItem, Value) Then
				' ProcessTaskAsync is not awaited. The setter returns before processing finishes
				' and never sees its exceptions.
				RaisePropertyChanged()
				'Process the task
				If SelectedItem IsNot Nothing Then ProcessTaskAsync(SelectedItem).Forget()
			End If
		End Set
	End Property

	Private m_SelectedItem As TaskViewModel

	''' <summary>
	'''   Flag indicating whether help should be shown in the UI using a popup.
	'''   This applies to all popups on the screen.
	'''   This is provided in response to a request to provide help on demand (i.e. the user taps on a question mark icon to get the help).
	'''   Unfortunately the coding work necessary to provide tooltip help (i.e. display it by default) is not available at this time.
	''' </summary>
	Public Overloads Property HelpPopupEnabled() As Boolean Implements IHelpPopup.HelpPopupEnabled
		Get
			Return m_HelpPopupEnabled
		End Get
		Set(ByVal value As Boolean)
			m_HelpPopupEnabled = value
		End Set
	End Property

	Private m_HelpPopupEnabled As Boolean

#End Region

#Region "Public Methods"

	''' <summary>
	'''   Returns ths text help to be displayed in the help popup.
	''' </summary>
	Public Function GetHelpText(ControlName As String) As String Implements IHelpPopup.GetHelpText

		Return Me.HelpText

	End Function

	''' <summary>
	'''   Refreshes the list.  Essentially just raises a property changed on task list.
	''' </summary>
	Public Sub RefreshList()
		'Ensure list is compatible with INotifyPropertyChanged - raise a change BEFORE updating the
		'collectionvisible property
		'This is necessary only if for some reason the task container is not updated on screen
		'following the query being run
		Me.RaisePropertyChanged("TaskList")
		Me.RaisePropertyChanged("CollectionVisible")
	End Sub

	Public Sub StartTaskGetList()

		' Only the first call after a stop starts the loop. The flag is set before the loop
		' starts, so the loop's first check sees True.
		If Not DoGetList Then
			DoGetList = True
			GetListGeneration += 1
			StartTaskGetListAsync().Forget()
		End If

	End Sub

	Public Sub StopTaskGetList()
		' The loop is not interrupted. It exits when it next checks the flag, which can take up to
		' 30 seconds plus the current fetch, and then calls ClearTaskCollection.
		Me.DoGetList = False
	End Sub

	''' <summary>
	'''   Clear the task collection.
	'''   This removes stale data from the form.
	'''   Typically you should call this method prior to refreshing or updating the tasklist.
	'''   Note: this method is broken for querying a narrow set and then a wider set of results.
	'''   As such this method should be overridden by descendant view model classes and no attempt made
	'''   to call it from here.
	''' </summary>
	Protected Friend Overridable Function ClearTaskCollection() As ServerReplyContext

		'Nothing to do in this base class.  Return empty object.
		Return New ServerReplyContext

	End Function

	''' <summary>
	'''   Look-up and return the list of menu items built into this list plus
	'''   those defined by the parent container.
	'''   Note that this method is called each time a new toolbar is loaded (when
	'''   the user taps on a tab for example), so there is no need to notify property
	'''   changed changes unless the list is changed.
	'''   Note: must not be called BuildToolBarList as this actually adds items to the list.
	''' </summary>
	''' <returns>List of toolbar items or an empty (not null) list if no toolbars defined.</returns>
	Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)

		Return Me.ToolBarItems

	End Function

#End Region

#Region "Asynchronous Public Methods"

	''' <summary>
	'''   Gets the task details from the device.
	''' </summary>
	''' <returns>
	'''   0 if successful, >0 for warning details, <0 for errors.
	'''   This then allows the calling routine to report the results of the operation.
	''' </returns>
	''' <exception cref="Exception">Invalid operation.  See inner exception for details.</exception>
	''' <remarks>
	'''   These values are not intended to be directly displayed to the user.
	'''   Instead a number identifying the message is returned to the calling routine. This should then look up the
	'''   request from the Server to see if a more user-friendly response can be defined in the X_ERROR_DETAILS table.
	''' </remarks>
	Public MustOverride Function GetTaskListAsync() As Task(Of ServerReplyContext) Implements ITaskViewModelCollection.GetTaskListAsync

	''' <summary>
	'''   Gets the number of outstanding tasks from the device.
	''' </summary>
	''' <returns>
	'''   0 if successful, >0 for warning details, <0 for errors.
	'''   This then allows the calling routine to report the results of the operation.
	''' </returns>
	''' <exception cref="Exception">Invalid operation.  See inner exception for details.</exception>
	''' <remarks>
	'''   These values are not intended to be directly displayed to the user.
	'''   Instead a number identifying the message is returned to the calling routine. This should then look up the
	'''   request from the Server to see if a more user-friendly response can be defined in the X_ERROR_DETAILS table.
	''' </remarks>
	Public MustOverride Function GetTaskCountAsync() As Task(Of ServerReplyContext) Implements ITaskViewModelCollection.GetTaskCountAsync

	''' <summary>
	'''   Generic function to handle the selection of a task.
	''' </summary>
	''' <param name="CommonTaskViewModel">View model containing the task.</param>
	Public MustOverride Function ProcessTaskAsync(ByVal CommonTaskViewModel As ITaskViewModel) As Task Implements ITaskViewModelCollection.ProcessTaskAsync

#End Region

#Region "Overrides"

	''' <summary>
	''' Can also be called directly. A failed reply clears DoGetList, which ends any running polling
	''' loop at its next check. The reply from GetTaskListAsync must not be Nothing.
	''' </summary>
	Public Async Function GetListAsync() As Task

		Dim ServerReplyContext As ServerReplyContext

		'Get the list of matching tasks from the Server
		ServerReplyContext = Await GetTaskListAsync()

		'There are no messages (or an error has occurred)
		If Not ServerReplyContext.Success Then
			Await XperiosViewModel.LogErrorAsync(ServerReplyContext.ErrorContext)
			'Stop retrieving messages
			Me.DoGetList = False
			Exit Function
		Else
			'Inform the UI that messages have been downloaded / modified
			Me.RefreshList()
		End If

	End Function

	''' <summary>
	'''   Generic function that initialises the task collection.  Should be called prior to any queries being sent to the device
	'''   to remove stale data from the tasklist collection.
	'''   Does not provide any function in the base collection view-model, it is provided to allow a higher level entity
	'''   such as the StartTaskLoadAsync to cycle through all task types.
	''' </summary>
	Protected Friend Overridable Async Function InitialiseTaskCollectionAsync() As Task(Of ServerReplyContext)

		Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext)

	End Function

	''' <summary>
	'''   Process the ProcessCommand call on the view-model class typically driven by a button press.
	''' </summary>
	Public Overrides Async Function ProcessCommandAsync(ByVal Param As Object) As Task(Of CommandReplyContext)

		Return Await Task.FromResult(Of CommandReplyContext)(New CommandReplyContext(False))

	End Function

	Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)

		Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext)

	End Function

#End Region

#Region "Private Functions"

	''' <summary>
	'''   Retrieves the list of tasks from the device every 30 seconds until it is stopped or an error occurs.
	''' </summary>
	Private Async Function StartTaskGetListAsync() As Task
		'05Dec12 Changed to simple loop in thread, else successive calls could
		'potentially saturate the thread pool.

		Dim SR As ServerReplyContext
		Dim Generation As Integer = Me.GetListGeneration

		'9Sep12 Moved from FormShow
		SR = Await Me.InitialiseTaskCollectionAsync()

		'An error has occurred
		If Not SR.Success Then
			' DoGetList is cleared on this path, so a later StartTaskGetList call starts again.
			Await XperiosViewModel.LogErrorAsync(SR.ErrorContext)
			If Generation = Me.GetListGeneration Then Me.DoGetList = False
			Exit Function
		End If

		' The first fetch runs at once. Later fetches start 30 seconds after the previous one
		' finished, so the period is 30 seconds plus the fetch time.
		Do While Me.DoGetList AndAlso Generation = Me.GetListGeneration
			Try
				Await Me.GetListAsync()
			Catch
				If Generation = Me.GetListGeneration Then Me.DoGetList = False
				Throw
			End Try

			' 30000 ms is 30 seconds. The delay cannot be cancelled, so a stop request waits it
			' out.
			Await Task.Delay(30000)  'Milliseconds
		Loop

		' Runs only after the loop ends, whether through StopTaskGetList or a failed fetch, unless
		' a newer loop has started, and not when initialisation fails. The returned
		' ServerReplyContext is ignored.
		If Generation = Me.GetListGeneration Then Me.ClearTaskCollection()

	End Function

#End Region

End Class
