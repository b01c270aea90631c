Imports System.IO
Imports System.Net.Http
Imports System.Net
Imports Newtonsoft.Json

''' <summary>
''' A base proxy for server communications, has built in error handling to pass server replies up the line
''' </summary>
''' <remarks></remarks>
Partial Public MustInherit Class BaseProxy
    Implements IDisposable

    ''' <summary>
    ''' Gets a single model by API Call 
    ''' </summary>
    ''' <param name="Api">Api to call. ie /Project/Addproject/</param>
    ''' <param name="query">Payload to send to the API</param>
    ''' <remarks></remarks>
    Protected Friend Async Function GetModelAsync(Of T As IBaseModel)(ByVal Api As String, ByVal query As String) As Task(Of ServerModelReplyContext(Of T))
        Dim model As New ServerModelReplyContext(Of T)
        ' The connection check runs before the Api is validated, so a failed check is reported
        ' even for a malformed Api, and no request is sent.
        Dim checkConnectionReply As ServerReplyContext = Await CheckConnectionAsync()
        'Return a client connection error
        If checkConnectionReply.Success = False Then
            model.SetNoConnection(Api, checkConnectionReply)
            Return model
        End If
        'Check for MVC noparam call (No "/"), or async postfix or fire and forget for any issues.
        If Not Api.Contains("/") Or Api.ToLower.EndsWith("async") Then
            model.SetFatalError("Post Async", "Api missing controller name or contains Async Suffix", "")
            Return model
        End If
        ' Up to five attempts. Only a 403 Forbidden reply falls through to the next attempt, and
        ' the request is rebuilt the same way each time. Success and every other status return at
        ' once.
        For i As Integer = 0 To 5 - 1
            ' Example: Api "/Project/GetProject" with query "id=5" gives
            ' "/Project/GetProject?id=5". An empty query still leaves a trailing "?".
            Dim methodName As String = String.Format("{0}?{1}", Api, query) 'Ensure the final API call made is stored in error messages for tracking.
            Try
                Using httpRequest = New HttpRequestMessage(HttpMethod.Get, methodName)
                    httpRequest.Headers.Add("APIKey", GetAPIKey)
                    Dim scooble As Guid? = BaseProxy.ZendevioID
                    If scooble IsNot Nothing Then
                        httpRequest.Headers.Add("ZendevioID", ZendevioID.ToString())
                    End If
                    Using res = Await (Await GetHttpClient()).SendAsync(httpRequest).ConfigureAwait(False)
                        'Return a success or not found reply
                        If res.IsSuccessStatusCode Then
                            Using stream = Await res.Content.ReadAsStreamAsync()
                                Using sr As New StreamReader(stream)
                                    Using reader As New JsonTextReader(sr)
                                        Dim serializer As New JsonSerializer
                                        ' The whole reply, including its own Success flag, comes
                                        ' from the server body and replaces the local model.
                                        model = serializer.Deserialize(Of ServerModelReplyContext(Of T))(reader)
                                        Return model
                                    End Using
                                End Using
                            End Using
                        ElseIf res.StatusCode = HttpStatusCode.Forbidden Then
                            'Do nothing to reattempt a call with the next lower priority
                        Else
                            model.Success = False
                            Dim content = Await res.Content.ReadAsStringAsync().ConfigureAwait(False)
                            Select Case content
                                Case Nothing, ""
                                    ' Example: an empty 404 body gives "Http Error 404 -
                                    ' NotFound".
                                    model.ErrorContext = New ErrorContext("Http Error " & CInt(res.StatusCode) & " - " & res.StatusCode.ToString, "", "") With {.AdditionalInformation = res.RequestMessage.Method.ToString & " " & res.RequestMessage.RequestUri.ToString, .MethodName = methodName}
                                Case Else
                                    ' The body is parsed and then re-indented. A body that is not
                                    ' JSON throws here, and the Catch below handles it.
                                    Dim output = JsonConvert.DeserializeObject(content)
                                    model.ErrorContext = New ErrorContext(JsonConvert.SerializeObject(output, Formatting.Indented), "", "") With {.MethodName = methodName}
                            End Select
                            Return model
                        End If
                    End Using
                End Using
            Catch ex As Exception
                ' The model is replaced so no state from an earlier attempt leaks into the error
                ' reply.
                model = New ServerModelReplyContext(Of T)
                ' There is no Exit For here, so an exception is retried until the five attempts
                ' are used up.
                model.SetFatalError("GetModelAsync", ex, Api, methodName)
            End Try
        Next
        ' When every attempt was refused or threw, this returns whatever model holds after the
        ' last attempt.
        Return model
    End Function

    ''' <summary>
    ''' Gets a collection of models via API call
    ''' </summary>
    ''' <param name="Api">API to call (/YourController/YourAPI)</param>
    ''' <param name="query">Query string to send via GET</param>
    ''' <remarks></remarks>
    Protected Friend Async Function GetListAsync(Of T As IBaseModel)(ByVal Api As String, ByVal query As String) As Task(Of ServerModelListReplyContext(Of T))
        Dim model As New ServerModelListReplyContext(Of T)
        Dim checkConnectionReply As ServerReplyContext = Await CheckConnectionAsync()
        'Return a client connection error
        If checkConnectionReply.Success = False Then
            model.SetNoConnection(Api, checkConnectionReply)
            Return model
        End If
        'Check for MVC noparam call (No "/"), or async postfix or fire and forget for any issues.
        If Not Api.Contains("/") Or Api.ToLower.EndsWith("async") Then
            model.SetFatalError("Post Async", "Api missing controller name or contains Async Suffix", "")
            Return model
        End If
        ' Same five-attempt rule as GetModelAsync, with one difference: here an exception ends the
        ' loop instead of retrying.
        For i As Integer = 0 To 5 - 1
            Dim methodName As String = String.Format("{0}?{1}", Api, query) 'Ensure the final API call made is stored in error messages for trackin
            Try
                Using httpRequest = New HttpRequestMessage(HttpMethod.Get, methodName)
                    httpRequest.Headers.Add("APIKey", GetAPIKey)
                    Dim scooble As Guid? = BaseProxy.ZendevioID
                    If scooble IsNot Nothing Then
                        httpRequest.Headers.Add("ZendevioID", ZendevioID.ToString())
                    End If

                    Using res = Await (Await GetHttpClient()).SendAsync(httpRequest).ConfigureAwait(False)
                        'Return a success or not found reply
                        If res.IsSuccessStatusCode Then
                            Using stream = Await res.Content.ReadAsStreamAsync()
                                Using sr As New StreamReader(stream)
                                    Using reader As New JsonTextReader(sr)
                                        Dim serializer As New JsonSerializer
                                        model = serializer.Deserialize(Of ServerModelListReplyContext(Of T))(reader)
                                        Return model
                                    End Using
                                End Using
                            End Using
                        ElseIf res.StatusCode = HttpStatusCode.Forbidden Then
                            'Do nothing to reattempt a call with the next lower priority
                        Else
                            model.Success = False
                            Dim content = Await res.Content.ReadAsStringAsync().ConfigureAwait(False)
                            Select Case content
                                Case Nothing, ""
                                    model.ErrorContext = New ErrorContext("Http Error " & CInt(res.StatusCode) & " - " & res.StatusCode.ToString, "", "") With {.AdditionalInformation = res.RequestMessage.Method.ToString & " " & res.RequestMessage.RequestUri.ToString, .MethodName = methodName}
                                Case Else
                                    Dim output = JsonConvert.DeserializeObject(content)
                                    model.ErrorContext = New ErrorContext(JsonConvert.SerializeObject(output, Formatting.Indented), "", "") With {.MethodName = methodName}
                            End Select
                            Return model
                        End If
                    End Using
                End Using
            Catch ex As Exception
                model = New ServerModelListReplyContext(Of T)
                model.SetFatalError("GetListAsync", ex, Api, methodName)
                ' This stops the retries, so one exception is final for list calls.
                Exit For
            End Try
        Next

        ' This is reached after five Forbidden replies or an exception, and returns the model as
        ' the last attempt left it.
        Return model
    End Function

End Class
