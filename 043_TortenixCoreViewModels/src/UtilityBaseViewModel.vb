''' <summary>
''' Base of the V5 utility screens (data import): the utility's name, its current tab, and the
''' toolbar whose buttons go to ProcessCommand.
''' </summary>
Public MustInherit Class UtilityBaseViewModel
	Inherits CommonViewModel

	Public Property UtilityName As String
		Get
			Return m_UtilityName
		End Get
		Set(value As String)
			If ChangePropertyValue(m_UtilityName, value) Then RaisePropertyChanged("UtilityName")
		End Set
	End Property
	Private m_UtilityName As String = ""

	Public Property SelectedTabIndex As Integer
		Get
			Return m_SelectedTabIndex
		End Get
		Set(value As Integer)
			If ChangePropertyValue(m_SelectedTabIndex, value) Then RaisePropertyChanged("SelectedTabIndex")
		End Set
	End Property
	Private m_SelectedTabIndex As Integer

	Protected Overridable Sub DefineMenuToolBar()
		ToolBarItems.Clear()
	End Sub

	Protected Overridable Function ShowToolBarTool(ByVal ToolBarItemKey As String) As Boolean
		Return True
	End Function

	Public ReadOnly Property MenuBarButtonCommand As Object
		Get
			If m_MenuBarButtonCommand Is Nothing Then
				Dim Factory As ICommandFactory = DirectCast(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
				m_MenuBarButtonCommand = Factory.CreateCommandInstance(New Action(Of Object)(AddressOf MenuBarButtonCommandExecute), Function(a) Not ExecutingCommand)
			End If
			Return m_MenuBarButtonCommand
		End Get
	End Property
	Private m_MenuBarButtonCommand As Object

	Private Sub MenuBarButtonCommandExecute(ByVal Param As Object)
		If ExecutingCommand Then Exit Sub
		ExecutingCommand = True
		Dim CommandReply As CommandReplyContext = ProcessCommand(Param)
		If Not CommandReply.Success Then BaseViewModel.DisplayErrorMessage(CStr(Param), CommandReply.ErrorContext)
		ExecutingCommand = False
		RefreshToolBar()
	End Sub

	''' <summary>
	''' Handles the utility's toolbar keys; the base processes none.
	''' </summary>
	Public Overridable Function ProcessCommand(ByVal Param As Object) As CommandReplyContext
		Return New CommandReplyContext(False)
	End Function

End Class
