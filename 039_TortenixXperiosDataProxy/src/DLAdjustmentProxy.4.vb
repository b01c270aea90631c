' Provides the DLAdjustment sync-to-server operations: fetching a page of records to send, and
' recording whether records are in sync. The fetch delegates to the inherited generic
' GetToSyncAsync, keyed by the "DLAdjustment" table name. The single-record update delegates to
' UpdateDLAdjustmentListToSyncAsync.
Imports System.Security.Cryptography
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

Partial Public Class DLAdjustmentProxy

    Inherits TortenixBaseProxy


#Region "Methods"


#Region "Sync To Server"

    Public Async Function GetDLAdjustmentToSyncAsync(
                                           ByVal LastSyncDateTime As DateTime,
                                           ByVal Offset As Integer,
                                           ByVal Take As Integer,
                                           ByVal CustomerID As Guid,
                                           ByVal Owner As Guid,
                                           ByVal SyncSplitMode As SyncSplitModeEnum
                           ) As Task(Of ServerLKModelListReplyContext(Of DLAdjustmentModel))

        ' All arguments pass through unchanged. ConfigureAwait(False) lets the continuation run
        ' without returning to the caller's synchronization context.
        Return Await GetToSyncAsync(Of DLAdjustmentModel)("DLAdjustment", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

    End Function

    Public Async Function UpdateDLAdjustmentToSyncAsync(ByVal RecordInSync As Boolean,
                                               ByVal DLAdjustmentModel As DLAdjustmentModel
                                            ) As Task(Of ServerReplyContext)

        ' Wrapping the one model in a one-element list lets single and batch updates share the
        ' same list code path.
        Return Await UpdateDLAdjustmentListToSyncAsync(RecordInSync, New List(Of DLAdjustmentModel) From {DLAdjustmentModel}).ConfigureAwait(False)

    End Function

#End Region

#End Region


End Class
