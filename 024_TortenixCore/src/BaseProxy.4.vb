' Sends requests through the shared HTTP client and turns the JSON replies into reply-context
' objects. Each method first awaits CheckConnectionAsync and returns a no-connection reply at once
' if that fails. Otherwise it builds a relative URL from the API path and query string, adds an
' APIKey header and, when present, a ZendevioID header, and sends in a loop of up to five passes.
' A successful body replaces the reply object entirely. A failure records an ErrorContext built
' from the status code or from the error body reformatted as indented JSON.
Imports Newtonsoft.Json
Imports System.IO.Compression
Imports System.Net.Http

Partial Public MustInherit Class BaseProxy
    Implements IDisposable

    ''' <summary>
    ''' Gets serializable object with List of Returned objects.  
    ''' </summary>
    Protected Friend Async Function GetObjectListAsync(Of T)(ByVal Api As String, ByVal query As String, Body As Object) As Task(Of ServerObjectListReplyContext(Of T))
        ' Starts as an empty reply so the error setters below have an object to fill; a successful
        ' pass swaps it for the deserialized server reply.
        Dim result As New ServerObjectListReplyContext(Of T)

        Dim cnx = Await CheckConnectionAsync()
        If Not cnx.Success Then
            result.SetNoConnection(Api, cnx)
            Return result
        End If

        'CHECK FORMAT
        If Not Api.Contains("/") Or Api.ToLower.EndsWith("async") Then
            ' Api must hold a "/" and must not end in "async" in any letter case. For example,
            ' "Orders/GetAll" passes, while "GetAll" or "Orders/GetAllAsync" is rejected before
            ' anything is sent.
            result.SetFatalError("Get Object List", "Api missing controller name or contains Async Suffix", "")
            Return result
        End If

        Dim pass = 0
        ' Every HTTP error and every exception in sending leads to another pass, so a failing call
        ' is sent five times and the result holds the last failure. Only a success ends the loop
        ' early.
        Do While pass < 5
            pass += 1
            'BUILD URL 
            Dim url As String = String.Format("{0}?{1}", Api, query)
            ' The body is serialized again on each pass, but the same Body gives the same JSON
            ' each time.
            Dim lastJSON As String = JsonConvert.SerializeObject(Body)

            Try
                Using msg As HttpRequestMessage = New HttpRequestMessage(HttpMethod.Post, url)
                    'DefaultRequestHeaders should be fine
                    'Then just add the rest
                    msg.Headers.Add("APIKey", GetAPIKey)

                    ' The ZendevioID header is added only when ZendevioID is not Nothing.
                    Dim guid = ZendevioID
                    If guid IsNot Nothing Then
                        msg.Headers.Add("ZendevioID", guid.ToString())
                    End If

                    'CONTENT
                    msg.Content = New StringContent(lastJSON, System.Text.Encoding.UTF8, "application/json")

                    'SEND 
                    Using httpResponse As HttpResponseMessage = Await (Await GetHttpClient()).SendAsync(msg).ConfigureAwait(False)
                        ' Success and the list data come wholly from the server's JSON, since
                        ' result is overwritten rather than filled in.
                        If httpResponse.IsSuccessStatusCode Then
                            Try
                                Dim responseBody As String = Await httpResponse.Content.ReadAsStringAsync.ConfigureAwait(False)
                                'DECODE
                                result = JsonConvert.DeserializeObject(Of ServerObjectListReplyContext(Of T))(responseBody)
                            Catch ex As Exception
                                ' The server has already accepted the POST, so it is not sent again.
                                result.SetError("GetObjectListAsync", ex, Api, url)
                            End Try
                            Exit Do
                        Else
                            result.Success = False
                            Dim responseBody As String = Await httpResponse.Content.ReadAsStringAsync.ConfigureAwait(False)
                            ' With an empty body the message comes from the status code, written
                            ' as its number and then its name, e.g. 404 gives "Http Error 404 -
                            ' NotFound", plus the request method and URI.
                            If responseBody = "" Then
                                result.ErrorContext = New ErrorContext("Http Error " & httpResponse.StatusCode & " - " & httpResponse.StatusCode.ToString, "", "") With {
                                    .AdditionalInformation = httpResponse.RequestMessage.Method.ToString & " " & httpResponse.RequestMessage.RequestUri.ToString,
                                    .MethodName = Api
                                }
                            Else
                                ' A non-empty body is parsed as any JSON and written back
                                ' indented. A body that is not JSON throws here, so the outer
                                ' catch records the exception and the loop goes on.
                                Dim eobj = JsonConvert.SerializeObject(JsonConvert.DeserializeObject(responseBody), Formatting.Indented)
                                result.ErrorContext = New ErrorContext(eobj, "", "") With {
                                    .MethodName = Api
                                }
                            End If
                        End If
                    End Using
                End Using
            Catch ex As Exception
                'NOTHING CAN BE DONE - Leave as default values with Error Context set
                result.SetError("GetObjectListAsync", ex, Api, url)
            End Try
        Loop
        ' Holds the server reply, the no-connection state, or whichever error the last pass
        ' recorded.
        Return result
    End Function


    ''' <summary>
    ''' Sends a GET to AzureBlobManager/{MethodName}. Unlike GetObjectListAsync, only a 403
    ''' Forbidden reply leads to another pass; any other failure ends the loop at once.
    ''' </summary>
    Protected Friend Async Function GetSecureURIAsync(ByVal MethodName As String, ByVal query As String) As Task(Of ServerURIReplyContext)
        'REQUEST
        Dim Controller = "AzureBlobManager/" & MethodName
        Dim response As New ServerURIReplyContext()

        Dim cnx = Await CheckConnectionAsync()
        If Not cnx.Success Then
            response.SetNoConnection(Controller, cnx)
            Return response
        End If

        Dim pass = 0
        ' After five Forbidden replies the loop ends with response as it was built, because the
        ' Forbidden branch sets nothing on it.
        Do While pass < 5
            pass += 1
            'BUILD URL 
            Dim url As String = String.Format("{0}?{1}", Controller, query)

            Try
                Using msg As HttpRequestMessage = New HttpRequestMessage(HttpMethod.Get, url)
                    'DefaultRequestHeaders should be fine
                    'Then just add the rest
                    msg.Headers.Add("APIKey", GetAPIKey)

                    Dim guid = ZendevioID
                    If guid IsNot Nothing Then
                        msg.Headers.Add("ZendevioID", guid.ToString())
                    End If

                    'SEND 
                    Using resp = Await (Await GetHttpClient()).SendAsync(msg).ConfigureAwait(False)
                        If resp.IsSuccessStatusCode Then
                            Dim body As String = Await resp.Content.ReadAsStringAsync.ConfigureAwait(False)
                            'DECODE
                            response = JsonConvert.DeserializeObject(Of ServerURIReplyContext)(body)
                            Exit Do
                        Else
                            ' A Forbidden reply is read as passing and the request is simply sent
                            ' again.
                            If resp.StatusCode = Net.HttpStatusCode.Forbidden Then
                                'We got a forbidden, lets try again
                            Else
                                response.Success = False
                                Dim body As String = Await resp.Content.ReadAsStringAsync.ConfigureAwait(False)
                                ' The body is checked for Nothing as well as empty before the
                                ' status-code message is used.
                                If body Is Nothing OrElse body = "" Then
                                    response.ErrorContext = New ErrorContext("Http Error " & resp.StatusCode & " - " & resp.StatusCode.ToString, "", "") With {
                                        .AdditionalInformation = resp.RequestMessage.Method.ToString & " " & resp.RequestMessage.RequestUri.ToString,
                                        .MethodName = url
                                    }
                                Else
                                    Dim eobj = JsonConvert.SerializeObject(JsonConvert.DeserializeObject(body), Formatting.Indented)
                                    response.ErrorContext = New ErrorContext(eobj, "", "") With {
                                        .MethodName = url
                                    }
                                End If
                                ' Any non-Forbidden HTTP error is final, with its ErrorContext
                                ' keyed by the full URL rather than the method name.
                                Exit Do
                            End If
                        End If
                    End Using
                End Using
            Catch ex As Exception
                'NOTHING CAN BE DONE - Leave as default values with Error Context set
                response.SetFatalError(Controller, ex, Controller, url)
                ' An exception ends the loop at once, while GetObjectListAsync retries on
                ' exceptions. This also covers a success body that fails to deserialize.
                Exit Do
            End Try
        Loop
        ' Returns the server reply, the recorded error, or the untouched initial reply after
        ' repeated Forbidden answers.
        Return response
    End Function
End Class
