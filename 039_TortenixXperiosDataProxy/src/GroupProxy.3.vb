Option Explicit On
Option Infer On
Option Strict On

Imports System.Net.Http
Imports System.Security.Claims
Imports Azure.Core
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DatabaseEnums
Imports Tortenix.Xperios.Core.Logging
Imports Tortenix.Xperios.Core.Utilities
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.ServerEnums
Imports Tortenix.Xperios.Models

Partial Public Class GroupProxy
    Inherits TortenixBaseProxy

#Region "Functions"
#Region "Read"
    Public Async Function SelectAvailabilityAsync(GroupID As Guid, AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of Group_SelectAvailabilityModel))
        ' Guids interpolate in their hyphenated hex form, so the query string needs no
        ' escaping.
        Dim strParams As String = $"GroupID={GroupID}&AcademicYear={AcademicYear}"
        Return Await GetModelListAsync(Of Group_SelectAvailabilityModel)("Group/SelectAvailability", strParams).ConfigureAwait(False)
    End Function

#End Region
#Region "Insert And Updates"
    ''' <summary>
    ''' Asynchronously updates the specified group model.
    ''' </summary>
    ''' <param name="GroupModel">The group model to update.</param>
    ''' <returns>The server reply context containing the result of the update operation.</returns>
    Public Async Function UpdateGroupModelAsync(GroupModel As GroupModel) As Task(Of ServerReplyContext)

        Dim res As ServerReplyContext = Await UpdateModelAsync(Of GroupModel)("Group", GroupModel).ConfigureAwait(False)

        ' On failure the pending changes are kept, so the same model can be sent again.
        If res.Success Then
            ' Accept changes 
            GroupModel.AcceptAllChanges()
        End If

        Return res

    End Function
    Public Async Function UpdateGroupModelListAsync(GroupModels As List(Of GroupModel)) As Task(Of ServerReplyContext)
        ' An empty list returns a new reply without calling the server.
        If GroupModels.Count > 0 Then
            ' Filter models that are either added, modified, or deleted
            Dim res As ServerReplyContext = Await Me.UpdateModelListAsync(Of GroupModel)("Group", GroupModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList).ConfigureAwait(False)

            If res.Success Then
                ' Accept changes for all successfully processed models
                For Each Model In GroupModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted)
                    Model.AcceptAllChanges()
                Next
            End If

            Return res
        Else
            Return New ServerReplyContext
        End If

    End Function
#End Region
#Region "Sync"
    ''' <summary>
    ''' Asynchronously retrieves groups to sync from the server.
    ''' </summary>
    ''' <returns>The server reply context model list reply containing the groups to sync.</returns>
    Public Async Function GetGroupToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As Tortenix.Xperios.Core.DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of GroupModel))
        ' Offset and Take page through the groups changed since LastSyncDateTime.
        Return Await GetToSyncAsync(Of GroupModel)("Group", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Asynchronously updates the sync status and record synchronization details of group models.
    ''' </summary>
    ''' <param name="GroupModel">The group model to update.</param>
    ''' <returns>The server reply context containing the result of the update operation.</returns>
    Public Async Function UpdateGroupToSyncAsync(RecordInSync As Boolean, GroupModel As GroupModel) As Task(Of ServerReplyContext)
        ' A single model is wrapped in a one-element list so it goes through the same path as
        ' a batch.
        Return Await UpdateGroupListToSyncAsync(RecordInSync, New List(Of GroupModel) From {GroupModel}).ConfigureAwait(False)
    End Function

#End Region
#End Region

#Region "Subs"

#End Region

#Region "Dispose"

#End Region
End Class
