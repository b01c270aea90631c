' Stands in for the program's REST data server as V5's data proxies (045 TortenixBaseProxy) and the
' directory proxy (057 ZendevioADProxy) call it, from the same database files as the current
' program's (DataServer.vb). A V5 request names its key as "Authorization: APIKey <key>" and its
' route ends in Async: Customer/GetCustomerAsync is served as Customer/GetCustomer, a list by a
' column (User/GetUserByZendevioContactIDAsync) as User/GetUserListByZendevioContactID. Its models
' are 033's, each table made from the model's values; V5 keeps a local copy of each table of a
' customer's database, so a table made there goes into tblSyncTables. The directory's users are
' kept in the master database: ZendevioAD/CreateUser stores one, ZendevioAD/GetUserByID reads it.
Imports System.IO
Imports System.Net
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports Zendevio.Models

Partial Public Class DataServer

    Private Shared ReadOnly V5Models As New ModelSet With {.ModelAssembly = GetType(Tortenix.Models.ContactBaseModel).Assembly,
        .ModelNamespace = "Tortenix.Models.", .ContactBaseModel = GetType(Tortenix.Models.ContactBaseModel)}

    ''' <summary>
    ''' A request in V5's form: its key is taken from the Authorization header and its action loses
    ''' the Async ending.
    ''' </summary>
    Private Shared Function IsV5Request(Request As HttpListenerRequest, ByRef Action As String, ByRef Key As String) As Boolean
        Dim Authorization = Request.Headers("Authorization")
        If Authorization Is Nothing OrElse Not Authorization.StartsWith("APIKey ", StringComparison.OrdinalIgnoreCase) Then Return False
        Key = Authorization.Substring("APIKey ".Length).Trim()
        If Action.EndsWith("Async", StringComparison.OrdinalIgnoreCase) Then Action = Action.Substring(0, Action.Length - "Async".Length)
        ' Its lists by a column are Get{Model}By{Column}, served as Get{Model}ListBy{Column}.
        Dim At = If(Action.StartsWith("Get", StringComparison.Ordinal), Action.LastIndexOf("By", StringComparison.Ordinal), -1)
        While At > 3
            If V5Models.ModelAssembly.GetType(V5Models.ModelNamespace & Action.Substring(3, At - 3) & "Model", False, True) IsNot Nothing Then
                Action = Action.Insert(At, "List")
                Exit While
            End If
            At = Action.LastIndexOf("By", At - 1, StringComparison.Ordinal)
        End While
        Return True
    End Function

    Private Sub RegisterV5Table(Db As SqliteConnection, Table As ModelTable)
        If ModelSource IsNot V5Models OrElse Db.DataSource = Path.Combine(DataFolder, "Master.db") Then Return
        Using Cmd As New SqliteCommand("Insert or ignore into tblSyncTables (TableName, VersionNo) values (@Name, 1)", Db)
            Cmd.Parameters.AddWithValue("@Name", Table.TableName)
            Cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' The directory's users, each kept whole (as its proxy sends it) under its ZendevioID; a new
    ''' user without one is given one.
    ''' </summary>
    Private Function ServeDirectory(Db As SqliteConnection, Action As String, Query As Specialized.NameValueCollection, Body As String) As Object
        Execute(Db, "CREATE TABLE IF NOT EXISTS tblZendevioADUser(ZendevioID text Not NULL Primary Key, ZendevioContact text Not NULL)")
        Dim Reply As New ServerModelReplyContext(Of ZendevioContactModel)
        If Action.Equals("CreateUser", StringComparison.OrdinalIgnoreCase) Then
            Dim User = JsonConvert.DeserializeObject(Of ZendevioContactModel)(Body)
            If User.ZendevioID = Guid.Empty Then User.ZendevioID = Guid.NewGuid
            Using Cmd As New SqliteCommand("Insert into tblZendevioADUser (ZendevioID, ZendevioContact) values (@ID, @Contact)", Db)
                Cmd.Parameters.AddWithValue("@ID", User.ZendevioID.ToString())
                Cmd.Parameters.AddWithValue("@Contact", JsonConvert.SerializeObject(User))
                Cmd.ExecuteNonQuery()
            End Using
            Reply.Model = User
            Return Reply
        End If
        Using Cmd As New SqliteCommand("Select ZendevioContact from tblZendevioADUser where ZendevioID = @ID", Db)
            Cmd.Parameters.AddWithValue("@ID", Guid.Parse(Query("ZendevioID")).ToString())
            Dim Found = Cmd.ExecuteScalar()
            If Found Is Nothing Then
                Reply.SetError("Get User By ID", "No user of the directory has the ZendevioID " & Query("ZendevioID"), "")
            Else
                Reply.Model = JsonConvert.DeserializeObject(Of ZendevioContactModel)(CStr(Found))
            End If
        End Using
        Return Reply
    End Function

End Class
