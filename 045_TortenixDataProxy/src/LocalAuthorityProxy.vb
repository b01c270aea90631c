' Keeps a local SQLite copy of local-authority records in step with a web API and answers lookups
' from that copy. Every local operation first calls ValidateLocalTable, which makes sure
' tblLocalAuthority (or tblLocalAuthorityMaster when the master flag is set) exists at the current
' schema version. If it does not, the table is recreated and its version is recorded in
' tblSyncTables. A table name that has been checked is kept in LocalDatabase.ValidatedObjectList,
' so later calls skip the check. Sync methods upsert or delete rows and stamp ModifiedDateTime or
' LastSyncDateTime according to RecordInSync. Lookup methods read the rows that are not flagged
' deleted into LKLocalAuthorityModel objects, and every failure is handed back in a reply context
' rather than thrown.
Imports System.Text
Imports System.Threading.Tasks
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

''' <summary>
''' Data Proxy Object for lkLocalAuthority table
''' </summary>
Public Class LocalAuthorityProxy
    Inherits TortenixBaseProxy

#Region "Constructors"

    ''' <summary>
    ''' Runs only the base constructor; use the other overload when an API key has to be supplied.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Base construction happens first, then the key is stored in the inherited APIKey property.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        MyBase.New()
        Me.APIKey = APIKey
    End Sub

#End Region


#Region "Local Database Operations"

    ''' <summary>
    ''' ReplyObject True means the table was already valid, and False means it has just been created
    ''' empty. Example: a stored version of 1 with the table present does no work and returns True.
    ''' A stored version of -1 creates the table, inserts the tblSyncTables row and returns False.
    ''' </summary>
    Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim Reply As New ServerObjectReplyContext(Of Boolean)
        Reply.ReplyObject = True
        Dim TableName As String = "tblLocalAuthority"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If


        ' The schema check runs only once per table name; after that this test short-circuits
        ' straight to a True reply.
        If Not LocalDatabase.ValidatedObjectList.Contains(TableName) Then

            'Need to update version number when the table sql changes
            Dim objectVersionNo As Integer = 1

            ' The stored version drives the rebuild decision below, and -1 is handled as having no
            ' tblSyncTables row yet.
            Dim rplVersionNumber = LocalDatabase.GetLocalObjectVersionNo(TableName)
            If Not rplVersionNumber.Success Then
                ' A failed version read is turned into a Boolean reply carrying False, so no table
                ' work is attempted.
                Reply = rplVersionNumber.asServerObjectReplyContext(Of Boolean)(False)
                Return Reply
            End If
            Dim rplExists = LocalDatabase.TableExists(TableName)
            If Not rplExists.Success Then
                ' The failed existence reply is passed back unchanged.
                Return rplExists
            End If

            ' Rebuilds when the stored version differs or the table is missing. Example: stored 0
            ' against current 1 drops the table and recreates it, which discards every local row
            ' until the next sync refills it.
            If rplVersionNumber.ReplyObject <> objectVersionNo OrElse Not rplExists.ReplyObject Then
                If rplExists.ReplyObject Then
                    ' The drop runs only when the table exists, because DROP TABLE on a missing
                    ' table is an error in SQLite.
                    Dim rplDropTable = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName)
                    If Not rplDropTable.Success Then
                        Reply.Success = False
                        Reply.ErrorContext = rplDropTable.ErrorContext
                        Return Reply
                    End If
                End If
                Dim sql As New StringBuilder
                ' These column names must match the ones used by the find, update, insert and
                ' delete commands and by ReadLookup. LocalAuthority holds the GUID as text and
                ' serves as the primary key.
                sql.AppendLine("CREATE TABLE " & TableName & "(")
                sql.AppendLine("  [LocalAuthority] [text]  Not NULL Primary Key, ")
                sql.AppendLine("  [LocalAuthorityDsc] [nvarchar]  Not NULL, ")
                sql.AppendLine("  [LocalAuthorityNo] [nvarchar]  Not NULL, ")
                sql.AppendLine("  [Archive] [bit]  Not NULL, ")
                sql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim rplCreateTable = LocalDatabase.ExecuteLocalSQL(sql.ToString())
                If Not rplCreateTable.Success Then
                    Reply.Success = False
                    Reply.ErrorContext = rplCreateTable.ErrorContext
                    Return Reply
                End If

                ' A version of -1 means the table has never been registered, so a row is inserted;
                ' any other value already has a row, which is updated to the new version.
                If rplVersionNumber.ReplyObject = -1 Then
                    rplCreateTable = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "'," & objectVersionNo & ")")
                    If Not rplCreateTable.Success Then
                        Reply.Success = False
                        Reply.ErrorContext = rplCreateTable.ErrorContext
                        Return Reply
                    End If
                Else
                    rplCreateTable = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & objectVersionNo & " where TableName = '" & TableName & "'")
                    If Not rplCreateTable.Success Then
                        Reply.Success = False
                        Reply.ErrorContext = rplCreateTable.ErrorContext
                        Return Reply
                    End If
                End If
                ' False tells callers such as GetLocalAuthorityToSyncAsync that the table is
                ' freshly created and holds no rows.
                Reply.ReplyObject = False
            End If
            ' The name is cached only after every step has succeeded, because each failure path
            ' returns earlier; a failed validation is therefore retried on the next call.
            LocalDatabase.ValidatedObjectList.Add(TableName & "")
        End If
        Return Reply
    End Function

    ''' <summary>
    ''' Maps the current reader row to a lookup model. The text key is parsed back into a Guid, and
    ''' Guid.Parse throws on malformed text, which lands in the caller's catch block. The other
    ''' three columns are converted implicitly from Object.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKLocalAuthorityModel
        Dim localAuthority As New LKLocalAuthorityModel
        With localAuthority
            .LocalAuthority = Guid.Parse(sdr("LocalAuthority"))
            .LocalAuthorityDsc = sdr("LocalAuthorityDsc")
            .LocalAuthorityNo = sdr("LocalAuthorityNo")
            .Archive = sdr("Archive")
        End With
        Return localAuthority
    End Function

    ''' <summary>
    ''' Returns an unfiltered select of all columns; callers append their own where and order by
    ''' clauses to it.
    ''' </summary>
    Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
        Dim TableName As String = "tblLocalAuthority"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Return "Select * from " & TableName & ""
    End Function

#End Region

#Region "Web API Data Operations"

    ''' <summary>
    ''' Returns a list of all local authoritys
    ''' </summary>
    Public Async Function GetLocalAuthorityListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of LocalAuthorityModel))
        ' Example: IncludeArchive True, Offset 0 and Take 50 give
        ' "IncludeArchive=True&Offset=0&Take=50", since Boolean formats as True or False.
        Dim Query As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await Me.GetListAsync(Of LocalAuthorityModel)("LocalAuthority/GetLocalAuthorityListAsync", Query, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' GET operation
    ''' </summary>
    Public Async Function GetLocalAuthorityAsync(ByVal LocalAuthority As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of LocalAuthorityModel))
        ' The Guid is written in its default hyphenated form, for example
        ' "LocalAuthority=xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx".
        Dim Query As String = String.Format("LocalAuthority={0}", LocalAuthority)
        Return Await Me.GetAsync(Of LocalAuthorityModel)("LocalAuthority", Query, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' PUT operation
    ''' </summary>
    Public Async Function UpdateLocalAuthorityAsync(ByVal LocalAuthorityModel As LocalAuthorityModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        ' AcceptAllChanges is called only when the server reports success, so a failed update
        ' leaves the model untouched for another attempt.
        Dim cmdResult = Await Me.UpdateAsync(Of LocalAuthorityModel)("LocalAuthority", LocalAuthorityModel, UseMaster).ConfigureAwait(False)
        If cmdResult.Success Then
            LocalAuthorityModel.AcceptAllChanges()
        End If
        Return cmdResult
    End Function

#End Region

#Region "SQLite Read Only Sync Operations"

    Public Async Function GetLocalAuthorityToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncLocalAuthorityModel))
        ' The flag from validation (False when the table was just created) is passed to
        ' GetToSyncAsync together with the paging and date arguments.
        Dim rplValidateLocal = Me.ValidateLocalTable(UseMasterDatabase)
        If rplValidateLocal.Success Then
            Return Await Me.GetToSyncAsync(Of syncLocalAuthorityModel)("LocalAuthority", rplValidateLocal.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            ' A validation failure comes back as an empty list reply that carries the validation
            ' error.
            Dim Reply As New ServerLKModelListReplyContext(Of syncLocalAuthorityModel)
            Reply.SetError(rplValidateLocal.ErrorContext)
            Return Reply
        End If
    End Function

#End Region

#Region "SQLite Insert/Update Operations"

    Public Async Function UpdateLocalAuthorityToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncLocalAuthorityModel As syncLocalAuthorityModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list so the single and bulk paths share the same
        ' upsert logic.
        Return Await UpdateLocalAuthorityListToSyncAsync(RecordInSync, New List(Of syncLocalAuthorityModel) From {syncLocalAuthorityModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Three commands are built once and reused for each model, with their parameters cleared every
    ''' time. RecordInSync True clears ModifiedDateTime and stamps LastSyncDateTime with the current
    ''' time. False stamps ModifiedDateTime with the current time and keeps the model's
    ''' LastSyncDateTime. Times are stored to the minute, for example "14:05" after the date. No
    ''' transaction wraps the loop, so records written before a failure stay written.
    ''' </summary>
    Public Async Function UpdateLocalAuthorityListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncLocalAuthorityModels As List(Of syncLocalAuthorityModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim rplValidateLocal = Me.ValidateLocalTable(UseMasterDatabase)
        If Not rplValidateLocal.Success Then Return rplValidateLocal.ToServerReplyContext()
        Dim TableName As String = "tblLocalAuthority"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Dim cmdFind As New SqliteCommand("Select [LocalAuthority] from " & TableName & " where LocalAuthority = @LocalAuthority", LocalDatabase.LocalDatabaseConnection)
        cmdFind.CommandType = CommandType.Text
        Dim cmdUpdate As New SqliteCommand("Update " & TableName & " " & "Set [LocalAuthority] = @LocalAuthority," & "[LocalAuthorityDsc] = @LocalAuthorityDsc," & "[LocalAuthorityNo] = @LocalAuthorityNo," & "[Archive] = @Archive," & "[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime " & " Where  [LocalAuthority]= @LocalAuthority", LocalDatabase.LocalDatabaseConnection)
        cmdUpdate.CommandType = CommandType.Text
        Dim cmdInsert As New SqliteCommand("Insert into " & TableName & "(" & "[LocalAuthority],[LocalAuthorityDsc],[LocalAuthorityNo],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) " & "values (" & "@LocalAuthority,@LocalAuthorityDsc,@LocalAuthorityNo,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        cmdInsert.CommandType = CommandType.Text
        Dim Reply As New ServerReplyContext
        Try

            For Each model As syncLocalAuthorityModel In syncLocalAuthorityModels
                Dim ModelRecordExists As Boolean = False
                ' A brand-new database cannot hold the row yet, so the find query is skipped and
                ' every model goes to the insert branch.
                If LocalDatabase.IsNewDatabase Then
                    ModelRecordExists = False
                Else
                    cmdFind.Parameters.Clear()
                    cmdFind.Parameters.AddWithValue("@LocalAuthority", model.LocalAuthority.ToString)
                    Try
                        ' Reading any row marks the record as present; LocalAuthority is the
                        ' primary key, so at most one row can match.
                        Using sdr = Await cmdFind.ExecuteReaderAsync()
                            While sdr.Read()
                                ModelRecordExists = True
                            End While
                        End Using
                    Catch ex As Exception
                        Reply.Success = False
                        Reply.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                        Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdFind)
                        ' A failed find returns at once; the Finally block below still disposes
                        ' all three commands.
                        Return Reply
                    End Try
                End If
                ' An existing row is updated in place. RecordDeleted is not touched here, so a
                ' soft-deleted row stays hidden from lookups after an update.
                If ModelRecordExists Then
                    cmdUpdate.Parameters.Clear()
                    Try

                        cmdUpdate.Parameters.AddWithValue("@LocalAuthority", model.LocalAuthority.ToString)
                        cmdUpdate.Parameters.AddWithValue("@LocalAuthorityDsc", model.LocalAuthorityDsc)
                        cmdUpdate.Parameters.AddWithValue("@LocalAuthorityNo", model.LocalAuthorityNo)
                        cmdUpdate.Parameters.AddWithValue("@Archive", model.Archive)
                        ' In-sync records clear ModifiedDateTime, which leaves only rows with
                        ' local changes carrying a modification time.
                        If RecordInSync Then
                            cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", model.LastSyncDateTime))
                        End If

                        Await cmdUpdate.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        Reply.Success = False
                        Reply.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                        Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdUpdate)
                        Return Reply
                    End Try


                Else

                    ' New rows get RecordDeleted 0 directly in the SQL text, so every insert
                    ' starts out visible to the lookup queries.
                    Try
                        cmdInsert.Parameters.Clear()
                        cmdInsert.Parameters.AddWithValue("@LocalAuthority", model.LocalAuthority.ToString)
                        cmdInsert.Parameters.AddWithValue("@LocalAuthorityDsc", model.LocalAuthorityDsc)
                        cmdInsert.Parameters.AddWithValue("@LocalAuthorityNo", model.LocalAuthorityNo)
                        cmdInsert.Parameters.AddWithValue("@Archive", model.Archive)
                        If RecordInSync Then
                            cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", model.LastSyncDateTime))
                        End If

                        Await cmdInsert.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        Reply.Success = False
                        Reply.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                        Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdInsert)
                        ' An insert failure leaves the loop with Exit For instead of returning, so
                        ' execution goes through Finally and reaches the final Return with the
                        ' error set.
                        Exit For
                    End Try
                End If
            Next

        Catch ex As Exception
            ' The outer catch covers anything thrown outside the per-command blocks and records
            ' the connection string as extra information.
            Reply.Success = False
            Reply.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
            Reply.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Finally runs on every exit path, including the Return statements inside the loop, so
            ' the commands are always disposed.
            cmdFind.Dispose()
            cmdUpdate.Dispose()
            cmdInsert.Dispose()
        End Try
        Return Reply
    End Function

    ''' <summary>
    ''' RecordInSync True removes the row outright. Otherwise RecordDeleted is set to 1, which keeps
    ''' the row but hides it from both lookup methods. A key that matches no row is not treated as
    ''' an error.
    ''' </summary>
    Public Async Function DeleteLocalAuthorityToSyncAsync(ByVal RecordInSync As Boolean, ByVal LocalAuthority As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim rplValidateLocal = Me.ValidateLocalTable(UseMasterDatabase)
        If Not rplValidateLocal.Success Then Return rplValidateLocal.ToServerReplyContext()
        Dim TableName As String = "tblLocalAuthority"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Dim Reply As New ServerReplyContext
        If RecordInSync Then
            Using cmd As SqliteCommand = New SqliteCommand("Delete from " & TableName & " where [LocalAuthority] = @LocalAuthority", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    cmd.Parameters.AddWithValue("@LocalAuthority", LocalAuthority.ToString)
                    Await cmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    Reply.Success = False
                    Reply.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            Using cmd As SqliteCommand = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [LocalAuthority] = @LocalAuthority", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    cmd.Parameters.AddWithValue("@LocalAuthority", LocalAuthority.ToString)
                    Await cmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    Reply.Success = False
                    Reply.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End If
        Return Reply
    End Function

    ''' <summary>
    ''' The same hard-delete or soft-delete choice applies here, to a whole set of keys in a single
    ''' statement built from an IN list.
    ''' </summary>
    Public Async Function DeleteLocalAuthorityListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncLocalAuthorityGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim rplValidateLocal = Me.ValidateLocalTable(UseMasterDatabase)
        If Not rplValidateLocal.Success Then Return rplValidateLocal.ToServerReplyContext()
        Dim TableName As String = "tblLocalAuthority"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Dim recordListAsString As String = ""
        For Each syncLocalAuthorityGuid In syncLocalAuthorityGuids
            ' A comma goes before every item except the first. Example: two Guids a and b produce
            ' "'a','b'".
            If Not recordListAsString = "" Then
                recordListAsString &= ","
            End If
            recordListAsString &= "'" & syncLocalAuthorityGuid.ToString & "'"
        Next

        Dim Reply As New ServerReplyContext
        If RecordInSync Then
            ' The keys are already quoted inside the SQL text, so this command takes no
            ' parameters.
            Using cmd As SqliteCommand = New SqliteCommand("Delete from " & TableName & " where [LocalAuthority] In (" & recordListAsString & ")", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    Await cmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    Reply.Success = False
                    Reply.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            Using cmd As SqliteCommand = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [LocalAuthority] In (" & recordListAsString & ")", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    Await cmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    Reply.Success = False
                    Reply.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End If
        Return Reply
    End Function

#End Region

#Region "Local Lookup Operations"

    ''' <summary>
    ''' Predicate is a raw SQL condition that is ANDed with RecordDeleted = 0. Example: "Archive =
    ''' 0" yields "Select * from tblLocalAuthority where (Archive = 0) and
    ''' tblLocalAuthority.RecordDeleted = 0 order by tblLocalAuthority.LocalAuthorityDsc".
    ''' </summary>
    Public Async Function LocalAuthorityLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKLocalAuthorityModel))
        Dim Reply As New ServerLKModelListReplyContext(Of LKLocalAuthorityModel)
        ' Validation runs first, but its result is only checked after the table name has been
        ' built.
        Dim rplValidateLocal = Me.ValidateLocalTable(UseMasterDatabase)

        Dim TableName As String = "tblLocalAuthority"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        If rplValidateLocal.Success Then
            Dim LocalAuthoritySQL As String = ""
            'even if the caller has not asked for a specified order then this still has to go on
            Dim LookupListOrder As String = GetLookupListSortOrder()
            ' When GetLookupListSortOrder returns nothing, the list falls back to ordering by the
            ' description column.
            If LookupListOrder = "" Then
                LookupListOrder = "order by " & TableName & ".LocalAuthorityDsc"
            End If
            LocalAuthoritySQL = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                LocalAuthoritySQL &= " where " & TableName & ".RecordDeleted = 0 " & LookupListOrder
            Else
                LocalAuthoritySQL &= " where (" & Predicate & ")" & " and " & TableName & ".RecordDeleted = 0 " & LookupListOrder
            End If

            Using cmd As SqliteCommand = New SqliteCommand(LocalAuthoritySQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync
                        While sdr.Read()
                            ' If ReadLookup throws partway through, the rows added so far stay in
                            ' ModelList while Success is set to False below.
                            Reply.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    Return Reply
                Catch ex As Exception
                    Reply.Success = False
                    Reply.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                    Return Reply
                End Try
            End Using
        Else
            Reply.Success = False
            Reply.ErrorContext = rplValidateLocal.ErrorContext
            Return Reply
        End If
    End Function

    ''' <summary>
    ''' The Guid is formatted straight into the SQL text. When no row matches, Reply.Model is never
    ''' assigned and the reply still reports success.
    ''' </summary>
    Public Async Function LocalAuthorityLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKLocalAuthorityModel))
        Dim rplValidateLocal = Me.ValidateLocalTable(UseMasterDatabase)
        If rplValidateLocal.Success Then
            Dim TableName As String = "tblLocalAuthority"
            If UseMasterDatabase Then
                TableName &= "Master"
            End If

            Dim Reply As New ServerLKModelReplyContext(Of LKLocalAuthorityModel)
            Using cmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where LocalAuthority = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync
                        While sdr.Read()
                            ' The loop keeps the last row read; since the key is unique, at most
                            ' one row is returned.
                            Reply.Model = ReadLookup(sdr)
                        End While
                    End Using
                    Return Reply
                Catch ex As Exception
                    Reply.Success = False
                    Reply.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                    Return Reply
                End Try
            End Using
        Else
            ' A validation failure returns a new reply that carries that validation error.
            Return New ServerLKModelReplyContext(Of LKLocalAuthorityModel) With {.Success = False, .ErrorContext = rplValidateLocal.ErrorContext}
        End If
    End Function

#End Region

End Class
