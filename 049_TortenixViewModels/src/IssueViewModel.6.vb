Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class IssueViewModel
  Inherits ListModifyItemBaseViewModel

  ''' <summary>
  ''' Each step runs only if the previous one succeeded, so the first failing reply is returned
  ''' and the later steps are skipped.
  ''' </summary>
  Public Overrides Async Function Save() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
    Dim result As ServerReplyContext = OKToSave()

    If result.Success Then
      result = Await BeforeUpdateUserCode()
    End If

    If result.Success Then
      Dim IssueProxy As New IssueProxy
      result = Await IssueProxy.UpdateIssueAsync(ItemModel, False)
      If result.Success Then
        result = Await AfterUpdateUserCode()
      End If
      If result.Success Then
        ' Modified is cleared only after the update and the after-update hook have both
        ' succeeded.
        Modified = False
        ' The result of the summary update is not merged into the reply returned to the caller.
        Await UpdateLKData(IssueProxy)
      End If
    End If

    Return result
  End Function
  Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
    ' Now, what should this actually do? Should it only determine that it is not already loaded, perhaps it only loads an existing loaded model? 
    ' This is a design choice. So a design choice of "Yes do special case stuff" is allowed to exist.
    Me.IncludeDependantsMask = IncludeDependantsMask

    If UpdateRequired() Then
      ' Lookups are loaded here only when there is no parent collection.
      If ParentCollection Is Nothing Then
        Dim blah = LookupsLoaded
        LookupsLoaded = Await LoadLookups()
      End If

      BeforeGetItem()

      Dim IssueProxy As New IssueProxy
      Dim result2 As ServerModelReplyContext(Of IssueModel) = Await IssueProxy.GetIssueAsync(ID, False)

      If result2.Success = True Then
        ' A successful reply with no model is turned into a failed reply with a not-found
        ' message.
        If result2.Model Is Nothing Then
          result2.ResultInformation = ""
          result2.Success = False
          result2.ErrorContext = New Tortenix.Xperios.Core.ErrorContext(
                    String.Format("Issue with ID {0} not found", ID), "", "")
          Return result2.ToServerReplyContext
        Else
          'copy across the properties as the model in this viewmodel is always the same instance
          ItemModel = result2.Model
          LoadLinkedTables()

          AfterGetItem()

          ' An empty property name signals that every property has changed.
          RaisePropertyChanged("")
          ' This is cleared last, so property changes made by the hooks do not leave the freshly
          ' loaded issue marked as modified.
          Modified = False
        End If
      End If

      Return result2.ToServerReplyContext
    Else
      ' When no update is required, nothing is loaded and a default reply is returned.
      Return New ServerReplyContext
    End If

  End Function


  Public Async Function UpdateLKData(ByVal IssueProxy As IssueProxy) As Task
    'update the LK data
    If Me.ItemModel.WasAddedOrModified() Then
      Dim ls As New syncIssueModel
      ls.IssueID = Me.IssueID
      ls.IssueSummary = Me.IssueSummary
      ls.IssueNo = Me.IssueNo
      ls.CustomerID = Me.CustomerID
      ls.RaisedByZendevioID = Me.RaisedByZendevioID
      ls.RaisedByName = Me.RaisedByName
      ls.IssueDateTime = Me.IssueDateTime
      ls.LastUpdateDateTime = Me.LastUpdateDateTime
      ls.IssueStatus = Me.IssueStatus
      ls.IssueSeverity = Me.IssueSeverity
      ls.IssueClassification = Me.IssueClassification
      ls.IssueTeam = Me.IssueTeam
      ls.IssueArea = Me.IssueArea
      ls.ResolvedDate = Me.ResolvedDate
      ls.AllocatedToZendevioID = Me.AllocatedToZendevioID
      ls.Rating = Me.Rating
      ls.Archive = Me.Archive

      Await IssueProxy.UpdateIssueToSyncAsync(True, ls, False)
    ElseIf Me.ItemModel.WasDeleted Then
      Await IssueProxy.DeleteIssueToSyncAsync(True, Me.IssueID, False)
    End If
  End Function

End Class
