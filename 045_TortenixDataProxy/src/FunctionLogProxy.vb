' Builds query strings from its arguments and passes them, with the UseMaster flag, to the
' inherited get, list and update calls on the FunctionLog routes. After a successful update, each
' model that was sent has its changes accepted, so its tracked state matches what was saved.
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Models

Public Class FunctionLogProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        MyBase.New
    End Sub

    Public Sub New(APIKey As String)
        MyBase.New()
        ' The key is set after the base constructor runs, so it is the key the inherited calls
        ' use.
        MyBase.APIKey = APIKey
    End Sub

    Public Async Function GetFunctionLogListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of FunctionLogModel))
        ' For example, IncludeArchive True, Offset 20 and Take 10 give
        ' "IncludeArchive=True&Offset=20&Take=10".
        Dim inst As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Dim mirc As ServerModelListReplyContext(Of FunctionLogModel)
        mirc = Await MyBase.GetListAsync(Of FunctionLogModel)("FunctionLog/GetFunctionLogListAsync", inst, UseMaster).ConfigureAwait(False)
        Return mirc
    End Function

    Public Async Function GetFunctionLogAsync(FunctionLogID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of FunctionLogModel))
        Dim inst As String = $"FunctionLogID={FunctionLogID}"
        Dim mirc As ServerModelReplyContext(Of FunctionLogModel)
        ' Unlike the list calls, the single fetch uses the bare "FunctionLog" path, with only the
        ' ID in the query.
        mirc = Await MyBase.GetAsync(Of FunctionLogModel)("FunctionLog", inst, UseMaster).ConfigureAwait(False)
        Return mirc
    End Function

    Public Async Function GetFunctionLogByUserIDAsync(UserID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of FunctionLogModel))
        Dim inst As String = $"UserID={UserID}"
        Dim mirc As ServerModelListReplyContext(Of FunctionLogModel)
        mirc = Await MyBase.GetListAsync(Of FunctionLogModel)("FunctionLog/GetFunctionLogByUserIDAsync", inst, UseMaster).ConfigureAwait(False)
        Return mirc
    End Function

    Public Async Function UpdateFunctionLogAsync(FunctionLogModel As FunctionLogModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim rep As ServerReplyContext
        rep = Await MyBase.UpdateAsync("FunctionLog", FunctionLogModel, UseMaster).ConfigureAwait(False)
        ' Changes are accepted only on success, so a failed save leaves the model marked as
        ' changed for a retry.
        If rep.Success Then
            FunctionLogModel.AcceptAllChanges
        End If
        Return rep
    End Function

    Public Async Function UpdateFunctionLogListAsync(FunctionLogModels As List(Of FunctionLogModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        If FunctionLogModels.Count > 0 Then
            Dim usmd As List(Of FunctionLogModel)
            ' Unchanged models are dropped so that only pending adds, edits and deletions are
            ' sent; if none are pending, an empty list is still sent.
            usmd = FunctionLogModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList()

            Dim rep As ServerReplyContext
            rep = Await MyBase.UpdateListAsync("FunctionLog", usmd, UseMaster).ConfigureAwait(False)
            If rep.Success Then
                For Each m As FunctionLogModel In usmd
                    m.AcceptAllChanges
                Next
            End If
            Return rep
        End If
        ' An empty input list skips the server call and returns a new default reply.
        Return New ServerReplyContext()
    End Function
End Class
