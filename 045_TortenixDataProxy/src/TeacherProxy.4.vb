' Teacher-specific calls that build a query string or payload and hand it to the inherited
' base-proxy helpers, returning their reply contexts. The update path accepts the model's changes
' only after a successful reply. Sync reads first validate the local table and forward that result
' into the sync fetch. Single-record sync updates delegate to the list version.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class TeacherProxy
  Inherits TortenixBaseProxy

#Region "Main Business Methods"

  Public Async Function GetTeacherByWorkEmailAsync(ByVal WorkEmail As String, ByVal TeacherDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherModel))


    Dim Parameter As String = String.Format("WorkEmail={0}&TeacherDependantsMask={1}", Uri.EscapeDataString(If(WorkEmail, "")), TeacherDependantsMask)

    Return Await Me.GetListAsync(Of TeacherModel)("Teacher/GetTeacherByWorkEmailAsync", Parameter, UseMaster).ConfigureAwait(False)

  End Function

  Public Async Function GetTeacherBioTextAsync(ByVal TeacherID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))

    Dim Parameter As String = "TeacherID=" & TeacherID.ToString
    Return Await Me.GetObjectAsync(Of String)("Teacher/GetTeacherBioTextAsync", Parameter, UseMaster).ConfigureAwait(False)

  End Function


  Public Async Function UpdateTeacherAsync(ByVal TeacherModel As TeacherModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)

    Dim Reply As ServerReplyContext = Await Me.UpdateAsync(Of TeacherModel)("Teacher", TeacherModel, UseMaster).ConfigureAwait(False)
    ' Only on success are changes accepted, so after a failed update the model is left as it was
    ' before the call.
    If Reply.Success Then TeacherModel.AcceptAllChanges()
    Return Reply

  End Function

#End Region

#Region "DataSync Support"

  Public Async Function GetTeacherToSyncAsync(ByVal LastSyncDateTime As Date,
                                                   ByVal Offset As Integer,
                                                   ByVal Take As Integer,
                                                   Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncTeacherModel))

    Dim Reply As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
    If Reply.Success = False Then
      ' The validation reply has a different type, so its error context is copied into a reply of
      ' the list type.
      Dim ErrorReply As New ServerLKModelListReplyContext(Of syncTeacherModel)
      ErrorReply.SetError(Reply.ErrorContext, "")
      Return ErrorReply
    End If

    ' The validation's Boolean result is forwarded to the sync fetch.
    Return Await Me.GetToSyncAsync(Of syncTeacherModel)("Teacher", Reply.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)

  End Function

  Public Async Function UpdateTeacherToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncTeacherModel As syncTeacherModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    ' Wrapping the record in a one-item list lets single and batch sync updates share one path.
    Return Await Me.UpdateTeacherListToSyncAsync(RecordInSync, New System.Collections.Generic.List(Of syncTeacherModel) From {syncTeacherModel}, UseMasterDatabase)
  End Function

#End Region

End Class
