Imports System.Data
Imports System.Globalization

Imports Tortenix.Core
Imports Tortenix.Models

''' <summary>
''' Provides base methods for manipulating records using SQL.
''' </summary>
Public Class SQLManagerProxy
	Inherits Tortenix.DataProxy.TortenixBaseProxy

	''' <summary>
	''' Execute a SELECT query and return a dataset.
	''' </summary>
	''' <param name="SQLCommandModel">The <see cref="SQLCommandModel" /> for the records to be retreived.</param>
	''' <exception cref="ServerException">Throws an exception of <see cref="ServerException" /> when an error occurs on the server.</exception>
	''' <returns>A <see cref="Task" /> of <see cref="ServerObjectReplyContext" /> containing a <see cref="DataSet" /> contaning the returned records.</returns>
	Public Async Function ExecuteSelectQueryAsync(
		SQLCommandModel As SQLCommandModel
		) As Task(Of ServerObjectReplyContext(Of DataSet))

		Return Await PostSQLCommandModelAsync(
			"SQLManager/ExecuteSelectQueryAsync",
			Body:=SQLCommandModel,
			UseMasterDatabase:=False
			).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Check whether records in table A have data in table B.
	''' </summary>
	''' <param name="TableName">The name of the table to be checked.</param>
	''' <param name="KeyValue">The primary key value to be checked.</param>
	''' <param name="DirectTables">The names of the tables to be checked.</param>
	''' <exception cref="ServerException">Throws an exception of <see cref="ServerException" /> when an error occurs on the server.</exception>
	''' <returns>A <see cref="Task" /> of <see cref="ServerObjectReplyContext" /> containig a <see cref="String" /> with details of any offending tables or records.</returns>
	Public Async Function CheckDeleteAllowedAsync(
		TableName As String,
		KeyValue As Guid,
		DirectTables As String,
		Optional UseMaster As Boolean = False
		) As Task(Of ServerObjectReplyContext(Of String))

		' KeyValue is written in the default hyphenated Guid format.
		Dim urlSegment = $"TableName={TableName}&KeyValue={KeyValue}&DirectTables={DirectTables}"

		Return Await GetObjectAsync(Of String)(
			"SQLManager/CheckDeleteAllowedAsync",
			query:=urlSegment,
			UseMasterDatabase:=UseMaster
			).ConfigureAwait(False)
	End Function

End Class


''' <summary>
''' Provides function to synchronise client caches.
''' </summary>
Public Class syncCacheManagerProxy
	Inherits Tortenix.DataProxy.TortenixBaseProxy

	''' <summary>
	''' Gets a list of all changed records since the specified datetime.
	''' </summary>
	''' <param name="LastSyncDateTime">The time since the last sync.</param>
	''' <returns>A <see cref="Task" /> of <see cref="ServerReplyContext" /> containing a <see cref="DatabaseCacheModel" /> of changed and deleted items.</returns>
	<Diagnostics.DebuggerStepThrough()>
	Public Async Function GetCacheChangedListAsync(
		LastSyncDateTime As DateTime
		) As Task(Of ServerObjectReplyContext(Of DatabaseCacheModel))

		' The fixed en-GB culture keeps the text independent of the current culture, and "hh
		' ... tt" writes a 12-hour time with an AM/PM designator. SharedOnly=False requests
		' the local database's changes.
		Dim URLSegment = String.Format(New CultureInfo("en-GB"), "&LastSyncDateTime={0:yyyy-MM-dd hh:mm:ss tt}&SharedOnly={1}", LastSyncDateTime, False)

		Dim replyLCL As ServerObjectReplyContext(Of DatabaseCacheModel) = Await GetObjectAsync(Of DatabaseCacheModel)(
			"syncCacheManager/GetCacheChangedListAsync",
			query:=URLSegment,
			UseMasterDatabase:=False
			).ConfigureAwait(False)
		' If the local request fails, its reply is returned and the shared database is never
		' queried.
		If Not replyLCL.Success Then Return replyLCL

		URLSegment = String.Format(New CultureInfo("en-GB"), "&LastSyncDateTime={0:yyyy-MM-dd hh:mm:ss tt}&SharedOnly={1}", LastSyncDateTime, True)

		' The same query with SharedOnly=True is sent with UseMaster=True, so it reads from
		' the shared database.
		Dim replySCS As ServerObjectReplyContext(Of DatabaseCacheModel) = Await GetObjectAsync(Of DatabaseCacheModel)(
			"syncCacheManager/GetCacheChangedListAsync",
			query:=URLSegment,
			UseMasterDatabase:=True
			).ConfigureAwait(False)
		If Not replySCS.Success Then Return replySCS

		Dim cacheLCL As DatabaseCacheModel = replyLCL.ReplyObject
		Dim cacheSCS As DatabaseCacheModel = replySCS.ReplyObject

		' DatabaseMajor and LastSyncDateTime come from the local reply only. Union drops items
		' that compare equal and keeps local items first. A Nothing CacheList or DeleteList in
		' either reply makes Union throw ArgumentNullException.
		Dim cacheReply As New DatabaseCacheModel With {
			.DatabaseMajor = cacheLCL.DatabaseMajor,
			.LastSyncDateTime = cacheLCL.LastSyncDateTime,
			.CacheList = cacheLCL.CacheList.Union(cacheSCS.CacheList).ToList,
			.DeleteList = cacheLCL.DeleteList.Union(cacheSCS.DeleteList).ToList
		}

		' Only ReplyObject is set, so no other members of the two replies are carried over.
		Dim r As New ServerObjectReplyContext(Of DatabaseCacheModel) With {.ReplyObject = cacheReply}

		Return r

	End Function

	''' <summary>
	''' Gets a list of all cahced records.
	''' </summary>
	''' <returns>A <see cref="Task" /> of <see cref="ServerReplyContext" /> containing a <see cref="DatabaseCacheModel" /> of changed and deleted items.</returns>
	<Diagnostics.DebuggerStepThrough()>
	Public Async Function GetCacheFullTableListAsync(
		) As Task(Of ServerObjectReplyContext(Of DatabaseCacheModel))

		' The full list takes no query parameters and is read only from the local database.
		Dim URLSegment = ""

		Return Await GetObjectAsync(
			Of DatabaseCacheModel)(
			"syncCacheManager/GetCacheFullTableListAsync",
			query:=URLSegment,
			UseMasterDatabase:=False
			).ConfigureAwait(False)

	End Function

End Class
