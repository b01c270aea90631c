' Fetches issues from the server filtered by one severity, team, raiser or status value and makes
' each returned model a child view model of this collection. Each public method queries a new
' IssueProxy, passes the reply to LoadListAsync, then loads lookups unless this is a dependency
' view model. The raw reply is returned so callers can check success.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class IssueViewModelCollection


#Region "MODEL COLLECTIONS : GET ITEMS BY TARGET"

  ''' <summary>
  ''' ClearList defaults to False, so repeated calls append to VmList unless the caller asks for a
  ''' clear; the value is always passed on, so LoadListAsync's own default of True never applies
  ''' here.
  ''' </summary>
  Public Async Function GetItemsByIssueSeverityAsync(IssueSeverity As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of IssueModel))

    Dim ServerReply As ServerModelListReplyContext(Of IssueModel) = Await New IssueProxy(UseMaster, False).GetIssueModelListByIssueSeverityAsync(IssueSeverity)
    Await LoadListAsync(ServerReply, ClearList)
    ' Runs even when the server call failed, so LookupsLoaded is refreshed with no items loaded.
    If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()
    Return ServerReply

  End Function

  Public Async Function GetItemsByIssueTeamAsync(IssueTeam As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of IssueModel))

    Dim ServerReply As ServerModelListReplyContext(Of IssueModel) = Await New IssueProxy(UseMaster, False).GetIssueModelListByIssueTeamAsync(IssueTeam)
    Await LoadListAsync(ServerReply, ClearList)
    If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()
    Return ServerReply

  End Function

  Public Async Function GetItemsByRaisedByZendevioIDAsync(RaisedByZendevioID As Guid?, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of IssueModel))

    Dim ServerReply As ServerModelListReplyContext(Of IssueModel) = Await New IssueProxy(UseMaster, False).GetIssueModelListByRaisedByZendevioIDAsync(RaisedByZendevioID)
    Await LoadListAsync(ServerReply, ClearList)
    If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()
    Return ServerReply

  End Function

  Public Async Function GetItemsByIssueStatusAsync(IssueStatus As String, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of IssueModel))

    Dim ServerReply As ServerModelListReplyContext(Of IssueModel) = Await New IssueProxy(UseMaster, False).GetIssueModelListByIssueStatusAsync(IssueStatus)
    Await LoadListAsync(ServerReply, ClearList)
    If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()
    Return ServerReply

  End Function

#End Region

#Region "SETUP CHILD VIEW MODELS"

  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of IssueModel), Optional ClearList As Boolean = True) As Task

    ' A failed reply leaves the list uncleared and raises no change events.
    If ServerReply.Success Then

      'Clear the list
      If ClearList Then VmList.Clear()

      'Setup the child view models
      For Each Item As IssueModel In ServerReply.ModelList
        ' Each child is given this collection as its first argument and is not stored by this
        ' method; children initialise one at a time in reply order.
        Await New IssueViewModel(Me, True, Item, Nothing, False).InitialiseDataloadAsync
      Next

      'Raise Change Events
      RaisePropertyChanged("VmList")
      RaisePropertyChanged("VmFilteredList")

    End If

  End Function

#End Region

End Class
