' Forwards SQL manager operations to server endpoints through the inherited request helpers and
' returns each server reply to the caller. The JSON select makes two requests in order: it first
' fetches schema info as string pairs, then posts the command along with that schema, stopping
' early if the schema request fails.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class SQLManagerProxy
	Inherits TortenixBaseProxy

	Public Async Function CheckDeleteAllowedAsync(TableName As String, KeyValue As Guid, DirectTables As String) As Task(Of ServerObjectReplyContext(Of String))
		' Null table names and direct-table lists are sent as empty strings, and both are escaped
		' so characters such as & or = cannot split the query string.
		Return Await GetObjectAsync(Of String)("SQLManager/CheckDeleteAllowed", $"TableName={Uri.EscapeDataString(If(TableName, String.Empty))}&KeyValue={KeyValue}&DirectTables={Uri.EscapeDataString(If(DirectTables, String.Empty))}").ConfigureAwait(False)
	End Function

	Public Async Function ExecuteSelectQueryAsync(SQLCommandModel As SQLCommandModel) As Task(Of ServerDataSetReplyContext)
		Return Await PostSQLCommandModelAsync("SQLManager/ExecuteSelectQuery", SQLCommandModel).ConfigureAwait(False)
	End Function

	Public Async Function QuerySchemaInfoAsync(SQLCommandModel As SQLCommandModel) As Task(Of ServerDataSetReplyContext)
		Return Await PostSQLCommandModelAsync("SQLManager/QuerySchemaInfo", SQLCommandModel).ConfigureAwait(False)
	End Function

	Public Async Function ExecuteSelectAsJsonAsync(SQLCommandModel As SQLCommandModel) As Task(Of ServerObjectReplyContext(Of Data.DataTable))
		Dim schemaInfoReply As Core.ServerObjectReplyContext(Of List(Of Tuple(Of String, String))) =
			Await PostAndGetObjectAsync(Of SQLCommandModel, List(Of Tuple(Of String, String)))(
				"SQLManager/ExecuteSelectSchemaInfo", "", SQLCommandModel).ConfigureAwait(False)

		' On failure, the schema error is copied into a new DataTable-typed reply tagged "Reading
		' Schema", and the select request is never sent.
		If schemaInfoReply.Success = False Then
			Dim errReply As Core.ServerObjectReplyContext(Of Data.DataTable) = New Core.ServerObjectReplyContext(Of Data.DataTable)
			errReply.SetError(schemaInfoReply.ErrorContext, "Reading Schema")
			Return errReply
		End If

		' The string pairs returned by the schema request travel with the command into this second
		' post.
		Return Await PostSQLSelectJsonCommandModelAsync("SQLManager/ExecuteSelectAsJson", SQLCommandModel, schemaInfoReply.ReplyObject).ConfigureAwait(False)
	End Function

End Class
