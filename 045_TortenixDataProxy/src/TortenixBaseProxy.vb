' Sends data requests from proxies to the Tortenix web API over one shared HttpClient and turns
' each HTTP reply into a reply-context object. SetWebAccessDefaults must run first: it creates the
' client and records the assembly's minor version, which APIService puts into host names. Each
' request method checks connectivity through CheckConnectionAsync, builds an absolute URL with
' APIService, signs it with the key from GetAPIKey, and repeats only on a 403 response, for up to
' six attempts. GetToSyncAsync also shares a process-wide counter with every instance to cap
' concurrent sync downloads. The older-style wrappers all go through SendAsync, which chooses
' System.Text.Json or Newtonsoft for each type.
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Text
Imports System.Threading
Imports Newtonsoft.Json
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Models

Public Class TortenixBaseProxy
    Inherits Tortenix.Core.BaseProxy

    ''' <summary>
    ''' Shared across every proxy instance in the process; GetToSyncAsync changes it under
    ''' SyncConnectionsLock.
    ''' </summary>
    Public Shared Property CurrentSyncConnections As Integer = 0
    ''' <summary>
    ''' Guards every read and change of CurrentSyncConnections, so the check and the increment in
    ''' GetToSyncAsync happen as one step across threads.
    ''' </summary>
    Private Shared ReadOnly SyncConnectionsLock As New Object()

    ' This class was deginged to exlude Base Proxy from the Tortenix Core Project. This provides Tortenix connection information such as a server endpoint
    'and provide some much needed data services
    Protected APIKey As String = ""

    ''' <summary>
    ''' The data server's base address from V5's settings (DataServerAddress); empty keeps the hosts
    ''' the instances name.
    ''' </summary>
    Public Shared Property DataServerAddress As String = ""

    ''' <summary>
    ''' Must run before any request: until then TortenixHttpClient is Nothing and VersionNo is zero.
    ''' Calling it again replaces the shared client, which also drops any BaseAddress that
    ''' GetHttpClient set on the previous one.
    ''' </summary>
    Public Shared Sub SetWebAccessDefaults(Optional ConnectionAlwaysAvailable As Boolean = False)
        ' Only the minor part of the executing assembly's version is kept, because APIService puts
        ' it into the staging and production host names.
        VersionNo = System.Reflection.Assembly.GetExecutingAssembly.GetName().Version.Minor

        TortenixHttpClient = New HttpClient()
        ' A ten-minute timeout leaves room for large sync pages, which GetToSyncAsync streams
        ' instead of buffering.
        TortenixHttpClient.Timeout = TimeSpan.FromMinutes(10)
        ' This sets the process-wide default protocols, so it affects every
        ' ServicePointManager-based connection in the process, not just this client.
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls12

        ProxyHelper.MasterAPIKey = "YOUR_MASTER_API_KEY"
        BaseProxy.ConnectionAlwaysAvailable = ConnectionAlwaysAvailable

    End Sub

    ''' <summary>
    ''' Builds the absolute URL for a controller path. A non-empty DataServerAddress wins over the
    ''' instance choice and is joined to URL with no separator, so the setting must already end
    ''' where the path begins. An empty URL becomes the connection-check path.
    ''' </summary>
    Protected Overridable Function APIService(URL As String) As String
        If URL = "" Then
            URL = "ConnectionManager/CheckConnection"
        End If
        If DataServerAddress <> "" Then Return DataServerAddress & URL

        ' The host comes from ProxyHelper.DataMgrInstance. Any value other than dev or staging
        ' falls through to the production host, which includes VersionNo.
        If ProxyHelper.DataMgrInstance = DataMgrInstanceEnum.DevInstance Then
            Return $"https://localhost:44327/api/{URL}"
        ElseIf ProxyHelper.DataMgrInstance = DataMgrInstanceEnum.StagingInstance Then
            Return $"https://apiservicev{VersionNo}staging.cloud.example/api/{URL}"
        Else
            Return $"https://apiservicev{VersionNo}.cloud.example/api/{URL}"
        End If
    End Function
    ''' <summary>
    ''' Same override rule as APIService, but the host comes from ProxyHelper.APIConnectorInstance.
    ''' Both non-dev branches return the same host, and no version number is added.
    ''' </summary>
    Protected Friend Function APIConnector(URL As String) As String
        If DataServerAddress <> "" Then Return DataServerAddress & URL
        If ProxyHelper.APIConnectorInstance = DataMgrInstanceEnum.DevInstance Then
            Return $"https://localhost:44348/api/{URL}"
        ElseIf ProxyHelper.APIConnectorInstance = DataMgrInstanceEnum.StagingInstance Then
            Return $"https://apiconnector.cloud.example/api/{URL}"
        Else

            Return $"https://apiconnector.cloud.example/api/{URL}"
        End If
    End Function
    ''' <summary>
    ''' With UseMasterDatabase set, the master key is returned. Otherwise an instance APIKey is
    ''' preferred, and an empty one falls back to ProxyHelper.CustomerAPIKey.
    ''' </summary>
    Protected Overloads Function GetAPIKey(UseMasterDatabase) As String
        If UseMasterDatabase Then
            Return ProxyHelper.MasterAPIKey
        Else
            If APIKey = "" Then
                Return ProxyHelper.CustomerAPIKey
            Else
                Return APIKey
            End If
        End If
    End Function


    ''' <summary>
    ''' Hook for subclasses. The default returns an empty sort order.
    ''' </summary>
    Protected Overridable Function GetLookupListSortOrder() As String
        Return ""
    End Function
    ''' <summary>
    ''' Subclasses return True for tables shared across customers. The sync calls then add
    ''' CustomerID to the query.
    ''' </summary>
    Protected Overridable Function IsSharedTable() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Hook for subclasses. The default returns the SQL unchanged, whichever database is used.
    ''' </summary>
    Protected Overridable Function TransformLookupSQL(SQL As String, UseMasterDatabase As Boolean) As String
        Return SQL
    End Function
    ''' <summary>
    ''' Passes Guid.Empty as CustomerID. That only reaches the query when IsSharedTable is True.
    ''' </summary>
    Protected Friend Async Function GetToSyncAsync(Of L As Tortenix.Xperios.Core.IBaseModel)(ObjectName As String, UseLastSyncDate As Boolean, LastSyncDateTime As Date, Offset As Integer, Take As Integer, UseMasterDatabase As Boolean) As Task(Of Models.ServerLKModelListReplyContext(Of L))

        Return Await GetToSyncAsync(Of L)(ObjectName, UseLastSyncDate, LastSyncDateTime, Offset, Take, UseMasterDatabase, Guid.Empty)
    End Function

    ''' <summary>
    ''' Downloads one page of changed rows, by Offset and Take, for ObjectName. It throttles itself
    ''' against other instances, and the slot taken here is given back on every return path.
    ''' </summary>
    Protected Friend Async Function GetToSyncAsync(Of L As Tortenix.Xperios.Core.IBaseModel)(ObjectName As String, UseLastSyncDate As Boolean, LastSyncDateTime As Date, Offset As Integer, Take As Integer, UseMasterDatabase As Boolean, CustomerID As Guid) As Task(Of Models.ServerLKModelListReplyContext(Of L))

        Dim entered As Boolean = False
        ' Up to nine calls can run at once: the check admits a caller while the count is 8 or
        ' less, so a count of 8 becomes 9. At 9, callers poll every four seconds until a slot is
        ' released.
        While Not entered
            SyncLock SyncConnectionsLock
                If CurrentSyncConnections <= 8 Then
                    CurrentSyncConnections += 1
                    entered = True
                End If
            End SyncLock
            ' If too many connections attempt a wait to ease server pressure
            If Not entered Then Await Task.Delay(4000)
        End While

        Dim Reply As New Models.ServerLKModelListReplyContext(Of L)
        ' If the connection check fails, the slot must be given back before returning, or the
        ' shared count would stay raised and in time block every later sync.
        Dim Connection = Await CheckConnectionAsync()
        If Not Connection.Success Then
            Reply.SetNoConnection(ObjectName + "/" + "Get" + ObjectName, Connection)
            SyncLock SyncConnectionsLock
                CurrentSyncConnections -= 1
            End SyncLock
            Return Reply
        End If
        Dim URLAttributes As String
        ' Runs at most six attempts. Every branch except a 403 ends the loop with Exit For. After
        ' six 403s, the reply from the start is returned as it was built.
        For i As Integer = 0 To 5
            If IsSharedTable() Then
                If UseLastSyncDate Then
                    ' The en-GB culture keeps the date separators fixed whatever the machine
                    ' culture is. hh is a 12-hour clock, so the tt designator is what tells
                    ' morning from evening.
                    URLAttributes = String.Format(New CultureInfo("en-GB"), "LastSyncDateTime={0:yyyy-MM-dd hh:mm:ss tt}&Offset={1}&Take={2}&CustomerID={3}", LastSyncDateTime, Offset, Take, CustomerID)
                Else
                    ' When UseLastSyncDate is off, the fixed date 2000-01-01 stands in as the
                    ' lower bound. Its midnight formats with hh as 12.
                    URLAttributes = String.Format(New CultureInfo("en-GB"), "LastSyncDateTime={0:yyyy-MM-dd hh:mm:ss tt}&Offset={1}&Take={2}&CustomerID={3}", New DateTime(2000, 1, 1), Offset, Take, CustomerID)
                End If
            Else
                If UseLastSyncDate Then
                    URLAttributes = String.Format(New CultureInfo("en-GB"), "LastSyncDateTime={0:yyyy-MM-dd hh:mm:ss tt}&Offset={1}&Take={2}", LastSyncDateTime, Offset, Take)
                Else
                    URLAttributes = String.Format(New CultureInfo("en-GB"), "LastSyncDateTime={0:yyyy-MM-dd hh:mm:ss tt}&Offset={1}&Take={2}", New DateTime(2000, 1, 1), Offset, Take)
                End If
            End If
            ' The path follows the pattern Name/GetNameToSyncAsync, built from ObjectName. The URL
            ' is rebuilt on each attempt from the same inputs.
            Dim URL As String = APIService($"{ObjectName}/Get{ObjectName}ToSyncAsync?{URLAttributes}")

            Try
                Using RequestMessage = New HttpRequestMessage(HttpMethod.Get, URL)
                    ' The scheme is "APIKey" and the parameter is the key itself, chosen by
                    ' GetAPIKey for the database requested.
                    RequestMessage.Headers.Authorization = New AuthenticationHeaderValue("APIKey", GetAPIKey(UseMasterDatabase))

                    ' ResponseHeadersRead returns once the headers arrive, so the body below is
                    ' read as a stream and never held whole in memory.
                    Using Response = Await TortenixHttpClient.SendAsync(RequestMessage, HttpCompletionOption.ResponseHeadersRead).ConfigureAwait(False)

                        If Response.IsSuccessStatusCode Then
                            Using HttpStream As Stream = Await Response.Content.ReadAsStreamAsync().ConfigureAwait(False)
                                Using Sr As StreamReader = New StreamReader(HttpStream)
                                    Using Reader = New JsonTextReader(Sr)
                                        Dim serializer As JsonSerializer = New JsonSerializer()
                                        ' The parsed reply replaces the one built earlier, so its
                                        ' Success and data come entirely from the server.
                                        Reply = serializer.Deserialize(Of Models.ServerLKModelListReplyContext(Of L))(Reader)
                                        Exit For
                                    End Using
                                End Using
                            End Using
                        Else
                            ' A 403 skips this block and falls through to the next attempt, with
                            ' no delay in between.
                            If Response.StatusCode <> HttpStatusCode.Forbidden Then
                                Reply.Success = False
                                Dim WSJson As String = Await Response.Content.ReadAsStringAsync.ConfigureAwait(False)
                                If WSJson Is Nothing OrElse WSJson = "" Then
                                    ' With no body, the message shows the numeric code and then
                                    ' the enum name. A 500, for example, gives "Http Error 500 -
                                    ' InternalServerError".
                                    Reply.ErrorContext = New Xperios.Core.ErrorContext("Http Error " & Response.StatusCode & " - " & Response.StatusCode.ToString, "", "")
                                    Reply.ErrorContext.AdditionalInformation = Response.RequestMessage.Method.ToString & " " & Response.RequestMessage.RequestUri.ToString
                                    Reply.ErrorContext.MethodName = URL
                                Else
                                    ' The error body is parsed and re-serialised indented. A body
                                    ' that is not JSON throws here, and the Catch then turns the
                                    ' reply into a fatal error.
                                    Dim errObj As Object = JsonConvert.DeserializeObject(WSJson)
                                    Reply.ErrorContext = New Xperios.Core.ErrorContext(JsonConvert.SerializeObject(errObj, Formatting.Indented), "", "")
                                    Reply.ErrorContext.MethodName = URL
                                End If
                                Exit For
                            End If
                        End If
                    End Using
                End Using
            Catch ex As Exception
                ' A fresh reply drops any partial state from the earlier attempt before
                ' SetFatalError records the exception, ObjectName and URL.
                Reply = New Models.ServerLKModelListReplyContext(Of L)
                Reply.SetFatalError("GetToSync", ex, ObjectName, URL)
                Exit For
            End Try
        Next

        ' This is the only release on the normal path. It comes after the loop, so every Exit For,
        ' and the Catch, still reach it.
        SyncLock SyncConnectionsLock
            CurrentSyncConnections -= 1
        End SyncLock
        Return Reply
    End Function

    ''' <summary>
    ''' Follows the same attempt loop as GetToSyncAsync, with ContactID always added to the query.
    ''' It takes no sync slot, and it reads the whole body as a string instead of streaming it.
    ''' </summary>
    Protected Friend Async Function GetAPPToSyncAsync(Of L As Tortenix.Xperios.Core.IBaseModel)(ObjectName As String, UseLastSyncDate As Boolean, LastSyncDateTime As Date, Offset As Integer, Take As Integer, ContactID As Guid, UseMasterDatabase As Boolean, CustomerID As Guid) As Task(Of Models.ServerLKModelListReplyContext(Of L))
        Dim Reply As New Models.ServerLKModelListReplyContext(Of L)
        Dim Connection = Await CheckConnectionAsync()
        If Not Connection.Success Then
            Reply.SetNoConnection(ObjectName + "/" + "Get" + ObjectName, Connection)
            Return Reply
        End If
        Dim URLAttributes As String
        For i As Integer = 0 To 5
            If IsSharedTable() Then
                If UseLastSyncDate Then
                    URLAttributes = String.Format(New CultureInfo("en-GB"), "LastSyncDateTime={0:yyyy-MM-dd hh:mm:ss tt}&Offset={1}&Take={2}&ContactID={3}&CustomerID={4}", LastSyncDateTime, Offset, Take, ContactID.ToString, CustomerID)
                Else
                    URLAttributes = String.Format(New CultureInfo("en-GB"), "LastSyncDateTime={0:yyyy-MM-dd hh:mm:ss tt}&Offset={1}&Take={2}&ContactID={3}&CustomerID={4}", New DateTime(2000, 1, 1), Offset, Take, ContactID.ToString, CustomerID)
                End If
            Else
                If UseLastSyncDate Then
                    URLAttributes = String.Format(New CultureInfo("en-GB"), "LastSyncDateTime={0:yyyy-MM-dd hh:mm:ss tt}&Offset={1}&Take={2}&ContactID={3}", LastSyncDateTime, Offset, Take, ContactID.ToString)
                Else
                    URLAttributes = String.Format(New CultureInfo("en-GB"), "LastSyncDateTime={0:yyyy-MM-dd hh:mm:ss tt}&Offset={1}&Take={2}&ContactID={3}", New DateTime(2000, 1, 1), Offset, Take, ContactID.ToString)
                End If
            End If
            ' The path has the form Name/GetNameAPPToSyncAsync, so one controller serves both sync
            ' variants.
            Dim URL As String = APIService($"{ObjectName}/Get{ObjectName}APPToSyncAsync?{URLAttributes}")

            Try
                Using RequestMessage = New HttpRequestMessage(HttpMethod.Get, URL)
                    RequestMessage.Headers.Authorization = New AuthenticationHeaderValue("APIKey", GetAPIKey(UseMasterDatabase))

                    Using Response = Await TortenixHttpClient.SendAsync(RequestMessage).ConfigureAwait(False)

                        If Response.IsSuccessStatusCode Then
                            Dim WSJson As String = Await Response.Content.ReadAsStringAsync().ConfigureAwait(False)
                            ' Deserialising from a string means the whole page is in memory at
                            ' once, unlike GetToSyncAsync.
                            Reply = JsonConvert.DeserializeObject(Of Models.ServerLKModelListReplyContext(Of L))(WSJson)
                            Exit For
                        Else
                            If Response.StatusCode <> HttpStatusCode.Forbidden Then
                                Reply.Success = False
                                Dim WSJson As String = Await Response.Content.ReadAsStringAsync.ConfigureAwait(False)
                                If WSJson Is Nothing OrElse WSJson = "" Then
                                    Reply.ErrorContext = New Xperios.Core.ErrorContext("Http Error " & Response.StatusCode & " - " & Response.StatusCode.ToString, "", "")
                                    Reply.ErrorContext.AdditionalInformation = Response.RequestMessage.Method.ToString & " " & Response.RequestMessage.RequestUri.ToString
                                    Reply.ErrorContext.MethodName = URL
                                Else
                                    Dim errObj As Object = JsonConvert.DeserializeObject(WSJson)
                                    Reply.ErrorContext = New Xperios.Core.ErrorContext(JsonConvert.SerializeObject(errObj, Formatting.Indented), "", "")
                                    Reply.ErrorContext.MethodName = URL
                                End If
                                Exit For
                            End If
                        End If
                    End Using
                End Using
            Catch ex As Exception
                Reply = New Models.ServerLKModelListReplyContext(Of L)
                Reply.SetFatalError("GetAPPToSync", ex, ObjectName, URL)
                Exit For
            End Try
        Next
        Return Reply
    End Function
    ''' <summary>
    ''' Posts a SQLCommandModel as a UTF-8 JSON body and expects a DataSet back. Api is passed to
    ''' APIService as given, so it has to hold any query string itself.
    ''' </summary>
    Protected Friend Async Function PostSQLCommandModelAsync(Api As String, Body As SQLCommandModel, UseMasterDatabase As Boolean) As Task(Of ServerObjectReplyContext(Of DataSet))
        Dim Reply As New ServerObjectReplyContext(Of DataSet)
        Dim Connection = Await CheckConnectionAsync()
        If Not Connection.Success Then
            Reply.SetNoConnection(Api, Connection)
            Return Reply
        End If
        For i As Integer = 0 To 5
            Dim URL As String = APIService($"{Api}")
            ' Serialising inside the loop repeats the same work on each 403 retry, but the body
            ' sent does not change.
            Dim Json As String = JsonConvert.SerializeObject(Body)

            Try
                Using RequestMessage = New HttpRequestMessage(HttpMethod.Post, URL)
                    RequestMessage.Headers.Authorization = New AuthenticationHeaderValue("APIKey", GetAPIKey(UseMasterDatabase))

                    RequestMessage.Content = New StringContent(Json, Encoding.UTF8, "application/json")
                    Using Response = Await TortenixHttpClient.SendAsync(RequestMessage).ConfigureAwait(False)

                        If Response.IsSuccessStatusCode Then
                            Dim WSJson As String = Await Response.Content.ReadAsStringAsync().ConfigureAwait(False)
                            Reply = JsonConvert.DeserializeObject(Of Xperios.Core.ServerObjectReplyContext(Of DataSet))(WSJson)
                            Exit For
                        Else
                            If Response.StatusCode <> HttpStatusCode.Forbidden Then
                                Reply.Success = False
                                Dim WSJson As String = Await Response.Content.ReadAsStringAsync.ConfigureAwait(False)
                                If WSJson Is Nothing OrElse WSJson = "" Then
                                    Reply.ErrorContext = New Xperios.Core.ErrorContext("Http Error " & Response.StatusCode & " - " & Response.StatusCode.ToString, "", "")
                                    Reply.ErrorContext.AdditionalInformation = Response.RequestMessage.Method.ToString & " " & Response.RequestMessage.RequestUri.ToString
                                    Reply.ErrorContext.MethodName = URL
                                Else
                                    Dim errObj As Object = JsonConvert.DeserializeObject(WSJson)
                                    Reply.ErrorContext = New Xperios.Core.ErrorContext(JsonConvert.SerializeObject(errObj, Formatting.Indented), "", "")
                                    Reply.ErrorContext.MethodName = URL
                                End If
                                Exit For
                            End If
                        End If
                    End Using
                End Using
            Catch ex As Exception
                ' Unlike the sync calls, the reply is not replaced first, so a fatal error is
                ' recorded on the same object that was created at the start.
                Reply.SetFatalError(Api, ex, Api, URL)
                Exit For
            End Try
        Next
        Return Reply
    End Function

#Region "Older BaseProxy calls"
    ' V5 was written against an older BaseProxy: every call named its database (UseMaster), went
    ' to an absolute URL from APIService through the one shared TortenixHttpClient, and its paths
    ' end in Async. 024's BaseProxy takes the key and client from GetAPIKey()/GetHttpClient() and
    ' refuses such paths, so the calls below keep the older form.
    Protected Shared Property TortenixHttpClient As HttpClient
    ''' <summary>
    ''' Set only by SetWebAccessDefaults, from the assembly's minor version. APIService reads it for
    ''' the staging and production host names.
    ''' </summary>
    Protected Shared Property VersionNo As Integer

    ''' <summary>
    ''' Serves the base class's parameterless key request by forwarding the UseMasterDatabase value
    ''' it sees to the overload above, so both call styles get the same key choice.
    ''' </summary>
    Protected Overrides Function GetAPIKey() As String
        Return GetAPIKey(UseMasterDatabase)
    End Function

    ''' <summary>
    ''' 024's own calls send paths relative to the service root, the part of APIService's URL
    ''' before the controller.
    ''' </summary>
    Protected Overrides Function GetHttpClient() As Task(Of HttpClient)
        ' BaseAddress is set only once. It is worked out by taking the connection-check URL and
        ' cutting off its fixed suffix, which leaves the service root: the text before the
        ' controller, or DataServerAddress itself when that is set.
        If TortenixHttpClient.BaseAddress Is Nothing Then
            Dim CheckURL As String = APIService("ConnectionManager/CheckConnection")
            TortenixHttpClient.BaseAddress = New Uri(CheckURL.Substring(0, CheckURL.Length - "ConnectionManager/CheckConnection".Length))
        End If
        Return Task.FromResult(TortenixHttpClient)
    End Function

    ''' <summary>
    ''' The path comes from ObjectName as Name/GetNameAsync, and query follows the question mark.
    ''' </summary>
    Protected Friend Overloads Function GetAsync(Of T As IBaseModel)(ObjectName As String, query As String, UseMasterDatabase As Boolean) As Task(Of ServerModelReplyContext(Of T))
        Return SendAsync(Of ServerModelReplyContext(Of T))(HttpMethod.Get, $"{ObjectName}/Get{ObjectName}Async", query, Nothing, UseMasterDatabase)
    End Function
    Protected Friend Overloads Function GetListAsync(Of T As IBaseModel)(Api As String, query As String, UseMasterDatabase As Boolean) As Task(Of ServerModelListReplyContext(Of T))
        Return SendAsync(Of ServerModelListReplyContext(Of T))(HttpMethod.Get, Api, query, Nothing, UseMasterDatabase)
    End Function
    Protected Friend Overloads Function GetObjectAsync(Of T)(Api As String, query As String, UseMasterDatabase As Boolean) As Task(Of ServerObjectReplyContext(Of T))
        Return SendAsync(Of ServerObjectReplyContext(Of T))(HttpMethod.Get, Api, query, Nothing, UseMasterDatabase)
    End Function
    Protected Friend Overloads Function GetObjectListAsync(Of T)(Api As String, query As String, UseMasterDatabase As Boolean) As Task(Of ServerObjectListReplyContext(Of T))
        Return SendAsync(Of ServerObjectListReplyContext(Of T))(HttpMethod.Get, Api, query, Nothing, UseMasterDatabase)
    End Function
    ''' <summary>
    ''' Posts one model as the JSON body to Name/UpdateNameAsync, with an empty query.
    ''' </summary>
    Protected Friend Overloads Function UpdateAsync(Of T As IBaseModel)(ObjectName As String, Model As T, UseMasterDatabase As Boolean) As Task(Of ServerReplyContext)
        Return SendAsync(Of ServerReplyContext)(HttpMethod.Post, $"{ObjectName}/Update{ObjectName}Async", "", Model, UseMasterDatabase)
    End Function
    Protected Friend Overloads Function UpdateListAsync(Of T As IBaseModel)(ObjectName As String, ModelList As List(Of T), UseMasterDatabase As Boolean) As Task(Of ServerReplyContext)
        ' A list body is checked by IsPupilActivity through the list's generic argument.
        Return SendAsync(Of ServerReplyContext)(HttpMethod.Post, $"{ObjectName}/Update{ObjectName}ListAsync", "", ModelList, UseMasterDatabase)
    End Function
    ''' <summary>
    ''' Sends a POST with no body, so every value travels in Query.
    ''' </summary>
    Protected Friend Overloads Function PostAsync(Api As String, Query As String, UseMasterDatabase As Boolean) As Task(Of ServerReplyContext)
        Return SendAsync(Of ServerReplyContext)(HttpMethod.Post, Api, Query, Nothing, UseMasterDatabase)
    End Function
    Protected Friend Overloads Function ExecuteAsync(Api As String, Query As String, UseMasterDatabase As Boolean) As Task(Of ServerReplyContext)
        ' Uses GET even though the name suggests an action, so server actions reached this way
        ' take no body.
        Return SendAsync(Of ServerReplyContext)(HttpMethod.Get, Api, Query, Nothing, UseMasterDatabase)
    End Function
    Protected Friend Overloads Function PostObjectAsync(Api As String, Query As String, Body As Object, UseMasterDatabase As Boolean) As Task(Of ServerReplyContext)
        Return SendAsync(Of ServerReplyContext)(HttpMethod.Post, Api, Query, Body, UseMasterDatabase)
    End Function
    Protected Friend Overloads Function PostModelAsync(Of T As IBaseModel)(Api As String, Query As String, Body As T, UseMasterDatabase As Boolean) As Task(Of ServerReplyContext)
        Return SendAsync(Of ServerReplyContext)(HttpMethod.Post, Api, Query, Body, UseMasterDatabase)
    End Function
    Protected Friend Overloads Function PostAndGetModelAsync(Of PostModelType As IBaseModel, GetModelType As IBaseModel)(Api As String, Query As String, Body As PostModelType, UseMasterDatabase As Boolean) As Task(Of ServerModelReplyContext(Of GetModelType))
        Return SendAsync(Of ServerModelReplyContext(Of GetModelType))(HttpMethod.Post, Api, Query, Body, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Retries as GetAPPToSyncAsync does: only a 403 repeats the request; the body, when there is
    ''' one, goes as JSON. 038's pupil activity models (an event's delegates, a group's, a study's
    ''' or an exam session's members) carry their values without DataMember under 014's
    ''' DataContract, which Newtonsoft honours: these go and come as 039 writes and reads them
    ''' (System.Text.Json).
    ''' </summary>
    Private Async Function SendAsync(Of R As {New, ServerReplyContext})(Method As HttpMethod, Api As String, Query As String, Body As Object, UseMasterDatabase As Boolean) As Task(Of R)
        ' R needs a parameterless constructor, so a reply exists even before any request is made,
        ' and SetNoConnection or the error fields can be written to it.
        Dim Reply As New R
        Dim Connection = Await CheckConnectionAsync().ConfigureAwait(False)
        If Not Connection.Success Then
            Reply.SetNoConnection(Api, Connection)
            Return Reply
        End If
        For i As Integer = 0 To 5
            ' The question mark is always added. An empty query, as in UpdateAsync, gives a path
            ' ending in "?" such as "Widget/UpdateWidgetAsync?".
            Dim URL As String = APIService($"{Api}?{Query}")
            Try
                Using RequestMessage = New HttpRequestMessage(Method, URL)
                    RequestMessage.Headers.Authorization = New AuthenticationHeaderValue("APIKey", GetAPIKey(UseMasterDatabase))
                    ' The serializer is chosen from the body's runtime type. Pupil activity
                    ' models, or generics holding them, use System.Text.Json; everything else uses
                    ' Newtonsoft.
                    If Body IsNot Nothing Then RequestMessage.Content = New StringContent(If(IsPupilActivity(Body.GetType), System.Text.Json.JsonSerializer.Serialize(Body), JsonConvert.SerializeObject(Body)), Encoding.UTF8, "application/json")
                    Using Response = Await TortenixHttpClient.SendAsync(RequestMessage).ConfigureAwait(False)
                        If Response.IsSuccessStatusCode Then
                            Dim WSJson As String = Await Response.Content.ReadAsStringAsync().ConfigureAwait(False)
                            ' The serializer is chosen from the reply type R, so a reply that
                            ' wraps a pupil activity model is read the same way it was written.
                            Reply = If(IsPupilActivity(GetType(R)), System.Text.Json.JsonSerializer.Deserialize(Of R)(WSJson), JsonConvert.DeserializeObject(Of R)(WSJson))
                            Exit For
                        ElseIf Response.StatusCode <> HttpStatusCode.Forbidden Then
                            Reply.Success = False
                            Dim WSJson As String = Await Response.Content.ReadAsStringAsync.ConfigureAwait(False)
                            If WSJson Is Nothing OrElse WSJson = "" Then
                                Reply.ErrorContext = New Xperios.Core.ErrorContext("Http Error " & Response.StatusCode & " - " & Response.StatusCode.ToString, "", "")
                                Reply.ErrorContext.AdditionalInformation = Response.RequestMessage.Method.ToString & " " & Response.RequestMessage.RequestUri.ToString
                                Reply.ErrorContext.MethodName = URL
                            Else
                                Dim errObj As Object = JsonConvert.DeserializeObject(WSJson)
                                Reply.ErrorContext = New Xperios.Core.ErrorContext(JsonConvert.SerializeObject(errObj, Formatting.Indented), "", "")
                                Reply.ErrorContext.MethodName = URL
                            End If
                            Exit For
                        End If
                    End Using
                End Using
            Catch ex As Exception
                ' A new R replaces any half-filled reply, and the exception is then recorded with
                ' Api as both name and object, along with the URL that failed.
                Reply = New R
                Reply.SetFatalError(Api, ex, Api, URL)
                Exit For
            End Try
        Next
        Return Reply
    End Function
    Private Shared Function IsPupilActivity(Type As Type) As Boolean
        ' Checks the type itself and then, recursively, each generic argument.
        ' ServerModelListReplyContext(Of T) with T a pupil activity model gives True, and a type
        ' with no generic arguments gives Any over an empty array, which is False.
        Return GetType(PupilActivityModel).IsAssignableFrom(Type) OrElse Type.GetGenericArguments.Any(AddressOf IsPupilActivity)
    End Function
#End Region

End Class
