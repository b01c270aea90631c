' Saves VisionAssignment models through the base proxy's generic update calls, and reads or marks
' records for synchronisation. The update methods pass the "VisionAssignment" table name and the
' UseMaster flag down, then accept pending changes on the saved models only when the reply reports
' success. The sync read first validates the local table and feeds that result into the paged
' fetch. A failed validation becomes an error reply of the list type.
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class VisionAssignmentProxy
    Inherits TortenixBaseProxy

    Public Async Function UpdateVisionAssignmentAsync(VisionAssignmentModel As VisionAssignmentModel,
                                                      Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim vr As ServerReplyContext = Await Me.UpdateAsync("VisionAssignment", VisionAssignmentModel, UseMaster).ConfigureAwait(False)
        ' A failed save leaves the model's change tracking untouched.
        If vr.Success Then VisionAssignmentModel.AcceptAllChanges()
        Return vr
    End Function
    Public Async Function UpdateVisionAssignmentListAsync(VisionAssignmentModels As List(Of VisionAssignmentModel),
                                                        Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        If VisionAssignmentModels.Count > 0 Then
            ' Only added, modified or deleted models are sent. Unchanged ones are neither sent nor
            ' accepted.
            Dim ml As List(Of VisionAssignmentModel) = VisionAssignmentModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim vr As ServerReplyContext = Await Me.UpdateListAsync("VisionAssignment", ml, UseMaster).ConfigureAwait(False)
            If vr.Success Then
                For Each m As VisionAssignmentModel In ml
                    m.AcceptAllChanges()
                Next
            End If
            Return vr
        Else
            ' An empty input list makes no server call and returns a fresh reply object.
            Return New ServerReplyContext
        End If
    End Function

    Public Async Function GetVisionAssignmentToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncVisionAssignmentModel))
        Dim vdd As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        If vdd.Success Then
            ' The Boolean returned by validation is passed on to the paged fetch, with Offset and
            ' Take for paging.
            Return Await Me.GetToSyncAsync(Of syncVisionAssignmentModel)("VisionAssignment", vdd.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim vdr As New ServerLKModelListReplyContext(Of syncVisionAssignmentModel)
            ' The validation error is copied into an empty list reply, so callers get one reply
            ' type either way.
            vdr.SetError(vdd.ErrorContext, "")
            Return vdr
        End If
    End Function

    Public Async Function UpdateVisionAssignmentToSyncAsync(RecordInSync As Boolean, syncVisionAssignmentModel As syncVisionAssignmentModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list and delegates to the list version.
        Return Await Me.UpdateVisionAssignmentListToSyncAsync(RecordInSync, New List(Of syncVisionAssignmentModel) From {syncVisionAssignmentModel}, UseMasterDatabase)
    End Function

End Class
