' Reaches issue classification records in two ways: remote calls go through the generic list, get,
' update and to-sync helpers of the base proxy, and a local SQLite table holds a cached copy,
' named tblIssueClassification or, when the master flag is set, tblIssueClassificationMaster.
' ValidateLocalTable runs before every local read or write. It compares the table's version in
' tblSyncTables with the version the code expects, rebuilds the table when they differ, and
' remembers the name in LocalDatabase.ValidatedObjectList so the check runs once per table name.
' The sync methods then upsert, delete or soft-delete rows. The lookup methods read only rows not
' marked deleted, building SQL from LookupSQL and mapping rows with ReadLookup.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Microsoft.Data.Sqlite



Public Class IssueClassificationProxy
    Inherits TortenixBaseProxy



#Region "    Constructor "

    ''' <summary>
    ''' Parameterless constructor that leaves all setup to the base proxy.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' VB calls the base parameterless constructor implicitly before this body, so the base setup
    ''' still runs before APIKey is assigned.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        Me.APIKey = APIKey
    End Sub

#End Region

#Region " Local Table "


    ''' <summary>
    ''' Reply meaning: Success False when any step fails, ReplyObject True when the table was
    ''' already valid or had already been checked for this name, and ReplyObject False when the
    ''' table was just created. For example, a stored version of 0 against the expected 1 drops and
    ''' recreates the table, updates its tblSyncTables row, and returns False.
    ''' </summary>
    Public Overloads Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim reply = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Const TableVersionNo As Integer = 1
        Const TableName As String = "tblIssueClassification"

        Dim lTableName As String = TableName
        ' The Master suffix gives a separate table, a separate tblSyncTables row and a separate
        ' entry in the validated list, so each variant is checked on its own.
        If UseMasterDatabase Then lTableName = lTableName & "Master"

        ' Once a name is in the list, later calls skip all database work and return the initial
        ' reply with ReplyObject True.
        If Not LocalDatabase.ValidatedObjectList.Contains(lTableName) Then
            Dim sql As New System.Text.StringBuilder

            Dim LocalVersionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(lTableName)


            ' A failed version read is passed back as a Boolean reply with ReplyObject False, and
            ' nothing is added to the validated list, so the next call tries again.
            If Not LocalVersionNo.Success Then
                'Something went wrong getting version information, 
                'Most Likely need to update the database
                reply = LocalVersionNo.asServerObjectReplyContext(Of Boolean)(False)
                Return reply
            Else
                Dim TableAlreadyExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(lTableName)
                If Not TableAlreadyExists.Success Then Return TableAlreadyExists

                ' The table is rebuilt when the version differs or the table is missing, even if
                ' the stored version already matches. Any rebuild discards every cached row.
                If LocalVersionNo.ReplyObject <> TableVersionNo OrElse Not TableAlreadyExists.ReplyObject Then 'Always rebuild schema if version no is not met
                    ' Drop only when the table exists, because a plain DROP TABLE on a missing
                    ' table is an error in SQLite.
                    If TableAlreadyExists.ReplyObject Then
                        'Drop Table
                        Dim DropTable As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & lTableName & "")
                        If Not DropTable.Success Then
                            reply.Success = False
                            reply.ErrorContext = DropTable.ErrorContext
                            Return reply
                        End If
                    End If

                    ' The key column holds the Guid as text. ReadLookup and every parameter in
                    ' this class use the Guid's string form to match it.
                    sql = New System.Text.StringBuilder
                    sql.AppendLine("CREATE TABLE " & lTableName & "(")
                    sql.AppendLine("  [IssueClassification] [text]  Not NULL Primary Key, ")
                    sql.AppendLine("  [IssueClassificationDsc] [nvarchar]  Not NULL, ")
                    sql.AppendLine("  [Archive] [bit]  Not NULL, ")
                    sql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                    sql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                    sql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                    Dim CreateTable As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                    If Not CreateTable.Success Then
                        reply.Success = False
                        reply.ErrorContext = CreateTable.ErrorContext
                        Return reply
                    End If

                    ' A version of -1 is treated as having no registration row, so one is
                    ' inserted. Any other value updates the existing row to the new version.
                    If LocalVersionNo.ReplyObject = -1 Then
                        CreateTable = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & lTableName & "'," & TableVersionNo & ")")
                        If Not CreateTable.Success Then
                            reply.Success = False
                            reply.ErrorContext = CreateTable.ErrorContext
                            Return reply
                        End If
                    Else
                        CreateTable = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & TableVersionNo & " where TableName = '" & lTableName & "'")
                        If Not CreateTable.Success Then
                            reply.Success = False
                            reply.ErrorContext = CreateTable.ErrorContext
                            Return reply
                        End If
                    End If

                    ' False tells callers such as GetToSyncAsync that the local table is freshly
                    ' empty.
                    reply.ReplyObject = False
                End If
                ' The name is added only after every step has succeeded, because each failure path
                ' returns before reaching this line.
                LocalDatabase.ValidatedObjectList.Add(lTableName & "")
            End If
        End If

        Return reply

    End Function

    ''' <summary>
    ''' Maps one row of LookupSQL's result to a lookup model. Guid.Parse throws on text that is not
    ''' a Guid. The lookup methods catch that exception and turn it into a failed reply.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKIssueClassificationModel
        Dim m As New LKIssueClassificationModel With {.IssueClassification = Guid.Parse(CStr(sdr("IssueClassification"))),
         .IssueClassificationDsc = CType(sdr("IssueClassificationDsc"), String),
         .Archive = CType(sdr("Archive"), Boolean)}
        Return m
    End Function

    ''' <summary>
    ''' Returns an unfiltered select. Callers must append their own where clause, and that clause is
    ''' where the RecordDeleted filter is applied.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim TableName As String = "tblIssueClassification"
        If UseMasterDatabase Then TableName = TableName & "Master"
        Return "Select * from " & TableName & ""
    End Function

    ''' <summary>
    ''' Reports True to the base proxy for this table.
    ''' </summary>
    Protected Overrides Function IsSharedTable() As Boolean
        Return True
    End Function

#End Region

#Region " IssueClassification Functions "
    ''' <summary>
    ''' Builds the query-string arguments, for example IncludeArchive=True&amp;Offset=0&amp;Take=50,
    ''' and sends them to the remote list endpoint. ConfigureAwait(False) lets the method continue
    ''' without returning to the caller's synchronization context.
    ''' </summary>
    Public Async Function GetIssueClassificationListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of IssueClassificationModel))

        Dim cmd As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetListAsync(Of IssueClassificationModel)("IssueClassification/GetIssueClassificationListAsync", cmd, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Fetches one record by its Guid, sent in its default string form.
    ''' </summary>
    Public Async Function GetIssueClassificationAsync(ByVal IssueClassification As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of IssueClassificationModel))
        Dim cmd As String = $"IssueClassification={IssueClassification}"
        Return Await GetAsync(Of IssueClassificationModel)("IssueClassification", cmd, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function UpdateIssueClassificationAsync(ByVal IssueClassificationModel As IssueClassificationModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        ' Sends the model to the remote update endpoint through the base helper.
        Dim cmd = Await UpdateAsync(Of IssueClassificationModel)("IssueClassification", IssueClassificationModel, UseMaster).ConfigureAwait(False)

        ' Pending changes are accepted only on success, so after a failure the model still holds
        ' its edits and the call can be retried.
        If cmd.Success Then IssueClassificationModel.AcceptAllChanges()

        Return cmd

    End Function


#End Region

#Region " Synchronisation "

    ''' <summary>
    ''' Validates the local table first. Its ReplyObject, which is False after a rebuild, is passed
    ''' to GetToSyncAsync so the base helper knows whether the local copy was just emptied.
    ''' </summary>
    Public Async Function GetIssueClassificationToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncIssueClassificationModel))
        Dim reply As ServerLKModelListReplyContext(Of syncIssueClassificationModel)

        'Get Local table Version..
        Dim ObjectVersion As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If ObjectVersion.Success Then
            Return Await GetToSyncAsync(Of syncIssueClassificationModel)("IssueClassification", ObjectVersion.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase, CustomerID).ConfigureAwait(False)
        Else
            ' On a validation failure no remote call is made, and the validation error is copied
            ' into a new reply.
            reply = New ServerLKModelListReplyContext(Of syncIssueClassificationModel)
            reply.SetError(ObjectVersion.ErrorContext, "")
        End If

        Return reply

    End Function

    Public Async Function UpdateIssueClassificationToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncIssueClassificationModel As syncIssueClassificationModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        ' Wraps the single model in a one-item list so both entry points share the same upsert
        ' path.
        Return Await UpdateIssueClassificationListToSyncAsync(RecordInSync, New List(Of syncIssueClassificationModel) From {syncIssueClassificationModel}, UseMasterDatabase)

    End Function

    ''' <summary>
    ''' Upserts each model in turn. It checks whether the key exists and then runs either the update
    ''' or the insert command. The three commands are built once and their parameters are cleared on
    ''' each pass. With RecordInSync True, ModifiedDateTime is set to null and LastSyncDateTime to
    ''' now; otherwise ModifiedDateTime is now and LastSyncDateTime comes from the model.
    ''' </summary>
    Public Async Function UpdateIssueClassificationListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncIssueClassificationModels As List(Of syncIssueClassificationModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim reply As New ServerReplyContext
        'Get Local table Version..
        Dim LocalVersionNo As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not LocalVersionNo.Success Then Return LocalVersionNo.ToServerReplyContext

        Dim TableName As String = "tblIssueClassification"
        If UseMasterDatabase Then TableName = TableName & "Master"

        Dim cmd As New SqliteCommand("Select [IssueClassification] from " & TableName & " where IssueClassification = @IssueClassification", LocalDatabase.LocalDatabaseConnection)
        cmd.CommandType = CommandType.Text
        Dim updateCmd As New SqliteCommand("Update " & TableName & " Set [IssueClassification] = @IssueClassification,[IssueClassificationDsc] = @IssueClassificationDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [IssueClassification]= @IssueClassification", LocalDatabase.LocalDatabaseConnection)
        updateCmd.CommandType = CommandType.Text
        ' New rows always start with RecordDeleted = 0. The update command leaves RecordDeleted
        ' alone, so a soft-deleted row stays hidden from lookups after it is updated.
        Dim insertCmd As New SqliteCommand("Insert into " & TableName & "([IssueClassification],[IssueClassificationDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@IssueClassification,@IssueClassificationDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        insertCmd.CommandType = CommandType.Text

        Try


            For Each syncIssueClassificationModel In syncIssueClassificationModels
                Dim RecordExists As Boolean = False

                ' On a new database the existence check is skipped and every model is inserted.
                If Not LocalDatabase.IsNewDatabase Then
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@IssueClassification", syncIssueClassificationModel.IssueClassification.ToString)

                    ' Any returned row marks the record as existing. The primary key allows at
                    ' most one.
                    Using sdr = Await cmd.ExecuteReaderAsync
                        While sdr.Read()
                            'Yes, record exists, update into table
                            RecordExists = True
                        End While
                    End Using
                End If

                Dim SavedModifiedDateTime As Date = syncIssueClassificationModel.ModifiedDateTime
                If RecordExists Then
                    'Update
                    updateCmd.Parameters.Clear()
                    updateCmd.Parameters.AddWithValue("@IssueClassification", syncIssueClassificationModel.IssueClassification.ToString)
                    updateCmd.Parameters.AddWithValue("@IssueClassificationDsc", syncIssueClassificationModel.IssueClassificationDsc)
                    updateCmd.Parameters.AddWithValue("@Archive", syncIssueClassificationModel.Archive)
                    If RecordInSync Then
                        updateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        ' Times are written as local time with minute precision, so 14:05:59 is
                        ' stored as 14:05.
                        updateCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                    Else
                        updateCmd.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                        updateCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{syncIssueClassificationModel.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                    End If

                    ' Each write has its own catch, so one failed row does not stop the loop.
                    ' Success stays False for the rest of the call, and ErrorContext keeps the
                    ' last failure.
                    Try
                        Await updateCmd.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        reply.Success = False
                        reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCmd)
                    End Try
                Else
                    'Insert Column
                    insertCmd.Parameters.Clear()
                    insertCmd.Parameters.AddWithValue("@IssueClassification", syncIssueClassificationModel.IssueClassification.ToString)
                    insertCmd.Parameters.AddWithValue("@IssueClassificationDsc", syncIssueClassificationModel.IssueClassificationDsc)
                    insertCmd.Parameters.AddWithValue("@Archive", syncIssueClassificationModel.Archive)
                    If RecordInSync Then
                        insertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        insertCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                    Else
                        insertCmd.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                        insertCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{syncIssueClassificationModel.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                    End If

                    Try
                        Await insertCmd.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        reply.Success = False
                        reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertCmd)
                    End Try

                End If
            Next

        Catch ex As Exception
            reply.Success = False
            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            reply.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString()
        Finally
            ' The commands are disposed whether the loop finishes or throws.
            cmd.Dispose()
            updateCmd.Dispose()
            insertCmd.Dispose()
        End Try

        Return reply

    End Function

    ''' <summary>
    ''' With RecordInSync True the row is physically deleted. Otherwise RecordDeleted is set to 1,
    ''' which hides it from both lookup methods. An unknown key affects no rows and still returns
    ''' success.
    ''' </summary>
    Public Async Function DeleteIssueClassificationToSyncAsync(ByVal RecordInSync As Boolean, ByVal IssueClassification As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim reply As New ServerReplyContext
        'Get Local table Version..
        Dim LocalVersionNo As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not LocalVersionNo.Success Then Return LocalVersionNo.ToServerReplyContext

        Dim TableName As String = "tblIssueClassification"
        If UseMasterDatabase Then TableName = TableName & "Master"

        If RecordInSync Then
            Using Cmd As New SqliteCommand("Delete from " & TableName & " where [IssueClassification] = @IssueClassification", LocalDatabase.LocalDatabaseConnection)
                Cmd.CommandType = CommandType.Text

                Try
                    Cmd.Parameters.AddWithValue("@IssueClassification", IssueClassification.ToString)
                    Await Cmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd)
                End Try

            End Using
        Else
            Using Cmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [IssueClassification] = @IssueClassification", LocalDatabase.LocalDatabaseConnection)
                Cmd.CommandType = CommandType.Text
                Try
                    Cmd.Parameters.AddWithValue("@IssueClassification", IssueClassification.ToString)
                    Await Cmd.ExecuteNonQueryAsync()

                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd)
                End Try
            End Using

        End If

        Return reply
    End Function

    ''' <summary>
    ''' Deletes or soft-deletes a whole list of keys in a single statement, following the same
    ''' RecordInSync rule as the single-key delete.
    ''' </summary>
    Public Async Function DeleteIssueClassificationListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncIssueClassificationGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim reply As New ServerReplyContext
        'Get Local table Version..
        Dim LocalVersionNo As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not LocalVersionNo.Success Then Return LocalVersionNo.ToServerReplyContext

        Dim TableName As String = "tblIssueClassification"
        If UseMasterDatabase Then TableName = TableName & "Master"

        ' Builds one placeholder per key. For three Guids, KeyList becomes @Key0,@Key1,@Key2.
        Dim KeyList As String = ""
        Dim KeyNo As Integer = 0
        For Each key In syncIssueClassificationGuids
            If KeyList <> "" Then
                KeyList &= ","
            End If
            KeyList &= "@Key" & KeyNo
            KeyNo += 1
        Next

        If RecordInSync Then
            Using Cmd As New SqliteCommand("Delete from " & TableName & " where [IssueClassification] In (" & KeyList & ")", LocalDatabase.LocalDatabaseConnection)
                Cmd.CommandType = CommandType.Text
                ' Parameters are bound by list index, so they line up with the placeholders
                ' generated in the same order.
                For KeyIndex As Integer = 0 To syncIssueClassificationGuids.Count - 1
                    Cmd.Parameters.AddWithValue("@Key" & KeyIndex, syncIssueClassificationGuids(KeyIndex).ToString)
                Next
                Try
                    Await Cmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd)
                End Try
            End Using
        Else
            Using Cmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [IssueClassification] In (" & KeyList & ")", LocalDatabase.LocalDatabaseConnection)
                Cmd.CommandType = CommandType.Text
                For KeyIndex As Integer = 0 To syncIssueClassificationGuids.Count - 1
                    Cmd.Parameters.AddWithValue("@Key" & KeyIndex, syncIssueClassificationGuids(KeyIndex).ToString)
                Next
                Try
                    Await Cmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd)
                End Try
            End Using

        End If

        Return reply
    End Function


#End Region

#Region "Lookups"

    ''' <summary>
    ''' Predicate is raw SQL inserted into the where clause. Given Archive = 0, the query becomes
    ''' Select * from tblIssueClassification where (Archive = 0) and
    ''' tblIssueClassification.RecordDeleted = 0 order by
    ''' tblIssueClassification.IssueClassificationDsc.
    ''' </summary>
    Public Async Function IssueClassificationLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKIssueClassificationModel))

        Dim reply As New ServerLKModelListReplyContext(Of LKIssueClassificationModel)

        Dim ObjectVersion As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblIssueClassification"
        If UseMasterDatabase Then TableName = TableName & "Master"

        If ObjectVersion.Success Then
            Dim sql As String = ""
            ' A sort order from the base proxy takes precedence. The description sort is used only
            ' when that order is empty.
            Dim ExtraSort As String = GetLookupListSortOrder()
            If ExtraSort = "" Then
                ExtraSort = "order by " & TableName & ".IssueClassificationDsc"
            End If
            sql = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                sql &= " where " & TableName & ".RecordDeleted = 0 " & ExtraSort
            Else
                ' The parentheses keep an OR inside the predicate from escaping the RecordDeleted
                ' filter.
                sql &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & ExtraSort
            End If

            Using Cmd As New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
                Try
                    Cmd.CommandType = CommandType.Text

                    Using sdr = Await Cmd.ExecuteReaderAsync
                        While sdr.Read()
                            ' If ReadLookup throws partway through, the catch marks the reply as
                            ' failed, and the rows already added stay in ModelList.
                            reply.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using

                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd)
                End Try
            End Using

        Else
            ' When validation fails, no query is run and the validation error is returned.
            reply.Success = False
            reply.ErrorContext = ObjectVersion.ErrorContext
        End If

        Return reply

    End Function

    ''' <summary>
    ''' Returns one lookup model by key. A missing or soft-deleted row leaves Model unassigned and
    ''' does not change Success.
    ''' </summary>
    Public Async Function IssueClassificationLookupItemAsync(ByVal ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKIssueClassificationModel))

        Dim ObjectVersion As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        ' Validation failure returns at once, before any command is built.
        If Not ObjectVersion.Success Then Return New ServerLKModelReplyContext(Of LKIssueClassificationModel) With {.Success = False, .ErrorContext = ObjectVersion.ErrorContext}

        Dim TableName As String = "tblIssueClassification"
        If UseMasterDatabase Then TableName = TableName & "Master"

        Dim reply As New ServerLKModelReplyContext(Of LKIssueClassificationModel)

        Using lookupCmd As New Microsoft.Data.Sqlite.SqliteCommand(LookupSQL(UseMasterDatabase) & " where IssueClassification = @IssueClassification and " & TableName & ".RecordDeleted=0 ", LocalDatabase.LocalDatabaseConnection)
            Try
                lookupCmd.CommandType = CommandType.Text
                lookupCmd.Parameters.AddWithValue("@IssueClassification", ID.ToString)

                Using sdr = Await lookupCmd.ExecuteReaderAsync
                    ' The loop keeps the last row read. The primary key ensures there is at most
                    ' one.
                    While sdr.Read()
                        reply.Model = ReadLookup(sdr)
                    End While
                End Using

            Catch ex As Exception
                reply.Success = False
                reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lookupCmd)

            End Try
        End Using

        Return reply

    End Function

#End Region

End Class
