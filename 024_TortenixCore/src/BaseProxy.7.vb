' Fetches a list of lookup models of type T from a web API with a GET and wraps the outcome in a
' reply context. A failed CheckConnectionAsync ends the call early. Otherwise the request carries
' an APIKey header, plus a ZendevioID header when one is set, and goes out on the client from
' GetHttpClient. A successful body becomes the reply context itself, other failures fill
' ErrorContext, and caught exceptions become a fatal error.
Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.IO
Imports Newtonsoft.Json

Imports Tortenix.Core.DataEnums
Imports System.Net.Sockets

Partial Public MustInherit Class BaseProxy
    Implements IDisposable

    Protected Friend Async Function GetLookupListAsync(Of T As IBaseModel)(ByVal Api As String, query As String) As Task(Of ServerLKModelListReplyContext(Of T))
        Dim srclrc = New ServerLKModelListReplyContext(Of T)

        Dim ServerReply = Await CheckConnectionAsync()

        If Not ServerReply.Success Then
            srclrc.SetNoConnection(Api, ServerReply)
            Return srclrc
        End If

        ' There are at most five attempts, and only a 403 Forbidden reply leads to another one,
        ' because success, other status codes and exceptions all leave the loop. After five
        ' Forbidden replies the empty context built above is returned.
        For i As Integer = 0 To 4
            Dim LookupQuery = $"{Api}?{query}"
            Try
                Using request As New HttpRequestMessage(HttpMethod.Get, LookupQuery)
                    request.Headers.Add("APIKey", GetAPIKey())
                    If ZendevioID IsNot Nothing Then
                        request.Headers.Add("ZendevioID", ZendevioID.ToString())
                    End If
                    Using response = Await (Await GetHttpClient()).SendAsync(request).ConfigureAwait(False)
                        If response.IsSuccessStatusCode Then
                            Using s = Await response.Content.ReadAsStreamAsync()
                                Using reader = New StreamReader(s)
                                    Using reader2 = New JsonTextReader(reader)
                                        Dim ser3 = New JsonSerializer()
                                        ' The body is read as a whole serialized reply context, so
                                        ' it replaces srclrc outright.
                                        srclrc = ser3.Deserialize(Of ServerLKModelListReplyContext(Of T))(reader2)
                                        Exit For
                                    End Using
                                End Using
                            End Using
                        ElseIf response.StatusCode = HttpStatusCode.Forbidden Then
                        Else
                            srclrc.Success = False
                            Dim resultString = Await response.Content.ReadAsStringAsync().ConfigureAwait(False)
                            ' An empty body gives a title such as "Http Error 500 -
                            ' InternalServerError". A non-empty body is parsed and then
                            ' re-serialized indented, so a body that isn't JSON throws, and the
                            ' Catch reports it as a fatal error.
                            If resultString Is Nothing OrElse resultString = "" Then
                                srclrc.ErrorContext = New ErrorContext("Http Error " & CInt(response.StatusCode) & " - " & response.StatusCode.ToString(), "", "") With {
                                    .AdditionalInformation = response.RequestMessage.Method.ToString() & " " & LookupQuery, .MethodName = LookupQuery
                                }
                            Else
                                Dim body = JsonConvert.DeserializeObject(resultString)
                                srclrc.ErrorContext = New ErrorContext(JsonConvert.SerializeObject(body, Formatting.Indented), "", "") With {
                                    .MethodName = LookupQuery
                                }
                            End If
                            Exit For
                        End If

                    End Using
                End Using
            Catch ex As Exception
                ' A fresh context keeps earlier partial state out of the fatal reply.
                srclrc = New ServerLKModelListReplyContext(Of T)
                srclrc.SetFatalError("GetLookupListAsync", ex, Api, LookupQuery)
                Exit For
            End Try
        Next
        Return srclrc
    End Function

End Class
