' Stands in for the data server's routes that the Xperios console's start and its record cards call,
' beside the model routes of DataServer.vb: the blob manager (text, bytes, lists and secure URIs of
' blobs, and the connection string of the blob store), the blob store itself (the Azure Storage
' calls that the blob manager's proxy makes with that connection string: create a container, put,
' read and check a blob), the latest release note, the current adverts and the check that a record is
' used elsewhere before it is deleted. Blobs are files under the data folder's Blobs folder, one
' folder per container; the rest is read from the stored tables.
Imports System.IO
Imports System.Net
Imports System.Text
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Models

Partial Public Class DataServer

    ' The storage service version that a secure URI names (its sv parameter, as a shared access
    ' signature carries it), by which a plain GET of that URI reaches the blob store.
    Private Const BlobServiceVersion As String = "2021-12-02"

    Private ReadOnly Property BlobFolder As String
        Get
            Return Path.Combine(DataFolder, "Blobs")
        End Get
    End Property

    ''' <summary>
    ''' The blob store's address: this server's prefix, whose first segment the storage client reads
    ''' as the account (an address on an IP is read path-style), followed by container and blob.
    ''' </summary>
    Private ReadOnly Property BlobEndpoint As String
        Get
            Return Listener.Prefixes.First().TrimEnd("/"c)
        End Get
    End Property

    Private Function BlobFile(ContainerName As String, FolderName As String, BlobName As String) As String
        Return Path.Combine(BlobFolder, If(ContainerName, ""), If(FolderName, ""), If(BlobName, ""))
    End Function

    ''' <summary>
    ''' AzureBlobManager/...: the blob named by ContainerName, FolderName and BlobName (the store
    ''' account is not kept apart), read or written as text (a JSON string body) or bytes.
    ''' </summary>
    Private Function BlobRoute(Action As String, Query As Specialized.NameValueCollection, Body As String) As Object
        Dim File = BlobFile(Query("ContainerName"), Query("FolderName"), Query("BlobName"))
        Select Case Action.ToLowerInvariant
            Case "readtext"
                Return New ServerObjectReplyContext(Of String) With {.ReplyObject = If(IO.File.Exists(File), IO.File.ReadAllText(File), Nothing)}
            Case "readbytearray"
                Return New ServerObjectReplyContext(Of Byte()) With {.ReplyObject = If(IO.File.Exists(File), IO.File.ReadAllBytes(File), Nothing)}
            Case "savetext", "savebytearray"
                Directory.CreateDirectory(Path.GetDirectoryName(File))
                If Action.Equals("SaveText", StringComparison.OrdinalIgnoreCase) Then
                    IO.File.WriteAllText(File, JsonConvert.DeserializeObject(Of String)(Body))
                Else
                    IO.File.WriteAllBytes(File, JsonConvert.DeserializeObject(Of Byte())(Body))
                End If
                Return New ServerReplyContext
            Case "deleteblob"
                If IO.File.Exists(File) Then IO.File.Delete(File)
                Return New ServerReplyContext
            Case "listtortenixcontainer"
                Dim Folder = BlobFile(Query("ContainerName"), Query("FolderName"), "")
                Dim Names = If(Directory.Exists(Folder), Directory.GetFiles(Folder).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(n) n).ToList(), New List(Of String))
                Return New ServerObjectListReplyContext(Of String) With {.ObjectList = Names}
            Case "getcontainersecureuri"
                If Not IO.File.Exists(File) Then
                    Dim Missing As New ServerURIReplyContext
                    Missing.SetError("Get Container Secure URI", $"No blob {Query("BlobName")} in {Query("ContainerName")}/{Query("FolderName")}")
                    Return Missing
                End If
                Dim Address = $"{BlobEndpoint}/{Query("ContainerName")}/{Query("FolderName")}/{Uri.EscapeDataString(Query("BlobName"))}?sv={BlobServiceVersion}"
                Return New ServerURIReplyContext With {.URI = New Uri(Address), .Length = New FileInfo(File).Length, .ContentType = MimeType(File)}
            Case "getconnectionstring"
                Dim Account = New Uri(BlobEndpoint).AbsolutePath.Trim("/"c)
                Return New ServerObjectReplyContext(Of String) With {
                    .ReplyObject = $"DefaultEndpointsProtocol=http;AccountName={Account};AccountKey={Convert.ToBase64String(Encoding.UTF8.GetBytes(MasterAPIKey))};BlobEndpoint={BlobEndpoint}"}
        End Select
        Return Nothing
    End Function

    Private Shared Function MimeType(File As String) As String
        Select Case Path.GetExtension(File).ToLowerInvariant
            Case ".json" : Return "application/json"
            Case ".png" : Return "image/png"
            Case ".jpg", ".jpeg" : Return "image/jpeg"
            Case ".zip" : Return "application/zip"
            Case ".htm", ".html" : Return "text/html"
        End Select
        Return "application/octet-stream"
    End Function

    ''' <summary>
    ''' The blob store, as the storage client and a secure URI reach it: PUT with restype=container
    ''' makes a container, PUT stores the body as the blob, HEAD gives its properties and GET its
    ''' content (a range of it, with 206, when the x-ms-range or Range header names one). A missing
    ''' blob is 404 with the BlobNotFound error code.
    ''' </summary>
    Private Sub ServeBlob(Context As HttpListenerContext)
        Dim Request = Context.Request, Response = Context.Response
        Dim UrlPath = Uri.UnescapeDataString(Request.Url.AbsolutePath).Replace("\"c, "/"c)
        If UrlPath.StartsWith(BasePath, StringComparison.OrdinalIgnoreCase) Then UrlPath = UrlPath.Substring(BasePath.Length)
        Dim File = Path.Combine(BlobFolder, UrlPath.Trim("/"c).Replace("/"c, Path.DirectorySeparatorChar))
        Dim Content As Byte() = Nothing
        Try
            SyncLock Gate
                Select Case Request.HttpMethod
                    Case "PUT"
                        If Request.QueryString("restype") = "container" Then
                            Directory.CreateDirectory(File)
                        Else
                            Directory.CreateDirectory(Path.GetDirectoryName(File))
                            Using Stored = IO.File.Create(File)
                                Request.InputStream.CopyTo(Stored)
                            End Using
                        End If
                        Response.StatusCode = 201
                    Case "HEAD", "GET"
                        If Not IO.File.Exists(File) Then
                            Response.StatusCode = 404
                            Response.AddHeader("x-ms-error-code", "BlobNotFound")
                        Else
                            Content = IO.File.ReadAllBytes(File)
                            Response.AddHeader("x-ms-blob-type", "BlockBlob")
                            Response.AddHeader("Accept-Ranges", "bytes")
                            Response.ContentType = MimeType(File)
                            Dim Range = If(Request.Headers("x-ms-range"), Request.Headers("Range"))
                            If Request.HttpMethod = "GET" AndAlso Range IsNot Nothing AndAlso Content.Length > 0 Then
                                Dim Bounds = Range.Substring(Range.IndexOf("="c) + 1).Split("-"c)
                                Dim First = Long.Parse(Bounds(0))
                                Dim Last = If(Bounds(1) = "", Content.Length - 1, Math.Min(Long.Parse(Bounds(1)), Content.Length - 1))
                                Response.AddHeader("Content-Range", $"bytes {First}-{Last}/{Content.Length}")
                                Content = Content.Skip(CInt(First)).Take(CInt(Last - First + 1)).ToArray()
                                Response.StatusCode = 206
                            Else
                                Response.StatusCode = 200
                            End If
                        End If
                    Case Else
                        Response.StatusCode = 405
                End Select
                If IO.File.Exists(File) Then
                    Dim Written = IO.File.GetLastWriteTimeUtc(File)
                    Response.AddHeader("ETag", $"""0x{Written.Ticks:X}""")
                    Response.AddHeader("Last-Modified", Written.ToString("R"))
                End If
            End SyncLock
        Catch ex As Exception
            Response.StatusCode = 500
            Response.AddHeader("x-ms-error-code", "InternalError")
            Content = Nothing
        End Try
        Response.AddHeader("x-ms-version", BlobServiceVersion)
        Response.AddHeader("x-ms-request-id", Guid.NewGuid.ToString)
        If Content IsNot Nothing Then
            Response.ContentLength64 = Content.Length
            If Request.HttpMethod = "GET" Then Response.OutputStream.Write(Content, 0, Content.Length)
        Else
            Response.ContentLength64 = 0
        End If
        Response.Close()
    End Sub

    ''' <summary>
    ''' The console's routes on the stored tables: ReleaseNote/SelectLatest (the release note of the
    ''' latest date), Advert/SelectCurrent (the adverts for the contact category that have not
    ''' expired) and SQLManager/CheckDeleteAllowed (the other tables whose rows hold the record's
    ''' key, DirectTables apart: empty when nothing uses the record).
    ''' </summary>
    Private Function ConsoleRoute(Db As SqliteConnection, Route As String, Query As Specialized.NameValueCollection) As Object
        Select Case Route.ToLowerInvariant
            Case "releasenote/selectlatest"
                Return New ServerModelListReplyContext(Of IBaseModel) With {
                    .ModelList = SelectAs(Of ReleaseNote_SelectLatestModel)(Db, "ReleaseNote", "", Nothing, "ReleaseNoteDate desc limit 1")}
            Case "advert/selectcurrent"
                Return New ServerModelListReplyContext(Of IBaseModel) With {
                    .ModelList = SelectAs(Of Advert_SelectCurrentModel)(Db, "Advert", "and (ContactCategory & @Category) <> 0 and (ExpiresDate is null or ExpiresDate > @Now)",
                                                                       New Dictionary(Of String, Object) From {{"@Category", Integer.Parse(Query("ContactCategory"))}, {"@Now", ToDb(Date.Now)}}, "rowid")}
            Case "sqlmanager/checkdeleteallowed"
                Return New ServerObjectReplyContext(Of String) With {.ReplyObject = String.Join(",", TablesUsing(Db, Query("TableName"), Query("KeyValue"), If(Query("DirectTables"), "")))}
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' The stored rows of a model (with a where clause and order of the caller's own), each as
    ''' T, whose properties take the row's values of the same name.
    ''' </summary>
    Private Function SelectAs(Of T As {IBaseModel, New})(Db As SqliteConnection, ModelName As String, Condition As String, Parameters As Dictionary(Of String, Object), Order As String) As List(Of IBaseModel)
        Dim Table = GetModelTable(ModelName)
        EnsureTable(Db, Table)
        Dim Rows As New List(Of IBaseModel)
        Using Cmd As New SqliteCommand($"Select * from [{Table.TableName}] where RecordDeleted = 0 {Condition} order by {Order}", Db)
            If Parameters IsNot Nothing Then
                For Each Parameter In Parameters
                    Cmd.Parameters.AddWithValue(Parameter.Key, Parameter.Value)
                Next
            End If
            Using Reader = Cmd.ExecuteReader()
                While Reader.Read()
                    Dim Row As New T
                    For i = 0 To Reader.FieldCount - 1
                        Dim Prop = GetType(T).GetProperty(Reader.GetName(i))
                        If Prop IsNot Nothing AndAlso Prop.CanWrite Then Prop.SetValue(Row, FromDb(Reader.GetValue(i), Prop.PropertyType))
                    Next
                    Row.SetInitialState()
                    Rows.Add(Row)
                End While
            End Using
        End Using
        Return Rows
    End Function

    ''' <summary>
    ''' The tables, other than the record's own and those of DirectTables (its dependants, deleted
    ''' with it), that hold a live row whose column named as the record's key holds KeyValue.
    ''' </summary>
    Private Function TablesUsing(Db As SqliteConnection, TableName As String, KeyValue As String, DirectTables As String) As List(Of String)
        Dim Table = GetModelTable(ModelName(TableName))
        EnsureTable(Db, Table)
        Dim KeyColumn = Table.Keys(0)
        Dim Skipped = DirectTables.Split(","c).Select(Function(t) t.Trim()).Concat({TableName, "tblSyncTables", "tblDeleteLog"})
        Dim Names As New List(Of String)
        Using Cmd As New SqliteCommand("Select name from sqlite_master where type = 'table' order by name", Db), Reader = Cmd.ExecuteReader()
            While Reader.Read()
                If Not Skipped.Contains(Reader.GetString(0), StringComparer.OrdinalIgnoreCase) Then Names.Add(Reader.GetString(0))
            End While
        End Using
        Dim Found As New List(Of String)
        For Each Name In Names
            Dim Columns As New List(Of String)
            Using Cmd As New SqliteCommand($"PRAGMA table_info([{Name}])", Db), Reader = Cmd.ExecuteReader()
                While Reader.Read()
                    Columns.Add(Reader.GetString(1))
                End While
            End Using
            If Not Columns.Contains(KeyColumn, StringComparer.OrdinalIgnoreCase) Then Continue For
            Dim Live = If(Columns.Contains("RecordDeleted", StringComparer.OrdinalIgnoreCase), " and RecordDeleted = 0", "")
            Using Cmd As New SqliteCommand($"Select count(*) from [{Name}] where upper([{KeyColumn}]) = upper(@Key){Live}", Db)
                Cmd.Parameters.AddWithValue("@Key", KeyValue)
                If CLng(Cmd.ExecuteScalar()) > 0 Then Found.Add(Name)
            End Using
        Next
        Return Found
    End Function

End Class
