' Sends GET requests to a server API and turns the JSON replies into reply-context objects, one
' method for a single object and one for a list. Both first await CheckConnectionAsync, then
' reject Api paths without a "/" or ending in "async", then make up to five passes. Each pass
' builds the URL, adds the APIKey and optional ZendevioID headers, sends the request through the
' client from GetHttpClient and deserializes the body. Most failures are recorded on the returned
' context through SetNoConnection, SetFatalError or an ErrorContext rather than thrown.
Imports System.Net
Imports System.Net.Http
Imports Newtonsoft.Json

Partial Public MustInherit Class BaseProxy
    Implements IDisposable

#Region "Public Methods"

#Region "Get Single Object"

    ''' <summary>
    ''' Api is a relative "controller/action" path and query is the raw query text placed after "?".
    ''' The result comes from the server's JSON on success or carries error details otherwise.
    ''' </summary>
    Protected Friend Async Function GetObjectAsync(Of T)(Api As String, query As String) As Task(Of ServerObjectReplyContext(Of T))


        Dim ReplyContext = New ServerObjectReplyContext(Of T)

        ' The connectivity check runs outside the Try, so any exception it raises reaches the
        ' caller rather than being caught below.
        Dim cr = Await CheckConnectionAsync()

        ' The path test is case-insensitive for the suffix: "Orders/GetOrder" passes, while
        ' "GetOrder" and "Orders/GetOrderAsync" are both rejected before any request is sent.
        If Not cr.Success Then
            ReplyContext.SetNoConnection(Api, cr)
            Return ReplyContext
        End If

        'Happens when Object being called doesn't include full apporipate controller and action name
        If Not Api.Contains("/") Or Api.ToLower.EndsWith("async") Then
            ReplyContext.SetFatalError("Get Object", "Api missing controller name or contains Async Suffix", "")
            Return ReplyContext
        End If

        ' Passes 0 to 4 give at most five attempts. Only a 403 reply lets a pass end without
        ' returning, so only repeated 403 replies use more than one attempt here.
        For RetryCount = 0 To 4

            ' For example, Api "Orders/Get" and query "id=5" give "Orders/Get?id=5". This is
            ' resolved against the client's base address.
            Dim queryString As String = $"{Api}?{query}"

            Try
                Using req As New HttpRequestMessage(HttpMethod.Get, queryString)
                    req.Headers.Add("APIKey", GetAPIKey)
                    ' The ZendevioID header is sent only when an id is set.
                    If ZendevioID IsNot Nothing Then req.Headers.Add("ZendevioID", ZendevioID.ToString)
                    Using rep As HttpResponseMessage = Await (Await GetHttpClient()).SendAsync(req).ConfigureAwait(False)

                        If rep.IsSuccessStatusCode Then

                            Using sm = Await rep.Content.ReadAsStreamAsync,
                                sr As New IO.StreamReader(sm),
                                jr As New JsonTextReader(sr)

                                Dim serial = New JsonSerializer

                                ' The whole reply, including Success and any server-side error
                                ' details, is read from JSON. The locally created context is
                                ' replaced by it.
                                ReplyContext = serial.Deserialize(Of ServerObjectReplyContext(Of T))(jr)

                                Return ReplyContext
                            End Using
                        Else
                            If rep.StatusCode = HttpStatusCode.Forbidden Then

                            Else

                                ReplyContext.Success = False

                                Dim errorString = Await rep.Content.ReadAsStringAsync.ConfigureAwait(False)

                                ' With an empty body the message uses the numeric code and the
                                ' enum name, e.g. "Http Error 404 - NotFound", plus the method and
                                ' URI.
                                If String.IsNullOrEmpty(errorString) Then
                                    ReplyContext.ErrorContext = New ErrorContext("Http Error " & rep.StatusCode & " - " & rep.StatusCode.ToString, "", "") With {
                                                .AdditionalInformation = rep.RequestMessage.Method.ToString() & " " & rep.RequestMessage.RequestUri.ToString(),
                                                .MethodName = queryString
                                            }
                                Else
                                    ' A non-empty body is parsed as JSON and re-serialized
                                    ' indented for readability. A body that is not JSON throws
                                    ' here and ends in the Catch below.
                                    Dim formatError = JsonConvert.DeserializeObject(errorString)
                                    ReplyContext.ErrorContext = New ErrorContext(Newtonsoft.Json.JsonConvert.SerializeObject(formatError, Formatting.Indented), "", "") With {.MethodName = queryString}


                                End If

                                Return ReplyContext
                            End If

                        End If

                    End Using
                End Using
            Catch ex As Exception
                ' Any exception in a pass, including a JSON parse failure, returns immediately as
                ' a fatal error, so exceptions are not retried here.
                ReplyContext.SetFatalError(Api, ex, Api, queryString)
                Return ReplyContext
            End Try

        Next

        ' Reached only after five passes that each got a 403 reply.
        Return ReplyContext


    End Function

#End Region

#Region "Get Object List"


    ''' <summary>
    ''' Same request flow as GetObjectAsync, but deserializes into a list reply context.
    ''' </summary>
    Protected Friend Async Function GetObjectListAsync(Of T)(Api As String, query As String) As Task(Of ServerObjectListReplyContext(Of T))


        Dim ReplyContext = New ServerObjectListReplyContext(Of T)

        Dim cr = Await CheckConnectionAsync()

        If Not cr.Success Then
            ReplyContext.SetNoConnection(Api, cr)
            Return ReplyContext
        End If


        'Happens when Object being called doesn't include full apporipate controller and action name
        If Not Api.Contains("/") Or Api.ToLower.EndsWith("async") Then
            ReplyContext.SetFatalError("Get Object List", "Api missing controller name or contains Async Suffix", "")
            Return ReplyContext
        End If

        For RetryCount = 0 To 4

            Dim queryString As String = $"{Api}?{query}"

            Try
                Using req As New HttpRequestMessage(HttpMethod.Get, queryString)
                    req.Headers.Add("APIKey", GetAPIKey)
                    If ZendevioID IsNot Nothing Then req.Headers.Add("ZendevioID", ZendevioID.ToString)
                    Using rep As HttpResponseMessage = Await (Await GetHttpClient()).SendAsync(req).ConfigureAwait(False)

                        If rep.IsSuccessStatusCode Then
                            Dim stringmessage As String = Await rep.Content.ReadAsStringAsync.ConfigureAwait(False)

                            ReplyContext = Newtonsoft.Json.JsonConvert.DeserializeObject(Of ServerObjectListReplyContext(Of T))(stringmessage)

                            Using sm = Await rep.Content.ReadAsStreamAsync,
                                sr As New IO.StreamReader(sm),
                                jr As New JsonTextReader(sr)

                                Dim serial = New JsonSerializer

                                ReplyContext = serial.Deserialize(Of ServerObjectListReplyContext(Of T))(jr)

                                Return ReplyContext
                            End Using
                        Else
                            ' As in the single-object method, a 403 reply falls through to another
                            ' attempt.
                            If rep.StatusCode = HttpStatusCode.Forbidden Then

                            Else

                                ReplyContext.Success = False
                                Dim errorString = Await rep.Content.ReadAsStringAsync.ConfigureAwait(False)

                                If String.IsNullOrEmpty(errorString) Then
                                    ReplyContext.ErrorContext = New ErrorContext("Http Error " & rep.StatusCode & " - " & rep.StatusCode.ToString, "", "") With {
                                                .AdditionalInformation = rep.RequestMessage.Method.ToString() & " " & rep.RequestMessage.RequestUri.ToString(),
                                                .MethodName = queryString
                                            }
                                Else
                                    Dim formatError = JsonConvert.DeserializeObject(errorString)
                                    ReplyContext.ErrorContext = New ErrorContext(Newtonsoft.Json.JsonConvert.SerializeObject(formatError, Formatting.Indented), "", "") With {.MethodName = queryString}

                                End If

                                Return ReplyContext
                            End If
                        End If

                    End Using
                End Using
            Catch ex As Exception
                ' Here an exception does not return. The context is reset and marked fatal, and
                ' the loop tries again, so a persistent failure is attempted five times.
                ReplyContext = New ServerObjectListReplyContext(Of T)
                ReplyContext.SetFatalError(Api, ex, Api, queryString)
            End Try

        Next

        ' Returns either the last fatal-error context or, after five 403 replies, an empty
        ' context.
        Return ReplyContext


    End Function

#End Region

#End Region

End Class
