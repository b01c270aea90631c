' Fetches and updates service-type records for synchronization, inside a partial proxy class built
' on a shared base proxy. The fetch first validates the local table, then passes the table name
' "ServiceType" and the validation result to a generic paged fetch. A failed check returns an
' error reply instead. The single-record update delegates to the list-based update.
Imports Tortenix.Core
Imports Tortenix.Models

''' 服务类型表数据访问类
Partial Public Class ServiceTypeProxy
    Inherits TortenixBaseProxy

#Region "数据获取接口"
    Public Overloads Async Function GetServiceTypeToSyncAsync(ByVal LastSyncDateTime As Date,
                                                              ByVal Offset As Integer,
                                                              ByVal Take As Integer,
                                                              Optional ByVal UseMasterDatabase As Boolean = False) _
                                                              As Task(Of ServerLKModelListReplyContext(Of syncServiceTypeModel))
        ' Validation runs before any query, and its ReplyObject is handed to the fetch as an
        ' argument.
        Dim ValidateLocalTableReply = ValidateLocalTable(UseMasterDatabase)
        If ValidateLocalTableReply.Success Then
            Return Await GetToSyncAsync(Of syncServiceTypeModel)("ServiceType",
                                                                 ValidateLocalTableReply.ReplyObject,
                                                                 LastSyncDateTime,
                                                                 Offset,
                                                                 Take,
                                                                 UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim ReplyObject = New ServerLKModelListReplyContext(Of syncServiceTypeModel)
            ' The validation error is copied onto an empty list reply, so callers get the same
            ' reply type whether or not validation passed.
            ReplyObject.SetError(ValidateLocalTableReply.ErrorContext, "")
            Return ReplyObject
        End If
    End Function
#End Region

#Region "服务类型更新同步接口"
    ''' 更新需要同步的服务类型信息
    Public Overloads Async Function UpdateServiceTypeToSyncAsync(ByVal RecordInSync As Boolean,
                                                                 ByVal syncServiceTypeModel As syncServiceTypeModel,
                                                                 Optional ByVal UseMasterDatabase As Boolean = False) As _
                                                                 Task(Of ServerReplyContext)
        ' Wrapping the one model in a one-item list sends it through the list update, passing
        ' UseMasterDatabase on unchanged.
        Return Await UpdateServiceTypeListToSyncAsync(RecordInSync,
                                                      New List(Of syncServiceTypeModel) From {syncServiceTypeModel},
                                                      UseMasterDatabase)
    End Function
#End Region

End Class
