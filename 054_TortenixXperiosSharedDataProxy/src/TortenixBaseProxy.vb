' Provides the shared HTTP plumbing that data proxies inherit. SetWebAccessDefaults stores a
' client factory and API keys once; each request then gets a client whose base address depends on
' the configured instance and the assembly's minor version, and it picks its APIKey header per
' call. The three request helpers share one pattern: check connectivity, build a relative URL,
' make up to five attempts, and turn the reply into a reply context that carries either data or an
' ErrorContext. The sync download also limits itself through a shared counter, so only a bounded
' number of sync requests run at once. SetWebAccessDefaults must run before any request, because
' the factory it stores is invoked without a null check.
Option Explicit On
Option Compare Binary
Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports Newtonsoft.Json
Imports System.Text
Imports Tortenix.Core
Imports Tortenix.Xperios.Models
Imports System.Globalization
Imports Tortenix.Core.DataEnums
Imports System.Runtime.CompilerServices
Imports System.Net.Http.Json
Imports System.IO.Compression

''' <summary>
''' Subclasses supply the object-specific calls. This base class supplies key selection, client
''' setup and the generic GET and POST helpers.
''' </summary>
Public Class TortenixBaseProxy

    Inherits BaseProxy

    ''' <summary>
    ''' Only the minor part of the executing assembly's version is kept. It becomes the numeric part
    ''' of the server host name built in GetXperiosServerSuffix.
    ''' </summary>
    Public Shared Property VersionNo As Integer = Reflection.Assembly.GetExecutingAssembly.GetName.Version.Minor

    ''' <summary>
    ''' The client factory set by SetWebAccessDefaults. GetHttpClient awaits it on every request, so
    ''' it stays Nothing until that setup call runs.
    ''' </summary>
    Protected Shared Property SecureHttpClient As Func(Of Task(Of HttpClient))


    ''' <summary>
    ''' Process-wide setup that affects every proxy instance. It must come before the first request.
    ''' </summary>
    Public Shared Sub SetWebAccessDefaults(GetHttpClient As Func(Of Task(Of HttpClient)), Optional ConnectionAlwaysAvailable As Boolean = False)
        SecureHttpClient = GetHttpClient
        ' This changes the protocols for the whole process's ServicePointManager, not only for
        ' clients made by this class.
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls12
        ProxyHelper.MasterAPIKey = "YOUR-MASTER-API-KEY"
        ProxyHelper.ZendevioAPIKey = "YOUR-ZENDEVIO-API-KEY"
        BaseProxy.ConnectionAlwaysAvailable = ConnectionAlwaysAvailable
    End Sub

    ''' <summary>
    ''' Counts the sync downloads in flight across all instances. GetToSyncAsync reads and changes
    ''' it only while holding SyncConnectionsLock.
    ''' </summary>
    Private Shared _CurrentSyncConnections As Integer = 0
    Private Shared ReadOnly SyncConnectionsLock As New Object
    Public Shared Property CurrentSyncConnections As Integer
        Get
            Return _CurrentSyncConnections
        End Get
        Set(value As Integer)
            _CurrentSyncConnections = value
        End Set
    End Property

    ''' <summary>
    ''' When a subclass sets this to True, GetAPIKey returns the Zendevio key and ignores the
    ''' master-database and instance keys.
    ''' </summary>
    Protected IsZendevioCall As Boolean = False

    ''' <summary>
    ''' Appends "staging" only for the Staging instance. For example, a minor version of 7 gives "7"
    ''' normally and "7staging" on staging, so the host becomes apiservicev7staging.
    ''' </summary>
    Public Shared Function GetXperiosServerSuffix() As Object
        If ProxyHelper.DataMgrInstance <> DataMgrInstanceEnum.Staging Then
            Return String.Format("{0}", VersionNo)
        End If
        Return String.Format("{0}staging", VersionNo)
    End Function

    Private _APIKey As String
    Public Property APIKey As String
        Get
            Return _APIKey
        End Get
        Set(value As String)
            _APIKey = value
        End Set
    End Property

    Private Shared ReadOnly HttpClientLock As New Object

    ''' <summary>
    ''' The setup runs only while BaseAddress is still Nothing. A client that was set up earlier
    ''' keeps its first base address and timeout, even if DataMgrInstance changes later.
    ''' </summary>
    Private Shared Sub ConfigureBaseUrl(HttpClient As HttpClient)
        If HttpClient.BaseAddress Is Nothing Then
            If ProxyHelper.DataMgrInstance = DataMgrInstanceEnum.Local Then
                HttpClient.BaseAddress = New Uri("https://localhost:44399/api/")
            Else
                HttpClient.BaseAddress = New Uri($"https://apiservicev{GetXperiosServerSuffix()}.example/api/")
            End If
            ' A 20-minute timeout allows long sync and SQL calls. It is set together with the
            ' address, so it also applies only once per client.
            HttpClient.Timeout = TimeSpan.FromMinutes(20)
        End If
    End Sub


    ''' <summary>
    ''' Builds an absolute URL for the connector service from APIConnectorInstance. This setting is
    ''' separate from DataMgrInstance, which chooses the main API's base address.
    ''' </summary>
    Protected Friend Function APIConnector(URL As String) As String
        If ProxyHelper.APIConnectorInstance = DataMgrInstanceEnum.Local Then
            Return String.Format("https://localhost:44348/api/" & URL)
        ElseIf ProxyHelper.APIConnectorInstance = DataMgrInstanceEnum.Staging Then
            Return String.Format("https://apiconnectorstaging.example/api/{0}", URL)
        Else
            Return String.Format("https://apiconnector.example/api/{0}", URL)
        End If
    End Function

    ''' <summary>
    ''' Key precedence: the Zendevio flag wins, then the master database, then this instance's
    ''' APIKey if it is non-empty, else the customer key.
    ''' </summary>
    Protected Overrides Function GetAPIKey() As String
        If Not IsZendevioCall Then
            If Not UseMasterDatabase Then
                If APIKey <> "" Then
                    Return APIKey
                End If
                Return ProxyHelper.CustomerAPIKey
            End If
            Return ProxyHelper.MasterAPIKey
        Else
            Return ProxyHelper.ZendevioAPIKey
        End If
    End Function

    ''' <summary>
    ''' An empty sort order is the default. Subclasses override it to give their own ordering.
    ''' </summary>
    Protected Overridable Function GetLookupListSortOrder() As String
        Return ""
    End Function

    ''' <summary>
    ''' Tables are treated as not shared unless a subclass overrides this.
    ''' </summary>
    Protected Overridable Function IsSharedTable() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Returns the SQL unchanged unless a subclass rewrites it.
    ''' </summary>
    Protected Overridable Function TransformLookupSQL(SQL As String, UseMasterDatabase As Boolean) As String
        Return SQL
    End Function

    ''' <summary>
    ''' The request helpers use relative URLs such as "Customer/GetCustomerToSync?...". Those only
    ''' resolve because this method sets a BaseAddress on the client.
    ''' </summary>
    Protected Overrides Async Function GetHttpClient() As Task(Of HttpClient)
        Dim NewHTTPClient As HttpClient = Await SecureHttpClient.Invoke()
        ' The lock stops two callers from setting up the same client at once, in case the factory
        ' returns a shared instance.
        SyncLock HttpClientLock
            ConfigureBaseUrl(NewHTTPClient)
        End SyncLock


        Return NewHTTPClient
    End Function


    ''' <summary>
    ''' Downloads the records of one object type changed since LastSyncDateTime, in pages set by
    ''' Offset and Take. The JSON reply is deserialized straight into a
    ''' ServerLKModelListReplyContext of the model type.
    ''' </summary>
    Protected Friend Async Function GetToSyncAsync(Of L As IBaseModel)(ObjectName As String, LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of L))

        Dim Entered As Boolean = False
        ' The check allows entry while the counter is 8 or less, so up to nine downloads can run.
        ' With nine in flight, a tenth caller sleeps 4 seconds and checks again until a slot
        ' frees.
        While Not Entered
            SyncLock SyncConnectionsLock
                If CurrentSyncConnections <= 8 Then
                    CurrentSyncConnections += 1
                    Entered = True
                End If
            End SyncLock
            If Not Entered Then Await Task.Delay(4000)
        End While

        Dim ReplyContext As New ServerLKModelListReplyContext(Of L)
        ' A failed connectivity check returns early. The slot taken above must be given back
        ' first, or the counter would never go down again.
        Dim ConnCheck = Await CheckConnectionAsync()
        If Not ConnCheck.Success Then
            ReplyContext.SetNoConnection($"{ObjectName}/Get{ObjectName}", ConnCheck)
            SyncLock SyncConnectionsLock
                CurrentSyncConnections -= 1
            End SyncLock
            Return ReplyContext
        End If


        ' Up to five attempts. Success, a non-403 error and an exception all leave the loop. A 403
        ' Forbidden reply records nothing and leads straight to the next attempt, so five 403s
        ' return the reply context as first constructed.
        For NoTries As Integer = 0 To 5 - 1
            ' The en-GB culture and the explicit pattern keep the timestamp the same on every
            ' machine, in year-month-day order with milliseconds. The GUIDs are sent in their
            ' default hyphenated form, and SyncSplitMode is sent as its enum name.
            Dim ParamDisc As String = String.Format(New CultureInfo("en-GB"), "LastSyncDateTime={0:yyyy-MM-dd HH:mm:ss.fff}&Offset={1}&Take={2}&CustomerID={3}&Owner={4}&SyncSplitMode={5}", LastSyncDateTime, Offset, Take, CustomerID.ToString, Owner.ToString, SyncSplitMode)
            Dim FullMethodName As String = String.Format("{0}/Get{0}ToSync?{1}", ObjectName, ParamDisc)

            Try
                Using Request As New HttpRequestMessage(HttpMethod.Get, FullMethodName)
                    Request.Headers.Add("APIKey", GetAPIKey())
                    Dim HttpClient As HttpClient = Await GetHttpClient()
                    Using ReplyFromServer As HttpResponseMessage = Await HttpClient.SendAsync(Request).ConfigureAwait(False)
                        If ReplyFromServer.IsSuccessStatusCode Then
                            Using LocalStream As Stream = Await ReplyFromServer.Content.ReadAsStreamAsync()
                                Using reader As New StreamReader(LocalStream)
                                    ' The body is read from the stream into the reply context
                                    ' without being loaded as one string first, which matters for
                                    ' large sync pages.
                                    Using json = New JsonTextReader(reader)
                                        Dim serializer As New JsonSerializer()
                                        ' Exit For inside the nested Using blocks still disposes
                                        ' the reader, stream, response and request before leaving.
                                        ReplyContext = serializer.Deserialize(Of ServerLKModelListReplyContext(Of L))(json)
                                        Exit For
                                    End Using
                                End Using
                            End Using
                            'Ok here so far

                        Else
                            'Failed get with error code
                            If ReplyFromServer.StatusCode <> HttpStatusCode.Forbidden Then
                                'Ok here so far
                                ReplyContext.Success = False
                                ' Any non-empty error body is parsed as generic JSON and
                                ' re-serialized with indenting, so whatever error shape the server
                                ' sends becomes readable text in the ErrorContext message.
                                Dim JsonReply As String = Await ReplyFromServer.Content.ReadAsStringAsync().ConfigureAwait(False)
                                If Not JsonReply Is Nothing AndAlso Not JsonReply = "" Then
                                    Dim AppError As Object = JsonConvert.DeserializeObject(JsonReply)
                                    ReplyContext.ErrorContext = New ErrorContext(JsonConvert.SerializeObject(AppError, Formatting.Indented), "", "") With {.MethodName = FullMethodName}
                                Else
                                    ' With an empty body the message is built from the status. For
                                    ' example, a 500 gives "Http Error 500 - InternalServerError",
                                    ' and the HTTP method and URI go into AdditionalInformation.
                                    ReplyContext.ErrorContext = New ErrorContext($"Http Error {CInt(ReplyFromServer.StatusCode)} - {ReplyFromServer.StatusCode.ToString}", "", "") With {.AdditionalInformation = ReplyFromServer.RequestMessage.Method.ToString & " " & ReplyFromServer.RequestMessage.RequestUri.ToString, .MethodName = FullMethodName}
                                End If
                                Exit For
                            End If
                        End If
                    End Using

                End Using


            Catch E As Exception
                ' Any exception, such as a timeout or bad JSON, replaces the partial context with
                ' a fresh one marked as a fatal error. It does not retry.
                ReplyContext = New ServerLKModelListReplyContext(Of L)
                ReplyContext.SetFatalError("GetToSync", E, ObjectName, FullMethodName)
                Exit For
            Finally
            End Try

        Next

        ' Every path after the connectivity check reaches this point, because exceptions are
        ' caught inside the loop. So each slot taken above is given back exactly once.
        SyncLock SyncConnectionsLock
            CurrentSyncConnections -= 1
        End SyncLock
        Return ReplyContext
    End Function


    ''' <summary>
    ''' Posts a SQL command and returns the resulting DataSet. Unlike the sync download, it is not
    ''' limited by the connection counter.
    ''' </summary>
    Protected Friend Async Function PostSQLCommandModelAsync(Api As String, Body As SQLCommandModel) As Task(Of ServerDataSetReplyContext)
        Dim ReplyContext As New ServerDataSetReplyContext

        ' There is no slot to give back here, so a failed check can return at once with the
        ' no-connection context.
        Dim ConnCheck = Await CheckConnectionAsync()
        If Not ConnCheck.Success Then
            ReplyContext.SetNoConnection(Api, ConnCheck)
            Return ReplyContext
        End If

        For NoTries As Integer = 0 To 5 - 1
            Dim FullMethodName As String = String.Format("{0}", Api)
            ' The body is serialized again on each attempt, so every request gets its own
            ' StringContent, which the Using disposes.
            Dim JsonBody As String = JsonConvert.SerializeObject(Body)
            Try
                Using Request As New HttpRequestMessage(HttpMethod.Post, FullMethodName)
                    Request.Headers.Add("APIKey", GetAPIKey())
                    Request.Content = New StringContent(JsonBody, Encoding.UTF8, "application/json")
                    Dim HttpClient As HttpClient = Await GetHttpClient()
                    Using ReplyFromServer As HttpResponseMessage = Await HttpClient.SendAsync(Request).ConfigureAwait(False)
                        If ReplyFromServer.IsSuccessStatusCode Then
                            Dim JsonReply As String = Await ReplyFromServer.Content.ReadAsStringAsync().ConfigureAwait(False)
                            ' The server wraps its result in a ServerObjectReplyContext whose
                            ' ReplyObject is itself a JSON string. It is decoded twice: first the
                            ' wrapper, then the DataSet inside it.
                            Dim ServerReply As ServerObjectReplyContext(Of String) = JsonConvert.DeserializeObject(Of ServerObjectReplyContext(Of String))(JsonReply)
                            If ServerReply.Success Then
                                Dim SyncData As String = ServerReply.ReplyObject
                                ReplyContext.DataSet = JsonConvert.DeserializeObject(Of DataSet)(SyncData)
                            Else
                                'Something went wrong
                                ReplyContext.Success = False
                                ReplyContext.ErrorContext = ServerReply.ErrorContext
                            End If
                            ' A successful HTTP status ends the attempts even when the server
                            ' reports failure inside the wrapper. That failure is passed on
                            ' through the server's own ErrorContext.
                            Exit For
                            'Ok here so far
                        Else
                            'Failed get with error code
                            If ReplyFromServer.StatusCode <> HttpStatusCode.Forbidden Then
                                'Ok here so far
                                ReplyContext.Success = False
                                Dim JsonReply As String = Await ReplyFromServer.Content.ReadAsStringAsync().ConfigureAwait(False)
                                If Not JsonReply Is Nothing AndAlso Not JsonReply = "" Then
                                    Dim AppError As Object = JsonConvert.DeserializeObject(JsonReply)
                                    ReplyContext.ErrorContext = New ErrorContext(JsonConvert.SerializeObject(AppError, Formatting.Indented), "", "") With {.MethodName = FullMethodName}
                                Else
                                    ReplyContext.ErrorContext = New ErrorContext($"Http Error {CInt(ReplyFromServer.StatusCode)} - {ReplyFromServer.StatusCode.ToString}", "", "") With {.AdditionalInformation = ReplyFromServer.RequestMessage.Method.ToString & " " & ReplyFromServer.RequestMessage.RequestUri.ToString, .MethodName = FullMethodName}
                                End If
                                Exit For
                            End If
                        End If
                    End Using


                End Using
            Catch E As Exception
                ' Unlike GetToSyncAsync, this keeps the same reply context and marks it fatal,
                ' using Api as both the operation and the object name.
                ReplyContext.SetFatalError(Api, E, Api, FullMethodName)
                Exit For
            Finally

            End Try
        Next
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Works the same way as PostSQLCommandModelAsync, but expects a single table. The result goes
    ''' into ReplyObject instead of a DataSet property.
    ''' </summary>
    Protected Friend Async Function PostSQLSelectJsonCommandModelAsync(Api As String, Body As SQLCommandModel) As Task(Of ServerObjectReplyContext(Of DataTable))
        Dim ReplyContext As New ServerObjectReplyContext(Of DataTable)

        Dim ConnCheck = Await CheckConnectionAsync()
        If Not ConnCheck.Success Then
            ReplyContext.SetNoConnection(Api, ConnCheck)
            Return ReplyContext
        End If

        For NoTries As Integer = 0 To 5 - 1
            Dim FullMethodName As String = String.Format("{0}", Api)
            Dim JsonBody As String = JsonConvert.SerializeObject(Body)
            Try
                Using Request As New HttpRequestMessage(HttpMethod.Post, FullMethodName)
                    Request.Headers.Add("APIKey", GetAPIKey())
                    Request.Content = New StringContent(JsonBody, Encoding.UTF8, "application/json")
                    Dim HttpClient As HttpClient = Await GetHttpClient()
                    Using ReplyFromServer As HttpResponseMessage = Await HttpClient.SendAsync(Request).ConfigureAwait(False)
                        If ReplyFromServer.IsSuccessStatusCode Then
                            Dim JsonReply As String = Await ReplyFromServer.Content.ReadAsStringAsync().ConfigureAwait(False)
                            Dim ServerReply As ServerObjectReplyContext(Of String) = JsonConvert.DeserializeObject(Of ServerObjectReplyContext(Of String))(JsonReply)
                            If ServerReply.Success Then
                                Dim SyncData As String = ServerReply.ReplyObject
                                ' The inner string must be a serialized DataTable. If it does not
                                ' match, the exception is caught below and reported as a fatal
                                ' error.
                                ReplyContext.ReplyObject = JsonConvert.DeserializeObject(Of DataTable)(SyncData)
                            Else
                                'Something went wrong
                                ReplyContext.Success = False
                                ReplyContext.ErrorContext = ServerReply.ErrorContext
                            End If
                            Exit For
                            'Ok here so far
                        Else
                            'Failed get with error code
                            If ReplyFromServer.StatusCode <> HttpStatusCode.Forbidden Then
                                'Ok here so far
                                ReplyContext.Success = False
                                Dim JsonReply As String = Await ReplyFromServer.Content.ReadAsStringAsync().ConfigureAwait(False)
                                If Not JsonReply Is Nothing AndAlso Not JsonReply = "" Then
                                    Dim AppError As Object = JsonConvert.DeserializeObject(JsonReply)
                                    ReplyContext.ErrorContext = New ErrorContext(JsonConvert.SerializeObject(AppError, Formatting.Indented), "", "") With {.MethodName = FullMethodName}
                                Else
                                    ReplyContext.ErrorContext = New ErrorContext($"Http Error {CInt(ReplyFromServer.StatusCode)} - {ReplyFromServer.StatusCode.ToString}", "", "") With {.AdditionalInformation = ReplyFromServer.RequestMessage.Method.ToString & " " & ReplyFromServer.RequestMessage.RequestUri.ToString, .MethodName = FullMethodName}
                                End If
                                Exit For
                            End If
                        End If
                    End Using


                End Using
            Catch E As Exception
                ReplyContext.SetFatalError(Api, E, Api, FullMethodName)
                Exit For
            Finally

            End Try
        Next
        Return ReplyContext
    End Function

End Class
