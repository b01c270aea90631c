' Defines a record card view model that extends IUpdateableViewModel. It adds a menu item, a
' record ID, an attached ILKBaseViewModel and links to parent container, updateable and extract
' view models. Loading, adding, undo, delete, restore and linked-table operations are
' asynchronous, and most return a ServerReplyContext for the caller to inspect.
' IncludeDependantsMask is both a settable property and an optional argument to GetItemAsync.
Imports System.Threading.Tasks

Partial Public Interface IRecordCardBaseViewModel
  Inherits IUpdateableViewModel
  Property MenuItem As MenuItem
  ReadOnly Property MenuBarButtonCommand As Object
  Property ID As Guid
  Property LKViewModel As ILKBaseViewModel
  ReadOnly Property Archive As Boolean
  ReadOnly Property TabVisible As Boolean
  ReadOnly Property TabIconColour As TortenixCoreEnums.StandardColoursEnum
  ReadOnly Property ExtractableViewModel As IBaseViewModel
  Sub DefineInitialMenu(MenuItem As MenuItem)
  Sub DefineDependantViewModels()
  Function GetTabVisible(param As Object) As Boolean
  Function GetTabIconColour(parameter As Object) As TortenixCoreEnums.StandardColoursEnum
  Sub RecordCardViewModelCreate(vmLK As ILKBaseViewModel, MenuItem As MenuItem)
  Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
  Function LoadLookupsAsync() As Task(Of Boolean)
  Function AddAsync() As Task(Of Boolean)
  Function UndoAsync() As Task(Of ServerReplyContext)
  ''' <summary>
  ''' AskConfirmation defaults to True, so callers get a confirmation prompt unless they pass False.
  ''' </summary>
  Function DeleteAsync(RecordCardDsc As String, Optional AskConfirmation As Boolean = True) As Task(Of ServerReplyContext)
  Function RestoreAsync() As Task(Of ServerReplyContext)
  Sub Refresh(ID As Guid)
  Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
  Sub SetRecordID(ID As Guid)
  Property IncludeDependantsMask As Integer
  Property ParentContainerViewModel As IContainerViewModel
  Property ParentUpdateableViewModel As IUpdateableViewModel
  Property ParentViewModel As ViewModels.IUpdateableViewModel
  ''' <summary>
  ''' One overload takes the record ID and the other takes none; both default the dependants mask to
  ''' 0.
  ''' </summary>
  Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
  Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
  Function GetLookupItemAsync() As Task(Of ServerReplyContext)
  Function ProcessWindowMessageAsync(WindowMessage As WindowMessage) As Task
  Sub Display()
  Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
  Function LoadSelectedRecordCardAsync() As Task(Of ServerReplyContext)

End Interface
