' Gives callers two routes to advert data: a local SQLite table, named tblAdvert or
' tblAdvertMaster depending on UseMasterDatabase, and a remote service reached through inherited
' helpers with routes that begin with "Advert". The local read and write methods assume the table
' exists with the current schema, and ValidateLocalTable creates or rebuilds it when it is missing
' or its recorded version is not 5. The sync methods write or delete rows inside one transaction
' per call and are compiled only when the iscore symbol is defined; otherwise they return a fresh
' reply without touching the database. The lookup methods read rows that are not soft-deleted into
' LKAdvertModel objects through ReadLookup, while the remote methods build query strings or pass
' models to the base helpers.
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite
Partial Public Class AdvertProxy
    Inherits TortenixBaseProxy
    ''' <summary>
    ''' Sets no fields, so UseMasterDatabase, UseUnauthorisedAPIService and APIKey keep whatever
    ''' values the base class gives them.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' In this overload UseUnauthorisedAPIService defaults to True, but in the overload below it
    ''' defaults to False, so choosing a constructor changes which API service is used unless the
    ''' flag is passed explicitly.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub
    ''' <summary>
    ''' Sets no API key, so any call that depends on APIKey relies on the base class value.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub
    ''' <summary>
    ''' Returns True when the table already existed at the expected version. It returns False when
    ''' the table was just created or rebuilt, which tells the caller the table is empty. On any
    ''' database failure it returns Success = False with the error context of the failing step.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim Reply As New ServerObjectReplyContext(Of Boolean)() With {
            .ReplyObject = True
        }
        Dim TableName As String = "tblAdvert"
        If Me.UseMasterDatabase Then
            TableName &= "Master"
        End If
        Using cnn As New DatabaseConnection
            ' Schema version this code expects. The table is rebuilt whenever the stored version
            ' for TableName differs from it.
            Dim LocalVersionNo As Integer = 5
            Dim VersionNoResponse = LocalDatabase.GetLocalObjectVersionNo(TableName, cnn.Connection)
            If VersionNoResponse.Success = False Then
                ' Converts the failed version response into this method's reply type, with
                ' ReplyObject set to False and the error details kept.
                Reply = VersionNoResponse.AsServerObjectReplyContext(False)
                Return Reply
            End If
            Dim LocalTableExistsResponse = LocalDatabase.TableExists(TableName, cnn.Connection)
            If LocalTableExistsResponse.Success = False Then
                ' Passes the failed existence check back as it is, without running any further
                ' SQL.
                Return LocalTableExistsResponse
            End If
            ' Example: a stored version of 4 with the table present causes a drop and then a
            ' create. A stored version of 5 with no table skips the drop and only creates it. A
            ' stored version of 5 with the table present leaves everything untouched and keeps
            ' ReplyObject True.
            If VersionNoResponse.ReplyObject <> LocalVersionNo OrElse LocalTableExistsResponse.ReplyObject = False Then
                ' The drop runs only when the table exists, because dropping a missing table would
                ' fail and stop the rebuild.
                If LocalTableExistsResponse.ReplyObject Then
                    Dim dropResponse = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName, cnn.Connection)
                    If dropResponse.Success = False Then
                        Reply.Success = False
                        Reply.ErrorContext = dropResponse.ErrorContext
                        Return Reply
                    End If

                End If
                ' The model supplies the create statements for the chosen table variant. They run
                ' in list order and stop at the first one that fails.
                Dim sql As List(Of String) = Tortenix.Xperios.Models.AdvertModel.GetCreateSQLite(Me.UseMasterDatabase)
                For Each sqlstr As String In sql
                    Dim createResponse = LocalDatabase.ExecuteLocalSQL(sqlstr, cnn.Connection)
                    If createResponse.Success = False Then
                        Reply.Success = False
                        Reply.ErrorContext = createResponse.ErrorContext
                        Return Reply
                    End If
                Next
                ' Marks the result as rebuilt. Any rows in the old table were lost with the drop.
                Reply.ReplyObject = False
            End If
        End Using
        Return Reply

    End Function
    ''' <summary>
    ''' Maps the reader's current row to a lookup model, so the caller must have called Read first.
    ''' The row must contain every column named here. AdvertID is stored as text and parsed with
    ''' Guid.Parse. Apart from ExpiresDate, each column is assigned straight from the reader's
    ''' Object value, relying on Visual Basic's late conversion to the property types.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKAdvertModel
        Dim Model As New LKAdvertModel
        Model.AdvertID = Guid.Parse(sdr("AdvertID"))
        Model.AdvertDsc = sdr("AdvertDsc")
        Model.AdvertTitle = sdr("AdvertTitle")
        Model.AdvertType = sdr("AdvertType")
        Model.AdvertDetail = sdr("AdvertDetail")
        Model.ContactCategory = sdr("ContactCategory")
        ' ExpiresDate can be NULL in the table, so it is read through the nullable helper instead
        ' of being assigned directly.
        Model.ExpiresDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("ExpiresDate"), "DateTime")
        Model.Link = sdr("Link")
        Model.Archive = sdr("Archive")
        Return Model
    End Function
    ''' <summary>
    ''' Returns the bare select for the current table without a where or order clause;
    ''' AdvertLookupAsync appends both.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim TableName As String = "tblAdvert"
        If Me.UseMasterDatabase Then
            TableName &= "Master"
        End If
        Return "Select * from " & TableName & ""
    End Function
    ''' <summary>
    ''' Sends the ContactID as a query string, for example "ContactID=&lt;guid&gt;", to the
    ''' SelectByContactCategory route and returns the list that the base helper decodes.
    ''' </summary>
    Public Async Function SelectByContactCategoryAsync(ContactID As Guid) As Task(Of ServerModelListReplyContext(Of Advert_SelectByContactCategoryModel))
        Dim req As String = $"ContactID={ContactID}"
        Return Await Me.GetModelListAsync(Of Advert_SelectByContactCategoryModel)("Advert/SelectByContactCategory", req).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Wraps the single model in a one-item list so that single and batch writes share the same
    ''' transaction and timestamp rules.
    ''' </summary>
    Public Async Function UpdateAdvertToSyncAsync(RecordInSync As Boolean, AdvertModel As AdvertModel) As Task(Of ServerReplyContext)
        Return Await Me.UpdateAdvertListToSyncAsync(RecordInSync, New List(Of AdvertModel) From {AdvertModel})
    End Function
    ''' <summary>
    ''' Upserts each model into the local table. A select by AdvertID decides whether each record is
    ''' updated or inserted. All records share one transaction, which is committed only after the
    ''' loop completes.
    ''' </summary>
    Public Async Function UpdateAdvertListToSyncAsync(RecordInSync As Boolean, AdvertModels As List(Of AdvertModel)) As Task(Of ServerReplyContext)
        Dim reply As New ServerReplyContext
#If (iscore) Then
        ' The three commands are built once and reused for every record; clearing their parameters
        ' before each record stops values from an earlier record from carrying over.
        Dim cmd As SqliteCommand
        Dim updatecmd As SqliteCommand
        Dim insertcmd As SqliteCommand
        Dim TableName As String = "tblAdvert"
        If Me.UseMasterDatabase Then
            TableName &= "Master"
        End If

        Using cnn As New DatabaseConnection
            ' In Microsoft.Data.Sqlite the True argument makes the transaction deferred, so SQLite
            ' takes its lock at the first read or write rather than at BEGIN.
            Using trans As SqliteTransaction = cnn.Connection.BeginTransaction(True)
                ' AdvertID is stored as the Guid's string form, so every parameter and predicate
                ' for this column passes ToString to match stored values.
                cmd = New Microsoft.Data.Sqlite.SqliteCommand("Select [AdvertID] from " & TableName & " where AdvertID = @AdvertID", cnn.Connection, trans)
                cmd.CommandType = System.Data.CommandType.Text
                updatecmd = New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set [AdvertID] = @AdvertID,[AdvertDsc] = @AdvertDsc,[AdvertTitle] = @AdvertTitle,[AdvertType] = @AdvertType,[AdvertDetail] = @AdvertDetail,[ContactCategory] = @ContactCategory,[ExpiresDate] = @ExpiresDate,[Link] = @Link,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [AdvertID]= @AdvertID", cnn.Connection, trans)
                updatecmd.CommandType = System.Data.CommandType.Text
                ' New rows get RecordDeleted = 0, while the update statement leaves RecordDeleted
                ' unchanged, so updating a soft-deleted row does not restore it.
                insertcmd = New Microsoft.Data.Sqlite.SqliteCommand("Insert into " & TableName & "([AdvertID],[AdvertDsc],[AdvertTitle],[AdvertType],[AdvertDetail],[ContactCategory],[ExpiresDate],[Link],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@AdvertID,@AdvertDsc,@AdvertTitle,@AdvertType,@AdvertDetail,@ContactCategory,@ExpiresDate,@Link,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", cnn.Connection, trans)
                insertcmd.CommandType = System.Data.CommandType.Text
                Try
                    For Each rec In AdvertModels
                        Dim ValueReturned As Boolean = False
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@AdvertID", rec.AdvertID.ToString)
                        Try
                            Using sdr As Microsoft.Data.Sqlite.SqliteDataReader = Await cmd.ExecuteReaderAsync
                                ' Drains the reader; ValueReturned becomes True when at least one
                                ' row matches, which selects the update branch.
                                Do Until sdr.Read() = False
                                    ValueReturned = True
                                Loop
                            End Using
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ' Attaches the failing command's details to the error context for
                            ' diagnosis; the early Return leaves the transaction uncommitted.
                            reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                            Return reply
                        End Try
                        If ValueReturned Then
                            updatecmd.Parameters.Clear()
                            Try
                                updatecmd.Parameters.AddWithValue("@AdvertID", rec.AdvertID.ToString)
                                updatecmd.Parameters.AddWithValue("@AdvertDsc", rec.AdvertDsc)
                                updatecmd.Parameters.AddWithValue("@AdvertTitle", rec.AdvertTitle)
                                updatecmd.Parameters.AddWithValue("@AdvertType", rec.AdvertType)
                                updatecmd.Parameters.AddWithValue("@AdvertDetail", rec.AdvertDetail)
                                updatecmd.Parameters.AddWithValue("@ContactCategory", rec.ContactCategory)
                                updatecmd.Parameters.AddWithValue("@ExpiresDate", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(rec.ExpiresDate, "DateTime"))
                                updatecmd.Parameters.AddWithValue("@Link", rec.Link)
                                updatecmd.Parameters.AddWithValue("@Archive", rec.Archive)
                                ' RecordInSync True means the row already matches the server, so
                                ' ModifiedDateTime is cleared and LastSyncDateTime is set to now.
                                ' Otherwise it is a local change: ModifiedDateTime becomes now and
                                ' the model's own LastSyncDateTime is kept. Example: a local edit
                                ' at 10:15 writes "…10:15:00.000" to ModifiedDateTime.
                                If RecordInSync Then
                                    updatecmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    ' Timestamps are written as local-time text in yyyy-MM-dd
                                    ' HH:mm:ss.fff form, which sorts correctly as a string.
                                    updatecmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    updatecmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    updatecmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", rec.LastSyncDateTime))
                                End If


                                Await updatecmd.ExecuteNonQueryAsync
                            Catch ex As Exception
                                reply.Success = False
                                reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(updatecmd)
                                Return reply
                            End Try
                        Else
                            Try
                                insertcmd.Parameters.Clear()
                                insertcmd.Parameters.AddWithValue("@AdvertID", rec.AdvertID.ToString)
                                insertcmd.Parameters.AddWithValue("@AdvertDsc", rec.AdvertDsc)
                                insertcmd.Parameters.AddWithValue("@AdvertTitle", rec.AdvertTitle)
                                insertcmd.Parameters.AddWithValue("@AdvertType", rec.AdvertType)
                                insertcmd.Parameters.AddWithValue("@AdvertDetail", rec.AdvertDetail)
                                insertcmd.Parameters.AddWithValue("@ContactCategory", rec.ContactCategory)
                                insertcmd.Parameters.AddWithValue("@ExpiresDate", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(rec.ExpiresDate, "DateTime"))
                                insertcmd.Parameters.AddWithValue("@Link", rec.Link)
                                insertcmd.Parameters.AddWithValue("@Archive", rec.Archive)
                                ' Uses the same timestamp rule as the update branch, so a record
                                ' gets identical sync columns whether it is new or existing.
                                If RecordInSync Then
                                    insertcmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    insertcmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    insertcmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    insertcmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", rec.LastSyncDateTime))
                                End If

                                Await insertcmd.ExecuteNonQueryAsync
                            Catch ex As Exception
                                reply.Success = False
                                reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(insertcmd)
                                Return reply
                            End Try

                        End If

                    Next
                Catch ex As Exception
                    ' Handles exceptions raised outside the per-command handlers, such as while
                    ' binding the lookup parameter. It records the connection string instead of a
                    ' command's text.
                    reply.Success = False
                    reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = "Connection String : " & cnn.Connection.ConnectionString
                    Return reply
                End Try
                ' Reached only when every record succeeded. Each early Return disposes the
                ' transaction uncommitted, and in Microsoft.Data.Sqlite that rolls back the
                ' records already written in this call.
                trans.Commit()
            End Using
        End Using


#End If
        ' Without the iscore symbol the method body is empty, and the reply is returned as
        ' constructed.
        Return reply
    End Function
    ''' <summary>
    ''' RecordInSync True deletes the row outright. Otherwise the row is kept with RecordDeleted =
    ''' 1, which AdvertLookupAsync filters out.
    ''' </summary>
    Public Async Function DeleteAdvertToSyncAsync(RecordInSync As Boolean, AdvertID As Guid) As Task(Of ServerReplyContext)

        Dim reply As New ServerReplyContext
#If (iscore) Then
        Dim TableName As String = "tblAdvert"
        If Me.UseMasterDatabase Then
            TableName &= "Master"
        End If

        Using cnn As New DatabaseConnection
            Using trans As SqliteTransaction = cnn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using cmd As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & TableName & " where [AdvertID] = @AdvertID", cnn.Connection, trans)
                        cmd.CommandType = System.Data.CommandType.Text
                        Try
                            cmd.Parameters.AddWithValue("@AdvertID", AdvertID.ToString)
                            Dim row = Await cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ' The error is recorded in reply while execution continues to the
                            ' commit below.
                            reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                        End Try
                    End Using

                Else
                    Using deletecmd As New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [AdvertID] = @AdvertID", cnn.Connection, trans)
                        deletecmd.CommandType = System.Data.CommandType.Text
                        Try
                            deletecmd.Parameters.AddWithValue("@AdvertID", AdvertID.ToString)
                            Dim row = Await deletecmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(deletecmd)
                        End Try
                    End Using

                End If
                trans.Commit()
            End Using
        End Using


#End If
        Return reply
    End Function
    ''' <summary>
    ''' Applies the same hard-delete or soft-delete choice as DeleteAdvertToSyncAsync to many IDs in
    ''' a single statement within one transaction.
    ''' </summary>
    Public Async Function DeleteAdvertListToSyncAsync(RecordInSync As Boolean, syncAdvertIDGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim reply As New ServerReplyContext
#If (iscore) Then
        Dim TableName As String = "tblAdvert"
        If Me.UseMasterDatabase Then
            TableName &= "Master"
        End If
        Dim syncAdvertID As String = ""
        For Each recGuid In syncAdvertIDGuids
            If syncAdvertID <> "" Then
                syncAdvertID &= ","
            End If
            ' Builds a comma-separated list of quoted Guid strings for the IN clause. Example: two
            ' IDs give "'<guid1>','<guid2>'", with no leading comma because the separator is added
            ' only when the string is already non-empty.
            syncAdvertID &= "'" & recGuid.ToString & "'"
        Next
        Using cnn As New DatabaseConnection
            Using trans As SqliteTransaction = cnn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using cmd As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & TableName & " where [AdvertID] In (" & syncAdvertID & ")", cnn.Connection, trans)
                        cmd.CommandType = System.Data.CommandType.Text
                        Try
                            Dim row = Await cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                        End Try
                    End Using

                Else
                    Using deletecmd As New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [AdvertID] In (" & syncAdvertID & ")", cnn.Connection, trans)
                        deletecmd.CommandType = System.Data.CommandType.Text
                        Try
                            Dim row = Await deletecmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(deletecmd)
                        End Try
                    End Using

                End If
                trans.Commit()
            End Using
        End Using


#End If
        Return reply
    End Function
    ''' <summary>
    ''' Predicate is a raw SQL fragment that is ANDed with the soft-delete filter. The sort order
    ''' comes from GetLookupListSortOrder, falling back to AdvertDsc. Example: a Predicate of
    ''' "tblAdvert.Archive = 0" produces "Select * from tblAdvert where (tblAdvert.Archive = 0) and
    ''' tblAdvert.RecordDeleted = 0 order by tblAdvert.AdvertDsc".
    ''' </summary>
    Public Async Function AdvertLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKAdvertModel))
        Dim reply As New ServerLKModelListReplyContext(Of LKAdvertModel)
        Dim list As New List(Of LKAdvertModel)
        Dim sql As String
        Dim TableName As String = "tblAdvert"
        If Me.UseMasterDatabase Then
            TableName &= "Master"
        End If
        sql = ""
        Dim sortOrder = Me.GetLookupListSortOrder()
        ' An empty sort order from the base class means no custom order is configured, so the
        ' lookup sorts by the description column.
        If sortOrder = "" Then
            sortOrder = "order by " & TableName & ".AdvertDsc"
        End If

        sql = Me.LookupSQL()
        If Predicate = "" Then
            sql &= " where " & TableName & ".RecordDeleted = 0 " & sortOrder
        Else
            ' Wrapping the predicate in parentheses keeps an OR inside it from bypassing the
            ' RecordDeleted filter.
            sql &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & sortOrder
        End If


        Using cnn As New DatabaseConnection
            Using cmd As New Microsoft.Data.Sqlite.SqliteCommand(sql, cnn.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    ' Each row is mapped through ReadLookup, so any column ReadLookup expects must
                    ' be present in the select.
                    Using sdr As Microsoft.Data.Sqlite.SqliteDataReader = Await cmd.ExecuteReaderAsync
                        Do Until sdr.Read() = False
                            list.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    ' If no row matches, ModelList is empty rather than the reply being marked as
                    ' an error.
                    reply.ModelList = list
                    Return reply
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                    Return reply
                End Try
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Reuses AdvertLookupAsync with a predicate on AdvertID qualified by the table name. Model is
    ''' Nothing when no row matches or the row is soft-deleted, and errors are copied across through
    ''' SetError.
    ''' </summary>
    Public Async Function AdvertLookupItemAsync(AdvertID As Guid) As Task(Of ServerLKModelReplyContext(Of LKAdvertModel))
        Dim reply As New ServerLKModelReplyContext(Of LKAdvertModel)
        ' Chooses the same table name as the rest of the class, so the qualified column matches
        ' the table selected by LookupSQL.
        Dim tableName As String = If(Me.UseMasterDatabase, "tblAdvertMaster", "tblAdvert")
        Dim lkreply = Await Me.AdvertLookupAsync($"{tableName}.AdvertID = '{AdvertID}'")
        If lkreply.Success Then
            ' FirstOrDefault takes the single match, and AdvertID values are expected to be unique
            ' in the table.
            reply.Model = lkreply.ModelList.FirstOrDefault
        Else
            reply.SetError(lkreply.ErrorContext)
        End If
        Return reply
    End Function
    ''' <summary>
    ''' Sends ContactCategory as a query string, for example "ContactCategory=3", to the
    ''' SelectCurrent route.
    ''' </summary>
    Public Async Function SelectCurrentAsync(ContactCategory As Integer) As Task(Of ServerModelListReplyContext(Of Advert_SelectCurrentModel))
        Dim req As String = $"ContactCategory={ContactCategory}"
        Return Await Me.GetModelListAsync(Of Advert_SelectCurrentModel)("Advert/SelectCurrent", req).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Pages through adverts on the server. Example: Offset 20 and Take 10 send
    ''' "IncludeArchive=False&amp;Offset=20&amp;Take=10", because the Boolean is interpolated as
    ''' False or True. The defaults ask for up to 10000 rows from the start.
    ''' </summary>
    Public Async Function GetAdvertModelListAsync(Optional IncludeArchive As Boolean = False,
                        Optional Offset As Int32 = 0,
                        Optional Take As Int32 = 10000) As Task(Of ServerModelListReplyContext(Of AdvertModel))
        Dim req As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await Me.GetModelListAsync(Of AdvertModel)("Advert/GetAdvertModelList", req).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Fetches one advert by its ID through the base GetModelAsync helper using the plain "Advert"
    ''' route.
    ''' </summary>
    Public Async Function GetAdvertModelAsync(AdvertID As Guid) As Task(Of ServerModelReplyContext(Of AdvertModel))
        Dim req As String = $"AdvertID={AdvertID}"
        Return Await Me.GetModelAsync(Of AdvertModel)("Advert", req).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' AcceptAllChanges runs only after a successful update, so a failed call leaves the model's
    ''' change tracking intact for a retry.
    ''' </summary>
    Public Async Function UpdateAdvertModelAsync(AdvertModel As AdvertModel) As Task(Of ServerReplyContext)
        Dim reply = Await Me.UpdateModelAsync("Advert", AdvertModel).ConfigureAwait(False)
        If reply.Success Then
            AdvertModel.AcceptAllChanges()
        End If
        Return reply
    End Function
    Public Async Function UpdateAdvertModelListAsync(AdvertModels As List(Of AdvertModel)) As Task(Of ServerReplyContext)
        Dim reply = New ServerReplyContext()
        ' An empty input list returns a fresh reply without calling the server.
        If AdvertModels.Count > 0 Then
            Dim updmodels As List(Of AdvertModel)
            ' Only added, modified or deleted models are sent. If none qualify, the server is
            ' still called with an empty list.
            updmodels = AdvertModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList()
            reply = Await Me.UpdateModelListAsync("Advert", updmodels).ConfigureAwait(False)
            If reply.Success Then
                ' Resets change tracking only on the models that were sent; unchanged models are
                ' left as they were.
                For Each m In updmodels
                    m.AcceptAllChanges()
                Next
            End If
        End If

        Return reply
    End Function

    ''' <summary>
    ''' Passes every sync argument to the base GetToSyncAsync with the "Advert" route and returns
    ''' the AdvertModel list it produces.
    ''' </summary>
    Public Async Function GetAdvertToSyncAsync(LastSyncDateTime As Date, Offset As Int32, Take As Int32, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of AdvertModel))
        Return Await Me.GetToSyncAsync(Of AdvertModel)("Advert", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

End Class
