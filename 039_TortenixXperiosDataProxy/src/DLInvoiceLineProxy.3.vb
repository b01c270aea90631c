' Exposes sync operations for invoice line records by forwarding to shared routines: fetching
' passes the entity name "DLInvoiceLine" to the base class's generic sync query, and a
' single-record update reuses the list-based update method.
Imports System.Net.Http.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

Partial Public Class DLInvoiceLineProxy
    Inherits TortenixBaseProxy

#Region "同步代码"

    Public Async Function GetDLInvoiceLineToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, ByVal Owner As Guid, ByVal SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of DLInvoiceLineModel))
        ' Every argument is passed on unchanged; only the entity name and model type are fixed
        ' here.
        Return Await GetToSyncAsync(Of DLInvoiceLineModel)("DLInvoiceLine", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    Public Async Function UpdateDLInvoiceLineToSyncAsync(ByVal RecordInSync As Boolean, ByVal DLInvoiceLineModel As DLInvoiceLineModel) As Task(Of ServerReplyContext)
        ' Wraps the model in a one-item list so single and batch updates share one code path.
        Return Await UpdateDLInvoiceLineListToSyncAsync(RecordInSync, New List(Of DLInvoiceLineModel) From {DLInvoiceLineModel}).ConfigureAwait(False)
    End Function

#End Region

End Class
