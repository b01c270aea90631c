' Extends a list item with loading one record by ID, optionally with dependants chosen by a mask,
' and with hooks around that load and around updates, each async hook reporting through a
' ServerReplyContext. Lookups are set up, loaded and applied through their own members.
Imports System.Threading.Tasks

Partial Public Interface IListModifyItemBaseViewModel
  Inherits IListItemBaseViewModel


  ''' <summary>
  ''' IncludeDependantsMask defaults to Nothing, which for an Integer is 0.
  ''' </summary>
  Function GetItemAsync(ByVal ID As System.Guid, Optional ByVal IncludeDependantsMask As Integer = Nothing) As Task(Of ServerReplyContext)
  Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = Nothing) As Task(Of ServerReplyContext)

  Property LKViewModel As ILKBaseViewModel
  Property ID As Guid

  Sub BeforeGetItem()
  Function AfterGetItemAsync() As Task(Of ServerReplyContext)
  Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)


  Function SetLookupValues() As Boolean

  Function LoadLookupsAsync() As Task(Of Boolean)
  Sub InitLookupViewModel()

  Sub SetCalculatedLookupValues(ByVal ColumnList As String, ByVal LKBaseViewModel As Object)

  Function AfterUpdateUserCodeAsync() As Task(Of ServerReplyContext)
  Function AfterUpdateProcessUserCodeAsync() As Task(Of ServerReplyContext)
  Function BeforeUpdateUserCodeAsync() As Task(Of ServerReplyContext)
  Function BeforeUpdateProcessUserCodeAsync() As Task(Of ServerReplyContext)
End Interface
