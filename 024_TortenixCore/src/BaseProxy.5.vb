' Sends authenticated HTTP requests to a server API and turns each outcome into a
' ServerReplyContext, or a subclass of it, for the caller. Every method first checks the
' connection, then makes up to five attempts with a fresh request carrying the APIKey header and,
' when set, the ZendevioID header. A success reply body is deserialized as the result, and any
' other status except 403 is written into ErrorContext. A 403 leads to another attempt, and an
' exception records a fatal error. PostAsync, ExecuteAsync and PostAndGetModelAsync all route
' through SendAsync, while the two older Post methods repeat the same flow inline.
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Text
Imports Newtonsoft.Json

Partial Public MustInherit Class BaseProxy
	Implements IDisposable

#Region "HTTP Request Methods"


	''' <summary>
	''' Submit an instance of a model
	''' </summary>
	''' <typeparam name="T"></typeparam>
	''' <param name="Api"></param>
	''' <param name="Query"></param>
	''' <param name="Body"></param>
	''' <returns></returns>
	Protected Friend Async Function PostModelAsync(Of T As IBaseModel)(Api As String, Query As String, Body As T) As Task(Of ServerReplyContext)
		' Fresh reply that is returned unchanged if all five attempts receive 403, because nothing
		' writes to it on that path.
		Dim CR As New ServerReplyContext
		' The connection is checked once, before any attempt; a failure returns at once without
		' any request being sent.
		Dim Reply = Await CheckConnectionAsync()
		If Not Reply.Success Then
			CR.SetNoConnection(Api, Reply)
			Return CR
		End If

		' Up to five attempts are made, but only a 403 reply reaches the next iteration; every
		' other outcome leaves through Exit For.
		For i = 0 To 4
			' Api and Query are joined by "?", so "Orders/Save" with "id=5" gives
			' "Orders/Save?id=5", and an empty Query still leaves a trailing "?".
			Dim Path As String = $"{Api}?{Query}"
			Dim BodyString As String = JsonConvert.SerializeObject(Body)

			Try

				' The message is built inside the loop because HttpClient refuses to send the same
				' HttpRequestMessage twice.
				Using RequestMessage As New HttpRequestMessage(HttpMethod.Post, Path)

					RequestMessage.Headers.Add("APIKey", GetAPIKey())
					' The ZendevioID header is only sent when an identifier is set.
					If ZendevioID IsNot Nothing Then RequestMessage.Headers.Add("ZendevioID", ZendevioID.ToString)
					RequestMessage.Content = New StringContent(BodyString, Encoding.UTF8, "application/json")
					' The client comes from awaiting GetHttpClient, and ConfigureAwait(False)
					' keeps the continuations off the caller's synchronization context.
					Using ReplyMessage = Await (Await GetHttpClient).SendAsync(RequestMessage).ConfigureAwait(False)
						If ReplyMessage.IsSuccessStatusCode() Then
							Dim ReplyString As String = Await ReplyMessage.Content.ReadAsStringAsync.ConfigureAwait(False)
							' On success, the server's JSON replaces CR entirely, so the server's
							' reply decides Success and the payload.
							CR = JsonConvert.DeserializeObject(Of ServerReplyContext)(ReplyString)
							Exit For
						Else
							' A 403 records nothing, so the loop retries with a new request
							' message.
							If ReplyMessage.StatusCode = Net.HttpStatusCode.Forbidden Then
							Else
								CR.Success = False
								Dim ReplyString As String = Await ReplyMessage.Content.ReadAsStringAsync.ConfigureAwait(False)
								Select Case ReplyString
									' In VB, comparing a String to Nothing treats Nothing as "",
									' so a null or empty body matches here; for example, a
									' bodiless 404 yields "Http Error 404 - NotFound".
									Case Is = Nothing, ""
										CR.ErrorContext = New ErrorContext("Http Error " & ReplyMessage.StatusCode & " - " & ReplyMessage.StatusCode.ToString, "", "") With {.AdditionalInformation = ReplyMessage.RequestMessage.Method.ToString & " " & ReplyMessage.RequestMessage.RequestUri.ToString, .MethodName = Path}
									Case Else
										' A non-empty error body is parsed as JSON and
										' re-serialized indented; a body that is not JSON throws
										' and ends in the Catch below.
										Dim MyError = JsonConvert.DeserializeObject(ReplyString)
										CR.ErrorContext = New ErrorContext(JsonConvert.SerializeObject(MyError, Formatting.Indented), "", "") With {.MethodName = Path}
								End Select
								Exit For

							End If
						End If
					End Using
				End Using
			Catch ex As Exception
				' Network and JSON exceptions are not retried; the fatal error is recorded and the
				' loop ends.
				CR.SetFatalError(Api, ex, Api, Path)
				Exit For
			End Try
		Next
		Return CR
	End Function

	''' <summary>
	''' Submit an object instance
	''' </summary>
	''' <param name="Api"></param>
	''' <param name="Query"></param>
	''' <param name="Body"></param>
	''' <returns></returns>
	Protected Friend Async Function PostObjectAsync(Api As String, Query As String, Body As Object) As Task(Of ServerReplyContext)
		Dim CR As New ServerReplyContext
		Dim Reply = Await CheckConnectionAsync()
		If Not Reply.Success Then
			CR.SetNoConnection(Api, Reply)
			Return CR
		End If

		' Api must contain "/" and must not end in "async" in any case, so both "Save" and
		' "Orders/SaveAsync" are rejected before any request is made.
		If Not Api.Contains("/") Or Api.ToLower.EndsWith("async") Then
			CR.SetFatalError("Post Object", "Api missing controller name or contains Async Suffix", "")
			Return CR
		End If
		For i = 0 To 4
			Dim Path As String = $"{Api}?{Query}"
			Dim BodyString As String = JsonConvert.SerializeObject(Body)

			Try

				Using RequestMessage As New HttpRequestMessage(HttpMethod.Post, Path)

					RequestMessage.Headers.Add("APIKey", GetAPIKey())
					If ZendevioID IsNot Nothing Then RequestMessage.Headers.Add("ZendevioID", ZendevioID.ToString)
					RequestMessage.Content = New StringContent(BodyString, Encoding.UTF8, "application/json")
					Using ReplyMessage = Await (Await GetHttpClient).SendAsync(RequestMessage).ConfigureAwait(False)
					If ReplyMessage.IsSuccessStatusCode() Then
						Dim ReplyString As String = Await ReplyMessage.Content.ReadAsStringAsync.ConfigureAwait(False)
						CR = JsonConvert.DeserializeObject(Of ServerReplyContext)(ReplyString)
						Exit For
					Else
						If ReplyMessage.StatusCode = Net.HttpStatusCode.Forbidden Then
						Else
							CR.Success = False
							Dim ReplyString As String = Await ReplyMessage.Content.ReadAsStringAsync.ConfigureAwait(False)
							Select Case ReplyString
								Case Is = Nothing, ""
									CR.ErrorContext = New ErrorContext("Http Error " & ReplyMessage.StatusCode & " - " & ReplyMessage.StatusCode.ToString, "", "") With {.AdditionalInformation = ReplyMessage.RequestMessage.Method.ToString & " " & ReplyMessage.RequestMessage.RequestUri.ToString, .MethodName = Path}
								Case Else
									Dim MyError = JsonConvert.DeserializeObject(ReplyString)
									' Only the construction of ErrorContext is guarded here;
									' parsing the body on the line above stays under the outer
									' Catch.
									Try
										CR.ErrorContext = New ErrorContext(JsonConvert.SerializeObject(MyError, Formatting.Indented), "", "") With {.MethodName = Path}
									Catch ex As Exception
										CR.ErrorContext = New ErrorContext("HTTP Response Error", "", "") With {.MethodName = Path}
									End Try
							End Select
							Exit For

						End If
					End If
					End Using
				End Using
			Catch ex As Exception
				CR.SetFatalError(Api, ex, Api, Path)
				Exit For
			End Try
		Next
		Return CR
	End Function

	''' <summary>
	''' Posts a command with its parameters in the query and no body.
	''' </summary>
	Protected Friend Async Function PostAsync(Api As String, Query As String) As Task(Of ServerReplyContext)
		' Passing Nothing as the body means no content is attached, so only the query carries the
		' parameters.
		Return Await SendAsync(Of ServerReplyContext)(HttpMethod.Post, Api, Query, Nothing).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Runs a command on the server through a GET with its parameters in the query.
	''' </summary>
	Protected Friend Async Function ExecuteAsync(Api As String, Query As String) As Task(Of ServerReplyContext)
		Return Await SendAsync(Of ServerReplyContext)(HttpMethod.Get, Api, Query, Nothing).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Submits one model and returns the model the server sends back.
	''' </summary>
	Protected Friend Async Function PostAndGetModelAsync(Of PostModelType As IBaseModel, GetModelType As IBaseModel)(Api As String, Query As String, Body As PostModelType) As Task(Of ServerModelReplyContext(Of GetModelType))
		Return Await SendAsync(Of ServerModelReplyContext(Of GetModelType))(HttpMethod.Post, Api, Query, Body).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Shared by the three above: the same connection check, 403 retries and error replies as
	''' PostModelAsync; the body is sent as JSON only when there is one.
	''' </summary>
	Private Async Function SendAsync(Of R As {New, ServerReplyContext})(Method As HttpMethod, Api As String, Query As String, Body As Object) As Task(Of R)
		' The New and ServerReplyContext constraints let one flow create and return either the
		' plain reply or ServerModelReplyContext(Of T).
		Dim CR As New R
		Dim Reply = Await CheckConnectionAsync()
		If Not Reply.Success Then
			CR.SetNoConnection(Api, Reply)
			Return CR
		End If

		For i = 0 To 4
			Dim Path As String = $"{Api}?{Query}"
			Try
				Using RequestMessage As New HttpRequestMessage(Method, Path)
					RequestMessage.Headers.Add("APIKey", GetAPIKey())
					If ZendevioID IsNot Nothing Then RequestMessage.Headers.Add("ZendevioID", ZendevioID.ToString)
					' Content is attached only for a non-Nothing Body, which is why the POST from
					' PostAsync and the GET from ExecuteAsync carry no JSON.
					If Body IsNot Nothing Then RequestMessage.Content = New StringContent(JsonConvert.SerializeObject(Body), Encoding.UTF8, "application/json")
					Using ReplyMessage = Await (Await GetHttpClient).SendAsync(RequestMessage).ConfigureAwait(False)
						If ReplyMessage.IsSuccessStatusCode() Then
							Dim ReplyString As String = Await ReplyMessage.Content.ReadAsStringAsync.ConfigureAwait(False)
							' Deserializing straight into R keeps a typed model payload for
							' PostAndGetModelAsync.
							CR = JsonConvert.DeserializeObject(Of R)(ReplyString)
							Exit For
						ElseIf ReplyMessage.StatusCode <> Net.HttpStatusCode.Forbidden Then
							CR.Success = False
							Dim ReplyString As String = Await ReplyMessage.Content.ReadAsStringAsync.ConfigureAwait(False)
							If String.IsNullOrEmpty(ReplyString) Then
								CR.ErrorContext = New ErrorContext("Http Error " & ReplyMessage.StatusCode & " - " & ReplyMessage.StatusCode.ToString, "", "") With {.AdditionalInformation = ReplyMessage.RequestMessage.Method.ToString & " " & ReplyMessage.RequestMessage.RequestUri.ToString, .MethodName = Path}
							Else
								Dim MyError = JsonConvert.DeserializeObject(ReplyString)
								CR.ErrorContext = New ErrorContext(JsonConvert.SerializeObject(MyError, Formatting.Indented), "", "") With {.MethodName = Path}
							End If
							Exit For
						End If
					End Using
				End Using
			Catch ex As Exception
				CR.SetFatalError(Api, ex, Api, Path)
				Exit For
			End Try
		Next
		Return CR
	End Function

#End Region


End Class
