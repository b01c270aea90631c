' Keeps a local SQLite copy of relationship-type records and links it to server calls.
' ValidateLocalTable creates the local table, or drops and recreates it, when its stored schema
' version differs from the required one; every local routine here calls it first. Because passed
' tables are added to the shared ValidatedObjectList, the check runs only until it first succeeds
' for a table name. Server reads and writes go through the base proxy's GetListAsync, GetAsync and
' UpdateAsync. The sync routines upsert or delete local rows and stamp ModifiedDateTime or
' LastSyncDateTime to show whether a row still differs from the server, and the lookup routines
' read non-deleted rows through LookupSQL and ReadLookup.
Imports Tortenix.Models
Imports Tortenix.Core
Imports System.Text
Imports Microsoft.Data.Sqlite

Public Class RelationshipTypeProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Without an explicit MyBase.New call, Visual Basic still runs the base class's parameterless
    ''' constructor before the key is assigned.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        Me.APIKey = APIKey
    End Sub

    '************************************************************
    'Databse Level Routines
    '************************************************************

    ''' <summary>
    ''' Checks the Database to ensure that the required objects are present if they are not this routine will update the database structure
    ''' </summary>
    Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As Xperios.Core.ServerObjectReplyContext(Of Boolean)
        ' ReplyObject starts True, meaning the table was already valid; it becomes False only
        ' after the table has been rebuilt.
        Dim RC As New Xperios.Core.ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        ' The Master flag chooses a second, parallel table: "tblRelationshipType" becomes
        ' "tblRelationshipTypeMaster". The same suffix rule is repeated in every routine below, so
        ' the two names must stay in step.
        Dim TableName As String = "tblRelationshipType"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        ' Once a table name is in ValidatedObjectList, later calls skip the version and existence
        ' checks and return True straight away.
        If Not LocalDatabase.ValidatedObjectList.Contains(TableName) Then
            'Check the Schema version if the current schema version > stored schema version then run the update(s)
            Dim RequiredRevision As Integer = 2
            Dim TableVersionRC As Xperios.Core.ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName)
            If Not TableVersionRC.Success Then
                ' The version reply carries an Integer, so it is converted to a Boolean reply with
                ' False before it is returned.
                RC = TableVersionRC.asServerObjectReplyContext(False)
                Return RC
            End If
            Dim TableExistsRC As Xperios.Core.ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName)
            If Not TableExistsRC.Success Then
                ' The existence reply already has the Boolean reply type, so its failure is passed
                ' back unchanged.
                Return TableExistsRC
            End If
            ' A rebuild happens when the table is missing or its version is not exactly
            ' RequiredRevision. For example, a stored version of 1 against a required version of 2
            ' drops the table, recreates it and sets the stored version to 2. A lower or a higher
            ' stored version both count as wrong.
            If TableVersionRC.ReplyObject <> RequiredRevision OrElse Not TableExistsRC.ReplyObject Then

                'Delete the table if it exists and is wrong
                If TableExistsRC.ReplyObject Then
                    ' Dropping the table discards every local row in it, so after a rebuild the
                    ' data has to be synced again.
                    Dim ExecuteRC As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
                    If Not ExecuteRC.Success Then
                        RC.Success = False
                        RC.ErrorContext = ExecuteRC.ErrorContext
                        Return RC
                    End If
                End If

                Dim Script As New StringBuilder
                Script.AppendLine("CREATE TABLE " & TableName & "(")
                ' The key column is text because the Guid key is stored as its string form;
                ' ReadLookup parses it back into a Guid.
                Script.AppendLine("  [RelationshipType] [text]  Not NULL Primary Key, ")
                Script.AppendLine("  [RelationshipTypeDsc] [nvarchar]  Not NULL, ")
                Script.AppendLine("  [Archive] [bit]  Not NULL, ")
                Script.AppendLine("  [Position] [smallint]  Not NULL, ")
                Script.AppendLine("  [ParentGuardianCarer] [bit]  Not NULL, ")
                Script.AppendLine("  [IncludeInCorrespondence] [bit]  Not NULL, ")

                ' RecordDeleted marks soft deletes. Lookups read only rows where it is 0, and
                ' inserts set it to 0.
                Script.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                Script.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                Script.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim CreateRC = LocalDatabase.ExecuteLocalSQL(Script.ToString)
                If Not CreateRC.Success Then
                    RC.Success = False
                    RC.ErrorContext = CreateRC.ErrorContext
                    Return RC
                End If
                ' A version of -1 is handled as having no row in tblSyncTables, so a row is
                ' inserted; any other value updates the existing row.
                If TableVersionRC.ReplyObject = -1 Then
                    CreateRC = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "'," & RequiredRevision.ToString & ")")
                    If Not CreateRC.Success Then
                        RC.Success = False
                        RC.ErrorContext = CreateRC.ErrorContext
                        Return RC
                    End If
                Else
                    CreateRC = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & RequiredRevision.ToString & " where TableName = '" & TableName & "'")
                    If Not CreateRC.Success Then
                        RC.Success = False
                        RC.ErrorContext = CreateRC.ErrorContext
                        Return RC
                    End If
                End If
                ' False tells callers that the table has just been rebuilt and is empty.
                RC.ReplyObject = False
            End If
            ' The table name is added only on this success path, because every failure above
            ' returns early, so a failed check is tried again on the next call.
            LocalDatabase.ValidatedObjectList.Add(TableName)
        End If
        Return RC
    End Function

    ''' <summary>
    ''' Columns are read by name, so the reader must come from a query that includes these columns,
    ''' such as LookupSQL's Select *. Guid.Parse throws if the stored key text is not a valid Guid.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKRelationshipTypeModel
        Dim Model As New LKRelationshipTypeModel
        Model.RelationshipType = Guid.Parse(sdr.Item("RelationshipType"))
        Model.RelationshipTypeDsc = sdr.Item("RelationshipTypeDsc")
        Model.Archive = sdr.Item("Archive")
        Model.Position = sdr.Item("Position")
        Model.ParentGuardianCarer = sdr.Item("ParentGuardianCarer")
        Model.IncludeInCorrespondence = sdr.Item("IncludeInCorrespondence")
        Return Model
    End Function

    ''' <summary>
    ''' Returns the query with no WHERE clause; callers append their own filter and sort text.
    ''' </summary>
    Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
        Dim TableName As String = "tblRelationshipType"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Return "Select * from " & TableName & ""
    End Function

    '*************************************************************************
    'General Sync Calls
    '*************************************************************************

    Public Async Function GetRelationshipTypeListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of RelationshipTypeModel))
        ' The values are formatted into a query string; for example, True, 0 and 50 give
        ' "IncludeArchive=True&Offset=0&Take=50".
        Dim Addr As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Dim Reply As Xperios.Core.ServerModelListReplyContext(Of RelationshipTypeModel) = Await GetListAsync(Of RelationshipTypeModel)("RelationshipType/GetRelationshipTypeListAsync", Addr, UseMaster).ConfigureAwait(False)
        Return Reply
    End Function


    Public Async Function GetRelationshipTypeAsync(ByVal RelationshipType As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of RelationshipTypeModel))
        Dim Addr As String = String.Format("RelationshipType={0}", RelationshipType)
        Dim Reply As Xperios.Core.ServerModelReplyContext(Of RelationshipTypeModel) = Await GetAsync(Of RelationshipTypeModel)("RelationshipType", Addr, UseMaster).ConfigureAwait(False)
        Return Reply
    End Function
    ''' <summary>
    ''' AcceptAllChanges runs only when the server reports success, so after a failed update the
    ''' model still holds its pending changes.
    ''' </summary>
    Public Async Function UpdateRelationshipTypeAsync(ByVal RelationshipTypeModel As RelationshipTypeModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim RC As ServerReplyContext = Await UpdateAsync(Of RelationshipTypeModel)("RelationshipType", RelationshipTypeModel, UseMaster).ConfigureAwait(False)
        If RC.Success Then
            RelationshipTypeModel.AcceptAllChanges()
        End If
        Return RC
    End Function

    '*************************************************************************
    'Local Sync Calls
    '*************************************************************************
    Public Async Function GetRelationshipTypeToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncRelationshipTypeModel))
        ' Validation comes first so the table exists. Its ReplyObject, True if the table was
        ' already valid or False if it was just rebuilt, is passed to GetToSyncAsync.
        Dim RC As Xperios.Core.ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If RC.Success Then
            Return Await GetToSyncAsync(Of syncRelationshipTypeModel)("RelationshipType", RC.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            ' On validation failure, an empty reply that carries the validation error is returned,
            ' and no server call is made.
            Dim ReplyItem As New Models.ServerLKModelListReplyContext(Of syncRelationshipTypeModel)
            ReplyItem.SetError(RC.ErrorContext, "")
            Return ReplyItem
        End If
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list so that single and batch syncs share one code
    ''' path.
    ''' </summary>
    Public Async Function UpdateRelationshipTypeToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncRelationshipTypeModel As Models.syncRelationshipTypeModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Return Await UpdateRelationshipTypeListToSyncAsync(RecordInSync, New List(Of syncRelationshipTypeModel) From {syncRelationshipTypeModel}, UseMasterDatabase)
    End Function

    Public Async Function UpdateRelationshipTypeListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncRelationshipTypeModels As List(Of Models.syncRelationshipTypeModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim RC As Xperios.Core.ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not RC.Success Then
            Return RC.ToServerReplyContext()
        End If
        Dim TableName As String = "tblRelationshipType"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        ' The three commands are built once and reused for every model, with their parameters
        ' cleared and re-added on each pass of the loop.
        Dim CountSQL As New SqliteCommand("Select [RelationshipType] from " & TableName & " where RelationshipType = @RelationshipType", LocalDatabase.LocalDatabaseConnection)
        CountSQL.CommandType = CommandType.Text
        Dim UpdateSQL As New SqliteCommand("Update " & TableName & " Set [RelationshipType] = @RelationshipType,[RelationshipTypeDsc] = @RelationshipTypeDsc,[Archive] = @Archive,[Position] = @Position,[ParentGuardianCarer] = @ParentGuardianCarer,[IncludeInCorrespondence] = @IncludeInCorrespondence,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [RelationshipType]= @RelationshipType", LocalDatabase.LocalDatabaseConnection)
        UpdateSQL.CommandType = CommandType.Text
        Dim InsertSQL As New SqliteCommand("Insert into " & TableName & "([RelationshipType],[RelationshipTypeDsc],[Archive],[Position],[ParentGuardianCarer],[IncludeInCorrespondence],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@RelationshipType,@RelationshipTypeDsc,@Archive,@Position,@ParentGuardianCarer,@IncludeInCorrespondence,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        InsertSQL.CommandType = CommandType.Text
        Dim ReplyItem As New ServerReplyContext
        Try
            For Each syncRelationshipTypeModel In syncRelationshipTypeModels
                Dim DoesExist As Boolean = False
                ' For a new database every row is inserted without first checking whether it
                ' exists.
                If Not LocalDatabase.IsNewDatabase Then
                    CountSQL.Parameters.Clear()
                    CountSQL.Parameters.AddWithValue("@RelationshipType", syncRelationshipTypeModel.RelationshipType.ToString)
                    Using sdr As SqliteDataReader = Await CountSQL.ExecuteReaderAsync
                        ' Reading any row at all marks the key as present; the loop only drains
                        ' the reader.
                        Do While sdr.Read
                            DoesExist = True
                        Loop
                    End Using
                Else
                    DoesExist = False
                End If
                If DoesExist Then
                    UpdateSQL.Parameters.Clear()
                    UpdateSQL.Parameters.AddWithValue("@RelationshipType", syncRelationshipTypeModel.RelationshipType.ToString)
                    UpdateSQL.Parameters.AddWithValue("@RelationshipTypeDsc", syncRelationshipTypeModel.RelationshipTypeDsc)
                    UpdateSQL.Parameters.AddWithValue("@Archive", syncRelationshipTypeModel.Archive)
                    UpdateSQL.Parameters.AddWithValue("@Position", syncRelationshipTypeModel.Position)
                    UpdateSQL.Parameters.AddWithValue("@ParentGuardianCarer", syncRelationshipTypeModel.ParentGuardianCarer)
                    UpdateSQL.Parameters.AddWithValue("@IncludeInCorrespondence", syncRelationshipTypeModel.IncludeInCorrespondence)

                    ' When RecordInSync is True, the row matches the server: ModifiedDateTime is
                    ' cleared and LastSyncDateTime is set to now. Otherwise the row is marked as
                    ' locally changed now, and the model's own LastSyncDateTime is kept.
                    If RecordInSync Then
                        UpdateSQL.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        ' Times are stored as text to the minute, in yyyy-MM-dd HH:mm form, so
                        ' seconds are dropped.
                        UpdateSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                    Else
                        UpdateSQL.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        UpdateSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncRelationshipTypeModel.LastSyncDateTime))
                    End If
                    Try
                        Await UpdateSQL.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ReplyItem.Success = False
                        ' A failed update ends the batch at once; rows written earlier in the loop
                        ' stay written.
                        ReplyItem.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        ReplyItem.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateSQL)
                        Return ReplyItem
                    End Try
                Else
                    InsertSQL.Parameters.Clear()
                    InsertSQL.Parameters.AddWithValue("@RelationshipType", syncRelationshipTypeModel.RelationshipType.ToString)
                    InsertSQL.Parameters.AddWithValue("@RelationshipTypeDsc", syncRelationshipTypeModel.RelationshipTypeDsc)
                    InsertSQL.Parameters.AddWithValue("@Archive", syncRelationshipTypeModel.Archive)
                    InsertSQL.Parameters.AddWithValue("@Position", syncRelationshipTypeModel.Position)
                    InsertSQL.Parameters.AddWithValue("@ParentGuardianCarer", syncRelationshipTypeModel.ParentGuardianCarer)
                    InsertSQL.Parameters.AddWithValue("@IncludeInCorrespondence", syncRelationshipTypeModel.IncludeInCorrespondence)

                    If RecordInSync Then
                        InsertSQL.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        InsertSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                    Else
                        InsertSQL.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        InsertSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncRelationshipTypeModel.LastSyncDateTime))
                    End If
                    ' The insert path uses the same time-stamp rule as the update path above.
                    Try
                        Await InsertSQL.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ReplyItem.Success = False
                        ReplyItem.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        ReplyItem.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(InsertSQL)
                        ' Leaving the loop returns the failed reply after Finally disposes the
                        ' commands, which ends the same way as the update path's Return.
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            ReplyItem.Success = False
            ReplyItem.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            ReplyItem.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            CountSQL.Dispose()
            UpdateSQL.Dispose()
            InsertSQL.Dispose()
        End Try
        Return ReplyItem
    End Function

    ''' <summary>
    ''' RecordInSync chooses between removing the row and only flagging it as deleted. A key that
    ''' matches no row is not reported as an error.
    ''' </summary>
    Public Async Function DeleteRelationshipTypeToSyncAsync(ByVal RecordInSync As Boolean, ByVal RelationshipType As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim RC As Xperios.Core.ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not RC.Success Then
            Return RC.ToServerReplyContext()
        End If
        Dim TableName As String = "tblRelationshipType"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Dim ReplyItem As New ServerReplyContext
        ' When the server already knows about the delete, the row is removed outright.
        If RecordInSync Then
            Using DeleteSQL As New SqliteCommand("Delete from " & TableName & " where [RelationshipType] = @RelationshipType", LocalDatabase.LocalDatabaseConnection)
                DeleteSQL.CommandType = CommandType.Text
                Try
                    DeleteSQL.Parameters.AddWithValue("@RelationshipType", RelationshipType.ToString)
                    Await DeleteSQL.ExecuteNonQueryAsync
                Catch ex As Exception
                    ReplyItem.Success = False
                    ReplyItem.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    ReplyItem.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteSQL)
                End Try
            End Using
        Else
            ' Otherwise the row is kept with RecordDeleted set to 1. Lookups then hide it, while
            ' the row still exists locally.
            Using UpdateSQL As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [RelationshipType] = @RelationshipType", LocalDatabase.LocalDatabaseConnection)
                UpdateSQL.CommandType = CommandType.Text
                Try
                    UpdateSQL.Parameters.AddWithValue("@RelationshipType", RelationshipType.ToString)
                    Await UpdateSQL.ExecuteNonQueryAsync
                Catch ex As Exception
                    ReplyItem.Success = False
                    ReplyItem.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    ReplyItem.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateSQL)
                End Try
            End Using
        End If
        Return ReplyItem
    End Function

    Public Async Function DeleteRelationshipTypeListToSyncAsync(ByVal RecordInSync As Boolean, syncRelationshipTypeGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim RC As Xperios.Core.ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not RC.Success Then
            Return RC.ToServerReplyContext()
        End If
        Dim TableName As String = "tblRelationshipType"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        ' Each Guid is quoted and joined with commas for an IN list. For example, two IDs g1 and
        ' g2 give 'g1','g2'.
        Dim GuidList As String = ""
        For Each RelationshipType As Guid In syncRelationshipTypeGuids
            If GuidList <> "" Then
                GuidList &= ","
            End If
            GuidList &= "'" & RelationshipType.ToString & "'"
        Next
        Dim ReplyItem As New ServerReplyContext
        If RecordInSync Then
            ' The same hard-versus-soft delete choice as the single-item routine is applied here
            ' to every listed key in one statement.
            Using DeleteSQL As New SqliteCommand("Delete from " & TableName & " where [RelationshipType] In (" & GuidList & ")", LocalDatabase.LocalDatabaseConnection)
                DeleteSQL.CommandType = CommandType.Text
                Try
                    Await DeleteSQL.ExecuteNonQueryAsync
                Catch ex As Exception
                    ReplyItem.Success = False
                    ReplyItem.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    ReplyItem.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteSQL)
                End Try
            End Using
        Else
            ' Sets RecordDeleted on all listed rows at once; the rows stay in the table.
            Using UpdateSQL As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [RelationshipType] In (" & GuidList & ")", LocalDatabase.LocalDatabaseConnection)
                UpdateSQL.CommandType = CommandType.Text
                Try
                    Await UpdateSQL.ExecuteNonQueryAsync
                Catch ex As Exception
                    ReplyItem.Success = False
                    ReplyItem.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    ReplyItem.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateSQL)
                End Try
            End Using
        End If
        Return ReplyItem
    End Function

    '*************************************************************************
    'LookupList Source
    '*************************************************************************
    Public Async Function RelationshipTypeLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of Models.ServerLKModelListReplyContext(Of Models.LKRelationshipTypeModel))
        Dim ReplyItem As New Models.ServerLKModelListReplyContext(Of Models.LKRelationshipTypeModel)
        Dim RC As Xperios.Core.ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblRelationshipType"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        If RC.Success Then
            Dim Script As String = ""
            ' A sort clause from the base class takes priority; when it is empty, the list is
            ' ordered by description.
            Dim Sort As String = GetLookupListSortOrder()
            If Sort = "" Then
                Sort = "order by " & TableName & ".RelationshipTypeDsc"
            End If
            Script = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                Script &= " where " & TableName & ".RecordDeleted = 0 " & Sort & ""
            Else
                ' The predicate is wrapped in parentheses so that an OR inside it cannot get
                ' around the RecordDeleted filter. For example, "Archive = 0" gives "Select * from
                ' tblRelationshipType where (Archive = 0) and tblRelationshipType.RecordDeleted =
                ' 0 order by tblRelationshipType.RelationshipTypeDsc".
                Script &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & Sort
            End If
            Using SQL As New SqliteCommand(Script, LocalDatabase.LocalDatabaseConnection)
                Try
                    SQL.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await SQL.ExecuteReaderAsync
                        Do While sdr.Read
                            ReplyItem.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    ' Returns the filled list, which is empty when no rows match.
                    Return ReplyItem
                Catch ex As Exception
                    ReplyItem.Success = False
                    ReplyItem.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    ReplyItem.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SQL)
                    Return ReplyItem
                End Try
            End Using
        Else
            ' A validation failure skips the query and returns the validation error with an empty
            ' list.
            ReplyItem.Success = False
            ReplyItem.ErrorContext = RC.ErrorContext
            Return ReplyItem
        End If
    End Function

    Public Async Function RelationshipTypeLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of Models.ServerLKModelReplyContext(Of Models.LKRelationshipTypeModel))
        Dim RC As Xperios.Core.ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not RC.Success Then
            Return New Models.ServerLKModelReplyContext(Of Models.LKRelationshipTypeModel) With {.Success = False, .ErrorContext = RC.ErrorContext}
        End If
        Dim TableName As String = "tblRelationshipType"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Dim ReplyItem As New Models.ServerLKModelReplyContext(Of Models.LKRelationshipTypeModel)
        ' The Guid's string form is placed straight into the query, and rows flagged as deleted
        ' are excluded.
        Using SQL As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where RelationshipType = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                SQL.CommandType = CommandType.Text
                Using sdr As SqliteDataReader = Await SQL.ExecuteReaderAsync
                    ' The key is the table's primary key, so at most one row matches. If no row
                    ' matches, Model is never assigned and the reply still reports no error.
                    Do While sdr.Read
                        ReplyItem.Model = ReadLookup(sdr)
                    Loop
                End Using
            Catch ex As Exception
                ReplyItem.Success = False
                ReplyItem.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                ReplyItem.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SQL)
            End Try
        End Using
        Return ReplyItem
    End Function

End Class
