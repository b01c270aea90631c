''' <summary>
''' Base of the V5 dialog windows (IDialogWindowBaseViewModel): window name and icon, the exit and
''' save-and-close toolbar, drag and drop, help, and the close action that the view sets.
''' </summary>
Public MustInherit Class DialogWindowBaseViewModel
	Inherits CommonViewModel

	Implements IDialogWindowBaseViewModel, IHelpPopup

	Public Property DialogName As String Implements IDialogWindowBaseViewModel.DialogName
		Get
			Return m_DialogName
		End Get
		Set(value As String)
			If ChangePropertyValue(m_DialogName, value) Then RaisePropertyChanged("DialogName")
		End Set
	End Property
	Private m_DialogName As String = ""

	Public Property WindowIcon As String
		Get
			Return m_WindowIcon
		End Get
		Set(value As String)
			If ChangePropertyValue(m_WindowIcon, value) Then RaisePropertyChanged("WindowIcon")
		End Set
	End Property
	Private m_WindowIcon As String = ""

	''' <summary>
	''' Set by the view; closes the window.
	''' </summary>
	Public Property CloseAction As Action Implements IDialogWindowBaseViewModel.CloseAction

	Public Overrides Property Modified As Boolean Implements IDialogWindowBaseViewModel.Modified
		Get
			Return MyBase.Modified
		End Get
		Set(value As Boolean)
			MyBase.Modified = value
		End Set
	End Property

	Public Overrides Sub RefreshToolBar() Implements IDialogWindowBaseViewModel.RefreshToolBar
		MyBase.RefreshToolBar()
	End Sub

	''' <summary>
	''' Called by the view once the window has been shown.
	''' </summary>
	Public Overridable Sub ContentRendered() Implements IDialogWindowBaseViewModel.ContentRendered
	End Sub

	''' <summary>
	''' With changes, asks whether to save them first; -1 keeps the dialog open.
	''' </summary>
	Public Overridable Function OKToExit() As Boolean Implements IDialogWindowBaseViewModel.OKToExit
		If Modified Then
			Select Case BaseViewModel.Question("Exit Dialog", "Would you like to save changes?")
				Case -1
					Return False
				Case 1
					Return OKToSave()
			End Select
			Modified = False
		End If
		Return True
	End Function

	''' <summary>
	''' Override to check and save the dialog's changes; False keeps the dialog open.
	''' </summary>
	Protected Overridable Function OKToSave() As Boolean
		Return True
	End Function

#Region "Toolbar"
	Protected Overridable Sub DefineMenuToolBar()
		ToolBarItems.Clear()
		ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ExitWindow", .ToolBarToolTip = "Exit Window", .ToolBarItemVisibleAction = Function() ShowToolBarTool("ExitWindow")})
		ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "SaveAndCloseRecord", .ToolBarToolTip = "Save Changes and Exit", .ToolBarItemVisibleAction = Function() ShowToolBarTool("SaveAndCloseRecord")})
	End Sub

	Protected Overridable Function ShowToolBarTool(ByVal ToolBarItemKey As String) As Boolean
		Select Case ToolBarItemKey
			Case "SaveAndCloseRecord"
				Return Modified
			Case Else
				Return True
		End Select
	End Function

	Public ReadOnly Property MenuBarButtonCommand As Object Implements IDialogWindowBaseViewModel.MenuBarButtonCommand
		Get
			If m_MenuBarButtonCommand Is Nothing Then
				Dim Factory As ICommandFactory = DirectCast(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
				m_MenuBarButtonCommand = Factory.CreateCommandInstance(New Action(Of Object)(AddressOf MenuBarButtonCommandExecute), Function(a) Not ExecutingCommand)
			End If
			Return m_MenuBarButtonCommand
		End Get
	End Property
	Private m_MenuBarButtonCommand As Object

	Private Async Sub MenuBarButtonCommandExecute(ByVal Param As Object)
		If ExecutingCommand Then Exit Sub
		ExecutingCommand = True
		Dim CommandReply As CommandReplyContext = Await ProcessCommand(CStr(Param))
		If Not CommandReply.Success Then BaseViewModel.DisplayErrorMessage(CStr(Param), CommandReply.ErrorContext)
		ExecutingCommand = False
	End Sub

	''' <summary>
	''' Handles exit and save-and-close; any other key comes back with CommandProcessed False for
	''' the derived dialog.
	''' </summary>
	Protected Overridable Async Function ProcessCommand(ByVal Param As String) As Task(Of CommandReplyContext)
		Select Case Param
			Case "ExitWindow"
				If OKToExit() AndAlso CloseAction IsNot Nothing Then CloseAction.Invoke()
				Return New CommandReplyContext(True)
			Case "SaveAndCloseRecord"
				If OKToSave() Then
					Modified = False
					If CloseAction IsNot Nothing Then CloseAction.Invoke()
				End If
				Return New CommandReplyContext(True)
		End Select
		Return Await Task.FromResult(New CommandReplyContext(False))
	End Function
#End Region

#Region "Drag and Drop"
	Public Property AllowDrag As Boolean Implements IDragAndDropCollectionViewModel.AllowDrag
		Get
			Return m_AllowDrag
		End Get
		Set(value As Boolean)
			If ChangePropertyValue(m_AllowDrag, value) Then RaisePropertyChanged("AllowDrag")
		End Set
	End Property
	Private m_AllowDrag As Boolean

	Public Overridable ReadOnly Property DropItemDescription As String Implements IDragAndDropViewModel.DropItemDescription
		Get
			Return DialogName
		End Get
	End Property

	Public ReadOnly Property DropCommandCommand As Object Implements IDragAndDropCollectionViewModel.DropCommandCommand
		Get
			If m_DropCommandCommand Is Nothing Then
				Dim Factory As ICommandFactory = DirectCast(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
				m_DropCommandCommand = Factory.CreateCommandInstance(New Action(Of Object)(Sub(p) DropExecute(DirectCast(p, DropDetail))), New Func(Of Object, Boolean)(Function(p) DropCanExecute(DirectCast(p, DropDetail))))
			End If
			Return m_DropCommandCommand
		End Get
	End Property
	Private m_DropCommandCommand As Object

	Public Overridable Function DropCanExecute(ByVal DropDetail As DropDetail) As Boolean
		Return True
	End Function

	Public Overridable Sub DropExecute(ByVal DropDetail As DropDetail)
	End Sub

	''' <summary>
	''' The drop command's work (DropExecute), as the drag-and-drop interface calls it.
	''' </summary>
	Private Function IDragAndDropCollectionViewModel_DropExecuteAsync(DropDetail As DropDetail) As Task Implements IDragAndDropCollectionViewModel.DropExecuteAsync
		DropExecute(DropDetail)
		Return Task.CompletedTask
	End Function

	''' <summary>
	''' A dialog holds no record of its own to load.
	''' </summary>
	Private Function IDragAndDropCollectionViewModel_EnsureItemLoadedAsync() As Task(Of ServerReplyContext) Implements IDragAndDropCollectionViewModel.EnsureItemLoadedAsync
		Return Task.FromResult(New ServerReplyContext)
	End Function
#End Region

#Region "Help"
	Public Overridable Function GetHelpText(ByVal ControlName As String) As String Implements IHelpPopup.GetHelpText
		Return ""
	End Function

	Public Property HelpPopupEnabled As Boolean Implements IHelpPopup.HelpPopupEnabled
		Get
			Return m_HelpPopupEnabled
		End Get
		Set(ByVal value As Boolean)
			If ChangePropertyValue(m_HelpPopupEnabled, value) Then RaisePropertyChanged("HelpPopupEnabled")
		End Set
	End Property
	Private m_HelpPopupEnabled As Boolean = False
#End Region

End Class
