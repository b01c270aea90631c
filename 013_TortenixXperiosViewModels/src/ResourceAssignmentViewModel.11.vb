' Loads a single resource assignment from the server into the view model and saves its edits back
' through ResourceAssignmentProxy. Loading stores the mask, checks whether an update is required,
' loads lookups, fetches the model, then runs the linked-table and after-load hooks. Saving runs
' the before-update hook, the proxy update and the after-update hook in sequence.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client
Partial Public Class ResourceAssignmentViewModel
  Inherits ListModifyItemBaseViewModel

#Region "Data methods for loading and unloading the data or refreshing it"

  Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    ' Delegates to the ID overload, using the ResourceAssignment property as the ID.
    Return Await GetItemAsync(ResourceAssignment, IncludeDependantsMask)
  End Function

  Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Dim ret As ServerModelReplyContext(Of ResourceAssignmentModel)
    Me.IncludeDependantsMask = IncludeDependantsMask

    ' When no update is required, a new reply is returned and nothing is fetched.
    If Await UpdateRequiredAsync() = False Then
      Return New ServerReplyContext
    End If
    ' Lookups are loaded here only when there is no parent collection.
    If ParentCollection Is Nothing Then
      LookupsLoaded = Await LoadLookupsAsync()
    End If
    BeforeGetItem()
    ret = Await (New ResourceAssignmentProxy(UseMaster, False)).GetResourceAssignmentModelAsync(ID)
    If ret.Success Then
      ' The server can report success with no model, so that case is turned into a failed reply
      ' with a not-found error.
      If ret.Model Is Nothing Then
        ret.ResultInformation = ""
        ret.Success = False
        ret.ErrorContext = New ErrorContext($"ResourceAssignment with ID {ID} not found", "", "")
        Return ret.ToServerReplyContext
      End If
      ItemModel = ret.Model
      Dim lrtn As ServerReplyContext = Await LoadLinkedTablesAsync()
      Dim rtn = Await AfterGetItemAsync()
      ' Cleared last, so the freshly loaded item does not count as edited.
      Modified = False
    End If
    Return ret.ToServerReplyContext
  End Function

  Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
    Return Await Task.FromResult(New ServerReplyContext)
  End Function

  Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
    Return Await Task.FromResult(New ServerReplyContext)
  End Function

#End Region

#Region "Save/update data methods"

  Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
    Dim ret As ServerReplyContext

    ret = Await BeforeUpdateUserCodeAsync()
    If ret.Success Then
      ' The same proxy is reused for UpdateLKDataAsync after a successful save.
      Dim proxy As New ResourceAssignmentProxy(UseMaster, False)
      ret = Await proxy.UpdateResourceAssignmentModelAsync(ItemModel)
      ' Each later step runs only if the previous one succeeded, and the first failing reply is
      ' the one returned.
      If ret.Success Then
        ret = Await AfterUpdateUserCodeAsync()
      End If
      If ret.Success Then
        'Set the flag to indicate that an update has not been done since the changes were last applied
        Modified = False

        Await UpdateLKDataAsync(proxy)
      End If
    End If
    Return ret
  End Function

#End Region

End Class
