' Stands in for the program's REST data server (the API service behind 024 BaseProxy, 054
' TortenixBaseProxy and the 039/057 proxies), which can't be had. One generic handler serves every
' model of 038: one table per model, made from the model's own GetCreateSQLite (the configuration,
' which has none, from its properties), in a SQLite file of its own; the configuration summary is
' read from that table. The APIKey header chooses the database: a master key gives Master.db, a
' customer's APIKey0 (looked up in the master database's tblCustomer) gives Customer<CustomerNo>.db;
' any other key is refused, and only the connection check is answered without one (before a
' database is picked). A model on a contact (customer, user) comes with its contact row, and
' {Model}DependantsMask brings its dependant lists (a user's rights). Replies are 014's envelopes,
' written with Newtonsoft as BaseProxy reads them, a model with all its values (DataServer.Wire.vb).
' V5's proxies (045) and the directory's (057 ZendevioADProxy) are served from the same files in
' their own form (DataServer.V5.vb); 057's rooms and messages from 058's models (DataServer.Zendevio.vb).
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Text
Imports System.Text.RegularExpressions
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Models

Partial Public Class DataServer
    Implements IDisposable

    ' Dates are kept as text in one fixed form, so that comparing the text compares the dates.
    Private Const DateFormat As String = "yyyy-MM-dd HH:mm:ss.fff"
    Private Shared ReadOnly ModelAssembly As Assembly = GetType(DatabaseCacheModel).Assembly
    ' The models the tables are made from: 038's for the current program's proxies, 033's for V5's;
    ' each request sets its own under Gate.
    Private Class ModelSet
        Public ModelAssembly As Assembly
        Public ModelNamespace As String
        Public ContactBaseModel As Type
    End Class
    Private Shared ReadOnly XperiosModels As New ModelSet With {.ModelAssembly = ModelAssembly, .ModelNamespace = "Tortenix.Xperios.Models.", .ContactBaseModel = GetType(ContactBaseModel)}
    Private ModelSource As ModelSet = XperiosModels
    ' Checked in this order: a list route before the single one, which would also match it.
    Private Shared ReadOnly Routes As Regex() = {
        New Regex("^Get(?<m>\w+?)ToSync$"),
        New Regex("^Get(?<m>\w+?)(Model)?List(By\w+)?$"),
        New Regex("^Get(?<m>\w+?)(Model)?$"),
        New Regex("^Update(?<m>\w+?)(Model)?List$"),
        New Regex("^Update(?<m>\w+?)(Model)?$")}

    Private ReadOnly Listener As New HttpListener
    Private ReadOnly BasePath As String
    Private ReadOnly DataFolder As String
    Private ReadOnly MasterAPIKey As String
    Private ReadOnly Gate As New Object
    Private ReadOnly Tables As New Dictionary(Of String, ModelTable)(StringComparer.OrdinalIgnoreCase)

    Private Class ModelTable
        Public ModelType As Type
        Public TableName As String
        Public CreateSQL As List(Of String)
        Public Columns As Dictionary(Of String, String)
        Public Keys As New List(Of String)
        Public Properties As New Dictionary(Of String, PropertyInfo)(StringComparer.OrdinalIgnoreCase)
    End Class

    Public Sub New(Prefix As String, DataFolder As String, MasterAPIKey As String)
        If Not Prefix.EndsWith("/") Then Prefix &= "/"
        Dim PrefixUri As New Uri(Prefix)
        If Not PrefixUri.IsLoopback Then Throw New ArgumentException("The data server listens on this machine only (127.0.0.1): " & Prefix)
        Listener.Prefixes.Add(Prefix)
        BasePath = PrefixUri.AbsolutePath
        Me.DataFolder = DataFolder
        Me.MasterAPIKey = MasterAPIKey
        Directory.CreateDirectory(DataFolder)
    End Sub

    Public Sub Start()
        Listener.Start()
        Task.Run(AddressOf AcceptLoopAsync)
    End Sub

    Private Async Function AcceptLoopAsync() As Task
        While Listener.IsListening
            Dim Context As HttpListenerContext
            Try
                Context = Await Listener.GetContextAsync()
            Catch ex As Exception
                Return
            End Try
            Task.Run(Sub() Serve(Context))
        End While
    End Function

    Private Sub Serve(Context As HttpListenerContext)
        If Context.Request.Headers("x-ms-version") IsNot Nothing OrElse Context.Request.QueryString("sv") IsNot Nothing Then ServeBlob(Context) : Return
        Dim Status As Integer = 200
        Dim Reply As Object
        Try
            Reply = Route(Context.Request, Status)
        Catch ex As Exception
            Dim Failed As New ServerReplyContext
            Failed.SetFatalError("Data server", ex, Context.Request.Url.PathAndQuery)
            Reply = Failed
        End Try
        Dim Body = If(Reply Is Nothing, New Byte() {}, Encoding.UTF8.GetBytes(JsonConvert.SerializeObject(Reply, Wire)))
        Context.Response.StatusCode = Status
        Context.Response.ContentType = "application/json; charset=utf-8"
        Context.Response.ContentLength64 = Body.Length
        Context.Response.OutputStream.Write(Body, 0, Body.Length)
        Context.Response.Close()
    End Sub

    Private Function Route(Request As HttpListenerRequest, ByRef Status As Integer) As Object
        Dim UrlPath = Request.Url.AbsolutePath
        If UrlPath.StartsWith(BasePath, StringComparison.OrdinalIgnoreCase) Then UrlPath = UrlPath.Substring(BasePath.Length)
        Dim Parts = UrlPath.Trim("/"c).Split("/"c)
        If Parts.Length <> 2 Then Status = 404 : Return Nothing
        Dim Controller = Parts(0), Action = Parts(1)
        Dim Query = Request.QueryString
        Dim Body As String = ""
        If Request.HasEntityBody Then
            Using Reader As New StreamReader(Request.InputStream, Encoding.UTF8)
                Body = Reader.ReadToEnd()
            End Using
        End If

        Dim Key = Request.Headers("APIKey")
        SyncLock Gate
            ModelSource = If(IsV5Request(Request, Action, Key), V5Models, If(IsZendevioRequest(Controller, Action), ZendevioModels, XperiosModels))
            ' A connection check made before a database is picked names none.
            If String.IsNullOrEmpty(Key) AndAlso String.Equals(UrlPath.Trim("/"c), "ConnectionManager/CheckConnection", StringComparison.OrdinalIgnoreCase) Then Return New ServerReplyContext
            Dim DatabaseFile = ResolveDatabase(Key)
            If DatabaseFile Is Nothing Then
                Status = 401
                Return New With {Key .Message = "The APIKey names no database"}
            End If
            Using Db As New SqliteConnection("Data Source=" & DatabaseFile)
                Db.Open()
                Execute(Db, "CREATE TABLE IF NOT EXISTS tblSyncTables(TableName nvarchar(128) Not NULL Primary Key, VersionNo Int)")
                Execute(Db, "CREATE TABLE IF NOT EXISTS tblDeleteLog(TableName text Not NULL, RecordID text Not NULL, DeletedDateTime datetime Not NULL)")

                If Controller.Equals("CalculationManager", StringComparison.OrdinalIgnoreCase) Then Return CalculateFee(Db, Action, Body, Status)
                Select Case Controller.ToLowerInvariant & "/" & Action.ToLowerInvariant
                    Case "connectionmanager/checkconnection"
                        Return New ServerReplyContext
                    Case "errorlog/writeerrorlog"
                        If ModelSource Is V5Models Then Return WriteV5ErrorLog(Db, JsonConvert.DeserializeObject(Of ErrorContext)(Body), Query("UserID"))
                        Return WriteErrorLog(Db, JsonConvert.DeserializeObject(Of ErrorContext)(Body), Request.Headers("ZendevioID"))
                    Case "synccachemanager/getcachechangedlist"
                        Return GetCacheList(Db, ParseDate(Query("LastSyncDateTime")), String.Equals(Query("SharedOnly"), "True", StringComparison.OrdinalIgnoreCase))
                    Case "synccachemanager/getcachefulltablelist"
                        Return GetFullTableList(Db, DatabaseFile)
                    Case "configuration/selectsummary"
                        Return New ServerModelListReplyContext(Of IBaseModel) With {.ModelList = SelectSummary(Db)}
                    Case "releasenote/selectlatest", "advert/selectcurrent", "sqlmanager/checkdeleteallowed" : Return ConsoleRoute(Db, Controller & "/" & Action, Query)
                    Case "azureblobmanager/readtext", "azureblobmanager/savetext", "azureblobmanager/readbytearray", "azureblobmanager/savebytearray", "azureblobmanager/deleteblob", "azureblobmanager/listtortenixcontainer", "azureblobmanager/getcontainersecureuri", "azureblobmanager/getconnectionstring" : Return BlobRoute(Action, Query, Body)
                    Case "contactactivityattachment/lookuplist"
                        Return LookupList(Db, "ContactActivityAttachment", "AttachmentName", Body)
                    Case "contactactivity/sendcreditmemotouser"
                        Return SendCreditMemo(Db, Query)
                    Case "contactactivity/senddueinvoiceemailtouser"
                        Return SendDueInvoice(Db, Query)
                    Case "contactactivity/sendstandardmail"
                        Return SendStandardMail(Db, Body)
                    Case "zendevioad/getuserbyid", "zendevioad/createuser"
                        Return ServeDirectory(Db, Action, Query, Body)
                    Case "service/savetuitionapplicantservice" : Return SaveTuitionApplicantService(Db, Body)
                    Case "contact/mergematchingcontacts" : Return MergeMatchingContacts(Db, Guid.Parse(Query("PrimaryContactID")))
                    Case "contact/withdrawcontactfromactivity" : Return WithdrawContactFromActivity(Db, Query, Body)
                    Case "sqlmanager/executeselectquery" : Return ExecuteSelectQuery(Db, Body)
                    Case "sqlmanager/executeselectschemainfo" : Return ExecuteSelectSchemaInfo(Db, Body)
                    Case "sqlmanager/executeselectasjson" : Return ExecuteSelectAsJson(Db, Body)
                End Select

                If ModelSource Is V5Models Then
                    Dim V5Reply = V5Route(Db, Controller, Action, Query)
                    If V5Reply IsNot Nothing Then Return V5Reply
                End If
                For RouteNo = 0 To Routes.Length - 1
                    Dim Match = Routes(RouteNo).Match(Action)
                    If Not Match.Success Then Continue For
                    Dim Table = GetModelTable(Match.Groups("m").Value)
                    If Table Is Nothing Then Continue For
                    EnsureTable(Db, Table)
                    Select Case RouteNo
                        Case 0
                            Return GetToSync(Db, Table, Query)
                        Case 1
                            Return New ServerModelListReplyContext(Of IBaseModel) With {.ModelList = ReadModels(Db, Table, Query, "")}
                        Case 2
                            Return New ServerModelReplyContext(Of IBaseModel) With {.Model = ReadModels(Db, Table, Query, "").FirstOrDefault()}
                        Case 3
                            Dim ListType = GetType(List(Of )).MakeGenericType(Table.ModelType)
                            Return UpdateModels(Db, Table, CType(JsonConvert.DeserializeObject(Body, ListType, Wire), IEnumerable).Cast(Of IBaseModel))
                        Case 4
                            Return UpdateModels(Db, Table, {CType(JsonConvert.DeserializeObject(Body, Table.ModelType, Wire), IBaseModel)})
                    End Select
                Next
            End Using
        End SyncLock
        Status = 404
        Return Nothing
    End Function

    Private Function ResolveDatabase(Key As String) As String
        If String.IsNullOrEmpty(Key) Then Return Nothing
        Dim MasterFile = Path.Combine(DataFolder, "Master.db")
        ' Several keys, separated by commas, may name the master database.
        If MasterAPIKey.Split(","c).Contains(Key) Then Return MasterFile
        Using Db As New SqliteConnection("Data Source=" & MasterFile)
            Db.Open()
            Using Cmd As New SqliteCommand("Select count(*) from sqlite_master where type = 'table' and name = 'tblCustomer'", Db)
                If CLng(Cmd.ExecuteScalar()) = 0 Then Return Nothing
            End Using
            Using Cmd As New SqliteCommand("Select CustomerNo from tblCustomer where upper(APIKey0) = upper(@Key) and RecordDeleted = 0", Db)
                Cmd.Parameters.AddWithValue("@Key", Key)
                Dim CustomerNo = Cmd.ExecuteScalar()
                If CustomerNo Is Nothing Then Return Nothing
                Return Path.Combine(DataFolder, $"Customer{CustomerNo}.db")
            End Using
        End Using
    End Function

    ''' <summary>
    ''' The model type by name (as "AcademicYearTerm" gives AcademicYearTermModel), with its table
    ''' as the model's GetCreateSQLite names it; Nothing when the request's models hold no such model.
    ''' </summary>
    Private Function GetModelTable(Name As String) As ModelTable
        Dim Table As ModelTable = Nothing
        If Tables.TryGetValue(ModelSource.ModelNamespace & Name, Table) Then Return Table
        Dim ModelType = FindModelType(Name)
        Dim Create = ModelType?.GetMethod("GetCreateSQLite", BindingFlags.Public Or BindingFlags.Static, Nothing, {GetType(Boolean)}, Nothing)
        If ModelType Is Nothing OrElse Not GetType(IBaseModel).IsAssignableFrom(ModelType) Then Return Nothing
        If Create Is Nothing AndAlso Not GetType(RecordCardBaseModel).IsAssignableFrom(ModelType) AndAlso Not GetType(ListBaseModel).IsAssignableFrom(ModelType) Then Return Nothing
        Table = New ModelTable With {.ModelType = ModelType, .CreateSQL = If(Create Is Nothing, GetCreateFromProperties(ModelType), CType(Create.Invoke(Nothing, {False}), List(Of String)))}
        Table.TableName = Regex.Match(Table.CreateSQL(0), "CREATE\s+TABLE\s+\[?(\w+)", RegexOptions.IgnoreCase).Groups(1).Value
        For Each Prop In ModelType.GetProperties(BindingFlags.Public Or BindingFlags.Instance)
            If Prop.CanRead AndAlso Prop.CanWrite AndAlso Prop.GetIndexParameters().Length = 0 AndAlso Not Table.Properties.ContainsKey(Prop.Name) Then Table.Properties.Add(Prop.Name, Prop)
        Next
        Tables.Add(ModelSource.ModelNamespace & Name, Table)
        Return Table
    End Function

    ''' <summary>
    ''' The table of a record or list model that has no GetCreateSQLite (the configuration, one record
    ''' on the server; a contact activity's attachments), which no local cache holds, so it goes into
    ''' no tblSyncTables; and V5's models: a column for each of the model's own values, keyed on the
    ''' one named as the model, and the columns that every GetCreateSQLite ends with (once, where the
    ''' model declares one of them itself).
    ''' </summary>
    Private Shared Function GetCreateFromProperties(ModelType As Type) As List(Of String)
        Dim Name = ModelType.Name.Substring(0, ModelType.Name.Length - "Model".Length)
        Dim Columns = ModelType.GetProperties(BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly).
            Where(Function(p) p.CanWrite AndAlso p.GetIndexParameters().Length = 0 AndAlso IsColumnType(p.PropertyType) AndAlso
                             Not {"Archive", "RecordDeleted", "ModifiedDateTime", "LastSyncDateTime"}.Contains(p.Name)).
            Select(Function(p) $"[{p.Name}]" & If(p.Name = Name, " Primary Key", ""))
        Return New List(Of String) From {$"CREATE TABLE tbl{Name}({String.Join(", ", Columns)}, [Archive], [RecordDeleted] NOT NULL, [ModifiedDateTime], [LastSyncDateTime])"}
    End Function

    Private Sub EnsureTable(Db As SqliteConnection, Table As ModelTable)
        Using Cmd As New SqliteCommand("Select count(*) from sqlite_master where type = 'table' and name = @Name", Db)
            Cmd.Parameters.AddWithValue("@Name", Table.TableName)
            If CLng(Cmd.ExecuteScalar()) = 0 Then
                Using Tx = Db.BeginTransaction()
                    For Each Statement In Table.CreateSQL
                        ' A script's views are the server's own (vw_Pupil's in its dialect: "top 1"); the tables are read here.
                        If Regex.IsMatch(Statement, "^\s*(--[^\n]*\n\s*)*CREATE\s+VIEW", RegexOptions.IgnoreCase) Then Continue For
                        Execute(Db, Statement, Tx)
                    Next
                    Tx.Commit()
                End Using
                RegisterV5Table(Db, Table)
            End If
        End Using
        If Table.Columns IsNot Nothing Then Return
        Table.Columns = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Using Cmd As New SqliteCommand($"PRAGMA table_info([{Table.TableName}])", Db), Reader = Cmd.ExecuteReader()
            While Reader.Read()
                Table.Columns.Add(Reader.GetString(1), Reader.GetString(1))
                If Reader.GetInt64(5) > 0 Then Table.Keys.Add(Reader.GetString(1))
            End While
        End Using
        If Table.Keys.Count = 0 Then Table.Keys.Add(Table.Columns.Values.First())
    End Sub

    ''' <summary>
    ''' Rows whose columns equal the query's values (IncludeArchive, Offset and Take excepted, and
    ''' IncludeArchive=False leaving archived rows out; a model with no Archive is never archived);
    ''' Condition adds a where clause of its own.
    ''' </summary>
    Private Function ReadModels(Db As SqliteConnection, Table As ModelTable, Query As Specialized.NameValueCollection, Condition As String, Optional Order As String = "rowid") As List(Of IBaseModel)
        Dim Sql As New StringBuilder($"Select * from [{Table.TableName}] where RecordDeleted = 0 {Condition}")
        Using Cmd As New SqliteCommand("", Db)
            For Each Name As String In Query.AllKeys
                If Name Is Nothing Then Continue For
                ' The sync call's own parameters are no column filters.
                If Condition.Contains("@Since") AndAlso {"lastsyncdatetime", "customerid", "owner", "syncsplitmode"}.Contains(Name.ToLowerInvariant) Then Continue For
                Select Case Name.ToLowerInvariant
                    Case "includearchive"
                        If Not Boolean.Parse(Query(Name)) AndAlso Table.Columns.ContainsKey("Archive") Then Sql.Append(" and coalesce(Archive, 0) = 0")
                    Case "offset", "take", "includecontact"
                    Case Else
                        If Name.EndsWith("DependantsMask", StringComparison.OrdinalIgnoreCase) Then Continue For
                        Dim ParamName = "@p" & Cmd.Parameters.Count
                        If Table.Columns.ContainsKey(Name) Then
                            Dim Column = Table.Columns(Name)
                            Sql.Append($" and [{Column}] = {ParamName}")
                            Cmd.Parameters.AddWithValue(ParamName, ToDb(FromText(Query(Name).Trim(), ColumnType(Table, Column))))
                        Else
                            ' A model on a contact (as a user or customer) is filtered on its contact's columns too.
                            Dim Contact = GetContactTable(Db, Table)
                            If Contact Is Nothing OrElse Not Contact.Columns.ContainsKey(Name) Then Throw New ArgumentException($"{Table.TableName} has no column {Name}")
                            Dim Column = Contact.Columns(Name)
                            Sql.Append($" and [{Table.Keys(0)}] in (Select ContactID from [{Contact.TableName}] where RecordDeleted = 0 and [{Column}] = {ParamName})")
                            Cmd.Parameters.AddWithValue(ParamName, ToDb(FromText(Query(Name).Trim(), ColumnType(Contact, Column))))
                        End If
                End Select
            Next
            If Condition.Contains("@Since") Then Cmd.Parameters.AddWithValue("@Since", ToDb(ParseDate(Query("LastSyncDateTime"))))
            Sql.Append(" order by " & Order)
            If Query("Take") IsNot Nothing Then
                Sql.Append(" limit @Take offset @Offset")
                Cmd.Parameters.AddWithValue("@Take", Integer.Parse(Query("Take")))
                Cmd.Parameters.AddWithValue("@Offset", Integer.Parse(If(Query("Offset"), "0")))
            End If
            Cmd.CommandText = Sql.ToString()
            Dim Models As New List(Of IBaseModel)
            Using Reader = Cmd.ExecuteReader()
                While Reader.Read()
                    Dim Model = CType(Activator.CreateInstance(Table.ModelType), IBaseModel)
                    For i = 0 To Reader.FieldCount - 1
                        Dim Prop As PropertyInfo = Nothing
                        If Table.Properties.TryGetValue(Reader.GetName(i), Prop) Then Prop.SetValue(Model, FromDb(Reader.GetValue(i), Prop.PropertyType))
                    Next
                    Model.SetInitialState()
                    Models.Add(Model)
                End While
            End Using
            ReadContactsAndDependants(Db, Table, Query, Models)
            Return Models
        End Using
    End Function

    ''' <summary>
    ''' The contact table when the model stands on a contact (a ContactBaseModel, whose key is its
    ''' contact's ContactID, as vw_Customer and the user lookup join them); else Nothing.
    ''' </summary>
    Private Function GetContactTable(Db As SqliteConnection, Table As ModelTable) As ModelTable
        If ModelSource.ContactBaseModel Is Nothing OrElse Not ModelSource.ContactBaseModel.IsAssignableFrom(Table.ModelType) Then Return Nothing
        Dim Contact = GetModelTable("Contact")
        EnsureTable(Db, Contact)
        Return Contact
    End Function

    ''' <summary>
    ''' Each model with its contact (unless IncludeContact=False) and with the dependants that its
    ''' {Model}DependantsMask names: a bit of {Model}DependantEnum names a dependant model (as
    ''' UserRightModel), whose rows holding the parent's key fill the parent's list (UserRightModels).
    ''' </summary>
    Private Sub ReadContactsAndDependants(Db As SqliteConnection, Table As ModelTable, Query As Specialized.NameValueCollection, Models As List(Of IBaseModel))
        If Models.Count = 0 Then Return
        Dim KeyOf = Function(Model As IBaseModel) Table.Properties(Table.Keys(0)).GetValue(Model).ToString()
        Dim Contact = GetContactTable(Db, Table)
        If Contact IsNot Nothing AndAlso Not String.Equals(Query("IncludeContact"), "False", StringComparison.OrdinalIgnoreCase) Then
            For Each Model In Models
                Dim Found = ReadModels(Db, Contact, New Specialized.NameValueCollection From {{"ContactID", KeyOf(Model)}}, "").FirstOrDefault()
                If Found IsNot Nothing Then Table.Properties("ContactModel").SetValue(Model, Found)
            Next
        End If
        For Each Name In Query.AllKeys
            If Name Is Nothing OrElse Not Name.EndsWith("DependantsMask", StringComparison.OrdinalIgnoreCase) Then Continue For
            Dim Mask = Long.Parse(Query(Name).Trim())
            Dim DependantEnum = ModelSource.ModelAssembly.GetType(ModelSource.ModelNamespace & Name.Substring(0, Name.Length - "sMask".Length) & "Enum", False, True)
            If DependantEnum Is Nothing Then Continue For
            For Each Field In DependantEnum.GetFields(BindingFlags.Public Or BindingFlags.Static)
                Dim Bit = Convert.ToInt64(Field.GetValue(Nothing))
                If Bit = 0 OrElse (Mask And Bit) <> Bit OrElse Not Field.Name.EndsWith("Model") Then Continue For
                Dim Dependant = GetModelTable(Field.Name.Substring(0, Field.Name.Length - "Model".Length))
                Dim ListProp As PropertyInfo = Nothing
                If Dependant Is Nothing OrElse Not Table.Properties.TryGetValue(Field.Name & "s", ListProp) Then Continue For
                EnsureTable(Db, Dependant)
                If Not Dependant.Columns.ContainsKey(Table.Keys(0)) Then Continue For
                For Each Model In Models
                    Dim List = CType(Activator.CreateInstance(ListProp.PropertyType), IList)
                    For Each Row In ReadModels(Db, Dependant, New Specialized.NameValueCollection From {{Table.Keys(0), KeyOf(Model)}}, "")
                        List.Add(Row)
                    Next
                    ListProp.SetValue(Model, List)
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Rows changed since LastSyncDateTime, a page of them by Offset and Take, with the count of
    ''' all of them in TotalLKRecords.
    ''' </summary>
    Private Function GetToSync(Db As SqliteConnection, Table As ModelTable, Query As Specialized.NameValueCollection) As Object
        Dim Total As Long
        Using Cmd As New SqliteCommand($"Select count(*) from [{Table.TableName}] where RecordDeleted = 0 and LastSyncDateTime > @Since", Db)
            Cmd.Parameters.AddWithValue("@Since", ToDb(ParseDate(Query("LastSyncDateTime"))))
            Total = CLng(Cmd.ExecuteScalar())
        End Using
        Dim Models = ReadModels(Db, Table, Query, "and LastSyncDateTime > @Since", "LastSyncDateTime, rowid")
        ' ServerLKModelListReplyContext's own members carry no DataMember, so under its base's
        ' DataContract Newtonsoft would leave them out: the envelope is written member by member.
        Dim Reply As New ServerReplyContext
        Return New Dictionary(Of String, Object) From {
            {"Success", Reply.Success}, {"ErrorContext", Reply.ErrorContext}, {"ResultInformation", Reply.ResultInformation},
            {"InternetConnection", Reply.InternetConnection}, {"Abort", Reply.Abort},
            {"ModelList", Models}, {"TotalLKRecords", CInt(Total)}, {"LastSyncDateTime", Date.Now}}
    End Function

    ''' <summary>
    ''' Acts on each model's ObjectState (Added inserts, Modified updates, Deleted deletes and logs
    ''' the delete for the cache list) in one transaction; every written row is stamped now.
    ''' </summary>
    Private Function UpdateModels(Db As SqliteConnection, Table As ModelTable, Models As IEnumerable(Of IBaseModel)) As ServerReplyContext
        Dim Stamp = Date.Now
        Using Tx = Db.BeginTransaction()
            For Each Model In Models
                Dim State = Model.ObjectState
                If State = DataEnums.ObjectStateEnum.Unchanged Then Continue For
                Using Cmd As New SqliteCommand("", Db, Tx)
                    Dim KeyWhere = String.Join(" and ", Table.Keys.Select(Function(k) $"[{k}] = @{k}"))
                    For Each Column In Table.Columns.Values
                        Dim Value As Object
                        Dim Prop As PropertyInfo = Nothing
                        Select Case Column.ToLowerInvariant
                            Case "recorddeleted" : Value = False
                            Case "modifieddatetime", "lastsyncdatetime" : Value = Stamp
                            Case Else : Value = If(Table.Properties.TryGetValue(Column, Prop), Prop.GetValue(Model), Nothing)
                        End Select
                        Cmd.Parameters.AddWithValue("@" & Column, ToDb(Value))
                    Next
                    ' The program posts a ledger entry with TransNo 0 and leaves its number to the server: a
                    ' new one takes the next number of its table, a stored one keeps its own.
                    Dim ValueOf = Function(c As String, Numbered As String) If(c.Equals("TransNo", StringComparison.OrdinalIgnoreCase), $"case when @{c} = 0 then {Numbered} else @{c} end", "@" & c)
                    Select Case State
                        Case DataEnums.ObjectStateEnum.Added
                            Cmd.CommandText = $"Insert into [{Table.TableName}] ({String.Join(",", Table.Columns.Values.Select(Function(c) $"[{c}]"))}) values ({String.Join(",", Table.Columns.Values.Select(Function(c) ValueOf(c, $"(select ifnull(max([{c}]), 0) + 1 from [{Table.TableName}])")))})"
                        Case DataEnums.ObjectStateEnum.Modified
                            Cmd.CommandText = $"Update [{Table.TableName}] set {String.Join(",", Table.Columns.Values.Where(Function(c) Not Table.Keys.Contains(c)).Select(Function(c) $"[{c}] = {ValueOf(c, $"[{c}]")}"))} where {KeyWhere}"
                        Case DataEnums.ObjectStateEnum.Deleted
                            Cmd.CommandText = $"Delete from [{Table.TableName}] where {KeyWhere}"
                    End Select
                    If Cmd.ExecuteNonQuery() = 0 AndAlso State <> DataEnums.ObjectStateEnum.Added Then
                        Throw New InvalidOperationException($"No row of {Table.TableName} has the key {Cmd.Parameters("@" & Table.Keys(0)).Value}")
                    End If
                    Dim Key = Cmd.Parameters("@" & Table.Keys(0)).Value
                    If State = DataEnums.ObjectStateEnum.Deleted Then
                        Using LogCmd As New SqliteCommand("Insert into tblDeleteLog (TableName, RecordID, DeletedDateTime) values (@TableName, @RecordID, @Stamp)", Db, Tx)
                            LogCmd.Parameters.AddWithValue("@TableName", Table.TableName)
                            LogCmd.Parameters.AddWithValue("@RecordID", Key)
                            LogCmd.Parameters.AddWithValue("@Stamp", ToDb(Stamp))
                            LogCmd.ExecuteNonQuery()
                        End Using
                    End If
                End Using
            Next
            Tx.Commit()
        End Using
        UpdateDependants(Db, Table, Models)
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' The dependants each model carries (the rows of its {Dependant}s list for each ...Model
    ''' member of {Model}DependantEnum, as ReadContactsAndDependants reads them back by the model's
    ''' key) stored after it, each by its own ObjectState.
    ''' </summary>
    Private Sub UpdateDependants(Db As SqliteConnection, Table As ModelTable, Models As IEnumerable(Of IBaseModel))
        Dim Name = Table.ModelType.Name.Substring(0, Table.ModelType.Name.Length - "Model".Length)
        Dim DependantEnum = ModelSource.ModelAssembly.GetType(ModelSource.ModelNamespace & Name & "DependantEnum", False, True)
        If DependantEnum Is Nothing Then Return
        For Each Field In DependantEnum.GetFields(BindingFlags.Public Or BindingFlags.Static).Where(Function(f) f.Name.EndsWith("Model"))
            Dim Dependant = GetModelTable(Field.Name.Substring(0, Field.Name.Length - "Model".Length))
            Dim ListProp As PropertyInfo = Nothing
            If Dependant Is Nothing OrElse Not Table.Properties.TryGetValue(Field.Name & "s", ListProp) Then Continue For
            Dim Rows = Models.SelectMany(Function(Model) If(CType(ListProp.GetValue(Model), IEnumerable)?.Cast(Of IBaseModel), {})).ToList()
            If Rows.Count = 0 Then Continue For
            EnsureTable(Db, Dependant)
            UpdateModels(Db, Dependant, Rows)
        Next
    End Sub

    ''' <summary>
    ''' The tables of this database changed since Since (each with its last change), and the rows
    ''' deleted since then. Shared data is the master database's, read with SharedOnly.
    ''' </summary>
    Private Function GetCacheList(Db As SqliteConnection, Since As Date, SharedOnly As Boolean) As ServerObjectReplyContext(Of DatabaseCacheModel)
        Dim Cache As New DatabaseCacheModel With {.LastSyncDateTime = Date.Now}
        Dim Names As New List(Of String)
        Using Cmd As New SqliteCommand("Select name from sqlite_master where type = 'table' and name in (Select TableName from tblSyncTables) order by name", Db), Reader = Cmd.ExecuteReader()
            While Reader.Read()
                Names.Add(Reader.GetString(0))
            End While
        End Using
        For Each Name In Names
            Using Cmd As New SqliteCommand($"Select max(LastSyncDateTime) from [{Name}] where LastSyncDateTime > @Since", Db)
                Cmd.Parameters.AddWithValue("@Since", ToDb(Since))
                Dim LastChanged = Cmd.ExecuteScalar()
                If LastChanged IsNot DBNull.Value OrElse Since = Date.MinValue Then
                    Cache.CacheList.Add(New DatabaseCacheModel.CacheListItem With {
                        .TableName = ModelName(Name), .LastChanged = CDate(FromDb(LastChanged, GetType(Date))),
                        .SharedTable = SharedOnly, .UseMasterDatabase = SharedOnly})
                End If
            End Using
        Next
        Using Cmd As New SqliteCommand("Select TableName, RecordID from tblDeleteLog where DeletedDateTime > @Since", Db)
            Cmd.Parameters.AddWithValue("@Since", ToDb(Since))
            Using Reader = Cmd.ExecuteReader()
                While Reader.Read()
                    Dim RecordID As Guid
                    If Guid.TryParse(Reader.GetString(1), RecordID) Then
                        Cache.DeleteList.Add(New DatabaseCacheModel.CacheDelete With {
                            .TableName = ModelName(Reader.GetString(0)), .RecordID = RecordID,
                            .SharedTable = SharedOnly, .UseMasterDatabase = SharedOnly})
                    End If
                End While
            End Using
        End Using
        Return New ServerObjectReplyContext(Of DatabaseCacheModel) With {.ReplyObject = Cache}
    End Function

    ''' <summary>
    ''' Every table of this database and, for a customer, the master database's tables marked as
    ''' shared: the client keeps a local and a master copy of each shared table, and makes both
    ''' from this list on its first sync of a session.
    ''' </summary>
    Private Function GetFullTableList(Db As SqliteConnection, DatabaseFile As String) As ServerObjectReplyContext(Of DatabaseCacheModel)
        Dim Full = GetCacheList(Db, Date.MinValue, False)
        Dim MasterFile = Path.Combine(DataFolder, "Master.db")
        If DatabaseFile = MasterFile Then Return Full
        Using Master As New SqliteConnection("Data Source=" & MasterFile)
            Master.Open()
            For Each Item In GetCacheList(Master, Date.MinValue, True).ReplyObject.CacheList
                Dim Own = Full.ReplyObject.CacheList.FirstOrDefault(Function(c) c.TableName = Item.TableName)
                If Own Is Nothing Then
                    Item.UseMasterDatabase = False
                    Full.ReplyObject.CacheList.Add(Item)
                Else
                    Own.SharedTable = True
                End If
            Next
        End Using
        Return Full
    End Function

    ''' <summary>
    ''' The configuration rows as Configuration_SelectSummaryModel, each summary property taking the
    ''' configuration's value of the same name (the summary has no property of its own).
    ''' </summary>
    Private Function SelectSummary(Db As SqliteConnection) As List(Of IBaseModel)
        Dim Table = GetModelTable("Configuration")
        EnsureTable(Db, Table)
        Dim Summaries As New List(Of IBaseModel)
        For Each Row In ReadModels(Db, Table, New Specialized.NameValueCollection, "")
            Dim Summary As New Configuration_SelectSummaryModel
            For Each Prop In GetType(Configuration_SelectSummaryModel).GetProperties(BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly)
                Dim Source As PropertyInfo = Nothing
                If Prop.CanWrite AndAlso Table.Properties.TryGetValue(Prop.Name, Source) Then Prop.SetValue(Summary, Source.GetValue(Row))
            Next
            Summary.SetInitialState()
            Summaries.Add(Summary)
        Next
        Return Summaries
    End Function

    ''' <summary>
    ''' The error is kept as an ErrorLogModel row of this database.
    ''' </summary>
    Private Function WriteErrorLog(Db As SqliteConnection, Err As ErrorContext, ZendevioID As String) As ServerReplyContext
        Dim Table = GetModelTable("ErrorLog")
        EnsureTable(Db, Table)
        Dim Log As New ErrorLogModel With {
            .ErrorLogDsc = If(Err.Title, ""), .Message = If(Err.Message, ""), .StaceTrace = If(Err.StackTrace, ""),
            .MethodName = If(Err.MethodName, ""), .AdditionalInformation = If(Err.AdditionalInformation, ""),
            .DateTimeStamp = Date.Now, .ZendevioID = If(String.IsNullOrEmpty(ZendevioID), CType(Nothing, Guid?), Guid.Parse(ZendevioID))}
        Return UpdateModels(Db, Table, {Log})
    End Function

#Region "Values"

    Private Shared Function ModelName(TableName As String) As String
        Return If(TableName.StartsWith("tbl"), TableName.Substring(3), TableName)
    End Function

    ''' <summary>
    ''' A value a column holds; a model's lists (its dependants) and contact stand in tables of their own.
    ''' </summary>
    Private Shared Function IsColumnType(Type As Type) As Boolean
        Dim T = If(Nullable.GetUnderlyingType(Type), Type)
        Return T.IsPrimitive OrElse T.IsEnum OrElse {GetType(String), GetType(Guid), GetType(Date), GetType(DateTimeOffset), GetType(Decimal), GetType(Byte())}.Contains(T)
    End Function

    Private Shared Function ColumnType(Table As ModelTable, Column As String) As Type
        Dim Prop As PropertyInfo = Nothing
        Return If(Table.Properties.TryGetValue(Column, Prop), Prop.PropertyType, GetType(String))
    End Function

    Private Shared Function ParseDate(Text As String) As Date
        Return If(String.IsNullOrEmpty(Text), Date.MinValue, Date.Parse(Text.Trim(), CultureInfo.InvariantCulture))
    End Function

    Private Shared Sub Execute(Db As SqliteConnection, Sql As String, Optional Tx As SqliteTransaction = Nothing)
        Using Cmd As New SqliteCommand(Sql, Db, Tx)
            Cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Shared Function ToDb(Value As Object) As Object
        If Value Is Nothing Then Return DBNull.Value
        If TypeOf Value Is Guid Then Return Value.ToString()
        If TypeOf Value Is Date Then Return CDate(Value).ToString(DateFormat, CultureInfo.InvariantCulture)
        If TypeOf Value Is DateTimeOffset Then Return CType(Value, DateTimeOffset).ToString("o", CultureInfo.InvariantCulture)
        If TypeOf Value Is Boolean Then Return If(CBool(Value), 1, 0)
        If Value.GetType().IsEnum Then Return Convert.ToInt64(Value)
        Return Value
    End Function

    Private Shared Function FromText(Text As String, Type As Type) As Object
        Dim T = If(Nullable.GetUnderlyingType(Type), Type)
        If T Is GetType(Guid) Then Return Guid.Parse(Text)
        If T Is GetType(Date) Then Return Date.Parse(Text, CultureInfo.InvariantCulture)
        If T Is GetType(DateTimeOffset) Then Return DateTimeOffset.Parse(Text, CultureInfo.InvariantCulture)
        If T Is GetType(Boolean) Then Return Text = "1" OrElse Text.Equals("True", StringComparison.OrdinalIgnoreCase)
        If T.IsEnum Then Return [Enum].Parse(T, Text, True)
        Return Convert.ChangeType(Text, T, CultureInfo.InvariantCulture)
    End Function

    Private Shared Function FromDb(Value As Object, Type As Type) As Object
        If Value Is Nothing OrElse Value Is DBNull.Value Then Return Nothing
        Dim T = If(Nullable.GetUnderlyingType(Type), Type)
        If T Is GetType(Byte()) OrElse T Is GetType(Object) Then Return Value
        If TypeOf Value Is String AndAlso T IsNot GetType(String) Then Return FromText(CStr(Value), T)
        If T Is GetType(Boolean) Then Return Convert.ToInt64(Value) <> 0
        If T.IsEnum Then Return [Enum].ToObject(T, Convert.ToInt64(Value))
        Return Convert.ChangeType(Value, T, CultureInfo.InvariantCulture)
    End Function

#End Region

    Public Sub Dispose() Implements IDisposable.Dispose
        If Listener.IsListening Then Listener.Stop()
        Listener.Close()
    End Sub

End Class
