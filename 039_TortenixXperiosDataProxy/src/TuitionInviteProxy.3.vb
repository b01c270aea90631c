' Adds two sync calls for tuition invites: one pages through invite records for a customer and
' owner, and the other marks a single invite's sync state by delegating to the list-based update.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.DataTransferGuidedModel
Imports Tortenix.Xperios.Models
Partial Public Class TuitionInviteProxy
    Inherits TortenixBaseProxy
    Public Async Function GetTuitionInviteToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of TuitionInviteModel))
        ' Passes the entity name "TuitionInvite" plus all paging and filter arguments unchanged to
        ' the generic sync fetch.
        Return Await Me.GetToSyncAsync(Of TuitionInviteModel)("TuitionInvite", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function
    Public Async Function UpdateTuitionInviteToSyncAsync(RecordInSync As Boolean, TuitionInviteModel As TuitionInviteModel) As Task(Of ServerReplyContext)
        ' Wraps the one model in a single-element list so the same list update handles single
        ' records.
        Return Await Me.UpdateTuitionInviteListToSyncAsync(RecordInSync, New List(Of TuitionInviteModel) From {TuitionInviteModel}).ConfigureAwait(False)
    End Function
End Class
