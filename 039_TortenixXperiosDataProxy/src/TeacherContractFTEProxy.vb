' Keeps a local SQLite copy of teacher contract FTE rows in step with a remote service, and passes
' remote reads and writes through the base proxy's helpers. Each local method chooses its table
' from UseMasterDatabase: "tblTeacherContractFTE", with "Master" appended when that flag is set.
' ValidateLocalTable should run before any local read or write, because it creates or rebuilds the
' table. The sync methods write rows inside one transaction per call and stamp ModifiedDateTime
' and LastSyncDateTime according to RecordInSync. The lookup methods start from LookupSQL, hide
' soft-deleted rows and map each row through ReadLookup.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite
Public Class TeacherContractFTEProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Sets nothing itself, so the database choice, the service choice and the API key keep
    ''' whatever values the base class gives them.
    ''' </summary>
    Sub New()

    End Sub

    ''' <summary>
    ''' This constructor uses the unauthorised service unless told otherwise, while the constructor
    ''' below defaults that flag to False and leaves APIKey unset.
    ''' </summary>
    Public Sub New(ByVal APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    Public Sub New(ByVal UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' Returns ReplyObject True when the table already exists at the expected version, and False
    ''' after it has had to create or rebuild the table. A failure in any step returns Success False
    ''' with that step's error. Example: if the stored version is 0 and the table exists, the table
    ''' is dropped and recreated, so ReplyObject is False.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim rtn As New ServerObjectReplyContext(Of Boolean)

        rtn.ReplyObject = True

        Dim dbt As String
        Dim dqComm As SqliteCommand
        Dim ddr As SqliteDataReader
        Dim strSQL As String
        Dim dObjectCheck As Integer
        Dim dObjectVersion As Integer
        Dim dTableExists As Boolean
        Dim localErr As ServerReplyContext
        ' 1 is the schema version this code expects; any other stored version, for example 0,
        ' forces the rebuild below.
        dObjectCheck = 1

        dbt = "tblTeacherContractFTE"
        If Me.UseMasterDatabase Then dbt &= "Master"

        Using ddbc As New DatabaseConnection
            ' A failed version lookup is converted into a Boolean reply carrying False, so callers
            ' always receive the same reply type.
            Dim vnResp As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(dbt, ddbc.Connection)
            If Not vnResp.Success Then
                rtn = vnResp.AsServerObjectReplyContext(Of Boolean)(False)
                Return rtn
            Else
                dObjectVersion = vnResp.ReplyObject
            End If
            Dim teResp As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(dbt, ddbc.Connection)
            If Not teResp.Success Then
                ' The TableExists reply is passed back unchanged on failure, so its ReplyObject
                ' and error reach the caller as they are.
                Return teResp
            Else
                dTableExists = teResp.ReplyObject
            End If
            ' Rebuilds when the version differs or the table is missing. A missing table still
            ' counts as a rebuild, even when the version matches.
            If dObjectVersion <> dObjectCheck OrElse Not dTableExists Then
                If dTableExists Then
                    ' Drops only an existing table, because a plain DROP TABLE on a missing table
                    ' raises an error in SQLite. Dropping discards every local row, including
                    ' unsynced edits.
                    localErr = LocalDatabase.ExecuteLocalSQL("Drop table " & dbt & "", ddbc.Connection)
                    If Not localErr.Success Then
                        rtn.Success = False
                        rtn.ErrorContext = localErr.ErrorContext
                        Return rtn
                    End If
                End If
                Dim sSQL As List(Of String)
                ' The model supplies the create statements for the chosen table variant. They run
                ' in list order, and the loop stops at the first one that fails.
                sSQL = TeacherContractFTEModel.GetCreateSQLite(UseMasterDatabase)
                For Each strsql In sSQL
                    localErr = LocalDatabase.ExecuteLocalSQL(strsql, ddbc.Connection)
                    If Not localErr.Success Then
                        rtn.Success = False
                        rtn.ErrorContext = localErr.ErrorContext
                        Return rtn
                    End If
                Next
                ' False tells the caller that the table is new and empty, so it will need a full
                ' reload rather than an incremental sync.
                rtn.ReplyObject = False
            End If
        End Using
        Return rtn
    End Function

    ''' <summary>
    ''' Maps the current reader row by column name; Guid.Parse throws if a stored key is not GUID
    ''' text. The date and FTE values rely on Visual Basic's implicit conversion from the column
    ''' objects.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKTeacherContractFTEModel
        Dim rtn As New LKTeacherContractFTEModel

        rtn.TeacherContractFTE = Guid.Parse(sdr("TeacherContractFTE"))
        rtn.TeacherContract = Guid.Parse(sdr("TeacherContract"))
        rtn.FTEDate = sdr("FTEDate")
        rtn.FTE = sdr("FTE")
        Return rtn
    End Function

    ''' <summary>
    ''' Produces a bare "Select * from &lt;table&gt;" with no clause; TeacherContractFTELookupAsync
    ''' appends the where and order by parts.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim rtn As String

        Dim Dbt As String
        Dbt = "tblTeacherContractFTE"
        If Me.UseMasterDatabase Then Dbt &= "Master"
        rtn = "Select "
        rtn &= " * "
        rtn &= " from " & Dbt & ""
        Return rtn
    End Function

    ''' <summary>
    ''' Both GUIDs are written into the query string in their default hyphenated text form, and the
    ''' service returns the matching list.
    ''' </summary>
    Public Async Function SelectByTeacherContractAcademicYearAsync(TeacherContract As Guid, AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of TeacherContractFTE_SelectByTeacherContractAcademicYearModel))
        Dim queryString As String = String.Format("TeacherContract={0}&AcademicYear={1}", TeacherContract, AcademicYear)

        Return Await GetModelListAsync(Of TeacherContractFTE_SelectByTeacherContractAcademicYearModel)("TeacherContractFTE/SelectByTeacherContractAcademicYear", queryString).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list so it goes through the same transactional upsert
    ''' as a batch.
    ''' </summary>
    Public Async Function UpdateTeacherContractFTEToSyncAsync(RecordInSync As Boolean, TeacherContractFTEModel As TeacherContractFTEModel) As Task(Of ServerReplyContext)
        Return Await UpdateTeacherContractFTEListToSyncAsync(RecordInSync, New List(Of TeacherContractFTEModel) From {TeacherContractFTEModel})
    End Function

    ''' <summary>
    ''' Upserts each model in order: a select by key decides between update and insert. Every write
    ''' shares one transaction, which is committed only once all models have succeeded. Any early
    ''' Return disposes the transaction without a commit, so SqliteTransaction rolls back the whole
    ''' batch. An empty list commits nothing and returns success.
    ''' </summary>
    Public Async Function UpdateTeacherContractFTEListToSyncAsync(RecordInSync As Boolean, TeacherContractFTEModels As List(Of TeacherContractFTEModel)) As Task(Of ServerReplyContext)
        Dim rtn As New ServerReplyContext
        Dim dbt As String
        Dim sqlSelect As SqliteCommand
        Dim sqlUpdate As SqliteCommand
        Dim sqlInsert As SqliteCommand
        Dim RecordExists As Boolean

        dbt = "tblTeacherContractFTE"
        If Me.UseMasterDatabase Then dbt = dbt & "Master"

        Using ddbc As New DatabaseConnection

            ' In Microsoft.Data.Sqlite, True requests a deferred transaction, so SQLite takes its
            ' locks at the first read or write rather than at begin.
            Using dTran As SqliteTransaction = ddbc.Connection.BeginTransaction(True)
                Try
                    ' The three commands are prepared once and reused for every model; only their
                    ' parameters are cleared and refilled on each pass.
                    sqlSelect = New SqliteCommand("Select [TeacherContractFTE] from " & dbt & " where TeacherContractFTE = @TeacherContractFTE", ddbc.Connection, dTran)
                    sqlSelect.CommandType = CommandType.Text

                    sqlUpdate = New SqliteCommand("Update " & dbt & " Set [TeacherContractFTE] = @TeacherContractFTE,[TeacherContract] = @TeacherContract,[FTEDate] = @FTEDate,[FTE] = @FTE,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [TeacherContractFTE]= @TeacherContractFTE", ddbc.Connection, dTran)
                    sqlUpdate.CommandType = CommandType.Text

                    sqlInsert = New SqliteCommand("Insert into " & dbt & "([TeacherContractFTE],[TeacherContract],[FTEDate],[FTE],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@TeacherContractFTE,@TeacherContract,@FTEDate,@FTE,@ModifiedDateTime,@LastSyncDateTime,0)", ddbc.Connection, dTran)
                    sqlInsert.CommandType = CommandType.Text

                    For Each _Model In TeacherContractFTEModels
                        RecordExists = False
                        sqlSelect.Parameters.Clear()
                        ' The key is bound as GUID text, so the stored key must use the same text
                        ' form for the existence check to match.
                        sqlSelect.Parameters.AddWithValue("@TeacherContractFTE", $"{_Model.TeacherContractFTE}")
                        Try
                            Using rdr As SqliteDataReader = Await sqlSelect.ExecuteReaderAsync
                                ' Drains the reader; any returned row marks the record as
                                ' existing. Duplicate keys still lead to a single update, which
                                ' then touches every matching row.
                                Do While Await rdr.ReadAsync
                                    RecordExists = True
                                Loop
                            End Using

                        Catch ex As Exception
                            ' Leaves at once with the select command's text and parameters
                            ' attached to the error for diagnosis.
                            rtn.Success = False : rtn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString) : rtn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlSelect) : Return rtn
                        End Try
                        If RecordExists Then
                            sqlUpdate.Parameters.Clear()
                            Try
                                sqlUpdate.Parameters.AddWithValue("@TeacherContractFTE", $"{_Model.TeacherContractFTE}")
                                sqlUpdate.Parameters.AddWithValue("@TeacherContract", $"{_Model.TeacherContract}")
                                ' The date is converted to local time and stored as text with
                                ' millisecond precision in the pattern yyyy-MM-dd HH:mm:ss.fff.
                                sqlUpdate.Parameters.AddWithValue("@FTEDate", $"{_Model.FTEDate.ToLocalTime():yyyy-MM-dd HH:mm:ss.fff}")
                                sqlUpdate.Parameters.AddWithValue("@FTE", _Model.FTE)
                                ' RecordInSync True means the row now matches the server:
                                ' ModifiedDateTime is cleared and LastSyncDateTime is set to now.
                                ' False marks a local edit waiting to be sent: ModifiedDateTime is
                                ' set to now and the model's own LastSyncDateTime is kept.
                                If RecordInSync Then
                                    sqlUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    sqlUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    sqlUpdate.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    sqlUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{_Model.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If
                                ' The update does not touch RecordDeleted, so a soft-deleted row
                                ' stays hidden after it is updated.
                                Await sqlUpdate.ExecuteNonQueryAsync

                            Catch ex As Exception
                                rtn.Success = False : rtn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString) : rtn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlUpdate) : Return rtn
                            End Try

                        Else
                            Try
                                sqlInsert.Parameters.Clear()
                                ' New rows are always written with RecordDeleted 0, so they appear
                                ' in lookups at once.
                                sqlInsert.Parameters.AddWithValue("@TeacherContractFTE", $"{_Model.TeacherContractFTE}")
                                sqlInsert.Parameters.AddWithValue("@TeacherContract", $"{_Model.TeacherContract}")
                                sqlInsert.Parameters.AddWithValue("@FTEDate", $"{_Model.FTEDate.ToLocalTime():yyyy-MM-dd HH:mm:ss.fff}")
                                sqlInsert.Parameters.AddWithValue("@FTE", _Model.FTE)
                                If RecordInSync Then
                                    sqlInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    sqlInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    sqlInsert.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    sqlInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{_Model.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If
                                Await sqlInsert.ExecuteNonQueryAsync

                            Catch ex As Exception
                                rtn.Success = False : rtn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString) : rtn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlInsert) : Return rtn
                            End Try
                        End If
                    Next

                Catch ex As Exception
                    ' Catches failures outside the per-command handlers, such as command
                    ' construction, and reports the connection string instead of a command.
                    rtn.Success = False : rtn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString) : rtn.ErrorContext.AdditionalInformation = "Connection String : " & ddbc.Connection.ConnectionString
                    Return rtn
                End Try
                dTran.Commit()
            End Using
        End Using
        Return rtn
    End Function

    ''' <summary>
    ''' With RecordInSync True the row is physically deleted. Otherwise it is only flagged
    ''' RecordDeleted = 1, which hides it from lookups while it waits for the next sync. A command
    ''' failure sets Success False on the reply, but the commit after the branch still runs.
    ''' </summary>
    Public Async Function DeleteTeacherContractFTEToSyncAsync(RecordInSync As Boolean, TeacherContractFTE As Guid) As Task(Of ServerReplyContext)
        Dim rtn As New ServerReplyContext
        Dim dbt As String
        Dim sqlDelete As SqliteCommand
        Dim sqlUpdate As SqliteCommand
        dbt = "tblTeacherContractFTE"
        If Me.UseMasterDatabase Then dbt = dbt & "Master"

        Using ddbc As New DatabaseConnection
            Using dTran As SqliteTransaction = ddbc.Connection.BeginTransaction(True)
                If RecordInSync Then
                    sqlDelete = New SqliteCommand("Delete from " & dbt & " where [TeacherContractFTE] = @TeacherContractFTE", ddbc.Connection, dTran)
                    ' Using disposes the command when this branch ends, whether or not the delete
                    ' succeeded.
                    Using sqlDelete
                        sqlDelete.CommandType = CommandType.Text
                        Try
                            sqlDelete.Parameters.AddWithValue("@TeacherContractFTE", $"{TeacherContractFTE}")
                            Await sqlDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rtn.Success = False : rtn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString) : rtn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlDelete)
                        End Try
                    End Using
                Else
                    sqlUpdate = New SqliteCommand("Update " & dbt & " Set RecordDeleted = 1 where [TeacherContractFTE] = @TeacherContractFTE", ddbc.Connection, dTran)
                    Using sqlUpdate
                        sqlUpdate.CommandType = CommandType.Text
                        Try
                            sqlUpdate.Parameters.AddWithValue("@TeacherContractFTE", $"{TeacherContractFTE}")
                            Await sqlUpdate.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rtn.Success = False : rtn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString) : rtn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlUpdate)
                        End Try
                    End Using
                End If
                dTran.Commit()
            End Using
        End Using
        Return rtn
    End Function

    ''' <summary>
    ''' Same choice between hard and soft delete as the single-key version, applied to every key in
    ''' one statement. Example: keys a and b give the filter In ('a','b').
    ''' </summary>
    Public Async Function DeleteTeacherContractFTEListToSyncAsync(RecordInSync As Boolean, syncTeacherContractFTEGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim rtn As New ServerReplyContext
        Dim dbt As String
        Dim dldStr As String
        Dim sqlDelete As SqliteCommand
        Dim sqlUpdate As SqliteCommand
        dbt = "tblTeacherContractFTE"
        If Me.UseMasterDatabase Then dbt = dbt & "Master"

        dldStr = ""
        ' Builds a comma-separated list of quoted GUID strings; the comma is added before every
        ' item except the first.
        For Each g In syncTeacherContractFTEGuids
            If dldStr <> "" Then dldStr &= ","
            dldStr &= "'" & g.ToString & "'"
        Next

        Using ddbc As New DatabaseConnection
            Using dTran As SqliteTransaction = ddbc.Connection.BeginTransaction(True)
                If RecordInSync Then
                    sqlDelete = New SqliteCommand("Delete from " & dbt & " where [TeacherContractFTE] In (" & dldStr & ")", ddbc.Connection, dTran)
                    Using sqlDelete
                        sqlDelete.CommandType = CommandType.Text
                        Try
                            Await sqlDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rtn.Success = False : rtn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString) : rtn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlDelete)
                        End Try
                    End Using

                Else
                    sqlUpdate = New SqliteCommand("Update " & dbt & " Set RecordDeleted = 1 where [TeacherContractFTE] In (" & dldStr & ")", ddbc.Connection, dTran)
                    Using sqlUpdate
                        sqlUpdate.CommandType = CommandType.Text
                        Try
                            Await sqlUpdate.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rtn.Success = False : rtn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString) : rtn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlUpdate)
                        End Try
                    End Using
                End If

                dTran.Commit()
            End Using
        End Using
        Return rtn
    End Function

    ''' <summary>
    ''' Reads non-deleted rows, optionally narrowed by a raw SQL predicate, and returns them in the
    ''' configured sort order. Example: the predicate "tblTeacherContractFTE.TeacherContract = 'x'"
    ''' becomes "... where (that predicate) and tblTeacherContractFTE.RecordDeleted = 0 order by
    ''' tblTeacherContractFTE.TeacherContract".
    ''' </summary>
    Public Async Function TeacherContractFTELookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKTeacherContractFTEModel))
        Dim rtn As New ServerLKModelListReplyContext(Of LKTeacherContractFTEModel)
        Dim rtnList As New List(Of LKTeacherContractFTEModel)
        Dim dbt As String
        Dim dSQL As String
        Dim sortOrder As String
        Dim qComm As SqliteCommand
        Dim sdr As SqliteDataReader

        dbt = "tblTeacherContractFTE"
        If Me.UseMasterDatabase Then dbt &= "Master"

        dSQL = ""
        sortOrder = Me.GetLookupListSortOrder
        ' Falls back to ordering by TeacherContract when the base class supplies no sort order.
        If sortOrder = "" Then sortOrder = "order by " & dbt & ".TeacherContract"
        dSQL = Me.LookupSQL
        If Predicate = "" Then
            dSQL &= " where " & dbt & ".RecordDeleted = 0 " & sortOrder & ""
        Else
            ' The predicate is wrapped in parentheses so an OR inside it cannot get around the
            ' RecordDeleted filter.
            dSQL &= " where (" & Predicate & ") and " & dbt & ".RecordDeleted = 0 " & sortOrder & ""
        End If

        Using ddbc As New DatabaseConnection
            qComm = New SqliteCommand(dSQL, ddbc.Connection)
            Using qComm
                Try
                    qComm.CommandType = CommandType.Text
                    sdr = Await qComm.ExecuteReaderAsync
                    Using sdr
                        Do While sdr.Read
                            rtnList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    ' ModelList is assigned only after every row has been read; on an error it
                    ' keeps its initial value.
                    rtn.ModelList = rtnList
                Catch ex As Exception
                    rtn.Success = False : rtn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString) : rtn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(qComm)
                End Try
            End Using
        End Using
        Return rtn
    End Function

    Public Async Function TeacherContractFTELookupItemAsync(TeacherContractFTE As Guid) As Task(Of ServerLKModelReplyContext(Of LKTeacherContractFTEModel))
        Dim rtn As New ServerLKModelReplyContext(Of LKTeacherContractFTEModel)
        Dim dlst As ServerLKModelListReplyContext(Of LKTeacherContractFTEModel)
        Dim dbt As String
        dbt = If(Me.UseMasterDatabase, "tblTeacherContractFTEMaster", "tblTeacherContractFTE")
        ' The predicate qualifies the key column with the table name, matching the form
        ' TeacherContractFTELookupAsync builds around it.
        dlst = Await Me.TeacherContractFTELookupAsync(String.Format(dbt & ".TeacherContractFTE = '{0}'", TeacherContractFTE))
        If dlst.Success Then
            ' FirstOrDefault leaves Model as Nothing when no non-deleted row has that key.
            rtn.Model = dlst.ModelList.FirstOrDefault
        Else
            rtn.SetError(dlst.ErrorContext, "")
        End If
        Return rtn
    End Function

    Public Async Function TeacherContractFTELookupByTeacherContractAsync(TeacherContract As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTeacherContractFTEModel))
        Dim rtn As ServerLKModelListReplyContext(Of LKTeacherContractFTEModel)
        Dim dbt As String
        dbt = If(Me.UseMasterDatabase, "tblTeacherContractFTEMaster", "tblTeacherContractFTE")
        ' Returns every non-deleted FTE row for the contract, in the lookup sort order.
        rtn = Await Me.TeacherContractFTELookupAsync(String.Format("{0}.TeacherContract = '{1}'", dbt, TeacherContract))
        Return rtn
    End Function

    ''' <summary>
    ''' Pages through the remote list with Offset and Take, 10000 rows from offset 0 by default.
    ''' IncludeArchive is passed to the service as True or False.
    ''' </summary>
    Public Async Function GetTeacherContractFTEModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of TeacherContractFTEModel))
        Dim queryString As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)

        Return Await GetModelListAsync(Of TeacherContractFTEModel)("TeacherContractFTE/GetTeacherContractFTEModelList", queryString).ConfigureAwait(False)
    End Function

    Public Async Function GetTeacherContractFTEModelAsync(TeacherContractFTE As Guid) As Task(Of ServerModelReplyContext(Of TeacherContractFTEModel))
        Dim queryString As String = String.Format("TeacherContractFTE={0}", TeacherContractFTE)

        ' Fetches a single model from the "TeacherContractFTE" endpoint by its key.
        Return Await GetModelAsync(Of TeacherContractFTEModel)("TeacherContractFTE", queryString).ConfigureAwait(False)
    End Function

    Public Async Function GetTeacherContractFTEModelListByTeacherContractAsync(TeacherContract As Guid) As Task(Of ServerModelListReplyContext(Of TeacherContractFTEModel))
        Dim queryString As String = String.Format("TeacherContract={0}", TeacherContract)

        Return Await GetModelListAsync(Of TeacherContractFTEModel)("TeacherContractFTE/GetTeacherContractFTEModelListByTeacherContract", queryString).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' AcceptAllChanges runs only after a successful save, so a model that failed keeps its change
    ''' state and can be sent again.
    ''' </summary>
    Public Async Function UpdateTeacherContractFTEModelAsync(TeacherContractFTEModel As TeacherContractFTEModel) As Task(Of ServerReplyContext)
        Dim rtn = Await UpdateModelAsync("TeacherContractFTE", TeacherContractFTEModel).ConfigureAwait(False)

        If rtn.Success Then
            TeacherContractFTEModel.AcceptAllChanges()
        End If

        Return rtn
    End Function

    Public Async Function UpdateTeacherContractFTEModelListAsync(TeacherContractFTEModels As List(Of TeacherContractFTEModel)) As Task(Of ServerReplyContext)
        If TeacherContractFTEModels.Count > 0 Then
            ' Sends only models that are added, modified or deleted. If none qualify, the service
            ' is still called, with an empty list.
            Dim models = TeacherContractFTEModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList()

            Dim rtn = Await UpdateModelListAsync("TeacherContractFTE", models).ConfigureAwait(False)

            If rtn.Success Then
                ' Only the models that were sent have their change state accepted; unchanged
                ' models are left as they are.
                For Each m In models
                    m.AcceptAllChanges()
                Next
            End If

            Return rtn
        Else
            ' An empty input list returns a default reply without any call to the service.
            Return New ServerReplyContext
        End If
    End Function

    Public Async Function GetTeacherContractFTEToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of TeacherContractFTEModel))
        ' Fetches one page of changes since LastSyncDateTime for the given customer and owner,
        ' split according to SyncSplitMode, through the base class's generic sync call.
        Return Await GetToSyncAsync(Of TeacherContractFTEModel)("TeacherContractFTE", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

End Class
