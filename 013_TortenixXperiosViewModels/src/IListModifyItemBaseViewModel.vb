' Extends the list item contract with item loading and update hooks: fetching by ID or for the
' current record, a lookup view model, Before/After steps around loading, lookup loading and
' setting, and Before/After user-code steps around updates.
Imports System.Net.Http.Headers
Imports Tortenix.Xperios.Core

Public Interface IListModifyItemBaseViewModel
    Inherits IListItemBaseViewModel


    Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    ''' <summary>
    ''' IncludeDependantsMask defaults to 0 in both overloads.
    ''' </summary>
    Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Property LKViewModel As ILKBaseViewModel
    Sub BeforeGetItem()
    Function AfterGetItemAsync() As Task(Of ServerReplyContext)
    Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
    Function SetLookupValues() As Boolean
    Function LoadLookupsAsync() As Task(Of Boolean)
    Sub InitLookupViewModel()
    ''' <summary>
    ''' The lookup view model is typed Object here, unlike the LKViewModel property.
    ''' </summary>
    Sub SetCalculatedLookupValues(ColumnList As String, LKBaseViewModel As Object)
    Function AfterUpdateUserCodeAsync() As Task(Of ServerReplyContext)
    Function AfterUpdateProcessUserCodeAsync() As Task(Of ServerReplyContext)
    Function BeforeUpdateUserCodeAsync() As Task(Of ServerReplyContext)
    Function BeforeUpdateProcessUserCodeAsync() As Task(Of ServerReplyContext)
End Interface
