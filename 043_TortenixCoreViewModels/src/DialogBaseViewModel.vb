''' <summary>
''' Base for dialogs with exit, save-and-close, drop, text-changed and help handling. The view
''' must set CloseAction and SaveAction before the exit or save commands run.
''' </summary>
Public MustInherit Class DialogBaseViewModel
	Inherits UpdateableViewModel

	Implements IDialogBaseViewModel, IHelpPopup

	''' <summary>
	''' The owning view model so we can tell it to close us
	''' </summary>
	Public Property ParentContainerViewModel As IContainerViewModel Implements IDialogBaseViewModel.ParentContainerViewModel

	''' <summary>
	''' How we are going to handle errors on save
	''' </summary>
	Protected Enum DialogTypeEnum
		''' <summary>
		''' Just close after save and that's it
		''' </summary>
		CloseOnSave
		''' <summary>
		''' Allow the object to be altered and do not automatically close on save
		''' </summary>
		DontCloseOnSave
	End Enum

	''' <summary>
	''' Set the type of dialog when we are created
	''' </summary>
	''' <remarks>Default Place in the container view model</remarks>
	Protected Property DialogType As DialogTypeEnum = DialogTypeEnum.CloseOnSave

	''' <summary>
	''' The Dialog Name
	''' </summary>
	Public Property DialogName As String Implements IDialogBaseViewModel.DialogName
		Get
			Return m_DialogName
		End Get
		Set(value As String)
			m_DialogName = value
		End Set
	End Property
	''' <summary>
	''' This text shows until a derived dialog sets its own name.
	''' </summary>
	Private m_DialogName As String = "Set Property DialogName"

	''' <summary>
	''' ToolTip for popup
	''' </summary>
	Public ReadOnly Property Help_ToolTip As String
		Get
			Return "Click for help"
		End Get
	End Property

       Public ReadOnly Property MenuBarButtonCommand() As Object
           Get
               If m_MenuBarButtonCommand Is Nothing Then
                   Dim Factory As ICommandFactory = DirectCast(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
                   ' Created once on first read, using the factory resolved at that moment.
                   ' CanExecute ignores its argument.
                   m_MenuBarButtonCommand = Factory.CreateCommandInstance(New Action(Of Object)(AddressOf MenuBarButtonCommandExecute), Function(a) MenuBarButtonCommandCanExecute)
               End If
               Return m_MenuBarButtonCommand
           End Get
       End Property
       Private m_MenuBarButtonCommand As Object
	''' <summary>
	''' Blocks toolbar clicks while another command is still running.
	''' </summary>
	Private Function MenuBarButtonCommandCanExecute() As Boolean
		If ExecutingCommand Then Return False
		Return True
	End Function
	''' <summary>
	''' Are we are OK with exiting
	''' </summary>
	''' <remarks>Checks for modified and asks user for save or discard</remarks>
	Protected Overridable Function OKToExit() As Boolean
		If Modified Then
			' An answer of -1 cancels the exit. An answer of 1 saves first. Any other answer
			' discards the changes.
			Select Case BaseViewModel.Question("Exit Dialog", "Would you like to save changes?")
				Case -1
					Return False
				Case 1
					'We want to save changes
                       Dim Result As ServerReplyContext = OKToSave()
                       ' If validation fails, the errors are shown and the dialog stays open.
                       If Result.Success Then
                           ' Saving goes through SaveAction, as Save-and-close does; the dialog
                           ' then closes.
                           SaveAction.Invoke()
                           Return True
                       End If
                       BaseViewModel.DisplayErrorMessage("OK to Exit", Result.ErrorContext)
                       Return False
                   Case Else
					'Do nothing we will discard changes below
               End Select
			' Discarding clears Modified, so later checks no longer see unsaved changes.
			Modified = False
		End If
		Return True
	End Function

	''' <summary>
	''' Are we OK with exiting - same as Protected Overridable Function OKToExit
	''' </summary>
	''' <remarks>Only in Interface for access by Main Window</remarks>
	Private Function OKToExitExt() As Boolean Implements IDialogBaseViewModel.OKToExit
		' Exposed only through the interface so the main window can ask before closing.
		Return OKToExit()
	End Function

	Public Property AllowDrag() As Boolean
		Get
			Return m_AllowDrag
		End Get
		Set(ByVal value As Boolean)
			If MyBase.ChangePropertyValue(Of Boolean)(m_AllowDrag, value) Then
				RaisePropertyChanged("AllowDrag")
			End If
		End Set
	End Property
	Private m_AllowDrag As Boolean

	''' <summary>
	''' Command to Handle Drop Operation
	''' </summary>
	Public ReadOnly Property DropCommandCommand As Object
		Get
			If m_DropCommandCommand Is Nothing Then
                   Dim Factory As ICommandFactory = DirectCast(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
				m_DropCommandCommand = Factory.CreateCommandInstance(New Action(Of Object)(AddressOf DropCommandCommandExecute), New Func(Of Object, Boolean)(AddressOf DropCommandCommandCanExecute))
			End If
			Return m_DropCommandCommand
		End Get
	End Property
	Private m_DropCommandCommand As Object
	Private Function DropCommandCommandCanExecute(ByVal Param As Object) As Boolean
		' Param must be a DropDetail or Nothing, otherwise DirectCast throws.
		Return DropCanExecute(DirectCast(Param, DropDetail))
	End Function
	Private Sub DropCommandCommandExecute(ByVal Param As Object)
		DropExecute(DirectCast(Param, DropDetail))
	End Sub

	''' <summary>
	''' Override in derrived classes to be able to drag and drop
	''' </summary>
	Public Overridable Function DropCanExecute(ByVal DropDetail As DropDetail) As Boolean
		' By default every drop is accepted, and DropExecute does nothing.
		Return True
	End Function

	''' <summary>
	''' Override in derrived classes to be able to drag and drop
	''' </summary>
	Public Overridable Sub DropExecute(ByVal DropDetail As DropDetail)
		'Can Override in child view model
	End Sub

#Region "Text Changed Events"

	''' <summary>
	''' Command to handle a changing text event
	''' </summary>
	Public ReadOnly Property TextChangedCommand As Object
		Get
			If m_TextChangedCommand Is Nothing Then
                   Dim Factory As ICommandFactory = DirectCast(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
				' Any change reported through this command marks the dialog modified. No check
				' is made on the parameter.
				m_TextChangedCommand = Factory.CreateTextChangedCommandInstance(New Action(Of Object)(AddressOf TextChangedCommandExecute), New Func(Of Object, Boolean)(AddressOf TextChangedCommandCanExecute))
			End If
			Return m_TextChangedCommand
		End Get
	End Property
	Private m_TextChangedCommand As Object

       ''' <summary>
       ''' Link to a closeaction event in a child view
       ''' </summary>
       Public Property CloseAction As Action
           Get
               Return m_CloseAction
           End Get
           Set
               m_CloseAction = Value
           End Set
       End Property
       Private m_CloseAction As Action

       ''' <summary>
       ''' Link to a save action event in a child view
       ''' </summary>
       Public Property SaveAction As Action
           Get
               Return m_SaveAction
           End Get
           Set
               m_SaveAction = Value
           End Set
       End Property
       Private m_SaveAction As Action

	''' <summary>
	''' Process a text changed event from any control
	''' </summary>
	''' <remarks>This is typically called when a text box has changed - it could be used for other changed controls as well</remarks> 
	Public Sub TextChangedCommandExecute(ByVal parameter As Object)
		Modified = True
	End Sub
	Public Function TextChangedCommandCanExecute(ByVal parameter As Object) As Boolean
		Return True
	End Function
#End Region

#Region "Dialog ToolBar"
	''' <summary>
	''' Unfortunately a no worker, just adds placeholder for derrived classes
	''' </summary>
	Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
		' Clearing first means that calling this again does not duplicate buttons. The keys
		' must match those in ShowToolBarTool and MenuBarButtonCommandExecute.
		ToolBarItems.Clear()
		'Add default exit item
           ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ExitWindow", .ToolBarToolTip = "Exit Window", .ToolBarItemVisibleAction = Function() ShowToolBarTool("ExitWindow")})
           ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "SaveAndCloseRecord", .ToolBarToolTip = "Save Changes and Exit", .ToolBarItemVisibleAction = Function() ShowToolBarTool("SaveAndCloseRecord")})
		Return ToolBarItems
       End Function
	''' <summary>
	''' Exit is always shown so the user has a way out. Save-and-close is shown only when there
	''' are changes. Unknown keys are shown.
	''' </summary>
	Protected Overridable Function ShowToolBarTool(ByVal ToolBarItemKey As String) As Boolean
		'Default we always want a way out of the dialog
		Select Case ToolBarItemKey
			Case "ExitWindow"
				Return True
			Case "SaveAndCloseRecord"
				If Modified Then Return True
				Return False
			Case Else
				Return True
		End Select
	End Function
#End Region

#Region "Help"
	''' <summary>
	''' Override to implement help in the viewmodel
	''' </summary>
	Public Overridable Function GetHelpText(ByVal ControlName As String) As String Implements IHelpPopup.GetHelpText
		Return ""
	End Function

	Public Property HelpPopupEnabled As Boolean Implements IHelpPopup.HelpPopupEnabled
		Get
			Return m_HelpPopupEnabled
		End Get
		Set(ByVal value As Boolean)
			If MyBase.ChangePropertyValue(Of Boolean)(m_HelpPopupEnabled, value) Then
				RaisePropertyChanged("HelpPopupEnabled")
			End If
		End Set
	End Property
	Private m_HelpPopupEnabled As Boolean = False
#End Region

	Private Async Sub MenuBarButtonCommandExecute(ByVal Param As String)
		'=======================================================================
		' This code should be put at the start of every Menu command so that
		' we only action the command if we are not currently actioning a previous Command	
		'=======================================================================
		If ExecutingCommand Then Exit Sub
		' Blocks repeat clicks until the whole command finishes, including the awaited
		' ProcessCommand.
		ExecutingCommand = True
		
		'=======================================================================
		' Execute the commands
		'=======================================================================
		Dim CommandReply As CommandReplyContext
		Select Case Param
			Case "ExitWindow"
				'Only remove the dialog if user says so
				If OKToExit() Then CloseAction.Invoke()
			Case "SaveAndCloseRecord"
				' With no changes, save-and-close does nothing, and the dialog stays open.
				If Modified Then
					Dim Result As ServerReplyContext = OKToSave()
                       If Result.Success Then
                           ' SaveAction runs only after OKToSave succeeds. Closing the dialog is
                           ' left to SaveAction.
                           SaveAction.Invoke()
                       Else
						BaseViewModel.DisplayErrorMessage("Save", Result.ErrorContext)
					End If
				End If
			Case "Help"
				BaseViewModel.DisplayMessage("Help", "Help System not implemented yet")
			Case Else
				'Allow derrived code to handle custom tool bar commands
				CommandReply = Await ProcessCommand(Param)
				If Not CommandReply.Success Then BaseViewModel.DisplayErrorMessage(Param, CommandReply.ErrorContext)

		End Select
		
		'=======================================================================
		' This code needs to be at the end of every Menu command
		'=======================================================================
		ExecutingCommand = False
	
	End Sub


	''' <summary>
	''' This will be called by the default processing from menubarbuttoncommand
	''' </summary>
	''' <remarks>Must be called from the UI to avoid thread on multi threading the UI</remarks> 
	'Do not overload: Called from the UI thread if needed
	Protected Overridable Async Function ProcessCommand(ByVal Param As Object) As Task(Of CommandReplyContext)
		'Need to fire and forget so we can update the UI
		Return Await Task.Run(Function() New CommandReplyContext(False))
	End Function
End Class
