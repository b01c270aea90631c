''' <summary>
''' Keeps a local SQLite table of audition and exam-board link records in step with a web server,
''' and answers lookups from that local copy. Each method that reads or writes the local table first
''' calls ValidateLocalTable, which rebuilds the table and its two indexes when the stored schema
''' version is not 1 or the table is missing. It records each validated name in
''' LocalDatabase.ValidatedObjectList so later calls skip the check. Every UseMaster or
''' UseMasterDatabase flag switches the table name to "tblAuditionExamBoardMaster". Server calls
''' pass route names and query strings to inherited Get, Update and sync helpers, the sync methods
''' upsert or delete local rows, and the lookup methods read the rows not flagged RecordDeleted back
''' through ReadLookup.
''' </summary>
Public Class AuditionExamBoardProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        MyBase.new
    End Sub
    ''' <summary>
    ''' The base class's parameterless constructor still runs implicitly before APIKey is assigned
    ''' here.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        Me.APIKey = APIKey
    End Sub

#Region "Local Database Change"

    ''' <summary>
    ''' Returns ReplyObject True when the table was already current or was validated earlier in this
    ''' session. It returns False when the table had to be dropped and recreated, and Success False
    ''' with the failing step's ErrorContext if any SQL step fails. GetAuditionExamBoardToSyncAsync
    ''' forwards this flag to the sync call, so a rebuild is visible to the sync logic.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As Xperios.Core.ServerObjectReplyContext(Of Boolean)
        'Set return model.
        Dim rm As New Xperios.Core.ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        'Set the table name.
        Dim LocalTableName As String = "tblAuditionExamBoard"
        ' The Master table is a separate physical table with the same schema, and it is validated
        ' and versioned under its own name.
        If UseMasterDatabase Then
            LocalTableName &= "Master"
        End If

        'Exit if recently validated.
        If LocalDatabase.ValidatedObjectList.Contains(LocalTableName) Then Return rm

        'Exit if current version.
        Dim localvn As Integer = 1
        ' The schema version expected by this code is localvn (1). A stored value of -1 is treated
        ' further down as "no row in tblSyncTables yet".
        Dim LocalVersionNo As Xperios.Core.ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(LocalTableName)
        If Not LocalVersionNo.Success Then Return LocalVersionNo.asServerObjectReplyContext(Of Boolean)(False)
        Dim TableExists As Xperios.Core.ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(LocalTableName)
        If Not TableExists.Success Then Return TableExists

        ' Rebuild when the stored version differs or the table is absent. Example: stored version
        ' 0 with the table present gives drop, create, two indexes, an update of the tblSyncTables
        ' row to 1, and ReplyObject False.
        If LocalVersionNo.ReplyObject <> localvn OrElse Not TableExists.ReplyObject Then
            'Drop existing.
            If TableExists.ReplyObject Then
                ' Dropping discards every local row, so after a schema change the data has to be
                ' pulled again by sync.
                Dim sr As Xperios.Core.ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & LocalTableName & "")
                If Not sr.Success Then
                    rm.Success = False
                    rm.ErrorContext = sr.ErrorContext
                    Return rm
                End If
            End If

            'Recreate table.
            Dim sb As New Text.StringBuilder
            ' Key columns hold GUIDs as text strings, which is why the readers use Guid.Parse.
            ' RecordDeleted marks soft deletes. ModifiedDateTime is set to NULL when a row is
            ' written as already in sync.
            sb.AppendLine("CREATE TABLE " & LocalTableName & "(")
            sb.AppendLine("  [AuditionExamBoard] [text]  Not NULL Primary Key, ")
            sb.AppendLine("  [Audition] [text]  Not NULL, ")
            sb.AppendLine("  [ExamBoard] [text]  Not NULL, ")
            sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
            sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
            sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
            Dim cr As Xperios.Core.ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sb.ToString)
            If Not cr.Success Then
                rm.Success = False
                rm.ErrorContext = cr.ErrorContext
                Return rm
            End If

            sb = New Text.StringBuilder
            ' These indexes support the ExamBoard and Audition filters used by the LookupBy
            ' methods further down.
            sb.AppendLine("CREATE INDEX " & LocalTableName & "_ExamBoard On " & LocalTableName & " (ExamBoard)")
            cr = LocalDatabase.ExecuteLocalSQL(sb.ToString)
            If Not cr.Success Then
                rm.Success = False
                rm.ErrorContext = cr.ErrorContext
                Return rm
            End If

            sb = New Text.StringBuilder
            sb.AppendLine("CREATE INDEX " & LocalTableName & "_Audition On " & LocalTableName & " (Audition)")
            cr = LocalDatabase.ExecuteLocalSQL(sb.ToString)
            If Not cr.Success Then
                rm.Success = False
                rm.ErrorContext = cr.ErrorContext
                Return rm
            End If

            'Update version.
            If LocalVersionNo.ReplyObject = -1 Then
                ' No tblSyncTables row exists for this table yet, so one is inserted with the
                ' current version. Any other stored value already has a row, which the Else branch
                ' updates in place.
                cr = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & LocalTableName & "'," & localvn.ToString & ")")
                If Not cr.Success Then
                    rm.Success = False
                    rm.ErrorContext = cr.ErrorContext
                    Return rm
                End If
            Else
                cr = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & localvn.ToString & " where TableName = '" & LocalTableName & "'")
                If Not cr.Success Then
                    rm.Success = False
                    rm.ErrorContext = cr.ErrorContext
                    Return rm
                End If
            End If
            ' Signals to the caller that the table is freshly built and empty.
            rm.ReplyObject = False
        End If
        ' The name is added only after every step succeeds, so a failed rebuild is retried on the
        ' next call instead of being skipped.
        LocalDatabase.ValidatedObjectList.Add(LocalTableName & "")
        Return rm
    End Function

    ''' <summary>
    ''' Maps one row from the local table into a lookup model. A column value that is not a valid
    ''' GUID makes Guid.Parse throw, and the lookup methods' Catch blocks turn that into a failed
    ''' reply.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As Microsoft.Data.Sqlite.SqliteDataReader) As Models.LKAuditionExamBoardModel
        Dim rm As New Models.LKAuditionExamBoardModel
        rm.AuditionExamBoard = Guid.Parse(sdr("AuditionExamBoard"))
        rm.Audition = Guid.Parse(sdr("Audition"))
        rm.ExamBoard = Guid.Parse(sdr("ExamBoard"))
        Return rm
    End Function

    ''' <summary>
    ''' Returns an unfiltered "Select * from tblAuditionExamBoard" (or its Master variant). Callers
    ''' append their own where and order clauses directly after it.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim s As String = "tblAuditionExamBoard"
        If UseMasterDatabase Then
            s &= "Master"
        End If
        Return "Select * from " & s & ""
    End Function

#End Region

#Region "Web Server Update"

    ''' <summary>
    ''' Builds the query string from the arguments. For example, True, 0 and 50 give
    ''' "IncludeArchive=True&amp;Offset=0&amp;Take=50", because a Boolean interpolates as "True" or
    ''' "False".
    ''' </summary>
    Public Async Function GetAuditionExamBoardListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Int32, ByVal Take As Int32, Optional ByVal UseMaster As Boolean = False) As Task(Of Xperios.Core.ServerModelListReplyContext(Of Models.AuditionExamBoardModel))
        Dim Args As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await Me.GetListAsync(Of Models.AuditionExamBoardModel)("AuditionExamBoard/GetAuditionExamBoardListAsync", Args, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The key is sent in the default hyphenated GUID format as the only query argument.
    ''' </summary>
    Public Async Function GetAuditionExamBoardAsync(ByVal AuditionExamBoard As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of Xperios.Core.ServerModelReplyContext(Of Models.AuditionExamBoardModel))
        Dim Args As String = $"AuditionExamBoard={AuditionExamBoard.ToString}"
        Return Await Me.GetAsync(Of Models.AuditionExamBoardModel)("AuditionExamBoard", Args, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetAuditionExamBoardByExamBoardAsync(ByVal ExamBoard As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of Xperios.Core.ServerModelListReplyContext(Of Models.AuditionExamBoardModel))
        Dim Args As String = $"ExamBoard={ExamBoard.ToString}"
        Return Await Me.GetListAsync(Of Models.AuditionExamBoardModel)("AuditionExamBoard/GetAuditionExamBoardByExamBoardAsync", Args, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetAuditionExamBoardByAuditionAsync(ByVal Audition As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of Xperios.Core.ServerModelListReplyContext(Of Models.AuditionExamBoardModel))
        Dim Args As String = $"Audition={Audition.ToString}"
        Return Await Me.GetListAsync(Of Models.AuditionExamBoardModel)("AuditionExamBoard/GetAuditionExamBoardByAuditionAsync", Args, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Changes are accepted only on success, so a failed update leaves the model's change state
    ''' intact for a retry.
    ''' </summary>
    Public Async Function UpdateAuditionExamBoardAsync(ByVal AuditionExamBoardModel As Models.AuditionExamBoardModel, Optional ByVal UseMaster As Boolean = False) As Task(Of Xperios.Core.ServerReplyContext)
        Dim rm As Xperios.Core.ServerReplyContext = Await Me.UpdateAsync(Of Models.AuditionExamBoardModel)("AuditionExamBoard", AuditionExamBoardModel, UseMaster).ConfigureAwait(False)
        If rm.Success Then
            AuditionExamBoardModel.AcceptAllChanges()
        End If
        Return rm
    End Function

    Public Async Function UpdateAuditionExamBoardListAsync(ByVal AuditionExamBoardModels As List(Of Models.AuditionExamBoardModel), Optional ByVal UseMaster As Boolean = False) As Task(Of Xperios.Core.ServerReplyContext)
        ' An empty list returns a new reply without contacting the server.
        If AuditionExamBoardModels.Count > 0 Then
            ' Only added, modified or deleted models are sent. Because Or does not short-circuit,
            ' both checks run for every model. Example: three models with one modified send one
            ' model, but all three accept their changes on success.
            Dim SendModels As List(Of Models.AuditionExamBoardModel) = AuditionExamBoardModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList()
            Dim rm As Xperios.Core.ServerReplyContext = Await Me.UpdateListAsync(Of Models.AuditionExamBoardModel)("AuditionExamBoard", SendModels, UseMaster)
            If rm.Success Then
                For Each Model In AuditionExamBoardModels
                    Model.AcceptAllChanges()
                Next
            End If
            Return rm
        Else
            Return New Xperios.Core.ServerReplyContext
        End If
    End Function

#End Region

#Region "Client Server Sync"

    ''' <summary>
    ''' The paging arguments (LastSyncDateTime, Offset, Take) pass straight through to
    ''' GetToSyncAsync. A validation failure is returned as an error reply without calling the
    ''' server.
    ''' </summary>
    Public Async Function GetAuditionExamBoardToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Int32, ByVal Take As Int32, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of Models.ServerLKModelListReplyContext(Of Models.syncAuditionExamBoardModel))
        Dim vtt As Xperios.Core.ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        If vtt.Success Then
            Return Await Me.GetToSyncAsync(Of Models.syncAuditionExamBoardModel)("AuditionExamBoard", vtt.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim rm As New Models.ServerLKModelListReplyContext(Of Models.syncAuditionExamBoardModel)
            rm.SetError(vtt.ErrorContext, "")
            Return rm
        End If
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-element list so that the upsert logic exists only in the
    ''' list version.
    ''' </summary>
    Public Async Function UpdateAuditionExamBoardToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncAuditionExamBoardModel As Models.syncAuditionExamBoardModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of Xperios.Core.ServerReplyContext)
        Return Await Me.UpdateAuditionExamBoardListToSyncAsync(RecordInSync, New List(Of Models.syncAuditionExamBoardModel) From {syncAuditionExamBoardModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Upserts each sync model into the local table. It checks whether the key exists, then runs
    ''' either the update or the insert, and stamps the timestamps according to RecordInSync.
    ''' </summary>
    Public Async Function UpdateAuditionExamBoardListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncAuditionExamBoardModels As List(Of Models.syncAuditionExamBoardModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of Xperios.Core.ServerReplyContext)
        'Set tablename and check table.
        Dim vrc = Me.ValidateLocalTable(UseMasterDatabase)
        If Not vrc.Success Then
            Return vrc.ToServerReplyContext
        End If

        Dim TableName As String = "tblAuditionExamBoard"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        ' The three commands are created once and reused for every model. Their parameters are
        ' cleared at the start of each iteration so that values from the previous model do not
        ' carry over.
        Dim checkc As New Microsoft.Data.Sqlite.SqliteCommand("Select [AuditionExamBoard] from " & TableName & " where AuditionExamBoard = @AuditionExamBoard", LocalDatabase.LocalDatabaseConnection)
        checkc.CommandType = CommandType.Text

        ' The Set list leaves out RecordDeleted, so an update keeps the row's existing soft-delete
        ' flag. Only the insert sets the flag explicitly, to 0.
        Dim updatec As New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set [AuditionExamBoard] = @AuditionExamBoard,[Audition] = @Audition,[ExamBoard] = @ExamBoard,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [AuditionExamBoard]= @AuditionExamBoard", LocalDatabase.LocalDatabaseConnection)
        updatec.CommandType = CommandType.Text

        Dim insc As New Microsoft.Data.Sqlite.SqliteCommand("Insert into " & TableName & "([AuditionExamBoard],[Audition],[ExamBoard],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@AuditionExamBoard,@Audition,@ExamBoard,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        insc.CommandType = CommandType.Text

        Dim rm As New Xperios.Core.ServerReplyContext
        Try
            For Each syncAuditionExamBoardModel In syncAuditionExamBoardModels
                Dim InDatabase As Boolean = False
                ' For a database flagged as new, the existence query is skipped and every model
                ' goes straight to the insert path.
                If LocalDatabase.IsNewDatabase Then
                    InDatabase = False
                Else
                    'Check if exists.
                    checkc.Parameters.Clear()
                    checkc.Parameters.AddWithValue("@AuditionExamBoard", syncAuditionExamBoardModel.AuditionExamBoard.ToString)
                    ' Any returned row marks the key as present. Because AuditionExamBoard is the
                    ' primary key, at most one row can match.
                    Using rdr As Microsoft.Data.Sqlite.SqliteDataReader = Await checkc.ExecuteReaderAsync
                        While rdr.Read
                            InDatabase = True
                        End While
                    End Using
                End If

                'If in the database then execute the update.
                If InDatabase Then
                    updatec.Parameters.Clear()
                    updatec.Parameters.AddWithValue("@AuditionExamBoard", syncAuditionExamBoardModel.AuditionExamBoard.ToString)
                    updatec.Parameters.AddWithValue("@Audition", syncAuditionExamBoardModel.Audition.ToString)
                    updatec.Parameters.AddWithValue("@ExamBoard", syncAuditionExamBoardModel.ExamBoard.ToString)
                    ' When RecordInSync is True, the row is stored as matching the server:
                    ' ModifiedDateTime is NULL and LastSyncDateTime is now. Otherwise
                    ' ModifiedDateTime is now and the model's own LastSyncDateTime is kept.
                    If RecordInSync Then
                        updatec.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        ' Timestamps are local time stored as text at minute precision. For
                        ' example, 14:05:59 is stored as "yyyy-MM-dd 14:05" with the current date.
                        updatec.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                    Else
                        updatec.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                        updatec.Parameters.AddWithValue("@LastSyncDateTime", $"{syncAuditionExamBoardModel.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                    End If
                    Await updatec.ExecuteNonQueryAsync
                Else
                    'Execute the insert.
                    insc.Parameters.Clear()
                    insc.Parameters.AddWithValue("@AuditionExamBoard", syncAuditionExamBoardModel.AuditionExamBoard.ToString)
                    insc.Parameters.AddWithValue("@Audition", syncAuditionExamBoardModel.Audition.ToString)
                    insc.Parameters.AddWithValue("@ExamBoard", syncAuditionExamBoardModel.ExamBoard.ToString)
                    ' Same timestamp rule as the update branch, so inserted and updated rows carry
                    ' the same sync markers.
                    If RecordInSync Then
                        insc.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        insc.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                    Else
                        insc.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                        insc.Parameters.AddWithValue("@LastSyncDateTime", $"{syncAuditionExamBoardModel.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                    End If

                    Await insc.ExecuteNonQueryAsync
                End If
            Next
        Catch ex As Exception
            ' The first exception ends the loop, and models after the failing one are not written.
            ' The error context records the method name and the local connection string.
            rm.Success = False
            rm.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            rm.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' All three commands are disposed whether the loop completes or throws.
            checkc.Dispose()
            updatec.Dispose()
            insc.Dispose()
        End Try

        Return rm
    End Function

    ''' <summary>
    ''' When RecordInSync is True, the row is physically deleted. Otherwise it is only flagged
    ''' RecordDeleted = 1, which hides it from every lookup method here because they all filter on
    ''' RecordDeleted = 0. A key with no matching row affects nothing and still returns a default
    ''' reply.
    ''' </summary>
    Public Async Function DeleteAuditionExamBoardToSyncAsync(ByVal RecordInSync As Boolean, ByVal AuditionExamBoard As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of Xperios.Core.ServerReplyContext)

        Dim vtt As Xperios.Core.ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        If Not vtt.Success Then Return vtt.ToServerReplyContext

        'Get the table name.
        Dim TableName As String = "tblAuditionExamBoard"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        'create the replycontext.
        Dim rm As New Xperios.Core.ServerReplyContext

        'Create the delete model.
        If RecordInSync Then
            ' The key is bound as a parameter, in the same text GUID format that the insert
            ' stores.
            Dim delc As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & TableName & " where [AuditionExamBoard] = @AuditionExamBoard", LocalDatabase.LocalDatabaseConnection)
            Using delc
                delc.CommandType = CommandType.Text
                Try
                    delc.Parameters.AddWithValue("@AuditionExamBoard", AuditionExamBoard.ToString)
                    Await delc.ExecuteNonQueryAsync
                Catch ex As Exception
                    rm.Success = False
                    rm.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    rm.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(delc)
                End Try
            End Using
        Else
            ' A soft delete keeps the row so that it can still be seen by anything reading the
            ' table without the RecordDeleted filter.
            Dim delc As New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [AuditionExamBoard] = @AuditionExamBoard", LocalDatabase.LocalDatabaseConnection)
            Using delc
                delc.CommandType = CommandType.Text
                Try
                    delc.Parameters.AddWithValue("@AuditionExamBoard", AuditionExamBoard.ToString)
                    Await delc.ExecuteNonQueryAsync
                Catch ex As Exception
                    rm.Success = False
                    rm.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    rm.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(delc)
                End Try
            End Using
        End If

        Return rm
    End Function

    ''' <summary>
    ''' Applies the same hard-delete or soft-delete choice as DeleteAuditionExamBoardToSyncAsync,
    ''' but to many keys in one statement. The keys are inlined into an IN list instead of bound as
    ''' parameters.
    ''' </summary>
    Public Async Function DeleteAuditionExamBoardListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncAuditionExamBoardGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of Xperios.Core.ServerReplyContext)

        'Set tablename and check table.
        Dim vrc = Me.ValidateLocalTable(UseMasterDatabase)
        If Not vrc.Success Then
            Return vrc.ToServerReplyContext
        End If

        'Get table name.
        Dim TableName As String = "tblAuditionExamBoard"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        'Build a List of guids.
        Dim GuidList As String = ""
        ' A comma goes before every GUID except the first. For example, two GUIDs g1 and g2
        ' produce "'g1','g2'".
        For Each s In syncAuditionExamBoardGuids
            If GuidList <> "" Then
                GuidList &= ","
            End If
            GuidList &= "'" & s.ToString & "'"
        Next

        'create the replycontext.
        Dim rm As New Xperios.Core.ServerReplyContext

        'Create the delete statement for removing the records.
        If RecordInSync Then
            ' All listed rows are removed in a single statement, so either the one statement
            ' succeeds or the reply carries its error.
            Dim delc As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & TableName & " where [AuditionExamBoard] In (" & GuidList & ")", LocalDatabase.LocalDatabaseConnection)
            Using delc
                delc.CommandType = CommandType.Text
                Try
                    Await delc.ExecuteNonQueryAsync
                Catch ex As Exception
                    rm.Success = False
                    rm.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    rm.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(delc)
                End Try
            End Using
        Else
            Dim delc As New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [AuditionExamBoard] In (" & GuidList & ")", LocalDatabase.LocalDatabaseConnection)
            Using delc
                delc.CommandType = CommandType.Text
                Try
                    Await delc.ExecuteNonQueryAsync
                Catch ex As Exception
                    rm.Success = False
                    rm.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    rm.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(delc)
                End Try
            End Using
        End If

        Return rm
    End Function

#End Region

#Region "Client Lookup"
    ''' <summary>
    ''' Predicate is raw SQL placed in parentheses and ANDed with the RecordDeleted filter. For
    ''' example, "ExamBoard = 'x'" gives "Select * from tblAuditionExamBoard where (ExamBoard = 'x')
    ''' and tblAuditionExamBoard.RecordDeleted = 0 order by tblAuditionExamBoard.Audition". An empty
    ''' Predicate keeps only the RecordDeleted filter.
    ''' </summary>
    Public Async Function AuditionExamBoardLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of Models.ServerLKModelListReplyContext(Of Models.LKAuditionExamBoardModel))
        Dim rm As New Models.ServerLKModelListReplyContext(Of Models.LKAuditionExamBoardModel)

        'check the local database.
        Dim vrc = Me.ValidateLocalTable(UseMasterDatabase)

        'Define the table.
        Dim LocalTableName As String = "tblAuditionExamBoard"
        If UseMasterDatabase Then
            LocalTableName &= "Master"
        End If

        If vrc.Success Then
            Dim PredicateText As String = ""
            ' The inherited sort string is appended verbatim, so it must be a complete clause
            ' including "order by". An empty string falls back to ordering by Audition.
            Dim SortOrder As String = Me.GetLookupListSortOrder
            If SortOrder = "" Then
                SortOrder = "order by " & LocalTableName & ".Audition"
            End If
            PredicateText = Me.LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                PredicateText &= " where " & LocalTableName & ".RecordDeleted = 0 " & SortOrder
            Else
                PredicateText &= " where (" & Predicate & ") and " & LocalTableName & ".RecordDeleted = 0 " & SortOrder
            End If

            ' Rows are read in order and added to ModelList one by one, so a parse failure partway
            ' through leaves the rows read so far in the list alongside the error.
            Dim getc As New Microsoft.Data.Sqlite.SqliteCommand(PredicateText, LocalDatabase.LocalDatabaseConnection)
            Using getc
                Try
                    getc.CommandType = CommandType.Text
                    Using rdr As Microsoft.Data.Sqlite.SqliteDataReader = Await getc.ExecuteReaderAsync
                        While rdr.Read
                            rm.ModelList.Add(ReadLookup(rdr))
                        End While
                    End Using
                Catch ex As Exception
                    rm.Success = False
                    rm.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    rm.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(getc)
                End Try
            End Using
        Else
            ' A failed table validation is reported without running any query.
            rm.Success = False
            rm.ErrorContext = vrc.ErrorContext
        End If

        Return rm
    End Function

    ''' <summary>
    ''' Because AuditionExamBoard is the primary key, at most one row matches. If none matches, or
    ''' the row is soft-deleted, Model keeps whatever default the reply class gives it, while
    ''' Success is left untouched.
    ''' </summary>
    Public Async Function AuditionExamBoardLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of Models.ServerLKModelReplyContext(Of Models.LKAuditionExamBoardModel))
        Dim vrc = Me.ValidateLocalTable(UseMasterDatabase)

        If Not vrc.Success Then
            Return New Models.ServerLKModelReplyContext(Of Models.LKAuditionExamBoardModel) With {.Success = False, .ErrorContext = vrc.ErrorContext}
        End If

        Dim TableName As String = "tblAuditionExamBoard"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        Dim rm As New Models.ServerLKModelReplyContext(Of Models.LKAuditionExamBoardModel)

        ' The ID is placed into the SQL text through String.Format's {0} and wrapped in quotes, in
        ' the same text format that the sync methods store.
        Dim getc As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(Me.LookupSQL(UseMasterDatabase) & " where AuditionExamBoard = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
        Using getc
            Try
                getc.CommandType = CommandType.Text
                Using rdr As Microsoft.Data.Sqlite.SqliteDataReader = Await getc.ExecuteReaderAsync
                    While rdr.Read
                        rm.Model = ReadLookup(rdr)
                    End While
                End Using
            Catch ex As Exception
                rm.Success = False
                rm.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                rm.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(getc)
            End Try
        End Using

        Return rm
    End Function

    ''' <summary>
    ''' Returns every row for one exam board that is not flagged deleted, ordered by the inherited
    ''' sort clause or by Audition by default. The ExamBoard index created in ValidateLocalTable
    ''' supports this filter.
    ''' </summary>
    Public Async Function AuditionExamBoardLookupByExamBoardAsync(ByVal ExamBoard As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of Xperios.Core.ServerModelListReplyContext(Of Models.LKAuditionExamBoardModel))
        Dim rm As New Xperios.Core.ServerModelListReplyContext(Of Models.LKAuditionExamBoardModel)

        'check the local database.
        Dim vtt = Me.ValidateLocalTable(UseMasterDatabase)
        If Not vtt.Success Then
            rm.Success = False
            rm.ErrorContext = vtt.ErrorContext
            Return rm
        End If

        'Define the table.
        Dim LocalTableName As String = "tblAuditionExamBoard"
        If UseMasterDatabase Then
            LocalTableName &= "Master"
        End If

        Dim PredicateText As String = ""
        Dim SortOrder As String = Me.GetLookupListSortOrder
        If SortOrder = "" Then
            SortOrder = "order by Audition"
        End If
        PredicateText = Me.LookupSQL(UseMasterDatabase)
        ' The {0} placeholder is left in the text here and filled by String.Format on the next
        ' line. The GUID's default formatting matches the stored text.
        PredicateText &= " where ExamBoard = '{0}' and " & LocalTableName & ".RecordDeleted=0 " & SortOrder

        Dim getc As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(PredicateText, ExamBoard), LocalDatabase.LocalDatabaseConnection)
        Using getc
            Try
                getc.CommandType = CommandType.Text
                Using rdr As Microsoft.Data.Sqlite.SqliteDataReader = Await getc.ExecuteReaderAsync
                    While rdr.Read
                        rm.ModelList.Add(ReadLookup(rdr))
                    End While
                End Using
            Catch ex As Exception
                rm.Success = False
                rm.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                rm.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(getc)
            End Try
        End Using

        Return rm
    End Function

    ''' <summary>
    ''' Mirrors the ExamBoard lookup but filters on Audition, which the Audition index supports. The
    ''' default ordering on Audition keeps the rows in key order.
    ''' </summary>
    Public Async Function AuditionExamBoardLookupByAuditionAsync(ByVal Audition As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of Xperios.Core.ServerModelListReplyContext(Of Models.LKAuditionExamBoardModel))
        Dim rm As New Xperios.Core.ServerModelListReplyContext(Of Models.LKAuditionExamBoardModel)

        'check the local database.
        Dim vtt = Me.ValidateLocalTable(UseMasterDatabase)
        If Not vtt.Success Then
            rm.Success = False
            rm.ErrorContext = vtt.ErrorContext
            Return rm
        End If

        'Define the table.
        Dim LocalTableName As String = "tblAuditionExamBoard"
        If UseMasterDatabase Then
            LocalTableName &= "Master"
        End If

        Dim PredicateText As String = ""
        Dim SortOrder As String = Me.GetLookupListSortOrder
        If SortOrder = "" Then
            SortOrder = "order by Audition"
        End If
        PredicateText = Me.LookupSQL(UseMasterDatabase)
        ' As in the ExamBoard lookup, {0} is filled by String.Format with the Audition GUID when
        ' the command is built.
        PredicateText &= " where Audition = '{0}' and " & LocalTableName & ".RecordDeleted=0 " & SortOrder

        Dim getc As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(PredicateText, Audition), LocalDatabase.LocalDatabaseConnection)
        Using getc
            Try
                getc.CommandType = CommandType.Text
                Using rdr As Microsoft.Data.Sqlite.SqliteDataReader = Await getc.ExecuteReaderAsync
                    While rdr.Read
                        rm.ModelList.Add(ReadLookup(rdr))
                    End While
                End Using
            Catch ex As Exception
                rm.Success = False
                rm.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                rm.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(getc)
            End Try
        End Using

        Return rm
    End Function

#End Region

End Class
