Imports System.Collections.ObjectModel
''' <summary>
''' What CommonViewModel offers the V5 view models that work through it: the modified flag, the
''' model behind the view model, its object state and the tool bar.
''' </summary>
Public Interface ICommonViewModel
  Property Modified As Boolean
  Property ObjectStateDsc As String
  Property ItemModelBase As IBaseModel
  Property ObjectState As DataEnums.ObjectStateEnum
  Property ToolBarItems As ObservableCollection(Of ToolBarItem)
  Sub RefreshToolBar()
End Interface
