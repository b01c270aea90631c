' Wraps calls to the server's syncCacheManager REST endpoints and returns the base proxy's reply
' contexts. A changed-list request can make two GetCacheChangedList calls. The first sends
' SharedOnly False. The second, made only when shared data is wanted, sends SharedOnly True while
' UseMasterDatabase is set on this instance. The two replies are then merged into one model.
Imports System.Globalization
Imports Tortenix.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' The Proxy communications system with the server (REST API)
''' SyncCacheManager (OLD PROCEDURES)
''' </summary>
Public Class SyncCacheManagerProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Requests the full cache table list with an empty query string. Any exception from the call
    ''' becomes an error reply instead of propagating, so callers check Success.
    ''' </summary>
    Public Async Function GetCacheFullTableListAsync() As Task(Of ServerObjectReplyContext(Of DatabaseCacheModel))

        Dim QueryString As String = ""
        Dim objReply As ServerObjectReplyContext(Of DatabaseCacheModel) = Nothing
        Try

            objReply = Await GetObjectAsync(Of DatabaseCacheModel)("syncCacheManager/GetCacheFullTableList", QueryString).ConfigureAwait(False)


        Catch ex As Exception
            If objReply Is Nothing Then
                objReply = New ServerObjectReplyContext(Of DatabaseCacheModel)()
            End If
            objReply.SetError("GetCacheFullTableList", ex, "GetCacheFullTableList", "")
        End Try

        Return objReply

    End Function

    Public Async Function GetCacheChangedListAsync(LastSyncDateTime As DateTime, IncludeSharedData As Boolean) As Task(Of ServerObjectReplyContext(Of DatabaseCacheModel))

        ' The time is formatted to millisecond precision with a fixed culture, so the query text
        ' does not vary with the device's locale. The second argument is always False here.
        Dim QueryString As String = String.Format(New CultureInfo("en-GB"), "&LastSyncDateTime={0:yyyy-MM-dd HH:mm:ss.fff}&SharedOnly={1}", LastSyncDateTime, False)
        Dim objMasterReply = Await GetObjectAsync(Of DatabaseCacheModel)("syncCacheManager/GetCacheChangedList", QueryString).ConfigureAwait(False)
        ' A failed first reply is returned as is, and then no shared request is made.
        If (objMasterReply.Success = False) Then
            Return objMasterReply
        End If

        Dim MasterCacheList As DatabaseCacheModel = objMasterReply.ReplyObject
        ' When shared data is not requested, this model is the second source in the merge below.
        Dim objSharedData As New DatabaseCacheModel()

        ' Shared data comes from the master database, requested with SharedOnly set to True.
        ' The flag is set back to False afterwards, whether the reply succeeds or not.
        If (IncludeSharedData = True) Then
            'Set master database...
            Me.UseMasterDatabase = True
            Try

            QueryString = String.Format(New CultureInfo("en-GB"), "&LastSyncDateTime={0:yyyy-MM-dd HH:mm:ss.fff}&SharedOnly={1}", LastSyncDateTime, True)
            Dim objSharedReply = Await GetObjectAsync(Of DatabaseCacheModel)("syncCacheManager/GetCacheChangedList", QueryString).ConfigureAwait(False)
            If (objSharedReply.Success = False) Then
                ' A failed shared reply replaces the whole result and discards the successful
                ' first reply. The Finally still resets the flag.
                Return objSharedReply
            End If

            objSharedData = objSharedReply.ReplyObject

            Finally
            'Reset Database.
            Me.UseMasterDatabase = False
            End Try
        End If

        ' Union keeps the first reply's entries first and drops duplicates by the items' default
        ' equality. The version, sync time and full-sync flag come only from the first reply.
        Dim objReply As New ServerObjectReplyContext(Of DatabaseCacheModel)() With {
            .ReplyObject = New DatabaseCacheModel() With {
                .DatabaseMajor = MasterCacheList.DatabaseMajor,
                .LastSyncDateTime = MasterCacheList.LastSyncDateTime,
                .CacheList = MasterCacheList.CacheList.Union(objSharedData.CacheList).ToList(),
                .DeleteList = MasterCacheList.DeleteList.Union(objSharedData.DeleteList).ToList(),
                .FullSyncRequired = MasterCacheList.FullSyncRequired
             }
        }

        Return objReply

    End Function

    ''' <summary>
    ''' Posts with an empty body and returns the server reply unchanged.
    ''' </summary>
    Public Async Function SyncDatabaseCreateAsync() As Task(Of ServerReplyContext)
        Return Await PostAsync("syncCacheManager/SyncDatabaseCreate", "").ConfigureAwait(False)
    End Function

End Class
