' Stands in for the program's REST data server as V5's data proxies (045 TortenixBaseProxy) and the
' directory proxy (057 ZendevioADProxy) call it, from the same database files as the current
' program's (DataServer.vb). A V5 request names its key as "Authorization: APIKey <key>" and its
' route ends in Async: Customer/GetCustomerAsync is served as Customer/GetCustomer, a list by a
' column (User/GetUserByZendevioContactIDAsync) as User/GetUserListByZendevioContactID. Its models
' are 033's (038's where only 038 holds one, as EventModel), each table made from the model's
' values; V5 keeps a local copy of each table of a customer's database, so a table made there goes
' into tblSyncTables. The directory's users are kept in the master database: ZendevioAD/CreateUser
' stores one, ZendevioAD/GetUserByID reads it.
Imports System.IO
Imports System.Net
Imports System.Reflection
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

    ''' <summary>
    ''' The model a request names: of its own models, or for V5 a model that only 038 holds (V5
    ''' stores 038's EventModel).
    ''' </summary>
    Private Function FindModelType(Name As String) As Type
        Dim ModelType = ModelSource.ModelAssembly.GetType(ModelSource.ModelNamespace & Name & "Model", False, True)
        If ModelType Is Nothing AndAlso ModelSource Is V5Models Then ModelType = ModelAssembly.GetType(XperiosModels.ModelNamespace & Name & "Model", False, True)
        Return ModelType
    End Function

    ''' <summary>
    ''' V5's routes of their own form: the user's withdrawal and change request tasks
    ''' (ServiceType/SelectWithdrawalRequestTasks, SelectChangeRequestTasks); a record's text read on
    ''' its own, Get{Model}{Column} by the record's key (Event/GetEventAudience?EventID=...). Nothing
    ''' for any other route.
    ''' </summary>
    Private Function V5Route(Db As SqliteConnection, Controller As String, Action As String, Query As Specialized.NameValueCollection) As Object
        If Controller.Equals("ServiceType", StringComparison.OrdinalIgnoreCase) AndAlso {"SelectWithdrawalRequestTasks", "SelectChangeRequestTasks"}.Contains(Action, StringComparer.OrdinalIgnoreCase) Then
            Return RequestTasks(Db, Action.Substring("Select".Length, Action.Length - "SelectRequestTasks".Length), Guid.Parse(Query("UserID")))
        End If
        Dim Table = If(Action.StartsWith("Get" & Controller, StringComparison.OrdinalIgnoreCase), GetModelTable(Controller), Nothing)
        Dim Column As PropertyInfo = Nothing
        If Table Is Nothing OrElse Not Table.Properties.TryGetValue(Action.Substring(3 + Controller.Length), Column) OrElse Column.PropertyType IsNot GetType(String) Then Return Nothing
        EnsureTable(Db, Table)
        Dim Reply As New ServerObjectReplyContext(Of String)
        Dim Record = ReadModels(Db, Table, Query, "").FirstOrDefault()
        If Record Is Nothing Then
            Reply.SetError(Action, $"No {Controller} has the key {Query(0)}", "")
        Else
            Reply.ReplyObject = CStr(Column.GetValue(Record))
        End If
        Return Reply
    End Function

    ' V5's activities that hold a pupil's requests, each with the record it books (whose description
    ' and service type the task shows), both holding the booked record's key column.
    Private Shared ReadOnly RequestActivities As String(,) = {{"EventDelegate", "Event", "EventID"}, {"StudyMember", "Study", "Study"},
        {"AuditionApplicant", "Audition", "Audition"}, {"ExamSessionApplicant", "ExamSession", "ExamSession"}}

    ''' <summary>
    ''' A user's withdrawal (Kind "Withdrawal", the activities' LeaveRequest columns) or change
    ''' requests: the activities whose request date is set, of the service types the user manages or
    ''' assists with, with the booked record's description and the pupil's name.
    ''' </summary>
    Private Function RequestTasks(Db As SqliteConnection, Kind As String, UserID As Guid) As Object
        Dim Request = If(Kind.Equals("Withdrawal", StringComparison.OrdinalIgnoreCase), "Leave", "Change") & "Request"
        Dim RowType = V5Models.ModelAssembly.GetType($"{V5Models.ModelNamespace}ServiceType_Select{Kind}RequestTasksModel", True, True)
        Dim Rows As New List(Of IBaseModel)
        EnsureTable(Db, GetModelTable("ServiceType"))
        EnsureTable(Db, GetModelTable("Contact"))
        For i = 0 To RequestActivities.GetLength(0) - 1
            Dim Activity = GetModelTable(RequestActivities(i, 0)), Booked = GetModelTable(RequestActivities(i, 1)), Key = RequestActivities(i, 2)
            ' A table the database does not hold yet holds no request.
            Using Cmd As New SqliteCommand("Select count(*) from sqlite_master where type = 'table' and name in (@Activity, @Booked)", Db)
                Cmd.Parameters.AddWithValue("@Activity", Activity.TableName)
                Cmd.Parameters.AddWithValue("@Booked", Booked.TableName)
                If CLng(Cmd.ExecuteScalar()) < 2 Then Continue For
            End Using
            Using Cmd As New SqliteCommand($"Select S.ServiceTypeCategory, S.ServiceType, A.[{RequestActivities(i, 0)}] as ID, B.[{RequestActivities(i, 1)}Dsc] as ActivityDsc, " &
                                           $"A.[{Request}Date], A.[{Request}Info], C.FirstName, C.LastName from [{Activity.TableName}] A " &
                                           $"join [{Booked.TableName}] B on B.[{Key}] = A.[{Key}] join tblServiceType S on S.ServiceType = B.ServiceType " &
                                           $"left join tblContact C on C.ContactID = A.PupilID and C.RecordDeleted = 0 " &
                                           $"where A.RecordDeleted = 0 and A.[{Request}Date] is not null and @User in (S.Manager, S.AssistantManager)", Db)
                Cmd.Parameters.AddWithValue("@User", ToDb(UserID))
                Using Reader = Cmd.ExecuteReader()
                    While Reader.Read()
                        Dim Row = CType(Activator.CreateInstance(RowType), IBaseModel)
                        For c = 0 To Reader.FieldCount - 1
                            Dim Prop = RowType.GetProperty(Reader.GetName(c))
                            Prop.SetValue(Row, FromDb(Reader.GetValue(c), Prop.PropertyType))
                        Next
                        Row.SetInitialState()
                        Rows.Add(Row)
                    End While
                End Using
            End Using
        Next
        Return New ServerModelListReplyContext(Of IBaseModel) With {.ModelList = Rows}
    End Function

    ''' <summary>
    ''' An error V5 logs (ErrorLog/WriteErrorLogAsync), as V5's ErrorLogModel on the user its query
    ''' names.
    ''' </summary>
    Private Function WriteV5ErrorLog(Db As SqliteConnection, Err As ErrorContext, UserID As String) As ServerReplyContext
        Dim Table = GetModelTable("ErrorLog")
        EnsureTable(Db, Table)
        Dim Log As New Tortenix.Models.ErrorLogModel With {
            .ErrorLogDsc = If(Err.Title, ""), .Message = If(Err.Message, ""), .StaceTrace = If(Err.StackTrace, ""), .MethodName = If(Err.MethodName, ""),
            .AdditionalInformation = If(Err.AdditionalInformation, ""), .UserID = If(String.IsNullOrEmpty(UserID), CType(Nothing, Guid?), Guid.Parse(UserID))}
        Return UpdateModels(Db, Table, {Log})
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
