' Builds REST request URIs from a controller name or API path plus a query string, sends them
' through an HttpClient and API key that a derived class supplies, and reads the JSON reply into a
' server reply context. Each typed helper formats its route and hands it to HttpClientActionAsync,
' which owns the request loop. GET helpers send no body, and POST helpers serialize their body to
' JSON. Errors come back inside the returned context instead of being thrown, and exceptions
' raised while sending are retried after a short pause.
Imports System.Net.Http
Imports System.Net.Http.Json
Imports System.Runtime.CompilerServices
Imports System.Text
Imports System.Text.Json
Imports Tortenix.Xperios.Core

''' <summary>
''' Derived proxies supply only the client and the key. Both are requested again on every attempt of
''' the retry loop, so a derived class may hand out a shared or a fresh client.
''' </summary>
Public MustInherit Class BaseProxy
    Implements IDisposable

    Public Shared Property InternetConnection As Boolean = True

    Public Shared Property ZendevioID As Guid? = Nothing
    Public Property UseMasterDatabase As Boolean = False
    Public Property UseUnauthorisedAPIService As Boolean = False

    ''' <summary>
    ''' Only replies are read with these options, so reply property names match whatever their
    ''' casing. Request bodies are written with the serializer defaults.
    ''' </summary>
    Protected Shared ReadOnly JsonSerializerOptions As New JsonSerializerOptions() With {.PropertyNameCaseInsensitive = True}

    ''' <summary>
    ''' Every URI built here is relative, so the returned client must resolve it against its own
    ''' base address.
    ''' </summary>
    Protected MustOverride Function GetHttpClient() As Task(Of HttpClient)
    ''' <summary>
    ''' Sent as the "APIKey" header on every attempt.
    ''' </summary>
    Protected MustOverride Function GetAPIKey() As String

    ''' <summary>
    ''' A name containing "/" is used as a complete route. A bare controller name is expanded to the
    ''' Get{Name}Model convention.
    ''' </summary>
    Protected Friend Async Function GetModelAsync(Of T As IBaseModel)(ObjectName As String, query As String) As Task(Of ServerModelReplyContext(Of T))

        Dim _ObjectURI As String
        If ObjectName.Contains("/"c) Then
            _ObjectURI = String.Format("{0}?{1}", ObjectName, query)
        Else

            ' For example, "Customer" with query "id=5" gives "Customer/GetCustomerModel?id=5",
            ' while "Customer/GetById" gives "Customer/GetById?id=5".
            _ObjectURI = String.Format("{0}/Get{0}Model?{1}", ObjectName, query)
        End If

        Return Await HttpClientActionAsync(Of ServerModelReplyContext(Of T))(HttpMethod.Get, _ObjectURI, Nothing)
    End Function

    ''' <summary>
    ''' The "?" is always appended, so an empty query still yields a trailing "?".
    ''' </summary>
    Protected Friend Async Function GetModelListAsync(Of T As IBaseModel)(Api As String, query As String) As Task(Of ServerModelListReplyContext(Of T))

        Dim _Api As String = String.Format("{0}?{1}", Api, query)

        Return Await HttpClientActionAsync(Of ServerModelListReplyContext(Of T))(HttpMethod.Get, _Api, Nothing)
    End Function

    Protected Async Function GetObjectAsync(Of T)(Api As String, query As String) As Task(Of ServerObjectReplyContext(Of T))

        Dim _Api As String = String.Format("{0}?{1}", Api, query)

        Return Await HttpClientActionAsync(Of ServerObjectReplyContext(Of T))(HttpMethod.Get, _Api, Nothing)
    End Function

    ''' <summary>
    ''' Same route as the GET overload above, but the body is sent as JSON in a POST.
    ''' </summary>
    Protected Async Function GetObjectAsync(Of T)(Api As String, query As String, Body As Object) As Task(Of ServerObjectReplyContext(Of T))

        Dim _Api As String = String.Format("{0}?{1}", Api, query)

        Return Await HttpClientActionAsync(Of ServerObjectReplyContext(Of T))(HttpMethod.Post, _Api, Body)
    End Function

    Protected Async Function GetObjectListAsync(Of T)(Api As String, query As String) As Task(Of ServerObjectListReplyContext(Of T))

        Dim _Api As String = String.Format("{0}?{1}", Api, query)

        Return Await HttpClientActionAsync(Of ServerObjectListReplyContext(Of T))(HttpMethod.Get, _Api, Nothing)

    End Function

    ''' <summary>
    ''' Under Visual Basic overload resolution, a two-argument call picks the GET overload above,
    ''' because this one would need its optional argument filled. This POST is reached only when a
    ''' body argument is passed, and a Nothing body posts with no content.
    ''' </summary>
    Protected Async Function GetObjectListAsync(Of T)(Api As String, query As String, Optional Body As Object = Nothing) As Task(Of ServerObjectListReplyContext(Of T))

        Dim _Api As String = String.Format("{0}?{1}", Api, query)

        Return Await HttpClientActionAsync(Of ServerObjectListReplyContext(Of T))(HttpMethod.Post, _Api, Body)

    End Function

    ''' <summary>
    ''' The method name is placed under the fixed "AzureBlobManager" controller, and the reply
    ''' carries a URI.
    ''' </summary>
    Protected Async Function GetSecureURIAsync(MethodName As String, query As String) As Task(Of ServerURIReplyContext)
        Dim _Api As String = "AzureBlobManager/" & MethodName
        Dim _aggregatequery As String = String.Format("{0}?{1}", _Api, query)

        Return Await HttpClientActionAsync(Of ServerURIReplyContext)(HttpMethod.Get, _aggregatequery, Nothing)

    End Function

    ''' <summary>
    ''' A POST with no content; only the success or error state of the reply is read.
    ''' </summary>
    Protected Async Function PostAsync(Api As String, query As String) As Task(Of ServerReplyContext)

        Return Await HttpClientActionAsync(Of ServerReplyContext)(HttpMethod.Post, String.Format("{0}?{1}", Api, query))

    End Function

    Protected Async Function PostModelAsync(Of T As IBaseModel)(Api As String, Query As String, Model As T) As Task(Of ServerObjectReplyContext(Of T))
        Return Await HttpClientActionAsync(Of ServerObjectReplyContext(Of T))(HttpMethod.Post, String.Format("{0}?{1}", Api, Query), Model)
    End Function
    Protected Friend Async Function PostObjectAsync(Api As String, Query As String, Body As Object) As Task(Of ServerReplyContext)
        Return Await HttpClientActionAsync(Of ServerReplyContext)(HttpMethod.Post, String.Format("{0}?{1}", Api, Query), Body)
    End Function

    ''' <summary>
    ''' Posts one model type and reads the reply as a different model type.
    ''' </summary>
    Protected Friend Async Function PostAndGetModelAsync(Of PostModelType As IBaseModel, GetModelType As IBaseModel)(Api As String, Query As String, Body As PostModelType) As Task(Of ServerModelReplyContext(Of GetModelType))
        Return Await HttpClientActionAsync(Of ServerModelReplyContext(Of GetModelType))(HttpMethod.Post, String.Format("{0}?{1}", Api, Query), Body)
    End Function

    ''' <summary>
    ''' Unlike the model variants, the reply type here has no IBaseModel constraint.
    ''' </summary>
    Public Async Function PostAndGetObjectAsync(Of PostModelType As IBaseModel, GetModelType)(Api As String, Query As String, Body As PostModelType) As Task(Of ServerObjectReplyContext(Of GetModelType))
        Return Await HttpClientActionAsync(Of ServerObjectReplyContext(Of GetModelType))(HttpMethod.Post, String.Format("{0}?{1}", Api, Query), Body)
    End Function

    ''' <summary>
    ''' Submits a body of any shape (a record with the posting that goes with it) and returns the
    ''' object the server sends back.
    ''' </summary>
    Protected Friend Async Function PostObjectAndGetObjectAsync(Of GetObjectType)(Api As String, Query As String, Body As Object) As Task(Of ServerObjectReplyContext(Of GetObjectType))
        Return Await HttpClientActionAsync(Of ServerObjectReplyContext(Of GetObjectType))(HttpMethod.Post, String.Format("{0}?{1}", Api, Query), Body)
    End Function

    Protected Friend Async Function UpdateModelAsync(Of T As IBaseModel)(ObjectName As String, Model As T) As Task(Of ServerReplyContext)
        ' For example, "Customer" gives "Customer/UpdateCustomerModel", with no query string at
        ' all.
        Dim _Api As String = String.Format("{0}/Update{0}Model", ObjectName)
        Return Await HttpClientActionAsync(Of ServerReplyContext)(HttpMethod.Post, _Api, Model)
    End Function
    Protected Friend Async Function UpdateModelListAsync(Of T As IBaseModel)(ObjectName As String, ModelList As List(Of T)) As Task(Of ServerReplyContext)
        Dim _Api As String = String.Format("{0}/Update{0}ModelList", ObjectName)
        Return Await HttpClientActionAsync(Of ServerReplyContext)(HttpMethod.Post, _Api, ModelList)
    End Function

    ' The names that the Table, TableColumn, TableColumnEnumValues and FunctionLog proxies call, on
    ' their routes: "Table" gives "Table/GetTable", "Table/UpdateTable" and "Table/UpdateTableList".
    Protected Friend Function GetAsync(Of T As IBaseModel)(ObjectName As String, query As String) As Task(Of ServerModelReplyContext(Of T))
        ' The built route contains a slash, so GetModelAsync uses it as it stands and skips its
        ' Get{0}Model expansion.
        Return GetModelAsync(Of T)($"{ObjectName}/Get{ObjectName}", query)
    End Function
    Protected Friend Function GetListAsync(Of T As IBaseModel)(Api As String, query As String) As Task(Of ServerModelListReplyContext(Of T))
        Return GetModelListAsync(Of T)(Api, query)
    End Function
    Protected Friend Function UpdateAsync(Of T As IBaseModel)(ObjectName As String, Model As T) As Task(Of ServerReplyContext)
        ' Returns the task directly rather than awaiting it; the outcome is the same as awaiting
        ' it.
        Return HttpClientActionAsync(Of ServerReplyContext)(HttpMethod.Post, $"{ObjectName}/Update{ObjectName}", Model)
    End Function
    Protected Friend Function UpdateListAsync(Of T As IBaseModel)(ObjectName As String, ModelList As List(Of T)) As Task(Of ServerReplyContext)
        Return HttpClientActionAsync(Of ServerReplyContext)(HttpMethod.Post, $"{ObjectName}/Update{ObjectName}List", ModelList)
    End Function

    ''' <summary>
    ''' A GET whose reply carries only success and error state, with no payload.
    ''' </summary>
    Protected Friend Async Function ExecuteAsync(API As String, query As String) As Task(Of ServerReplyContext)
        Return Await HttpClientActionAsync(Of ServerReplyContext)(HttpMethod.Get, String.Format("{0}?{1}", API, query))

    End Function

    ''' <summary>
    ''' The parameter dictionary is the JSON body. When Params is Nothing, the POST is sent with no
    ''' content.
    ''' </summary>
    Protected Async Function GetLookupItemAsync(Of T As {New, IBaseModel})(ObjectName As String, Optional Params As Dictionary(Of String, SQLParamModel) = Nothing) As Task(Of ServerModelReplyContext(Of T))
        Dim _Api As String = String.Format("{0}/LookupItem", ObjectName)

        Return Await HttpClientActionAsync(Of ServerModelReplyContext(Of T))(HttpMethod.Post, _Api, Params)

    End Function

    Protected Async Function GetLookupListAsync(Of T As {New, IBaseModel})(ObjectName As String, Params As Dictionary(Of String, SQLParamModel)) As Task(Of ServerModelListReplyContext(Of T))
        Dim _Api As String = String.Format("{0}/LookupList", ObjectName)

        Return Await HttpClientActionAsync(Of ServerModelListReplyContext(Of T))(HttpMethod.Post, _Api, Params)

    End Function

    ''' <summary>
    ''' For example, a 404 reply gives "Http Error 404 - NotFound", because concatenating the enum
    ''' yields its number and ToString yields its name. A non-empty response body is added on a new
    ''' line.
    ''' </summary>
    Protected Friend Overridable Async Function GetErrorAsync(Response As HttpResponseMessage, URL As String) As Task(Of ErrorContext)
        Dim _msg = Await Response.Content.ReadAsStringAsync.ConfigureAwait(False)

        Dim _error As New ErrorContext("Http Error " & Response.StatusCode & " - " & Response.StatusCode.ToString, "", "")
        _error.AdditionalInformation = Response.RequestMessage.Method.ToString() & " " & Response.RequestMessage.RequestUri.ToString()

        _error.MethodName = URL

        If _msg <> "" Then
            _error.Message = _error.Message & vbCrLf & _msg
        End If

        Return _error
    End Function

    ''' <summary>
    ''' The New constraint gives a default context in which failures can be reported before any
    ''' reply exists. On success it is replaced by the deserialized reply.
    ''' </summary>
    Private Async Function HttpClientActionAsync(Of T As {New, IServerReplyContext})(httpMethod As HttpMethod, URL As String, Optional Body As Object = Nothing) As Task(Of T)

        Dim ServerReplyContext As New T
        ' The check is case-insensitive and matches only when "async" comes directly before "?".
        ' For example, "Customer/GetAsync?id=1" fails here without any network call, while the
        ' update routes have no "?" and are never matched.
        If URL.ToLower.Contains("async?") Then
            ServerReplyContext.SetFatalError("Post Async", "Api missing controller name or contains Async Suffix", "")
            Return ServerReplyContext
        End If

        ' Counts failed attempts. Each handler gives up once this is above 4, so a request makes
        ' at most six attempts with five 200 ms pauses between them.
        Dim _tries As Integer = 0

        While True
            Try
                ' A fresh request message is built on each attempt because HttpClient refuses to
                ' send the same HttpRequestMessage twice.
                Using _Request = New HttpRequestMessage(httpMethod, URL)

                    _Request.Headers.Add("APIKey", GetAPIKey)

                    If Not Body Is Nothing Then
                        Dim json As String = JsonSerializer.Serialize(Body)
                        Dim _Content = New StringContent(json, Encoding.UTF8, "application/json")
                        _Request.Content = _Content
                    End If

                    Dim client As HttpClient = Await GetHttpClient()
                    Using _Response = Await client.SendAsync(_Request).ConfigureAwait(False) '24th May 2021
                        ' A non-success status is recorded and is not retried, because control
                        ' then falls through to Exit While.
                        If Not _Response.IsSuccessStatusCode Then
                            ServerReplyContext.Success = False
                            Dim URML As String = Await _Response.Content.ReadAsStringAsync.ConfigureAwait(False)

                            ' Unlike GetErrorAsync, this message holds only the numeric status and
                            ' the raw response body.
                            ServerReplyContext.ErrorContext = New ErrorContext($"Http Error {_Response.StatusCode} - {URML}", "", "")

                            ServerReplyContext.ErrorContext.MethodName = URL


                            ' The method and full request URI are attached as extra error
                            ' information except under the in-memory data manager.
                            If Not ProxyHelper.DataMgrInstance = DataEnums.DataMgrInstanceEnum.InMemoryDB Then
                                ServerReplyContext.ErrorContext.AdditionalInformation = _Response.RequestMessage.Method.ToString() & " " & _Response.RequestMessage.RequestUri.ToString()
                            End If

                        Else

                            Try
                                Using _ResponseStream = Await _Response.Content.ReadAsStreamAsync.ConfigureAwait(False)

                                    Dim _payload = Await JsonSerializer.DeserializeAsync(Of T)(_ResponseStream, JsonSerializerOptions).ConfigureAwait(False)

                                    ' The deserialized reply replaces the pre-built context,
                                    ' including its Success and error fields.
                                    ServerReplyContext = _payload

                                End Using
                            Catch ex As Exception When httpMethod.Method = "POST"
                                ' The server has already accepted the POST, so it is not sent again.
                                ServerReplyContext.SetFatalError(URL, ex, URL, "")
                            End Try

                        End If
                    End Using
                End Using

                ' Reached after any reply, whether it succeeded or failed, so only an exception
                ' raised while sending or reading leads to another attempt.
                Exit While

            Catch ex As HttpRequestException When ex.InnerException IsNot Nothing AndAlso TypeOf ex.InnerException Is Net.Sockets.SocketException AndAlso ex.InnerException.Message.Contains("No such host")
                If _tries > 4 Then
                    ServerReplyContext.SetFatalError(URL, ex, URL, "DNS resolution failure")
                    Exit While
                End If
            Catch ex As Net.Sockets.SocketException When ex.Message.Contains("No such host")
                If _tries > 4 Then
                    ServerReplyContext.SetFatalError(URL, ex, URL, "Direct socket-level DNS failure")
                    Exit While
                End If
            Catch ex As System.Net.WebException When ex.Status = Net.WebExceptionStatus.NameResolutionFailure Or ex.Status = Net.WebExceptionStatus.ConnectFailure Or ex.Status = Net.WebExceptionStatus.Timeout
                If _tries > 4 Then
                    ServerReplyContext.SetFatalError(URL, ex, URL, "General network failures")
                    Exit While
                End If
            Catch ex As Exception
                ' Also covers JSON read failures on non-POST requests and a missing BaseAddress,
                ' which are retried like network errors.
                If _tries > 4 Then
                    ' The general handler records no extra label, unlike the network-specific
                    ' handlers above.
                    ServerReplyContext.SetFatalError(URL, ex, URL, "")
                    Exit While
                End If
            End Try

            _tries += 1

            ' The pause is a fixed 200 ms and does not grow between attempts.
            Await Task.Delay(200) ' give server a breather
        End While


        ' Holds the deserialized reply, an HTTP error, or a fatal error set after the last
        ' attempt.
        Return ServerReplyContext
    End Function

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ''' <summary>
    ''' The base class releases nothing and only sets the flag. The HttpClient comes from
    ''' GetHttpClient and is not disposed here, so derived classes override this method to free
    ''' their own resources.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not disposedValue Then
        End If
        disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' There is no finalizer, so only this explicit call path reaches Dispose(disposing).
        Dispose(True)
    End Sub
#End Region
End Class
