' Extends IUpdateableBaseViewModel with the state of an editable item: its model, toolbar items,
' focus, tab index and a busy indicator with stage and progress values. A set of Is... predicates
' reports the item's added, modified, deleted or unchanged state, alone or in combinations. The
' interface also declares a close action, undo confirmation and a hook for child view model
' changes.
Imports System.Collections.Generic
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels.TortenixCoreEnums

Partial Public Interface IUpdateableViewModel
  Inherits IUpdateableBaseViewModel

  Property UseMaster As Boolean
  Property IsAnonymous As Boolean
  Property ItemModelBase As IBaseModel
  Property IsPopout As Boolean
  Sub RefreshToolBar(Optional ForceRefresh As Boolean = False)
  Property ToolBarItems As List(Of ToolBarItem)
  ReadOnly Property ToolBarItemsEnumerable As IEnumerable(Of ToolBarItem)
  Sub ModifiedChanged()
  Property UpdateInProgress As Boolean
  Property ItemTypeDsc As String
  Property FocusedControl As String
  Property BusyIndeterminate As Boolean
  Property UpdateStages As Double
  Property UpdateProgress As Double
  Property BusyContent As String
  Property CloseAction As Action
  ''' <summary>
  ''' Each combined predicate, such as IsAddedOrModified, is declared separately rather than built
  ''' from the single-state ones.
  ''' </summary>
  Function IsModified() As Boolean
  Function IsUnchanged() As Boolean
  Function IsNotUnchanged() As Boolean
  Function IsAdded() As Boolean
  Function IsAddedOrModified() As Boolean
  Function IsAddedOrModifiedOrDeleted() As Boolean
  Function IsModifiedOrDeleted() As Boolean
  Function IsAddedOrDeleted() As Boolean
  Function IsUnchangedAddedOrModified() As Boolean
  Function IsDeleted() As Boolean
  Property SelectedTabIndex As Integer
  Property FocusedViewModel As IUpdateableViewModel
  ''' <summary>
  ''' Defaults to the text "Updating" with 0 stages; EndScreenUpdate is its counterpart.
  ''' </summary>
  Sub StartScreenUpdate(Optional BusyContent As String = "Updating", Optional UpdateStages As Integer = 0)
  Sub EndScreenUpdate()
  Function ConfirmUndo() As Boolean
  Sub ChildViewModelChanged(ChildViewModel As IUpdateableViewModel)
  Sub ClearDetails()

End Interface
