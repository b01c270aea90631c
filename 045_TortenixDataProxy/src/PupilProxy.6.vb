' Handles pupil sync. One method checks the local table first and, only if that succeeds, fetches
' pupil sync rows changed since a given time, paged by offset and take. The other sends a single
' pupil model through the list update method.
Imports Tortenix.Core
Imports Tortenix.Models
Imports System.Threading.Tasks

Partial Public Class PupilProxy
    Inherits TortenixBaseProxy

#Region " Sync "
    ' =================================================================================
    ' SYNC
    ' =================================================================================

    Public Async Function GetPupilToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncPupilModel))
        Dim validationResponse = ValidateLocalTable(UseMasterDatabase)
        If validationResponse.Success Then
            ' The validation reply's ReplyObject is passed on together with the table name
            ' "Pupil", so the fetch depends on a successful check.
            Return Await GetToSyncAsync(Of syncPupilModel)("Pupil", validationResponse.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            ' On failure, the caller gets an empty list reply that carries the validation error
            ' context and an empty message.
            Dim reply = New ServerLKModelListReplyContext(Of syncPupilModel)()
            reply.SetError(validationResponse.ErrorContext, "")
            Return reply
        End If
    End Function

    Public Async Function UpdatePupilToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncPupilModel As syncPupilModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Wrapping the one model in a one-item list lets single updates reuse the list update
        ' path.
        Dim ToSyncUpdateList = New List(Of syncPupilModel)
        ToSyncUpdateList.Add(syncPupilModel)
        Return Await UpdatePupilListToSyncAsync(RecordInSync, ToSyncUpdateList, UseMasterDatabase)
    End Function

#End Region

End Class
