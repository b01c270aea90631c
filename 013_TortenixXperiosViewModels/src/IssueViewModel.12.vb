' Loads and saves one Issue record through IssueProxy for this view model. GetItemAsync turns a
' successful reply that has no model into a not-found failure. On success it sets ItemModel, runs
' the linked-table and after-get hooks, and clears Modified. SaveDataAsync runs the before-update
' hook, the proxy update and the after-update hook in order, and stops at the first unsuccessful
' reply. Only after all three succeed does it push the change to sync through UpdateLKDataAsync.
' HtmlAgilityPack is imported only when none of the listed mobile or Apple symbols is defined.
#If TARGET_OS_IOS OrElse TARGET_OS_MACCATALYST OrElse TARGET_OS_MAC OrElse TARGET_OS_OSX OrElse TARGET_OS_ANDROID OrElse NET8_0_ANDROID OrElse NET8_0_IOS OrElse NET8_0_MACCATALYST OrElse NET8_0_APPLE OrElse __MOBILE__ OrElse __IOS__ Then
#Else
Imports HtmlAgilityPack
#End If
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports SkiaSharp
Imports System
Imports System.Net.Http
Imports System.Net.Http.Headers

Partial Public Class IssueViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Item Methods"

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = Nothing) As Task(Of ServerReplyContext)
        ' The mask is stored before the early return below, so it is kept even when nothing is
        ' fetched.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When no update is required, a new empty reply is returned and ItemModel keeps its
        ' current value.
        If Await UpdateRequiredAsync() = False Then
            Return New ServerReplyContext
        End If

        'set up any look ups that may be required for the item
        If Me.ParentCollection Is Nothing Then
            ' Lookups are loaded only for a standalone item; an item that belongs to a parent
            ' collection skips this step.
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        'let the child know a get item has been called
        BeforeGetItem()

        Dim ModelReply = Await New IssueProxy(UseMaster, False).GetIssueModelAsync(ID)
        If ModelReply.Success = True Then
            ' Callers then only need to check Success to catch a missing record.
            If ModelReply.Model Is Nothing Then
                ModelReply.ResultInformation = ""
                ModelReply.Success = False
                ModelReply.ErrorContext = New ErrorContext($"Issue with ID {ID} not found", "", "")
                Return ModelReply.ToServerReplyContext()
            Else
                Me.ItemModel = ModelReply.Model
                ' Modified is cleared after both hooks run, whatever their replies hold.
                Dim LinkedTablesReply = Await LoadLinkedTablesAsync()
                Dim AfterGetReply = Await AfterGetItemAsync()
                Me.Modified = False
            End If
        End If
        ' A failed proxy reply is returned as a ServerReplyContext, and ItemModel stays as it was.
        Return ModelReply.ToServerReplyContext

    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Satisfy the virtual/BaseClass requirement
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Returns an empty reply without loading anything.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function


    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' Each later stage runs only if the reply before it succeeded, so the reply returned is
        ' the first failure or the last success.
        Dim SaveReply = Await BeforeUpdateUserCodeAsync()

        If SaveReply.Success = True Then

            Dim IssueProxy = New IssueProxy(UseMaster, False)
            SaveReply = Await IssueProxy.UpdateIssueModelAsync(Me.ItemModel)
            If SaveReply.Success = True Then
                SaveReply = Await AfterUpdateUserCodeAsync()

                If SaveReply.Success = True Then
                    Me.Modified = False
                    'be sure to save any changes to associations
                    Await UpdateLKDataAsync(IssueProxy)
                End If
            End If

        End If


        Return SaveReply
    End Function

    Public Async Function UpdateLKDataAsync(IssueProxy As IssueProxy) As Task
        ' An added or modified item is sent as a new IssueModel copied from this view model's
        ' properties. A deleted item is sent by IssueID only. Any other state sends nothing.
        If Me.ItemModel.WasAddedOrModified() Then
            Dim SyncModel As New IssueModel With {
                .IssueID = Me.IssueID,
                .IssueSummary = Me.IssueSummary,
                .IssueNo = Me.IssueNo,
                .CustomerID = Me.CustomerID,
                .RaisedByZendevioID = Me.RaisedByZendevioID,
                .RaisedByName = Me.RaisedByName,
                .RaisedByEmail = Me.RaisedByEmail,
                .IssueDateTime = Me.IssueDateTime,
                .LastUpdateDateTime = Me.LastUpdateDateTime,
                .IssueStatus = Me.IssueStatus,
                .IssueSeverity = Me.IssueSeverity,
                .IssueClassification = Me.IssueClassification,
                .IssueTeam = Me.IssueTeam,
                .IssueArea = Me.IssueArea,
                .ResolvedDate = Me.ResolvedDate,
                .AllocatedToContactID = Me.AllocatedToContactID,
                .Rating = Me.Rating,
                .Archive = Me.Archive
            }
            Await IssueProxy.UpdateIssueToSyncAsync(True, SyncModel)
        ElseIf Me.ItemModel.WasDeleted() Then
            Await IssueProxy.DeleteIssueToSyncAsync(True, Me.IssueID)
        End If
    End Function

#End Region

End Class
