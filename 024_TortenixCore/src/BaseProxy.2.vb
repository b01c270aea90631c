' Wraps the server's HTTP API for a derived proxy and returns typed reply envelopes instead of
' throwing. Each method first calls CheckConnectionAsync, then builds a request against Api plus
' query, adds the APIKey header and, when ZendevioID is set, a ZendevioID header, and sends it
' through the client from GetHttpClient. A success body is deserialized into the reply envelope.
' Any other status except 403 becomes an ErrorContext. A 403 sends the request again, up to five
' times in all.
Imports System.Net.Http
Imports System.Text
Imports Newtonsoft.Json

Partial Public MustInherit Class BaseProxy
    Implements IDisposable


    ''' <summary>
    ''' Sends a GET and reads the list envelope. A 403 is retried, but an exception ends the call at
    ''' once with a fatal error.
    ''' </summary>
    Protected Friend Async Function GetBIQueryAsync(Of T As IBIQueryBaseModel)(Api As String, query As String) As Task(Of ServerObjectListReplyContext(Of T))

        Dim reply As New ServerObjectListReplyContext(Of T)
        ' With no connection nothing is sent, and the reply records the connection failure against
        ' Api.
        Dim conReply = Await CheckConnectionAsync()

        If Not conReply.Success Then
            reply.SetNoConnection(Api, conReply)
            Return reply
        End If

        ' Five passes at most, and only a 403 reaches the next pass, since every other outcome
        ' returns.
        For i = 0 To 4

            ' For example, Api "Customer/List" and query "id=5" give "Customer/List?id=5".
            Dim url As String = String.Format("{0}?{1}", Api, query)

            Try
                Using r As New HttpRequestMessage(HttpMethod.Get, url)

                    ' A new HttpRequestMessage is built on each pass, so the headers are added
                    ' again every time.
                    r.Headers.Add("APIKey", GetAPIKey())

                    If ZendevioID IsNot Nothing Then
                        r.Headers.Add("ZendevioID", ZendevioID.ToString)
                    End If

                    Dim c As HttpClient = Await GetHttpClient()

                    Using response As HttpResponseMessage = Await c.SendAsync(r).ConfigureAwait(False)
                        If response.IsSuccessStatusCode Then

                            Using stream = Await response.Content.ReadAsStreamAsync()

                                Using reader As New IO.StreamReader(stream)

                                    Using jsonreader As New Newtonsoft.Json.JsonTextReader(reader)

                                        Dim serializer As New Newtonsoft.Json.JsonSerializer

                                        ' The server's envelope replaces the local reply entirely,
                                        ' including its Success and ErrorContext.
                                        reply = serializer.Deserialize(Of ServerObjectListReplyContext(Of T))(jsonreader)
                                        Return reply

                                    End Using
                                End Using
                            End Using

                        Else
                            ' A 403 skips this block and falls through to the next pass of the
                            ' loop.
                            If response.StatusCode <> Net.HttpStatusCode.Forbidden Then
                                reply.Success = False
                                Dim result = Await response.Content.ReadAsStringAsync().ConfigureAwait(False)

                                ' With an empty body, the message is built from the numeric and
                                ' named status, and the method and URI go into
                                ' AdditionalInformation.
                                If result Is Nothing OrElse result = "" Then
                                    reply.ErrorContext = New ErrorContext("Http Error " & response.StatusCode & " - " & response.StatusCode.ToString, "", "") With {.AdditionalInformation = response.RequestMessage.Method.ToString() & " " & response.RequestMessage.RequestUri.ToString(), .MethodName = url}
                                Else
                                    ' The body is parsed and written back indented. A body that is
                                    ' not JSON throws here and is handled by the Catch below.
                                    Dim s = JsonConvert.DeserializeObject(result)
                                    reply.ErrorContext = New ErrorContext(JsonConvert.SerializeObject(s, Formatting.Indented), "", "") With {.MethodName = url}
                                End If
                                Return reply
                            End If
                        End If

                    End Using

                End Using

            Catch ex As Exception
                ' A fresh reply is created so that a partly filled reply is not returned with the
                ' fatal error.
                reply = New ServerObjectListReplyContext(Of T)
                reply.SetFatalError("GetListAsync", ex, Api, url)
                Return reply
            End Try

        Next

        ' Reached only after five 403 responses, in which case the reply is still the one created
        ' at the start.
        Return reply

    End Function

    ''' <summary>
    ''' POSTs Body as JSON. Both 403 responses and exceptions in sending lead to another attempt,
    ''' up to five.
    ''' </summary>
    Protected Friend Async Function GetObjectAsync(Of T)(Api As String, query As String, Body As Object) As Task(Of ServerObjectReplyContext(Of T))

        Dim reply As New ServerObjectReplyContext(Of T)

        Dim conReply = Await CheckConnectionAsync()

        If Not conReply.Success Then
            reply.SetNoConnection(Api, conReply)
            Return reply
        End If

        ' For example, "Customers" is rejected because it has no slash, and "Customer/GetAsync" is
        ' rejected for its suffix in any letter case.
        If Not Api.Contains("/") Or Api.ToLower.EndsWith("async") Then
            reply.SetFatalError("Get Object", "Api missing controller name or contains Async Suffix", "")
            Return reply
        End If

        For i = 0 To 4

            Dim url As String = String.Format("{0}?{1}", Api, query)

            ' The body is serialized again on each pass, and since Body is not changed, each
            ' attempt sends the same JSON.
            Dim jsonString = JsonConvert.SerializeObject(Body)

            Try
                Using r As New HttpRequestMessage(HttpMethod.Post, url)
                    r.Headers.Add("APIKey", GetAPIKey())

                    If ZendevioID IsNot Nothing Then
                        r.Headers.Add("ZendevioID", ZendevioID.ToString)
                    End If

                    r.Content = New StringContent(jsonString, Encoding.UTF8, "application/json")

                    Dim c As HttpClient = Await GetHttpClient()

                    Using response As HttpResponseMessage = Await c.SendAsync(r).ConfigureAwait(False)

                        If response.IsSuccessStatusCode Then

                            Try
                                Dim s As String = Await response.Content.ReadAsStringAsync().ConfigureAwait(False)
                                reply = JsonConvert.DeserializeObject(Of ServerObjectReplyContext(Of T))(s)
                            Catch ex As Exception
                                ' The server has already accepted the POST, so it is not sent again.
                                reply.SetError("GetObjectAsync", ex, Api, url)
                            End Try
                            Return reply

                        Else

                            If response.StatusCode <> Net.HttpStatusCode.Forbidden Then
                                reply.Success = False
                                Dim result = Await response.Content.ReadAsStringAsync().ConfigureAwait(False)

                                ' In Visual Basic, comparing Nothing with "" gives True, so a null
                                ' body also takes this branch.
                                If result = "" Then
                                    reply.ErrorContext = New ErrorContext("Http Error " & response.StatusCode & " - " & response.StatusCode.ToString, "", "") With {.AdditionalInformation = response.RequestMessage.Method.ToString() & " " & response.RequestMessage.RequestUri.ToString(), .MethodName = url}
                                Else
                                    ' As in the GET method, a body that is not JSON throws here,
                                    ' but the Catch below lets the loop try again.
                                    Dim o = JsonConvert.DeserializeObject(result)
                                    reply.ErrorContext = New ErrorContext(JsonConvert.SerializeObject(o, Formatting.Indented), "", "") With {.MethodName = url}
                                End If
                                Return reply

                            End If
                        End If
                    End Using
                End Using

            Catch ex As Exception
                ' Each failed attempt overwrites the error recorded on the reply, so only the last
                ' exception is kept.
                reply.SetError("GetObjectAsync", ex, Api, url)
            End Try
        Next

        ' After five failed attempts, this carries the last exception, or the reply from the start
        ' if every response was 403.
        Return reply

    End Function
End Class
