' Defines the contract for an editable view model: view mode and dialog display state, a toolbar
' definition, and async command, load and save calls. It also has async exit, save and update
' checks and change-tracking hooks that raise PropertyValueChanged.
Imports Tortenix.Xperios.Core
Imports System.Threading.Tasks

Public Interface IUpdateableBaseViewModel
    Inherits IBaseViewModel

	Property ViewMode As TortenixCoreEnums.ViewModeEnum

	Property DialogHeader_Visible As Boolean
	Property DialogName As String
	Property IconPath As String
	Property IsDragMouseOver As Boolean

	Function DefineMenuToolBar() As List(Of ToolBarItem)
	''' <summary>
	''' Returns Nullable(Of Boolean), so Nothing is a third answer distinct from False and callers
	''' must handle it separately.
	''' </summary>
	Function ShowToolBarTool(ToolBarItemKey As String) As Nullable(Of Boolean)

	Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
	Function SaveDataAsync() As Task(Of ServerReplyContext)
	Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)

	Function OKToExitAsync() As Task(Of Boolean)
	Function OKToSaveAsync() As Task(Of ServerReplyContext)
	Function UpdateRequiredAsync() As Task(Of Boolean)

	''' <summary>
	''' Two separate hooks let an implementation split its response to a view-mode change into two
	''' steps; the interface itself fixes no call order.
	''' </summary>
	Sub ViewModeChanged()
	Sub AfterViewModeChanged()

	''' <summary>
	''' OldValue is typed by P, so callers pass the previous value with its own type; SetModified
	''' defaults to True, so callers must pass False to record a change without marking it as
	''' modified.
	''' </summary>
	Sub PropertyModified(Of P)(PropertyName As String,
														OldValue As P,
														Optional SetModified As Boolean = True)

	Event PropertyValueChanged(Sender As Object, e As PropertyValueChangedEventArgs)
End Interface
