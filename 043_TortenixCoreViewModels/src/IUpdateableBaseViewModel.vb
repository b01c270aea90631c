' Adds editing behaviour to IBaseViewModel: a toolbar definition, command processing, data save
' and initial load, exit and save checks, and a view mode with a change hook. ShowToolBarTool
' returns a nullable Boolean, so it can give no answer as well as yes or no. PropertyModified is
' generic over the property's type, receives the old value, and marks the model modified unless
' SetModified is False.
Imports System.Collections.Generic
Imports System.Threading.Tasks

Partial Public Interface IUpdateableBaseViewModel
  Inherits IBaseViewModel

  Function DefineMenuToolBar() As List(Of ToolBarItem)
  Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
  Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
  Function SaveDataAsync() As Task(Of ServerReplyContext)
  Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
  Function OKToExitAsync() As Task(Of Boolean)
  Function OKToSaveAsync() As Task(Of ServerReplyContext)
  Function UpdateRequiredAsync() As Task(Of Boolean)
  Sub ViewModeChanged()
  Property ViewMode As TortenixCoreEnums.ViewModeEnum
  Property DialogHeader_Visible As Boolean
  Property DialogName As String
  Property IconPath As String
  Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
  Event PropertyValueChanged(Sender As Object, e As PropertyValueChangedEventArgs)

End Interface
