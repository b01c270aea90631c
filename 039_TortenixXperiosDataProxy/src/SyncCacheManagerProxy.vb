' Requests database cache sync lists from the server through the inherited GetObjectAsync call.
' One method fetches the full table list and turns any failure into an error on the reply. The
' other fetches changes since a given time, can ask again against the master database for shared
' data, and merges both replies into one model.
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Globalization
Public Class SyncCacheManagerProxy
    Inherits TortenixBaseProxy

    Public Async Function GetCacheFullTableListAsync() As Task(Of ServerObjectReplyContext(Of DatabaseCacheModel))

        Dim PostBody As String = ""
        Dim lvReplyVar As ServerObjectReplyContext(Of DatabaseCacheModel) = Nothing
        Try

            ' Call to the server
            lvReplyVar = Await GetObjectAsync(Of DatabaseCacheModel)("syncCacheManager/GetCacheFullTableList", PostBody).ConfigureAwait(False)

        Catch ex As Exception
            ' If GetObjectAsync throws, the assignment never happened, so a fresh reply is built
            ' here to carry the error instead of letting the exception reach the caller.
            If lvReplyVar Is Nothing Then
                lvReplyVar = New ServerObjectReplyContext(Of DatabaseCacheModel)
            End If
            lvReplyVar.SetError("GetCacheFullTableList", ex, "GetCacheFullTableList", "")
        End Try
        Return lvReplyVar

    End Function


    Public Async Function GetCacheChangedListAsync(ByVal LastSyncDateTime As DateTime, ByVal IncludeSharedData As Boolean) As Task(Of ServerObjectReplyContext(Of DatabaseCacheModel))
        Try
            Dim PostBody As String = ""
            Dim lvReplyContext As ServerObjectReplyContext(Of DatabaseCacheModel)

            ' The time is sent in 24-hour form with milliseconds, so 14:05:09 plus 7 ms becomes
            ' 14:05:09.007. SharedOnly is always False in this first request, whatever
            ' IncludeSharedData says.
            PostBody = String.Format(New CultureInfo("en-GB"), "&LastSyncDateTime={0:yyyy-MM-dd HH:mm:ss.fff}&SharedOnly={1}", LastSyncDateTime, False)

            ' Call to the server
            lvReplyContext = Await GetObjectAsync(Of DatabaseCacheModel)("syncCacheManager/GetCacheChangedList", PostBody).ConfigureAwait(False)
            If Not lvReplyContext.Success Then
                Return lvReplyContext
            End If

            ' Lets check if this change set also requires another list
            Dim lvPrevReplyObject As DatabaseCacheModel = lvReplyContext.ReplyObject
            ' Stays a new model when shared data is not requested, and the merge below then uses
            ' it as the second operand.
            Dim lvSecondReplyObject As New DatabaseCacheModel
            If IncludeSharedData Then

                Me.UseMasterDatabase = True
                Try
                PostBody = String.Format(New CultureInfo("en-GB"), "&LastSyncDateTime={0:yyyy-MM-dd HH:mm:ss.fff}&SharedOnly={1}", LastSyncDateTime, True)

                ' Call to the server
                lvReplyContext = Await GetObjectAsync(Of DatabaseCacheModel)("syncCacheManager/GetCacheChangedList", PostBody).ConfigureAwait(False)
                If Not lvReplyContext.Success Then
                    Return lvReplyContext
                End If
                lvSecondReplyObject = lvReplyContext.ReplyObject
                Finally
                ' Reset in Finally so the proxy returns to its normal database even after an early
                ' return or an exception.
                Me.UseMasterDatabase = False
                End Try

            End If

            ' ok lets merge the two lists
            Dim lvDBCachModel As New DatabaseCacheModel
            lvDBCachModel.DatabaseMajor = lvPrevReplyObject.DatabaseMajor
            lvDBCachModel.LastSyncDateTime = lvPrevReplyObject.LastSyncDateTime
            ' Union drops duplicates by the items' equality and keeps items from the first reply
            ' first. Version, sync time and the full-sync flag come from the first reply only.
            lvDBCachModel.CacheList = lvPrevReplyObject.CacheList.Union(lvSecondReplyObject.CacheList).ToList
            lvDBCachModel.DeleteList = lvPrevReplyObject.DeleteList.Union(lvSecondReplyObject.DeleteList).ToList
            lvDBCachModel.FullSyncRequired = lvPrevReplyObject.FullSyncRequired
            lvReplyContext = New ServerObjectReplyContext(Of DatabaseCacheModel)
            lvReplyContext.ReplyObject = lvDBCachModel
            Return lvReplyContext

        Catch ex As Exception

            ' Unlike the full-list call, errors here reach the caller instead of being set on a
            ' reply.
            Throw

        End Try
    End Function



End Class
