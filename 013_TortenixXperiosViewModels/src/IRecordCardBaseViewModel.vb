' Declares a record card: a view model bound to one record ID, with its menu item, lookup view
' model, tab visibility and icon colour. It also carries the add, undo, delete and restore
' actions. Items are fetched through GetItemAsync, EnsureItemLoadedAsync, GetLookupItemAsync and
' LoadLinkedTablesAsync, and window messages are handled asynchronously.
Imports Tortenix.Xperios.Core

Public Interface IRecordCardBaseViewModel
    Inherits IUpdateableViewModel


    Property MenuItem As MenuItem
    ReadOnly Property MenuBarButtonCommand As Object
    Property ID As Guid
    Property LKViewModel As ILKBaseViewModel
    ReadOnly Property Archive As Boolean
    ReadOnly Property TabVisible As Boolean
    ReadOnly Property TabIconColour As TortenixCoreEnums.StandardColoursEnum
    ReadOnly Property ExtractableViewModel As IBaseViewModel
    ReadOnly Property DisplayName As String

    Sub DefineInitialMenu(MenuItem As MenuItem)
    Sub DefineDependantViewModels()
    Function GetTabVisible(param As Object) As Boolean
    Function GetTabIconColour(parameter As Object) As TortenixCoreEnums.StandardColoursEnum
    Sub RecordCardViewModelInitialise(vmLK As ILKBaseViewModel, MenuItem As MenuItem)
    Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
    Function LoadLookupsAsync() As Task(Of Boolean)
    ''' <summary>
    ''' AddAsync answers with a Boolean, while undo, delete and restore return a ServerReplyContext.
    ''' </summary>
    Function AddAsync() As Task(Of Boolean)
    Function UndoAsync() As Task(Of ServerReplyContext)
    Function DeleteAsync(RecordCardDsc As String, Optional AskConfirmation As Boolean = True) As Task(Of ServerReplyContext)
    Function RestoreAsync() As Task(Of ServerReplyContext)

    Sub Refresh(ID As Guid)
    Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
    Sub SetRecordID(ID As Guid)
    Property IncludeDependantsMask As Integer
    ''' <summary>
    ''' The two overloads differ by whether an ID is passed; both take IncludeDependantsMask
    ''' defaulting to 0, beside the settable property of the same name.
    ''' </summary>
    Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Function GetLookupItemAsync() As Task(Of ServerReplyContext)
    Function ProcessWindowMessageAsync(WindowMessage As WindowMessage) As Task
    Sub Display()
    Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
    Function LoadSelectedRecordCardAsync() As Task(Of ServerReplyContext)
End Interface
