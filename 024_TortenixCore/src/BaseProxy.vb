' Provides the common request path for service proxies. Subclasses supply the HttpClient and API
' key. The generic Get methods first run CheckConnectionAsync, then send a GET to a relative URL
' and turn the reply into a ServerModelReplyContext. Connection state lives in Shared properties,
' so WorkOffline, InternetConnection and ZendevioID affect every proxy at once, and LiveConnection
' reflects the latest check made by any of them. Request errors caught inside the methods come
' back as unsuccessful reply objects rather than exceptions.
Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Security.Cryptography
Imports Newtonsoft.Json

Partial Public MustInherit Class BaseProxy
    Implements IDisposable

    ''' <summary>
    ''' When True, every connection check fails at once without touching the network, so no proxy
    ''' request is sent.
    ''' </summary>
    Public Shared Property WorkOffline As Boolean = False
    ''' <summary>
    ''' Only read here. CheckConnectionAsync waits up to one second for it to become True before
    ''' giving up.
    ''' </summary>
    Public Shared Property InternetConnection As Boolean = True
    ''' <summary>
    ''' Written by each connection check: True after a successful CheckConnection reply, False after
    ''' any failure path.
    ''' </summary>
    Public Shared Property LiveConnection As Boolean
    ''' <summary>
    ''' When True, CheckConnectionAsync returns a fresh reply straight away, skipping the offline
    ''' flag, the network wait and the server call.
    ''' </summary>
    Public Shared Property ConnectionAlwaysAvailable As Boolean = False

    ''' <summary>
    ''' When it has a value, it is sent as the ZendevioID header on the connection check and on both
    ''' Get methods.
    ''' </summary>
    Public Shared Property ZendevioID As Guid? = Nothing
    Public Property UseMasterDatabase As Boolean = False
    Public Property UseUnauthorisedAPIService As Boolean = False

    ''' <summary>
    ''' Awaited again for every request. Because all URLs here are relative, the returned client
    ''' must be able to resolve them against a base address.
    ''' </summary>
    Protected MustOverride Function GetHttpClient() As Task(Of HttpClient)


    ''' <summary>
    ''' Called once per request, and the value is sent as the APIKey header.
    ''' </summary>
    Protected MustOverride Function GetAPIKey() As String


    ''' <summary>
    ''' Only records that disposal happened. The client obtained from GetHttpClient is not disposed
    ''' by this class.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not disposedValue Then
        End If
        disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
    End Sub


    ''' <summary>
    ''' Checks that the service can be reached before a request is sent. A failed check comes
    ''' back as an unsuccessful reply, which the callers hand on through SetNoConnection.
    ''' </summary>
    Protected Friend Async Function CheckConnectionAsync() As Task(Of ServerReplyContext)
        Dim Result As New ServerReplyContext
        ' The reply comes back without SetError having been called, so callers treat it as
        ' whatever a new ServerReplyContext reports.
        If ConnectionAlwaysAvailable Then
            Return Result
        End If
        If WorkOffline Then
            LiveConnection = False
            Result.SetError("Check Connection", "System set to work offline but attempt made to access internet", "")
            Return Result
        End If
        ' If the network flag is False, the loop delays one second (WaitCount 0 to 1). On the next
        ' pass, a still-False flag fails the check, so the total wait is at most about one second.
        Dim WaitCount As Integer = 0
        Do Until InternetConnection
            If WaitCount >= 1 Then
                LiveConnection = False
                Result.SetError("Check Connection", "Your network connection has dropped but attempt made to access internet", "")
                Return Result
            End If
            Await Task.Delay(1000)
            WaitCount += 1
        Loop
        ' Only exceptions are retried, up to five attempts in total.
        For RetryCount = 0 To 4
            Try
                Using Request As New HttpRequestMessage(HttpMethod.Get, "ConnectionManager/CheckConnection")
                    Request.Headers.Add("APIKey", GetAPIKey())
                    If ZendevioID.HasValue Then Request.Headers.Add("ZendevioID", ZendevioID.ToString)
                    ' The nested Await first obtains the client, then sends. A success or a
                    ' non-success status returns immediately, so only exceptions reach the next
                    ' attempt.
                    Using Response = Await (Await GetHttpClient()).SendAsync(Request).ConfigureAwait(False)
                        If Response.IsSuccessStatusCode Then
                            LiveConnection = True
                            Return Result
                        End If
                        LiveConnection = False
                        ' The status is shown as its number, e.g. 503 for ServiceUnavailable.
                        Result.SetError("Check Connection", "Attempt to check connection returned status of " & CInt(Response.StatusCode), "")
                        Return Result
                    End Using
                End Using
            Catch ex As Exception
                LiveConnection = False
                ' Each caught exception is recorded through SetError and the loop tries again
                ' without delay. After the fifth, the reply is returned carrying that recorded
                ' error.
                Result.SetError("Check Connection", ex, "", "")
            End Try
        Next
        Return Result
    End Function

    ''' <summary>
    ''' A failed connection check ends the call before any request, passing the check's reply on
    ''' through SetNoConnection.
    ''' </summary>
    Protected Friend Async Function GetAsync(Of T As IBaseModel)(ObjectName As String, query As String) As Task(Of ServerModelReplyContext(Of T))

        Dim result As New ServerModelReplyContext(Of T)
        Dim connection = Await CheckConnectionAsync()
        If Not connection.Success Then
            result.SetNoConnection(ObjectName & "/Get" & ObjectName, connection)
            Return result
        End If


        ' Up to five attempts. Forbidden replies and exceptions go round again without delay,
        ' while a success or any other status ends the loop.
        For tryCount = 0 To 4
            ' For example, ObjectName "Customer" with query "id=5" gives
            ' "Customer/GetCustomer?id=5", sent relative to the client's base address.
            Dim url As String = $"{ObjectName}/Get{ObjectName}?{query}"

            Try
                Using request As New HttpRequestMessage(HttpMethod.Get, url)
                    request.Headers.Add("APIKey", Me.GetAPIKey)
                    ' ZendevioID is Shared, so setting it adds the header to requests from every
                    ' proxy.
                    If BaseProxy.ZendevioID.HasValue Then
                        request.Headers.Add("ZendevioID", BaseProxy.ZendevioID.ToString)
                    End If
                    Dim client = Await Me.GetHttpClient()

                    Using response = Await client.SendAsync(request).ConfigureAwait(False)
                        If response.IsSuccessStatusCode() = True Then
                            Using stream = Await response.Content.ReadAsStreamAsync()
                                Using reader As StreamReader = New StreamReader(stream)
                                    Using json As JsonReader = New JsonTextReader(reader)
                                        Dim serializer As JsonSerializer = New JsonSerializer
                                        ' The whole body is read as a ServerModelReplyContext, so
                                        ' the server's own Success and ErrorContext replace the
                                        ' local reply.
                                        result = serializer.Deserialize(Of ServerModelReplyContext(Of T))(json)
                                        Exit For
                                    End Using
                                End Using
                            End Using


                        End If
                        ' Reached only for non-success statuses, because a success has already
                        ' left the loop above.
                        If response.StatusCode = HttpStatusCode.Forbidden Then
                            'nope try again.
                        Else

                            result.Success = False
                            Dim errorString = Await response.Content.ReadAsStringAsync().ConfigureAwait(False)
                            If errorString Is Nothing OrElse errorString = "" Then
                                ' With an empty body, the message is built from the status, e.g.
                                ' "Http Error 404 - NotFound". The request method and URI go into
                                ' AdditionalInformation.
                                result.ErrorContext = New ErrorContext("Http Error " & response.StatusCode & " - " & response.StatusCode.ToString(), "", "") With {.AdditionalInformation = response.RequestMessage.Method.ToString() & " " & response.RequestMessage.RequestUri.ToString(), .MethodName = url}
                            Else
                                ' A JSON error body is parsed and re-serialized with indentation
                                ' for display. A body that is not JSON makes DeserializeObject
                                ' throw, which lands in the Catch and counts as another attempt.
                                Dim anyObj = JsonConvert.DeserializeObject(errorString)
                                result.ErrorContext = New ErrorContext(JsonConvert.SerializeObject(anyObj, Formatting.Indented), "", "") With {.MethodName = url}
                            End If
                            Exit For
                        End If
                    End Using
                End Using

            Catch ex As Exception
                ' A fresh reply discards anything partly filled in. The loop keeps going, so a
                ' later success overwrites this fatal error, and after five exceptions the last
                ' one is what the method returns.
                result = New ServerModelReplyContext(Of T)
                result.SetFatalError("GetAsync", ex, ObjectName, url)
            End Try

        Next

        Return result
    End Function
    ''' <summary>
    ''' Same flow as GetAsync, except the controller part of the URL is passed separately. For
    ''' example, ControllerName "Orders", ObjectName "Line" and query "id=7" give
    ''' "Orders/GetLine?id=7".
    ''' </summary>
    Protected Friend Async Function GetFullAsync(Of T As IBaseModel)(ControllerName As String, ObjectName As String, query As String) As Task(Of ServerModelReplyContext(Of T))

        Dim result As New ServerModelReplyContext(Of T)
        Dim connection = Await CheckConnectionAsync()
        If Not connection.Success Then
            ' The operation name passed on combines the controller with the object's Get action,
            ' matching the URL shape below.
            result.SetNoConnection(ControllerName & "/Get" & ObjectName, connection)
            Return result
        End If


        For tryCount = 0 To 4
            Dim url As String = $"{ControllerName}/Get{ObjectName}?{query}"

            Try
                Using request As New HttpRequestMessage(HttpMethod.Get, url)
                    request.Headers.Add("APIKey", Me.GetAPIKey)
                    If BaseProxy.ZendevioID.HasValue Then
                        request.Headers.Add("ZendevioID", BaseProxy.ZendevioID.ToString)
                    End If
                    Dim client = Await Me.GetHttpClient()

                    Using response = Await client.SendAsync(request).ConfigureAwait(False)
                        If response.IsSuccessStatusCode() = True Then
                            Using stream = Await response.Content.ReadAsStreamAsync()
                                Using reader As StreamReader = New StreamReader(stream)
                                    Using json As JsonReader = New JsonTextReader(reader)
                                        Dim serializer As JsonSerializer = New JsonSerializer
                                        result = serializer.Deserialize(Of ServerModelReplyContext(Of T))(json)
                                        Exit For
                                    End Using
                                End Using
                            End Using


                        End If
                        ' As in GetAsync, only non-success statuses get here. Forbidden repeats
                        ' the request, anything else records the error and stops.
                        If response.StatusCode = HttpStatusCode.Forbidden Then
                            'nope try again.
                        Else

                            result.Success = False
                            Dim errorString = Await response.Content.ReadAsStringAsync().ConfigureAwait(False)
                            If errorString Is Nothing OrElse errorString = "" Then
                                ' Example: a 500 reply with no body yields "Http Error 500 -
                                ' InternalServerError", with the method and full URI as additional
                                ' information.
                                result.ErrorContext = New ErrorContext("Http Error " & response.StatusCode & " - " & response.StatusCode.ToString(), "", "") With {.AdditionalInformation = response.RequestMessage.Method.ToString() & " " & response.RequestMessage.RequestUri.ToString(), .MethodName = url}
                            Else
                                Dim anyObj = JsonConvert.DeserializeObject(errorString)
                                result.ErrorContext = New ErrorContext(JsonConvert.SerializeObject(anyObj, Formatting.Indented), "", "") With {.MethodName = url}
                            End If
                            Exit For
                        End If
                    End Using
                End Using

            Catch ex As Exception
                result = New ServerModelReplyContext(Of T)
                ' The fatal error records ObjectName, not ControllerName, alongside the URL that
                ' failed.
                result.SetFatalError("GetFullAsync", ex, ObjectName, url)
            End Try

        Next

        Return result
    End Function


#Region "IDisposable Support"
    ''' <summary>
    ''' Set by Dispose(disposing) on its first call and left True afterwards.
    ''' </summary>
    Private disposedValue As Boolean ' To detect redundant calls


#End Region

End Class
