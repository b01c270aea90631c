' Keeps a local SQLite table of resource locations in step with a remote service, and serves
' lookups from that table. The remote list, single-item and update calls pass to base-class
' methods under the "ResourceLocation" route. The sync, delete and lookup methods work on a local
' table whose name gets a "Master" suffix when the master database is requested. Each local method
' first calls ValidateLocalTable, which checks each table name once, creates or rebuilds the table
' when needed, and records the name in LocalDatabase.ValidatedObjectList. Sync writes insert or
' update rows, deletes either remove rows or set RecordDeleted, and lookups leave out rows where
' RecordDeleted is set.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
Public Class ResourceLocationProxy
    Inherits TortenixBaseProxy
    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Stores the key on the inherited APIKey property; as with any VB constructor that does not
    ''' call one explicitly, the parameterless base constructor runs first.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Returns True when the table was already valid, or had already been checked earlier through
    ''' ValidatedObjectList. Returns False when the table had to be created or rebuilt, so it is
    ''' empty. Sets Success to False and passes on the error context when any step fails.
    ''' </summary>
    Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim objReply = New ServerObjectReplyContext(Of Boolean)
        objReply.ReplyObject = True
        Dim strTableName As String = "tblResourceLocation"
        If UseMasterDatabase = True Then
            strTableName &= "Master"
        End If
        ' Once a table name is in this list, later calls return True at once and do not query the
        ' version or table state again.
        If LocalDatabase.ValidatedObjectList.Contains(strTableName) = False Then
            ' The schema version this code builds. The literal 1 written into tblSyncTables
            ' further down must stay equal to it, or every validation will rebuild the table.
            Dim intExpectedVersionNo As Integer = 1
            Dim objVersionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(strTableName)
            If objVersionNo.Success = False Then
                ' A failed version read becomes a Boolean reply that carries the original error,
                ' with False as its value.
                objReply = objVersionNo.asServerObjectReplyContext(Of Boolean)(False)
                Return objReply
            End If
            Dim objTableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(strTableName)
            If objTableExists.Success = False Then
                ' ServerObjectReplyContext(Of Boolean) already matches the return type, so the
                ' failed existence check is returned as it is.
                Return objTableExists
            End If
            ' Rebuilds when the stored version differs or the table is missing. For example,
            ' stored version 1 with the table present skips this block and the reply stays True.
            ' Stored version 0 with the table present drops it, recreates it and updates the
            ' version row.
            If objVersionNo.ReplyObject <> intExpectedVersionNo OrElse objTableExists.ReplyObject = False Then
                Dim objLocalReply As ServerReplyContext
                If objTableExists.ReplyObject = True Then
                    ' Dropping the table discards every locally held row, and the False reply set
                    ' below reports this to callers.
                    objLocalReply = LocalDatabase.ExecuteLocalSQL("Drop table " & strTableName & "")
                    If objLocalReply.Success = False Then
                        objReply.Success = False
                        objReply.ErrorContext = objLocalReply.ErrorContext
                        Return objReply
                    End If
                End If
                Dim strStatement As System.Text.StringBuilder = New System.Text.StringBuilder
                ' ResourceLocation holds the Guid as text and is the primary key, so a second
                ' insert of the same Guid fails.
                strStatement.AppendLine("CREATE TABLE " & strTableName & "(")
                strStatement.AppendLine("  [ResourceLocation] [text]  Not NULL Primary Key, ")
                strStatement.AppendLine("  [ResourceLocationDsc] [nvarchar]  Not NULL, ")
                strStatement.AppendLine("  [Archive] [bit]  Not NULL, ")
                strStatement.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                strStatement.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                strStatement.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                objLocalReply = LocalDatabase.ExecuteLocalSQL(strStatement.ToString)
                If objLocalReply.Success = False Then
                    objReply.Success = False
                    objReply.ErrorContext = objLocalReply.ErrorContext
                    Return objReply
                End If
                ' A version of -1 from GetLocalObjectVersionNo means tblSyncTables has no row for
                ' this table, so one is inserted. Any other value means the row exists and is
                ' updated instead.
                If objVersionNo.ReplyObject = -1 Then
                    objLocalReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & strTableName & "',1)")
                    If objLocalReply.Success = False Then
                        objReply.Success = False
                        objReply.ErrorContext = objLocalReply.ErrorContext
                        Return objReply
                    End If
                Else
                    objLocalReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & strTableName & "'")
                    If objLocalReply.Success = False Then
                        objReply.Success = False
                        objReply.ErrorContext = objLocalReply.ErrorContext
                        Return objReply
                    End If
                End If
                ' Reached only after a successful create, so False here always means a freshly
                ' built, empty table.
                objReply.ReplyObject = False
            End If
            ' Failures return earlier, so a name is added only after every step has succeeded. A
            ' failed validation is therefore tried again on the next call.
            LocalDatabase.ValidatedObjectList.Add(strTableName & "")
        End If
        Return objReply
    End Function

    ''' <summary>
    ''' Maps the reader's current row. Guid.Parse throws on text that is not a Guid. The description
    ''' and Archive values are assigned straight from the reader's Object values, so they are
    ''' converted at run time.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKResourceLocationModel
        Return New LKResourceLocationModel() With
        {
        .ResourceLocation = Guid.Parse(CStr(sdr("ResourceLocation"))),
        .ResourceLocationDsc = sdr("ResourceLocationDsc"),
        .Archive = sdr("Archive")
        }
    End Function

    ''' <summary>
    ''' Gives only the base select with no clause. Callers add their own where and order by text
    ''' directly after it.
    ''' </summary>
    Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
        Dim strTableName As String = "tblResourceLocation"
        If UseMasterDatabase = True Then
            strTableName &= "Master"
        End If
        Return "Select * from " & strTableName & ""
    End Function

    ''' <summary>
    ''' Shadows hides any base member with this name. The predicate is a query string; for example,
    ''' True, 0 and 50 give "IncludeArchive=True&amp;Offset=0&amp;Take=50".
    ''' </summary>
    Public Shadows Async Function GetResourceLocationListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ResourceLocationModel))
        Dim strPredicate As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await MyBase.GetListAsync(Of ResourceLocationModel)("ResourceLocation/GetResourceLocationListAsync", strPredicate, UseMaster).ConfigureAwait(False)
    End Function

    Public Overloads Async Function GetResourceLocationAsync(ByVal ResourceLocation As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ResourceLocationModel))
        ' The Guid is interpolated in its default hyphenated form.
        Dim strPredicate As String = $"ResourceLocation={ResourceLocation}"
        Return Await MyBase.GetAsync(Of ResourceLocationModel)("ResourceLocation", strPredicate, UseMaster).ConfigureAwait(False)
    End Function

    Public Overloads Async Function UpdateResourceLocationAsync(ByVal ResourceLocationModel As ResourceLocationModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        ' AcceptAllChanges is called only when the server reports success. After a failed update,
        ' this method leaves the model as the caller passed it.
        Dim objReply As ServerReplyContext = Await MyBase.UpdateAsync(Of ResourceLocationModel)("ResourceLocation", ResourceLocationModel, UseMaster).ConfigureAwait(False)
        If objReply.Success = True Then
            ResourceLocationModel.AcceptAllChanges()
        End If
        Return objReply
    End Function


    Public Overloads Async Function GetResourceLocationToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncResourceLocationModel))
        ' Validation runs first. Its Boolean, which is False right after a rebuild, is passed to
        ' GetToSyncAsync as the second argument.
        Dim objValidateTableResponse As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If objValidateTableResponse.Success = True Then
            Return Await MyBase.GetToSyncAsync(Of syncResourceLocationModel)("ResourceLocation", objValidateTableResponse.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim objReply As New ServerLKModelListReplyContext(Of syncResourceLocationModel)
            objReply.SetError(objValidateTableResponse.ErrorContext)
            Return objReply
        End If
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list so that it goes through the same insert-or-update
    ''' path as a batch.
    ''' </summary>
    Public Overloads Async Function UpdateResourceLocationToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncResourceLocationModel As syncResourceLocationModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim lstResourceLocations As New List(Of syncResourceLocationModel)
        lstResourceLocations.Add(syncResourceLocationModel)
        Return Await UpdateResourceLocationListToSyncAsync(RecordInSync, lstResourceLocations, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Inserts or updates each model in turn, using three commands built once, whose parameters are
    ''' cleared and added again for each item. It stops at the first failing item and returns its
    ''' error. Items written before that stay in the table.
    ''' </summary>
    Public Overloads Async Function UpdateResourceLocationListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncResourceLocationModels As List(Of syncResourceLocationModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim objValidateTableResponse As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If objValidateTableResponse.Success = True Then
            Dim strTableName As String = "tblResourceLocation"
            If UseMasterDatabase = True Then
                strTableName &= "Master"
            End If
            ' The existence check looks up the Guid text, which matches the way the insert stores
            ' it.
            Dim sqlcheck As New Microsoft.Data.Sqlite.SqliteCommand("Select [ResourceLocation] from " & strTableName & " where ResourceLocation = @ResourceLocation", LocalDatabase.LocalDatabaseConnection)
            sqlcheck.CommandType = CommandType.Text
            ' The update sets no value for RecordDeleted, so a row marked deleted keeps that mark
            ' when it is updated here.
            Dim sqlupdate As New Microsoft.Data.Sqlite.SqliteCommand("Update " & strTableName & " Set [ResourceLocation] = @ResourceLocation,[ResourceLocationDsc] = @ResourceLocationDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ResourceLocation]= @ResourceLocation", LocalDatabase.LocalDatabaseConnection)
            sqlupdate.CommandType = CommandType.Text
            ' New rows always start with RecordDeleted set to 0.
            Dim sqlinsert As New Microsoft.Data.Sqlite.SqliteCommand("Insert into " & strTableName & "([ResourceLocation],[ResourceLocationDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ResourceLocation,@ResourceLocationDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
            sqlinsert.CommandType = CommandType.Text
            Dim objReply As New ServerReplyContext
            Try
                For Each syncLookup In syncResourceLocationModels
                    Dim RecordExists As Boolean = False
                    ' When the database is new, the existence check is skipped and every item is
                    ' inserted. A Guid that appears twice in one list then fails on the primary
                    ' key.
                    If LocalDatabase.IsNewDatabase = True Then
                        RecordExists = False
                    Else
                        sqlcheck.Parameters.Clear()
                        sqlcheck.Parameters.AddWithValue("@ResourceLocation", syncLookup.ResourceLocation.ToString)
                        Try
                            Using sdr As SqliteDataReader = Await sqlcheck.ExecuteReaderAsync()
                                ' Any row returned counts as existing. The primary key allows at
                                ' most one.
                                While sdr.Read()
                                    RecordExists = True
                                End While
                            End Using
                        Catch ex As Exception
                            objReply.Success = False
                            objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcheck)
                            Return objReply
                        End Try
                    End If
                    If RecordExists = True Then
                        sqlupdate.Parameters.Clear()
                        sqlupdate.Parameters.AddWithValue("@ResourceLocation", syncLookup.ResourceLocation.ToString)
                        sqlupdate.Parameters.AddWithValue("@ResourceLocationDsc", syncLookup.ResourceLocationDsc)
                        sqlupdate.Parameters.AddWithValue("@Archive", syncLookup.Archive)
                        ' When RecordInSync is True, ModifiedDateTime is cleared and
                        ' LastSyncDateTime is set to now. When it is False, ModifiedDateTime is
                        ' set to now and the model's own LastSyncDateTime is kept. Times are
                        ' stored as minute-precision text, so seconds are dropped.
                        If RecordInSync = True Then
                            sqlupdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            sqlupdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            sqlupdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            sqlupdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncLookup.LastSyncDateTime))
                        End If
                        Try
                            Await sqlupdate.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            objReply.Success = False
                            objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlupdate)
                            Return objReply
                        End Try
                    Else
                        sqlinsert.Parameters.Clear()
                        sqlinsert.Parameters.AddWithValue("@ResourceLocation", syncLookup.ResourceLocation.ToString)
                        sqlinsert.Parameters.AddWithValue("@ResourceLocationDsc", syncLookup.ResourceLocationDsc)
                        sqlinsert.Parameters.AddWithValue("@Archive", syncLookup.Archive)
                        ' Uses the same timestamp rules as the update branch, so a row gets the
                        ' same timestamps whether it is inserted or updated.
                        If RecordInSync = True Then
                            sqlinsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            sqlinsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            sqlinsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            sqlinsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncLookup.LastSyncDateTime))

                        End If
                        Try
                            Await sqlinsert.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            objReply.Success = False
                            objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlinsert)
                            Return objReply
                        End Try
                    End If
                Next

            Catch ex As Exception
                ' Catches anything the inner handlers do not, such as a failure while building
                ' parameters. It attaches the connection string because no single command is to
                ' blame.
                objReply.Success = False
                objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                objReply.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
            Finally
                ' Finally also runs on the early Returns inside the loop, so the three commands
                ' are released on every path.
                sqlcheck.Dispose()
                sqlupdate.Dispose()
                sqlinsert.Dispose()
            End Try
            Return objReply
        Else
            Return objValidateTableResponse.ToServerReplyContext
        End If
    End Function


    ''' <summary>
    ''' When RecordInSync is True, the row is deleted outright. When it is False, the row is kept
    ''' with RecordDeleted set to 1, which hides it from both lookup methods. Errors are recorded in
    ''' the reply instead of thrown. A Guid with no row still succeeds, affecting nothing.
    ''' </summary>
    Public Overloads Async Function DeleteResourceLocationToSyncAsync(ByVal RecordInSync As Boolean, ByVal ResourceLocation As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim objValidateTableResponse As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If objValidateTableResponse.Success = True Then
            Dim strTableName As String = "tblResourceLocation"
            If UseMasterDatabase = True Then
                strTableName &= "Master"
            End If
            Dim objReply As New ServerReplyContext
            If RecordInSync = True Then
                Dim sqlcmd As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & strTableName & " where [ResourceLocation] = @ResourceLocation", LocalDatabase.LocalDatabaseConnection)
                Using sqlcmd
                    sqlcmd.CommandType = CommandType.Text
                    Try
                        sqlcmd.Parameters.AddWithValue("@ResourceLocation", ResourceLocation.ToString)
                        Await sqlcmd.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        objReply.Success = False
                        objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmd)
                    End Try
                End Using
            Else
                Dim sqlcmd As New Microsoft.Data.Sqlite.SqliteCommand("Update " & strTableName & " Set RecordDeleted = 1 where [ResourceLocation] = @ResourceLocation", LocalDatabase.LocalDatabaseConnection)
                Using sqlcmd
                    sqlcmd.CommandType = CommandType.Text
                    Try
                        sqlcmd.Parameters.AddWithValue("@ResourceLocation", ResourceLocation.ToString)
                        Await sqlcmd.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        objReply.Success = False
                        objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmd)
                    End Try
                End Using
            End If
            Return objReply
        Else
            Return objValidateTableResponse.ToServerReplyContext
        End If
    End Function

    ''' <summary>
    ''' Works like the single delete, but builds one statement for the whole list.
    ''' </summary>
    Public Overloads Async Function DeleteResourceLocationListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncResourceLocationGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim objValidateTableResponse As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If objValidateTableResponse.Success = True Then
            Dim strTableName As String = "tblResourceLocation"
            If UseMasterDatabase = True Then
                strTableName &= "Master"
            End If
            Dim strInList As String = ""
            ' Builds a comma-separated list of quoted Guid strings. For example, two Guids give
            ' 'g1','g2', with a comma added only before the second and any later item.
            For Each GuidItem In syncResourceLocationGuids
                If strInList <> "" Then
                    strInList &= ","
                End If
                strInList &= "'" & GuidItem.ToString & "'"
            Next
            Dim objReply As New ServerReplyContext
            If RecordInSync = True Then
                Dim sqlcmd As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & strTableName & " where [ResourceLocation] In (" & strInList & ")", LocalDatabase.LocalDatabaseConnection)
                Using sqlcmd
                    sqlcmd.CommandType = CommandType.Text
                    Try
                        Await sqlcmd.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        objReply.Success = False
                        objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmd)
                    End Try
                End Using
            Else
                Dim sqlcmd As New Microsoft.Data.Sqlite.SqliteCommand("Update " & strTableName & " Set RecordDeleted = 1 where [ResourceLocation] In (" & strInList & ")", LocalDatabase.LocalDatabaseConnection)
                Using sqlcmd
                    sqlcmd.CommandType = CommandType.Text
                    Try
                        Await sqlcmd.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        objReply.Success = False
                        objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmd)
                    End Try
                End Using
            End If
            Return objReply
        Else
            Return objValidateTableResponse.ToServerReplyContext
        End If
    End Function


    ''' <summary>
    ''' Returns the table's rows where RecordDeleted is 0, optionally filtered by a caller-supplied
    ''' SQL condition. A validation failure is returned as an empty list with Success set to False.
    ''' </summary>
    Public Async Function ResourceLocationLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKResourceLocationModel))
        Dim objReply As ServerLKModelListReplyContext(Of LKResourceLocationModel) = New ServerLKModelListReplyContext(Of LKResourceLocationModel)
        Dim objValidateTableResponse As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim strTableName As String = "tblResourceLocation"
        If UseMasterDatabase = True Then
            strTableName &= "Master"
        End If
        If objValidateTableResponse.Success = True Then
            Dim strPredicate As String = ""
            ' The base value is appended after the where clause as it is, so it must hold a full
            ' "order by" clause. An empty value falls back to sorting by description.
            Dim strSortOrder As String = GetLookupListSortOrder()
            If strSortOrder = "" Then
                strSortOrder = "order by " & strTableName & ".ResourceLocationDsc"
            End If
            strPredicate = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                strPredicate &= " where " & strTableName & ".RecordDeleted = 0 " & strSortOrder
            Else
                ' The predicate is wrapped in parentheses so that an OR inside it cannot get past
                ' the RecordDeleted filter. For example, "Archive = 0" gives "Select * from
                ' tblResourceLocation where (Archive = 0) and tblResourceLocation.RecordDeleted =
                ' 0 order by tblResourceLocation.ResourceLocationDsc".
                strPredicate &= " where (" & Predicate & ") and " & strTableName & ".RecordDeleted = 0 " & strSortOrder
            End If
            Dim sqlcmd As New Microsoft.Data.Sqlite.SqliteCommand(strPredicate, LocalDatabase.LocalDatabaseConnection)
            Using sqlcmd
                Try
                    sqlcmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await sqlcmd.ExecuteReaderAsync()
                        While sdr.Read
                            objReply.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' Returning inside Using still disposes the command, and the reader's Using
                    ' block has already closed the reader.
                    Return objReply
                Catch ex As Exception
                    objReply.Success = False
                    objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmd)
                    Return objReply
                End Try
            End Using
        Else
            objReply.Success = False
            objReply.ErrorContext = objValidateTableResponse.ErrorContext
            Return objReply
        End If
    End Function

    ''' <summary>
    ''' Returns the single row matching the Guid, or a reply whose Model is never assigned when no
    ''' row exists or the row is marked deleted.
    ''' </summary>
    Public Async Function ResourceLocationLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKResourceLocationModel))
        Dim objValidateTableResponse As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If objValidateTableResponse.Success = True Then
            Dim strTableName As String = "tblResourceLocation"
            If UseMasterDatabase = True Then
                strTableName &= "Master"
            End If
            Dim objReply As New ServerLKModelReplyContext(Of LKResourceLocationModel)
            ' The Guid text is placed into the where clause as a quoted literal through
            ' String.Format, in the same form that the insert stores.
            Dim sqlcmd As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where ResourceLocation = '{0}' and " & strTableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Using sqlcmd
                Try
                    sqlcmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await sqlcmd.ExecuteReaderAsync()
                        ' The loop keeps the last row read, and the primary key means there is at
                        ' most one.
                        While sdr.Read
                            objReply.Model = ReadLookup(sdr)
                        End While
                    End Using
                Catch ex As Exception
                    objReply.Success = False
                    objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmd)
                    Return objReply
                End Try
            End Using
            Return objReply
        End If
        ' Reached only when validation failed, and it passes that failure's error context on to
        ' the caller.
        Return New ServerLKModelReplyContext(Of LKResourceLocationModel) With {.Success = False, .ErrorContext = objValidateTableResponse.ErrorContext}
    End Function

End Class
