' Keeps a local SQLite table of issue-severity records in step with a remote service and serves
' lookup lists from it. The list, get, update and fetch-for-sync calls go through the inherited
' base proxy helpers. The sync-write, delete and lookup methods work directly on the local table.
' Each of those local-table methods first calls ValidateLocalTable, which creates or rebuilds the
' table when its recorded version differs from the one coded here, then caches the name so the
' check runs once per name. A UseMaster flag switches each local operation to a parallel table
' whose name ends in "Master".
Imports System.Text
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

Public Class IssueSeverityProxy
    Inherits TortenixBaseProxy

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Stores the key in the inherited APIKey property for use by the base proxy's members.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey

    End Sub

    ''' <summary>
    ''' Reply is True when the table already matched the coded version (or was validated earlier)
    ''' and False when it had to be created or rebuilt; GetIssueSeverityToSyncAsync passes this flag
    ''' to the base sync call. Example: recorded version 1 against coded version 2 drops the table,
    ''' recreates it, updates tblSyncTables and replies False.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim rVal As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim ObjectName As String = "tblIssueSeverity"
        If UseMasterDatabase Then ObjectName &= "Master"
        ' Names in ValidatedObjectList skip every check below and return the initial True reply,
        ' so the version check costs one pass per table name.
        If Not LocalDatabase.ValidatedObjectList.Contains(ObjectName) Then
            ' Schema version of the CREATE statement below; raising it makes every existing local
            ' copy be dropped and rebuilt on next validation.
            Dim LocalTableVersion As Integer = 2
            ' The code treats -1 as "no tblSyncTables row yet": it inserts a row further down
            ' instead of updating one.
            Dim objVersionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(ObjectName)
            If Not objVersionNo.Success Then
                ' Converts the failed Integer reply into a Boolean reply with value False, keeping
                ' its error.
                rVal = objVersionNo.asServerObjectReplyContext(Of Boolean)(False)
                Return rVal
            End If
            Dim objExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(ObjectName)
            ' The TableExists reply is already Boolean, so a failure is returned as is.
            If Not objExists.Success Then Return objExists
            ' Rebuild when the version differs or the table is missing. Example: version 2 but no
            ' table creates only; version 1 with the table present drops and then creates.
            If objVersionNo.ReplyObject <> LocalTableVersion OrElse Not objExists.ReplyObject Then
                ' Dropping discards all local rows, including unsynced changes; they return only
                ' through a later sync.
                If objExists.ReplyObject Then 'Drop table  
                    Dim dbRVal As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & ObjectName)
                    If Not dbRVal.Success Then
                        rVal.Success = False
                        rVal.ErrorContext = dbRVal.ErrorContext
                        Return rVal
                    End If
                End If
                'Create Table
                Dim SQL As New StringBuilder
                SQL.AppendLine("CREATE TABLE " & ObjectName & "(")
                ' The Guid key is stored as text: writes use Guid.ToString and ReadLookup parses
                ' it back with Guid.Parse.
                SQL.AppendLine("  [IssueSeverity] [text]  Not NULL Primary Key, ")
                SQL.AppendLine("  [IssueSeverityDsc] [nvarchar]  Not NULL, ")
                SQL.AppendLine("  [IssueSeverityFullDsc] [nvarchar]  Not NULL, ")
                SQL.AppendLine("  [IssueSeverityImportance] [tinyint]  Not NULL, ")
                SQL.AppendLine("  [Archive] [bit]  Not NULL, ")
                ' Soft-delete flag: lookups return only rows where it is 0, and sync deletes that
                ' are not yet in sync set it to 1.
                SQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                ' A non-null ModifiedDateTime marks a local change; writes made with RecordInSync
                ' set it to NULL.
                SQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                SQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim crRVal As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(SQL.ToString)
                If Not crRVal.Success Then
                    rVal.Success = False
                    rVal.ErrorContext = crRVal.ErrorContext
                    Return rVal
                End If
                ' Records the new version so the next validation finds a match and leaves the
                ' table alone.
                If objVersionNo.ReplyObject = -1 Then
                    crRVal = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & ObjectName & "'," & LocalTableVersion.ToString & ")")
                    If Not crRVal.Success Then
                        rVal.Success = False
                        rVal.ErrorContext = crRVal.ErrorContext
                        Return rVal
                    End If
                Else
                    crRVal = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & LocalTableVersion.ToString & " where TableName = '" & ObjectName & "'")
                    If Not crRVal.Success Then
                        rVal.Success = False
                        rVal.ErrorContext = crRVal.ErrorContext
                        Return rVal
                    End If
                End If
                ' Signals that the table was just created empty.
                rVal.ReplyObject = False
            End If
            ' Added only after every step succeeded, so a failed run is retried on the next call.
            LocalDatabase.ValidatedObjectList.Add(ObjectName & "")

        End If
        Return rVal
    End Function

    ''' <summary>
    ''' Maps only the five lookup columns of the current row; RecordDeleted and the timestamps are
    ''' ignored. Guid.Parse throws on text that is not a GUID, which the callers' Try blocks turn
    ''' into an error reply.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKIssueSeverityModel
        Dim rVal As New LKIssueSeverityModel With
            {
            .IssueSeverity = System.Guid.Parse(CStr(sdr("IssueSeverity"))),
            .IssueSeverityDsc = CStr(sdr("IssueSeverityDsc")),
            .IssueSeverityFullDsc = CStr(sdr("IssueSeverityFullDsc")),
            .IssueSeverityImportance = CByte(sdr("IssueSeverityImportance")),
        .Archive = CBool(sdr("Archive"))
        }
        Return rVal
    End Function

    ''' <summary>
    ''' Returns the bare select with no filter; callers append their own where and order by clauses.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim ObjectName As String = "tblIssueSeverity"
        If UseMasterDatabase Then ObjectName &= "Master"
        Return "Select * from " & ObjectName & ""
    End Function

    ''' <summary>
    ''' Reports to the base proxy that this table is shared; what that changes is decided in the
    ''' base class.
    ''' </summary>
    Protected Overrides Function IsSharedTable() As Boolean
        Return True
    End Function

#Region "##################################################  tblIssueSeverity #################################"
    Public Async Function GetIssueSeverityListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of IssueSeverityModel))
        Dim Args As String = ""
        ' Builds the query string, with Boolean formatted as True/False. Example: False, 20, 10
        ' gives "IncludeArchive=False&Offset=20&Take=10".
        Args = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await MyBase.GetListAsync(Of IssueSeverityModel)("IssueSeverity/GetIssueSeverityListAsync", Args, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetIssueSeverityAsync(IssueSeverity As System.Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of IssueSeverityModel))
        Dim Args As String = ""
        ' Guid.ToString gives the hyphenated form, e.g.
        ' "IssueSeverity=xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx".
        Args = String.Format("IssueSeverity={0}", IssueSeverity)
        Return Await MyBase.GetAsync(Of IssueSeverityModel)("IssueSeverity", Args, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function UpdateIssueSeverityAsync(IssueSeverityModel As IssueSeverityModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        Dim rVal As ServerReplyContext = Await UpdateAsync(Of IssueSeverityModel)("IssueSeverity", IssueSeverityModel, UseMaster).ConfigureAwait(False)
        ' Changes are accepted only on success, so after a failed update the model still holds its
        ' pending changes for a retry.
        If rVal.Success Then IssueSeverityModel.AcceptAllChanges()
        Return rVal
    End Function

    Public Async Function GetIssueSeverityToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As System.Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncIssueSeverityModel))

        ' Validation runs first so the local table exists; its True/False result tells the base
        ' call whether the table was just rebuilt.
        Dim VR As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If VR.Success Then
            Dim rVal As ServerLKModelListReplyContext(Of syncIssueSeverityModel) = Await MyBase _
                .GetToSyncAsync(Of syncIssueSeverityModel)("IssueSeverity", VR.ReplyObject, LastSyncDateTime, Offset,
                                                           Take, UseMasterDatabase, CustomerID) _
                .ConfigureAwait(False)
            Return rVal
        Else
            Dim rval As New ServerLKModelListReplyContext(Of syncIssueSeverityModel)
            ' Copies the validation error into a list reply of the expected type.
            rval.SetError(VR.ErrorContext, "")
            Return rval
        End If

    End Function
    Public Async Function UpdateIssueSeverityToSyncAsync(
RecordInSync As Boolean,
syncIssueSeverityModel As syncIssueSeverityModel,
      Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list so both entry points share the same upsert
        ' logic.
        Return Await UpdateIssueSeverityListToSyncAsync(RecordInSync, New List(Of syncIssueSeverityModel) From {syncIssueSeverityModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Upserts each model: it checks whether the key exists, then updates or inserts. With
    ''' RecordInSync, ModifiedDateTime is NULL and LastSyncDateTime is now; without it,
    ''' ModifiedDateTime is now and LastSyncDateTime comes from the model.
    ''' </summary>
    Public Async Function UpdateIssueSeverityListToSyncAsync(
RecordInSync As Boolean,
syncIssueSeverityModels As List(Of syncIssueSeverityModel),
      Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim VR As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not VR.Success Then Return VR.ToServerReplyContext
        Dim ObjectName As String = "tblIssueSeverity"
        If UseMasterDatabase Then ObjectName &= "Master"
        ' The three commands are built once and reused for every item, clearing parameters before
        ' each use, then disposed in Finally.
        Dim cmdTestRecord As New SqliteCommand("Select [IssueSeverity] from " & ObjectName & " where IssueSeverity = @IssueSeverity", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
        Dim cmdUpdate As SqliteCommand = New SqliteCommand("Update " & ObjectName & " Set [IssueSeverity] = @IssueSeverity,[IssueSeverityDsc] = @IssueSeverityDsc,[IssueSeverityFullDsc] = @IssueSeverityFullDsc,[IssueSeverityImportance] = @IssueSeverityImportance,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [IssueSeverity]= @IssueSeverity", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
        ' New rows always start with RecordDeleted = 0, so they show up in lookups.
        Dim cmdInsert As SqliteCommand = New SqliteCommand("Insert into " & ObjectName & "([IssueSeverity],[IssueSeverityDsc],[IssueSeverityFullDsc],[IssueSeverityImportance],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@IssueSeverity,@IssueSeverityDsc,@IssueSeverityFullDsc,@IssueSeverityImportance,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
        Dim rVal As New ServerReplyContext
        Try
            For Each syncIssueSeverityModel As syncIssueSeverityModel In syncIssueSeverityModels
                Dim recordFound As Boolean = False
                ' On a new database the existence query is skipped and every item goes to the
                ' insert branch.
                If LocalDatabase.IsNewDatabase Then
                    recordFound = False
                Else
                    cmdTestRecord.Parameters.Clear()
                    cmdTestRecord.Parameters.AddWithValue("@IssueSeverity", syncIssueSeverityModel.IssueSeverity.ToString)
                    Try
                        Using sdr As SqliteDataReader = Await cmdTestRecord.ExecuteReaderAsync
                            ' Any returned row means the key exists; the row's contents are not
                            ' used.
                            Do While sdr.Read
                                recordFound = True
                            Loop
                        End Using
                    Catch ex As Exception
                        rVal.Success = False
                        rVal.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                        rVal.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdTestRecord)
                        ' Returns at once; items written before this one stay written, since no
                        ' transaction wraps the loop.
                        Return rVal
                    End Try
                End If
                If recordFound Then
                    cmdUpdate.Parameters.Clear()
                    Try
                        cmdUpdate.Parameters.AddWithValue("@IssueSeverity", syncIssueSeverityModel.IssueSeverity.ToString)
                        cmdUpdate.Parameters.AddWithValue("@IssueSeverityDsc", syncIssueSeverityModel.IssueSeverityDsc)
                        cmdUpdate.Parameters.AddWithValue("@IssueSeverityFullDsc", syncIssueSeverityModel.IssueSeverityFullDsc)
                        cmdUpdate.Parameters.AddWithValue("@IssueSeverityImportance", syncIssueSeverityModel.IssueSeverityImportance)
                        cmdUpdate.Parameters.AddWithValue("@Archive", syncIssueSeverityModel.Archive)
                        If RecordInSync Then
                            cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            ' Timestamps are stored as text in yyyy-MM-dd HH:mm form, so seconds
                            ' are dropped and two writes within the same minute get equal values.
                            cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            ' A current ModifiedDateTime marks the row as changed locally while
                            ' keeping the model's last sync time.
                            cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncIssueSeverityModel.LastSyncDateTime))
                        End If
                        Await cmdUpdate.ExecuteNonQueryAsync
                    Catch ex As Exception
                        rVal.Success = False
                        rVal.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                        rVal.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdUpdate)
                        Return rVal
                    End Try
                Else
                    Try
                        cmdInsert.Parameters.Clear()
                        cmdInsert.Parameters.AddWithValue("@IssueSeverity", syncIssueSeverityModel.IssueSeverity.ToString)
                        cmdInsert.Parameters.AddWithValue("@IssueSeverityDsc", syncIssueSeverityModel.IssueSeverityDsc)
                        cmdInsert.Parameters.AddWithValue("@IssueSeverityFullDsc", syncIssueSeverityModel.IssueSeverityFullDsc)
                        cmdInsert.Parameters.AddWithValue("@IssueSeverityImportance", syncIssueSeverityModel.IssueSeverityImportance)
                        cmdInsert.Parameters.AddWithValue("@Archive", syncIssueSeverityModel.Archive)
                        If RecordInSync Then
                            cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncIssueSeverityModel.LastSyncDateTime))
                        End If
                        Await cmdInsert.ExecuteNonQueryAsync
                    Catch ex As Exception
                        rVal.Success = False
                        rVal.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                        rVal.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdInsert)
                        ' Unlike the test and update branches, an insert failure leaves the loop
                        ' and returns through the normal exit, after Finally has run.
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            rVal.Success = False
            rVal.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
            ' Failures outside the per-item handlers record the connection string instead of the
            ' command text.
            rVal.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Runs on every exit, early returns included, so the reused commands are always
            ' disposed.
            cmdTestRecord.Dispose()
            cmdUpdate.Dispose()
            cmdInsert.Dispose()
        End Try
        Return rVal
    End Function

    ''' <summary>
    ''' With RecordInSync the row is physically deleted; otherwise it is only flagged RecordDeleted
    ''' = 1, which hides it from lookups while keeping it in the table. Failures are reported in the
    ''' reply and not thrown.
    ''' </summary>
    Public Async Function DeleteIssueSeverityToSyncAsync(RecordInSync As Boolean, IssueSeverity As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim VR As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not VR.Success Then Return VR.ToServerReplyContext
        Dim ObjectName As String = "tblIssueSeverity"
        If UseMasterDatabase Then ObjectName &= "Master"
        Dim rVal As New ServerReplyContext
        If RecordInSync Then
            Using cmd As New SqliteCommand("Delete from " & ObjectName & " where [IssueSeverity] = @IssueSeverity", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    cmd.Parameters.AddWithValue("@IssueSeverity", IssueSeverity.ToString)
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    rVal.Success = False
                    rVal.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    rVal.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)

                End Try
            End Using

        Else
            ' The soft delete leaves ModifiedDateTime and LastSyncDateTime unchanged.
            Using cmd As New SqliteCommand("Update " & ObjectName & " Set RecordDeleted = 1 where [IssueSeverity] = @IssueSeverity", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    cmd.Parameters.AddWithValue("@IssueSeverity", IssueSeverity.ToString)
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    rVal.Success = False
                    rVal.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    rVal.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)

                End Try
            End Using

        End If
        Return rVal

    End Function

    ''' <summary>
    ''' Same hard-or-soft delete as the single version, but for many keys in one statement.
    ''' </summary>
    Public Async Function DeleteIssueSeverityListToSyncAsync(RecordInSync As Boolean, syncIssueSeverityGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim VR As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not VR.Success Then Return VR.ToServerReplyContext
        Dim ObjectName As String = "tblIssueSeverity"
        If UseMasterDatabase Then ObjectName &= "Master"
        Dim strList As String = ""
        ' Builds a comma-separated list of quoted GUID strings. Example: two keys A and B give
        ' 'A','B', matching the text form the key column holds.
        For Each item In syncIssueSeverityGuids
            If strList <> "" Then strList &= ","
            strList &= "'" & item.ToString & "'"
        Next
        Dim rVal As New ServerReplyContext
        If RecordInSync Then
            Using cmd As New SqliteCommand("Delete from " & ObjectName & " where [IssueSeverity] In (" & strList & ")", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try

                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    rVal.Success = False
                    rVal.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    rVal.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)

                End Try
            End Using

        Else
            Using cmd As New SqliteCommand("Update " & ObjectName & " Set RecordDeleted = 1 where [IssueSeverity] In (" & strList & ")", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try

                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    rVal.Success = False
                    rVal.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    rVal.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using

        End If
        Return rVal

    End Function
#End Region ' tblIssueSeverity 

#Region "##################################################  Lookup -  tblIssueSeverityv #################################"

    ''' <summary>
    ''' Returns every row not soft-deleted, optionally narrowed by Predicate, which is raw SQL
    ''' inserted into the where clause. Example: Predicate "Archive = 0" on the normal table gives
    ''' "Select * from tblIssueSeverity where (Archive = 0) and tblIssueSeverity.RecordDeleted = 0
    ''' order by tblIssueSeverity.IssueSeverityDsc".
    ''' </summary>
    Public Async Function IssueSeverityLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKIssueSeverityModel))

        Dim rVal As New ServerLKModelListReplyContext(Of LKIssueSeverityModel)
        Dim VR As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim ObjectName As String = "tblIssueSeverity"
        If UseMasterDatabase Then ObjectName &= "Master"
        If VR.Success Then
            Dim SQL As String = ""
            ' A sort order from the base class takes precedence; the description is only the
            ' fallback.
            Dim OrderBy As String = GetLookupListSortOrder()
            If OrderBy = "" Then OrderBy = "order by " & ObjectName & ".IssueSeverityDsc"
            SQL = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                SQL &= " where " & ObjectName & ".RecordDeleted = 0 " & OrderBy

            Else
                ' The parentheses keep an OR inside Predicate from bypassing the RecordDeleted
                ' filter.
                SQL &= " where (" & Predicate & ") and " & ObjectName & ".RecordDeleted = 0 " & OrderBy
            End If
            Using cmd As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text

                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        Do While sdr.Read
                            ' On a read error the rows read so far stay in ModelList, while
                            ' Success is set to False.
                            rVal.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                Catch ex As Exception
                    rVal.Success = False
                    rVal.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    rVal.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)

                End Try
            End Using
        Else

            ' Validation failure skips the query, and the reply carries the validation error.
            rVal.Success = False
            rVal.ErrorContext = VR.ErrorContext
        End If

        Return rVal
    End Function

    Public Async Function IssueSeverityLookupItemAsync(ID As System.Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKIssueSeverityModel))

        Dim VR As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not VR.Success Then Return New ServerLKModelReplyContext(Of LKIssueSeverityModel) With {.Success = False, .ErrorContext = VR.ErrorContext}
        Dim ObjectName As String = "tblIssueSeverity"
        If UseMasterDatabase Then ObjectName &= "Master"
        Dim rVal As New ServerLKModelReplyContext(Of LKIssueSeverityModel)
        ' Combines the bare select with a key match and the soft-delete filter; a deleted or
        ' missing key returns no row.
        Using cmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where IssueSeverity = '{0}' and " & ObjectName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text

                Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                    ' The primary key allows at most one match. With no match, Model is left
                    ' unassigned and no error is set.
                    Do While sdr.Read
                        rVal.Model = ReadLookup(sdr)
                    Loop
                End Using
            Catch ex As Exception
                rVal.Success = False
                rVal.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                rVal.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)

            End Try
        End Using
        Return rVal
    End Function

#End Region ' tblIssueSeverity 

End Class
