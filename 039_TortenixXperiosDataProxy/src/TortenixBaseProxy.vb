' Provides the HTTP plumbing that data proxies use to reach the data service: base-address choice
' by instance, API key choice, a sync-call throttle and three request methods. Each request method
' builds a path relative to the client's base address and adds an APIKey header from GetAPIKey. It
' then gets a client through GetHttpClient and sends the request. The reply is either deserialized
' or turned into an error context through GetErrorAsync or SetFatalError. SetWebAccessDefaults
' must run before any request, because GetHttpClient invokes the factory it stores.
' CurrentSyncConnections is shared by every instance and caps concurrent GetToSyncAsync calls.
Imports System.Runtime.CompilerServices
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Text.Json
Imports System.Data.Common
Imports System.Net
Imports System.IO
Imports System.Text
Imports System.Reflection
Imports System.ComponentModel
Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.Linq.Expressions
Imports System.Globalization


Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Public Class TortenixBaseProxy
    Inherits BaseProxy

    ''' <summary>
    ''' Count of GetToSyncAsync calls now holding a slot; it is read and changed under
    ''' SyncConnectionsLock.
    ''' </summary>
    Public Shared Property CurrentSyncConnections As Integer = 0
    ''' <summary>
    ''' Only the assembly's minor version number is kept, and it forms the host name in GetBaseUrl's
    ''' mode 0 addresses.
    ''' </summary>
    Public Shared Property VersionNo As Integer = Assembly.GetExecutingAssembly().GetName().Version.Minor

    ''' <summary>
    ''' Factory for the client that every request uses; it stays Nothing until SetWebAccessDefaults
    ''' assigns it.
    ''' </summary>
    Protected Shared Property SecureHttpClient As Func(Of Task(Of HttpClient))
    Private Shared ReadOnly HttpClientLock As New Object()
    Private Shared ReadOnly SyncConnectionsLock As New Object()

    ''' <summary>
    ''' Must be called once at startup. It stores the client factory, lets the OS pick the TLS
    ''' protocol and sets the master key that GetAPIKey returns when UseMasterDatabase is True.
    ''' </summary>
    Public Shared Sub SetWebAccessDefaults(GetHttpClient As Func(Of Task(Of HttpClient)))

        SecureHttpClient = GetHttpClient

        ServicePointManager.SecurityProtocol = SecurityProtocolType.SystemDefault
        ProxyHelper.MasterAPIKey = "YOUR-MASTER-API-KEY"
    End Sub


    Public Property APIKey As String


    ''' <summary>
    ''' Maps ProxyHelper.DataMgrInstance and a mode to the service root. Local ignores the mode,
    ''' while Stage and Live pick the VersionNo host for mode 0 and the fixed host for any other
    ''' mode. An unknown instance throws instead of falling back.
    ''' </summary>
    Private Shared Function GetBaseUrl(mode As Integer) As String
        Select Case ProxyHelper.DataMgrInstance
            Case Core.DataEnums.DataMgrInstanceEnum.Local
                Return "https://localhost:44399/api/"
            Case Core.DataEnums.DataMgrInstanceEnum.Stage
                If (mode = 0) Then
                    Return $"https://apiservicev{VersionNo}-staging.example/api/"
                Else
                    Return "https://apiservice-v27-staging.example/api/"
                End If
            Case Core.DataEnums.DataMgrInstanceEnum.Live
                If (mode = 0) Then
                    Return $"https://apiservicev{VersionNo}.example/api/"
                Else
                    Return "https://apiservice-v27.example/api/"
                End If
            Case Else
                Throw New InvalidOperationException("Unknown DataMgrInstance value.")
        End Select
    End Function

    ''' <summary>
    ''' Runs on every GetHttpClient call but changes the client only while it has no base address.
    ''' </summary>
    Private Shared Sub ConfigureBaseUrl(httpClient As HttpClient)

        ' With mode 1, Stage and Live always resolve to the fixed-name hosts, never the VersionNo
        ' ones.
        Dim Mode = 1

        ' HttpClient rejects changes to BaseAddress or Timeout once it has sent a request, so this
        ' guard sets both only on first use of a client. The 20-minute timeout allows for long
        ' sync and SQL calls.
        If httpClient.BaseAddress Is Nothing Then
            httpClient.BaseAddress = New Uri(GetBaseUrl(Mode))
            httpClient.Timeout = TimeSpan.FromMinutes(20)
        End If
    End Sub

    ''' <summary>
    ''' Builds an absolute connector address from a relative path, independent of the HttpClient
    ''' base address. Local and Stage have their own hosts, and any other APIConnectorInstance value
    ''' uses the non-staging connector host.
    ''' </summary>
    Protected Friend Shared Function APIConnector(URL As String) As String

        Dim ReturnVal As String

        If (ProxyHelper.APIConnectorInstance = Core.DataEnums.DataMgrInstanceEnum.Local) Then

            ReturnVal = String.Format("https://localhost:44348/api/" & URL)

        ElseIf (ProxyHelper.APIConnectorInstance = Core.DataEnums.DataMgrInstanceEnum.Stage) Then
            ReturnVal = $"https://apiconnector-staging.example/api/{URL}"
        Else
            ReturnVal = $"https://apiconnector.example/api/{URL}"
        End If

        Return ReturnVal
    End Function

    ''' <summary>
    ''' Picks the key for the APIKey request header. The master key is used when UseMasterDatabase
    ''' is True; otherwise the instance's APIKey is used, or the customer key if that is empty.
    ''' </summary>
    Protected Overrides Function GetAPIKey() As String

        If Not UseMasterDatabase Then
            ' In VB a Nothing string equals "", so an unset APIKey also falls back to
            ' ProxyHelper.CustomerAPIKey.
            If APIKey <> "" Then
                Return APIKey
            Else
                Return ProxyHelper.CustomerAPIKey
            End If

        Else
            Return ProxyHelper.MasterAPIKey
        End If

    End Function

    ''' <summary>
    ''' Overridable hooks whose defaults are an empty sort order, a non-shared table and unchanged
    ''' lookup SQL.
    ''' </summary>
    Protected Overridable Function GetLookupListSortOrder() As String
        Return ""
    End Function

    Protected Overridable Function IsSharedTable() As Boolean
        Return False
    End Function

    Protected Overridable Function TransformLookupSQL(SQL As String, UseMasterDatabase As Boolean) As String
        Return SQL
    End Function

    ''' <summary>
    ''' Builds a typed DataTable from a JSON array of objects. SchemaColumnList supplies each column
    ''' name and type name, in order. An empty or Nothing json returns a table with no columns and
    ''' no rows.
    ''' </summary>
    Private Shared Function ConvertJsonToDataTable(SchemaColumnList As List(Of Tuple(Of String, String)), json As String) As DataTable

        Dim DataTabelOut As New DataTable


        Dim List1 As List(Of Dictionary(Of String, Object)) = Nothing

        If (json <> "") Then

            ' Deserialize the JSON data into a list of dictionaries
            List1 = JsonSerializer.Deserialize(Of List(Of Dictionary(Of String, Object)))(json, JsonSerializerOptions)

            ' Set up the columns in the DataTable based on the SchemaColumnList input variable
            For Each SchemaColumn As Tuple(Of String, String) In SchemaColumnList
                ' Type.GetType needs a resolvable name such as "System.Int32". A name it cannot
                ' resolve makes a String column, and values for that column take the final Else
                ' branch.
                Dim MyType As Type = Type.GetType(SchemaColumn.Item2)

                If MyType Is Nothing Then
                    MyType = GetType(String)
                End If

                DataTabelOut.Columns.Add(SchemaColumn.Item1, MyType)
            Next

            ' Add a new row to the DataTable for each dictionary in the list
            If List1 IsNot Nothing AndAlso List1.Count > 0 Then
                For Each item In List1
                    Dim row As DataRow = DataTabelOut.NewRow()


                    ' Only schema columns are filled, so JSON keys outside the schema are dropped,
                    ' and every row gets a value for every column.
                    For Each SchemaColumn As Tuple(Of String, String) In SchemaColumnList

                        Dim ColName As String = SchemaColumn.Item1
                        Dim ToTypeAs As Type = Type.GetType(SchemaColumn.Item2)


                        ' A missing key and a JSON null both leave vl as Nothing, which the
                        ' branches below turn into DBNull or "".
                        Dim vl As String = ""
                        If (item.ContainsKey(ColName)) Then
                            vl = item(ColName)?.ToString()
                        Else
                            vl = Nothing
                        End If


                        If ToTypeAs = GetType(Integer) Then
                            ' Single, Double and Decimal parse in the invariant culture of the JSON
                            ' text. A missing key, a JSON null or unparsable text, such as "abc"
                            ' for System.Int32, stores DBNull.
                            row(ColName) = If(Integer.TryParse(vl, Nothing), Integer.Parse(vl), DBNull.Value)
                        ElseIf ToTypeAs = GetType(Long) Then
                            row(ColName) = If(Int64.TryParse(vl, Nothing), Int64.Parse(vl), DBNull.Value)
                        ElseIf ToTypeAs = GetType(Single) Then
                            row(ColName) = If(Single.TryParse(vl, NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.InvariantCulture, Nothing), Single.Parse(vl, CultureInfo.InvariantCulture), DBNull.Value)
                        ElseIf ToTypeAs = GetType(Int16) Then
                            row(ColName) = If(Int16.TryParse(vl, Nothing), Int16.Parse(vl), DBNull.Value)
                        ElseIf ToTypeAs = GetType(Integer) Then
                            row(ColName) = If(Int32.TryParse(vl, Nothing), Int32.Parse(vl), DBNull.Value)
                        ElseIf ToTypeAs = GetType(Long) Then
                            row(ColName) = If(Int64.TryParse(vl, Nothing), Int64.Parse(vl), DBNull.Value)
                        ElseIf ToTypeAs = GetType(Byte) Then
                            row(ColName) = If(Byte.TryParse(vl, Nothing), Byte.Parse(vl), DBNull.Value)
                        ElseIf ToTypeAs = GetType(Double) Then
                            row(ColName) = If(Double.TryParse(vl, NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.InvariantCulture, Nothing), Double.Parse(vl, CultureInfo.InvariantCulture), DBNull.Value)
                        ElseIf ToTypeAs = GetType(Decimal) Then
                            row(ColName) = If(Decimal.TryParse(vl, NumberStyles.Number, CultureInfo.InvariantCulture, Nothing), Decimal.Parse(vl, CultureInfo.InvariantCulture), DBNull.Value)
                        ElseIf ToTypeAs = GetType(Boolean) Then
                            row(ColName) = If(Boolean.TryParse(vl, Nothing), Boolean.Parse(vl), DBNull.Value)
                        ElseIf ToTypeAs = GetType(DateTime) Then
                            ' Boolean, DateTime, Guid, TimeSpan and the integer types use TryParse
                            ' without a culture, so DateTime text is read in the current culture.
                            row(ColName) = If(DateTime.TryParse(vl, Nothing), DateTime.Parse(vl), DBNull.Value)
                        ElseIf ToTypeAs = GetType(Guid) Then
                            row(ColName) = If(Guid.TryParse(vl, Nothing), Guid.Parse(vl), DBNull.Value)
                        ElseIf ToTypeAs = GetType(TimeSpan) Then
                            row(ColName) = If(TimeSpan.TryParse(vl, Nothing), TimeSpan.Parse(vl), DBNull.Value)
                        ElseIf ToTypeAs = GetType(String) Then
                            ' String columns never hold DBNull: a missing key or null becomes "".
                            row(ColName) = If(vl, "")
                        Else
                            row(ColName) = If(vl, "")
                        End If
                    Next


                    ' Every JSON element adds one row, so a table with an empty array has columns
                    ' but no rows.
                    DataTabelOut.Rows.Add(row)
                Next
            End If


        End If

        Return DataTabelOut

    End Function


    ''' <summary>
    ''' Awaits the factory stored by SetWebAccessDefaults. The lock keeps two callers that share one
    ''' client from setting its base address at the same time.
    ''' </summary>
    Protected Overrides Async Function GetHttpClient() As Task(Of HttpClient)
        Dim client = Await SecureHttpClient.Invoke()


        SyncLock HttpClientLock
            ConfigureBaseUrl(client)
        End SyncLock


        Return client
    End Function


    ''' <summary>
    ''' Fetches one page of records of type L changed since LastSyncDateTime. Offset and Take page
    ''' the result, and CustomerID, Owner and SyncSplitMode are passed through to the server. It
    ''' waits for a throttle slot before sending and releases that slot after the reply or exception
    ''' has been handled.
    ''' </summary>
    Protected Friend Async Function GetToSyncAsync(Of L As {IBaseModel})(ObjectName As String,
                                                                   LastSyncDateTime As DateTime,
                                                                   Offset As Integer,
                                                                   Take As Integer,
                                                                   CustomerID As Guid,
                                                                   Owner As Guid,
                                                                   SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of L))

        'Future call when we do full sync.

        Dim retryCount As Integer = 0
        Dim entered As Boolean = False
        While Not entered
            SyncLock SyncConnectionsLock
                ' Entry is allowed while the count is 8 or less, so one more caller can enter at
                ' 8. Through this method the count reaches at most 9.
                If CurrentSyncConnections <= 8 Then
                    CurrentSyncConnections += 1
                    entered = True
                End If
            End SyncLock
            If Not entered Then
                retryCount += 1
                ' With no free slot, the caller polls every four seconds without holding the lock.
                Await Task.Delay(4000)
            End If
        End While

        'Expected to hit multiple users pulling their own data, 
        'May have multiple machines running at same time, also p2p process.

        Dim OutParam = New ServerLKModelListReplyContext(Of L)

        ' en-GB culture and an explicit date pattern give the query string the same text whatever
        ' the machine culture is.
        Dim ParameterString = String.Format(New CultureInfo("en-GB"), "LastSyncDateTime={0:yyyy-MM-dd HH:mm:ss.fff}" &
            "&Offset={1}" &
            "&Take={2}" &
            "&CustomerID={3}" &
            "&Owner={4}" &
            "&SyncSplitMode={5}",
                                            LastSyncDateTime,
                                            Offset,
                                            Take,
                                            CustomerID,
                                            Owner,
                                            SyncSplitMode)

        ' For ObjectName "Chart" the path is "Chart/GetChartToSync?LastSyncDateTime=…". It is
        ' relative, so it resolves under the base address ending in "/api/".
        Dim Api = $"{ObjectName}/Get{ObjectName}ToSync?{ParameterString}"

        Try
            Using Request = New HttpRequestMessage(HttpMethod.Get, Api)

                Request.Headers.Add("APIKey", GetAPIKey)

                Dim client = Await GetHttpClient()

                Using HttpMessage = Await client.SendAsync(Request).ConfigureAwait(False)

                    If HttpMessage.IsSuccessStatusCode Then
                        Using JsonStrm = Await HttpMessage.Content.ReadAsStreamAsync().ConfigureAwait(False)

                            ' On success the whole reply object comes from the server, including
                            ' its Success flag and list.
                            OutParam = Await JsonSerializer.DeserializeAsync(Of ServerLKModelListReplyContext(Of L))(JsonStrm, JsonSerializerOptions).ConfigureAwait(False)

                        End Using
                    Else
                        ' A non-success status keeps the empty reply and adds the server's error
                        ' through GetErrorAsync.
                        OutParam.Success = False
                        OutParam.ErrorContext = Await GetErrorAsync(HttpMessage, Api)
                    End If

                End Using
            End Using

        Catch ex As Exception
            ' Any exception, including a deserialization failure, replaces the reply with a fresh
            ' one carrying the fatal error, so a partly filled result is not returned.
            OutParam = New ServerLKModelListReplyContext(Of L)
            OutParam.SetFatalError("GetToSync", ex, ObjectName, Api)
        End Try

        'Let this part run outside of sync background processes...quick fix.
        SyncLock SyncConnectionsLock
            ' Runs after the Try block, so a failed request still releases its slot.
            CurrentSyncConnections -= 1
        End SyncLock


        Return OutParam
    End Function

    ''' <summary>
    ''' Posts a SQLCommandModel and reads back a DataSet. Success depends on two checks: the HTTP
    ''' status and the Success flag inside the reply envelope. Either failure is recorded in
    ''' ErrorContext.
    ''' </summary>
    Protected Friend Async Function PostSQLCommandModelAsync(Api As String,   'Path for controller and Endpoint.  Example Chart/GetChartsToSync
                                Body As SQLCommandModel) As Task(Of ServerDataSetReplyContext)

        Dim OutParam As New ServerDataSetReplyContext
        Dim URL = $"{Api}"
        ' The body is serialized with default System.Text.Json options before the Try block, so a
        ' serialization exception reaches the caller instead of becoming a fatal error in the
        ' reply.
        Dim jsonContent As String = JsonSerializer.Serialize(Body)

        Try
            Using Request = New HttpRequestMessage(HttpMethod.Post, URL)

                Request.Headers.Add("APIKey", GetAPIKey)
                Request.Content = New StringContent(jsonContent, Encoding.UTF8, "application/json")

                Dim client = Await GetHttpClient()

                Using HttpMessage = Await client.SendAsync(Request).ConfigureAwait(False)
                    Dim ResultString As String

                    If HttpMessage.IsSuccessStatusCode Then
                        Using JsonStrm = Await HttpMessage.Content.ReadAsStreamAsync().ConfigureAwait(False)

                            ' The envelope's ReplyObject is itself JSON text, so the reply is
                            ' decoded twice.
                            Dim output1 = Await JsonSerializer.DeserializeAsync(Of ServerObjectReplyContext(Of String))(JsonStrm, JsonSerializerOptions).ConfigureAwait(False)

                            If output1.Success Then
                                ResultString = output1.ReplyObject
                                ' Newtonsoft.Json reads the inner text into a DataSet, building
                                ' its tables from the serialized data.
                                OutParam.DataSet = Newtonsoft.Json.JsonConvert.DeserializeObject(Of DataSet)(ResultString)
                            Else
                                OutParam.Success = False
                                OutParam.ErrorContext = output1.ErrorContext
                            End If

                        End Using

                    Else
                        OutParam.Success = False
                        OutParam.ErrorContext = Await GetErrorAsync(HttpMessage, URL)

                    End If

                End Using
            End Using

        Catch ex As Exception
            ' Unlike GetToSyncAsync, the existing reply object is reused here, so a DataSet
            ' already set before the failure stays in place.
            OutParam.SetFatalError(Api, ex, Api, URL)
        End Try

        Return OutParam

    End Function

    ''' <summary>
    ''' Works like PostSQLCommandModelAsync, but the inner JSON must be an array of row objects.
    ''' That array becomes one DataTable typed by SchemaColumnList.
    ''' </summary>
    Protected Friend Async Function PostSQLSelectJsonCommandModelAsync(Api As String,   'Path for controller and Endpoint.  Example Chart/GetChartsToSync
                                Body As SQLCommandModel, SchemaColumnList As List(Of Tuple(Of String, String))) As Task(Of ServerObjectReplyContext(Of DataTable))

        Dim OutParam As New ServerObjectReplyContext(Of DataTable)
        Dim URL = $"{Api}"
        Dim jsonContent As String = JsonSerializer.Serialize(Body)

        Try
            Using Request = New HttpRequestMessage(HttpMethod.Post, URL)

                Request.Headers.Add("APIKey", GetAPIKey)
                Request.Content = New StringContent(jsonContent, Encoding.UTF8, "application/json")

                Dim client = Await GetHttpClient()

                Using HttpMessage = Await client.SendAsync(Request).ConfigureAwait(False)
                    Dim ResultString As String

                    If HttpMessage.IsSuccessStatusCode Then
                        Using JsonStrm = Await HttpMessage.Content.ReadAsStreamAsync().ConfigureAwait(False)

                            Dim output1 = Await JsonSerializer.DeserializeAsync(Of ServerObjectReplyContext(Of String))(JsonStrm, JsonSerializerOptions).ConfigureAwait(False)

                            If output1.Success Then
                                ResultString = output1.ReplyObject

                                ' An empty ReplyObject gives a table without columns, which is
                                ' different from a result with columns but no rows.
                                OutParam.ReplyObject = ConvertJsonToDataTable(SchemaColumnList, ResultString)
                            Else
                                OutParam.Success = False
                                OutParam.ErrorContext = output1.ErrorContext
                            End If

                        End Using

                    Else
                        OutParam.Success = False
                        OutParam.ErrorContext = Await GetErrorAsync(HttpMessage, URL)

                    End If

                End Using
            End Using

        Catch ex As Exception
            OutParam.SetFatalError(Api, ex, Api, URL)
        End Try

        Return OutParam

    End Function

End Class
