' Saves a group evidence item through a proxy in a fixed order: the before-update hook, the proxy
' update, then the after-update hook. On success it clears the modified flag and mirrors the
' change to a sync store, ignoring that call's outcome. Loading lookups only sets the loaded flag.
' The URI property returns a cached value if there is one; otherwise it picks a result by media
' type.
Option Strict Off

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class GroupEvidenceViewModel
  Inherits ListModifyItemBaseViewModel

#Region "iURI interface & it's implementation"

#End Region

#Region "Data Methods"

  ''' <summary>
  ''' Each step runs only if the previous reply succeeded, and the first failed reply is returned as
  ''' is. On failure, Modified stays set and the sync update is skipped.
  ''' </summary>
  Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

    'Ensure group member id has model
    Dim wResult As ServerReplyContext = Await Me.BeforeUpdateUserCodeAsync()

    If wResult.Success Then
      'Save the document model
      Dim wGroupEvidenceProxy As New GroupEvidenceProxy(Me.UseMaster, False)

      wResult = Await wGroupEvidenceProxy.UpdateGroupEvidenceModelAsync(Me.ItemModel)

      If wResult.Success Then
        wResult = Await Me.AfterUpdateUserCodeAsync()
      End If

      ' The same proxy instance used for the main update is passed on for the sync update.
      If wResult.Success Then
        'Mark the item view model no longer modifed
        Me.Modified = False

        'LK update is a learning experience, do not fail because of it's result. If it fails, it fails
        Await Me.UpdateLKDataAsync(wGroupEvidenceProxy)

      End If
    End If

    Return wResult
  End Function

  Public Async Function UpdateLKDataAsync(ByVal GroupEvidenceProxy As GroupEvidenceProxy) As Task
    ' The added-or-modified flag is checked before the deleted flag. When neither is set, nothing
    ' is sent.
    If CType(Me.ItemModel, BaseModel).WasAddedOrModified Then
      'Add or update 
      Await GroupEvidenceProxy.UpdateGroupEvidenceToSyncAsync(True, New GroupEvidenceModel With {.GroupEvidence = Me.GroupEvidence, _
                                                                                          .GroupMemberID = Me.GroupMemberID, _
                                                                                          .GroupEvidenceDsc = Me.GroupEvidenceDsc, _
                                                                                          .MediaType = Me.MediaType, _
                                                                                          .FileExtension = Me.FileExtension, _
                                                                                          .LinkURL = Me.LinkURL, _
                                                                                          .DateEvidenceProvided = Me.DateEvidenceProvided})
    ElseIf CType(Me.ItemModel, BaseModel).WasDeleted Then
      'Remove
      Await GroupEvidenceProxy.DeleteGroupEvidenceToSyncAsync(True, Me.GroupEvidence)
    End If
  End Function


#End Region


#Region "LookupsLoaded"

  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

    Me.LookupsLoaded = True
    ' Nothing is fetched, and True is always returned.
    Return Await Task.FromResult(True)

  End Function

  Public Async Function EnsureGroupMemberID_GroupMemberLKLoadedAsync() As Task

  End Function

#End Region


  Public ReadOnly Property URI As String
    Get
      ' A non-empty cached value skips the media type checks entirely.
      If m_URI = "" Then
        Select Case Me.MediaTypeNo
          Case MediaTypeNoEnum.None
            Return ""
          Case MediaTypeNoEnum.YouTube
            Return Me.GetYoutubeURI()
          Case Else
            'will download file to disk and open that
            Dim wtask = Task.Run(Async Function()
                                   Await GetSecureURIAsync()
                                 End Function)
            ' The background task is not awaited, so this call returns Nothing while
            ' GetSecureURIAsync is still running.
            Return Nothing
        End Select
      Else
        Return m_URI
      End If
    End Get
  End Property

End Class
