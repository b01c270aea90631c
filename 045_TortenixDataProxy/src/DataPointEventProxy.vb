' Keeps a local SQLite copy of data point event records in step with a remote service and answers
' lookups from that copy. The remote calls for lists, single records, XML, updates and sync pulls
' go through the inherited base proxy methods, each with a route name and a query string. Local
' reads and writes use LocalDatabase's shared connection. Each sync and lookup method first calls
' ValidateLocalTable, which creates or rebuilds tblDataPointEvent (or its Master twin) at version
' 1 and caches the table name so the check runs once. Sync writes upsert rows and stamp
' ModifiedDateTime or LastSyncDateTime, deletes either remove rows or set RecordDeleted, and every
' lookup query hides rows with RecordDeleted set.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
Imports System.Text
''' <summary>
''' Proxy for one entity type, in both its remote and local forms; the API key and shared plumbing
''' live in TortenixBaseProxy.
''' </summary>
Public Class DataPointEventProxy
    Inherits TortenixBaseProxy

    Public Sub New()
    End Sub
    ''' <summary>
    ''' Stores the key on the base proxy so the inherited remote calls can use it.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        Me.APIKey = APIKey
    End Sub


    ''' <summary>
    ''' Ensures the local table exists with the expected schema version. ReplyObject stays True when
    ''' the table was already current or already validated, and becomes False when the table was
    ''' just created or rebuilt. Callers read that flag as "the local table is empty now".
    ''' </summary>
    Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        ' Starts optimistic: success with True, so the already-validated path returns this value
        ' untouched.
        Dim rc As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        ' The Master flag switches to a separate table, tblDataPointEventMaster, which has its own
        ' version row and its own cache entry.
        Dim TableName As String = "tblDataPointEvent"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If
        ' ValidatedObjectList acts as a per-name cache, so after the first successful pass the
        ' version and existence queries are skipped for that name.
        If Not LocalDatabase.ValidatedObjectList.Contains(TableName) Then
            ' Schema version this code builds; raising it forces every existing local table to be
            ' dropped and recreated on its next validation.
            Dim ExpectedVersionNo As Integer = 1
            Dim ltvrc = LocalDatabase.GetLocalObjectVersionNo(TableName)
            If Not ltvrc.Success Then
                ' A failed version lookup is converted into this method's reply type, carrying
                ' False as the reply object.
                rc = ltvrc.asServerObjectReplyContext(False)
                Return rc
            End If
            Dim texrc = LocalDatabase.TableExists(TableName)
            If Not texrc.Success Then
                ' The existence-check reply is returned as it is, so its error context reaches the
                ' caller.
                Return texrc
            End If
            ' Rebuilds when the recorded version differs or the table is missing. For example,
            ' version 1 with the table present skips the rebuild, while a version of 0 or -1, or a
            ' missing table, enters it.
            If ltvrc.ReplyObject <> ExpectedVersionNo OrElse Not texrc.ReplyObject Then
                If texrc.ReplyObject Then
                    ' Dropping discards every local row, including unsynced changes; the rebuilt
                    ' table starts empty.
                    Dim sqlrc = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
                    If Not sqlrc.Success Then
                        rc.Success = False
                        rc.ErrorContext = sqlrc.ErrorContext
                        Return rc
                    End If
                End If
                ' DataPointEvent is the text primary key holding Guid strings. Date columns
                ' receive "yyyy-MM-dd HH:mm" strings from the sync writer, and RecordDeleted marks
                ' soft-deleted rows.
                Dim sql As New StringBuilder
                sql.AppendLine("CREATE TABLE " & TableName & "(")
                sql.AppendLine("  [DataPointEvent] [text]  Not NULL Primary Key, ")
                sql.AppendLine("  [DataPoint] [text]  Not NULL, ")
                sql.AppendLine("  [DateTime] [datetime]  Not NULL, ")
                sql.AppendLine("  [ContactID] [text]  Not NULL, ")
                sql.AppendLine("  [DataValue] [int]  Not NULL, ")
                sql.AppendLine("  [DataXML] [nvarchar]  Not NULL, ")
                sql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim createrc = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not createrc.Success Then
                    rc.Success = False
                    rc.ErrorContext = createrc.ErrorContext
                    Return rc
                End If
                sql = New StringBuilder
                ' Index on DataPoint supports the by-data-point lookup and its default ordering.
                sql.AppendLine("CREATE INDEX " & TableName & "_DataPoint On " & TableName & " (DataPoint)")
                createrc = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not createrc.Success Then
                    rc.Success = False
                    rc.ErrorContext = createrc.ErrorContext
                    Return rc
                End If
                sql = New StringBuilder
                ' Index on ContactID supports the by-contact lookup.
                sql.AppendLine("CREATE INDEX " & TableName & "_ContactID On " & TableName & " (ContactID)")
                createrc = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not createrc.Success Then
                    rc.Success = False
                    rc.ErrorContext = createrc.ErrorContext
                    Return rc
                End If
                ' A version of -1 is handled as "no row in tblSyncTables for this table", so a row
                ' is inserted; any other value updates the existing row to 1.
                If ltvrc.ReplyObject = -1 Then
                    createrc = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "',1)")
                    If Not createrc.Success Then
                        rc.Success = False
                        rc.ErrorContext = createrc.ErrorContext
                        Return rc
                    End If
                Else
                    createrc = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & TableName & "'")
                    If Not createrc.Success Then
                        rc.Success = False
                        rc.ErrorContext = createrc.ErrorContext
                        Return rc
                    End If
                End If
                ' Signals that the table was recreated, which the sync pull methods pass on to the
                ' base proxy.
                rc.ReplyObject = False
            End If
            ' Reached both after a rebuild and when the table was already current, so later calls
            ' skip validation.
            LocalDatabase.ValidatedObjectList.Add(TableName & "")
        End If
        Return rc
    End Function
    ''' <summary>
    ''' Maps one reader row into a lookup model by column name, so any query that selects these six
    ''' columns can use it. Guid.Parse throws if a stored id is not valid Guid text. RecordDeleted
    ''' and the two sync timestamps are not read.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKDataPointEventModel
        Dim m As New LKDataPointEventModel
        m.DataPointEvent = Guid.Parse(CStr(sdr("DataPointEvent")))
        m.DataPoint = Guid.Parse(CStr(sdr("DataPoint")))
        m.DateTime = CDate(sdr("DateTime"))
        m.ContactID = Guid.Parse(CStr(sdr("ContactID")))
        m.DataValue = CInt(sdr("DataValue"))
        m.DataXML = CStr(sdr("DataXML"))
        Return m
    End Function
    ''' <summary>
    ''' Base select for all lookups; callers append their own where and order by clauses to this
    ''' string.
    ''' </summary>
    Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
        Dim TableName As String = "tblDataPointEvent"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If
        Return "Select * from " & TableName & ""
    End Function
    ''' <summary>
    ''' Remote paged list; the values are interpolated into the query string, so the Boolean is sent
    ''' as True or False. ConfigureAwait(False) lets the continuation run off the caller's
    ''' synchronization context.
    ''' </summary>
    Public Async Function GetDataPointEventListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DataPointEventModel))
        Dim parameters As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await MyBase.GetListAsync(Of DataPointEventModel)("DataPointEvent/GetDataPointEventListAsync", parameters, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Single-record fetch uses the bare entity route, with the Guid in its default hyphenated text
    ''' form.
    ''' </summary>
    Public Async Function GetDataPointEventAsync(ByVal DataPointEvent As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of DataPointEventModel))
        Dim parameters As String = $"DataPointEvent={DataPointEvent}"
        Return Await MyBase.GetAsync(Of DataPointEventModel)("DataPointEvent", parameters, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetDataPointEventByDataPointAsync(ByVal DataPoint As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DataPointEventModel))
        Dim parameters As String = $"DataPoint={DataPoint}"
        Return Await MyBase.GetListAsync(Of DataPointEventModel)("DataPointEvent/GetDataPointEventByDataPointAsync", parameters, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetDataPointEventByContactIDAsync(ByVal ContactID As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DataPointEventModel))
        Dim parameters As String = $"ContactID={ContactID}"
        Return Await MyBase.GetListAsync(Of DataPointEventModel)("DataPointEvent/GetDataPointEventByContactIDAsync", parameters, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Fetches only the XML payload for one event as a plain string object.
    ''' </summary>
    Public Async Function GetDataPointEventDataXMLAsync(ByVal DataPointEvent As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim parameters As String = "DataPointEvent=" & DataPointEvent.ToString
        Return Await MyBase.GetObjectAsync(Of String)("DataPointEvent/GetDataPointEventDataXMLAsync", parameters, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Change tracking is reset only after the server accepts the update, so a failed call leaves
    ''' the model marked as changed and it can be resent.
    ''' </summary>
    Public Async Function UpdateDataPointEventAsync(ByVal DataPointEventModel As DataPointEventModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim src = Await MyBase.UpdateAsync(Of DataPointEventModel)("DataPointEvent", DataPointEventModel, UseMaster).ConfigureAwait(False)
        If src.Success Then
            DataPointEventModel.AcceptAllChanges()
        End If
        Return src
    End Function
    ''' <summary>
    ''' Sends only added, modified or deleted models; unchanged ones are filtered out and keep their
    ''' state.
    ''' </summary>
    Public Async Function UpdateDataPointEventListAsync(ByVal DataPointEventModels As List(Of DataPointEventModel), Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        ' An empty input returns a fresh reply without calling the server. A non-empty input whose
        ' items are all unchanged still calls UpdateListAsync, with an empty list.
        If DataPointEventModels.Count > 0 Then
            Dim DataPointEventList = DataPointEventModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim src = Await MyBase.UpdateListAsync(Of DataPointEventModel)("DataPointEvent", DataPointEventList, UseMaster).ConfigureAwait(False)
            ' AcceptAllChanges runs only on the filtered models that were actually sent.
            If src.Success Then
                For Each m In DataPointEventList
                    m.AcceptAllChanges()
                Next
            End If
            Return src
        Else
            Return New ServerReplyContext
        End If
    End Function

    ''' <summary>
    ''' Validates the local table before asking the base proxy for records changed since
    ''' LastSyncDateTime, one page at a time. The validation flag is passed along, so the base call
    ''' is told whether the table was just rebuilt.
    ''' </summary>
    Public Async Function GetDataPointEventToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncDataPointEventModel))
        Dim pvrc = ValidateLocalTable(UseMasterDatabase)
        If pvrc.Success Then
            Return Await MyBase.GetToSyncAsync(Of syncDataPointEventModel)("DataPointEvent", pvrc.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim ModelList As New ServerLKModelListReplyContext(Of syncDataPointEventModel)
            ' Copies the validation error into the list reply instead of calling the base proxy.
            ModelList.SetError(pvrc.ErrorContext, "")
            Return ModelList
        End If
    End Function
    ''' <summary>
    ''' Single-record form of the list upsert below.
    ''' </summary>
    Public Async Function UpdateDataPointEventToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncDataPointEventModel As syncDataPointEventModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Return Await UpdateDataPointEventListToSyncAsync(RecordInSync, New List(Of syncDataPointEventModel) From {syncDataPointEventModel}, UseMasterDatabase)
    End Function
    ''' <summary>
    ''' Upserts sync models into the local table one at a time. When RecordInSync is True, the row
    ''' is stamped as synced now and ModifiedDateTime is cleared. When it is False, ModifiedDateTime
    ''' is set to now and LastSyncDateTime keeps the model's value, which marks the row as a pending
    ''' local change.
    ''' </summary>
    Public Async Function UpdateDataPointEventListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncDataPointEventModels As List(Of syncDataPointEventModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim pvrc = ValidateLocalTable(UseMasterDatabase)
        If Not pvrc.Success Then
            Return pvrc.ToServerReplyContext
        End If
        Dim TableName As String = "tblDataPointEvent"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If
        ' Check, update and insert commands are built once and reused for every model; only their
        ' parameters are rebuilt for each row.
        Dim CheckCommand As New SqliteCommand("Select [DataPointEvent] from " & TableName & " where DataPointEvent = @DataPointEvent", LocalDatabase.LocalDatabaseConnection)
        CheckCommand.CommandType = CommandType.Text
        ' The update leaves RecordDeleted alone, so a row already flagged deleted stays hidden
        ' from lookups after being overwritten.
        Dim UpdateCommand As New SqliteCommand("Update " & TableName & " Set [DataPointEvent] = @DataPointEvent,[DataPoint] = @DataPoint,[DateTime] = @DateTime,[ContactID] = @ContactID,[DataValue] = @DataValue,[DataXML] = @DataXML,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [DataPointEvent]= @DataPointEvent", LocalDatabase.LocalDatabaseConnection)
        UpdateCommand.CommandType = CommandType.Text
        ' New rows always start with RecordDeleted = 0.
        Dim InsertCommand As New SqliteCommand("Insert into " & TableName & "([DataPointEvent],[DataPoint],[DateTime],[ContactID],[DataValue],[DataXML],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@DataPointEvent,@DataPoint,@DateTime,@ContactID,@DataValue,@DataXML,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        InsertCommand.CommandType = CommandType.Text
        Dim rc As New ServerReplyContext
        Try
            ' There is no transaction, so rows written before a failure stay written.
            For Each m In syncDataPointEventModels
                Dim rowexists As Boolean = False
                ' On a database flagged as new, the existence query is skipped and every model is
                ' inserted.
                If LocalDatabase.IsNewDatabase Then
                    rowexists = False
                Else

                    ' Guids are compared as their ToString text, matching how they are written on
                    ' insert.
                    CheckCommand.Parameters.Clear()
                    CheckCommand.Parameters.AddWithValue("@DataPointEvent", m.DataPointEvent.ToString)
                    Try
                        Using sdr = Await CheckCommand.ExecuteReaderAsync()
                            ' Any returned row marks the record as present; the primary key allows
                            ' at most one.
                            While sdr.Read
                                rowexists = True
                            End While
                        End Using
                    Catch ex As Exception
                        rc.Success = False
                        rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CheckCommand)
                        ' A check failure returns at once. The Finally block still disposes all
                        ' three commands.
                        Return rc
                    End Try
                End If
                If rowexists Then
                    UpdateCommand.Parameters.Clear()
                    Try
                        UpdateCommand.Parameters.AddWithValue("@DataPointEvent", m.DataPointEvent.ToString)
                        UpdateCommand.Parameters.AddWithValue("@DataPoint", m.DataPoint.ToString)
                        ' Minute-precision text, so seconds are dropped; for example, a time of
                        ' 09:15:42 is stored as 09:15.
                        UpdateCommand.Parameters.AddWithValue("@DateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.DateTime))
                        UpdateCommand.Parameters.AddWithValue("@ContactID", m.ContactID.ToString)
                        UpdateCommand.Parameters.AddWithValue("@DataValue", m.DataValue)
                        UpdateCommand.Parameters.AddWithValue("@DataXML", m.DataXML)
                        If RecordInSync Then
                            ' DBNull writes SQL NULL, which clears ModifiedDateTime.
                            UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Now()))
                        Else
                            UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Now()))
                            UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.LastSyncDateTime))
                        End If
                        Await UpdateCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        rc.Success = False
                        rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
                        ' An update failure also returns immediately, with the failing command's
                        ' text attached for diagnosis.
                        Return rc
                    End Try
                Else
                    Try
                        InsertCommand.Parameters.Clear()
                        InsertCommand.Parameters.AddWithValue("@DataPointEvent", m.DataPointEvent.ToString)
                        InsertCommand.Parameters.AddWithValue("@DataPoint", m.DataPoint.ToString)
                        InsertCommand.Parameters.AddWithValue("@DateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.DateTime))
                        InsertCommand.Parameters.AddWithValue("@ContactID", m.ContactID.ToString)
                        InsertCommand.Parameters.AddWithValue("@DataValue", m.DataValue)
                        InsertCommand.Parameters.AddWithValue("@DataXML", m.DataXML)
                        If RecordInSync Then
                            InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Now()))
                        Else
                            InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Now()))
                            InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.LastSyncDateTime))
                        End If
                        Await InsertCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        rc.Success = False
                        rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCommand)
                        ' An insert failure leaves the loop instead of returning, and the method
                        ' then returns the failed reply; processing stops either way.
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            rc.Success = False
            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            ' Errors not caught by the inner blocks report the connection string instead of a
            ' command.
            rc.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Disposing here covers normal completion, the early returns and the outer catch
            ' alike.
            CheckCommand.Dispose()
            UpdateCommand.Dispose()
            InsertCommand.Dispose()
        End Try
        Return rc
    End Function
    ''' <summary>
    ''' With RecordInSync True, the row is physically deleted. With False, only RecordDeleted is
    ''' set, so the row stays in the table but every lookup filters it out. An id with no matching
    ''' row affects nothing and still reports success.
    ''' </summary>
    Public Async Function DeleteDataPointEventToSyncAsync(ByVal RecordInSync As Boolean, ByVal DataPointEvent As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim pvrc = ValidateLocalTable(UseMasterDatabase)
        If Not pvrc.Success Then
            Return pvrc.ToServerReplyContext
        End If
        Dim TableName As String = "tblDataPointEvent"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If
        Dim rc As New ServerReplyContext
        If RecordInSync Then
            ' Using disposes the command even when the Try block records an error.
            Dim DeleteCommand As New SqliteCommand("Delete from " & TableName & " where [DataPointEvent] = @DataPointEvent", LocalDatabase.LocalDatabaseConnection)
            Using DeleteCommand
                DeleteCommand.CommandType = CommandType.Text
                Try
                    DeleteCommand.Parameters.AddWithValue("@DataPointEvent", DataPointEvent.ToString)
                    Await DeleteCommand.ExecuteNonQueryAsync
                Catch ex As Exception
                    rc.Success = False
                    rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                End Try
            End Using
        Else
            Dim DeleteCommand As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [DataPointEvent] = @DataPointEvent", LocalDatabase.LocalDatabaseConnection)
            Using DeleteCommand
                DeleteCommand.CommandType = CommandType.Text
                Try
                    DeleteCommand.Parameters.AddWithValue("@DataPointEvent", DataPointEvent.ToString)
                    Await DeleteCommand.ExecuteNonQueryAsync
                Catch ex As Exception
                    rc.Success = False
                    rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                End Try
            End Using
        End If

        Return rc
    End Function
    ''' <summary>
    ''' Batch form of the delete: the Guids are joined into one quoted, comma-separated list for a
    ''' single IN clause. For example, two ids produce 'id1','id2'. Guid.ToString yields only hex
    ''' digits and hyphens.
    ''' </summary>
    Public Async Function DeleteDataPointEventListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncDataPointEventGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim pvrc = ValidateLocalTable(UseMasterDatabase)
        If Not pvrc.Success Then
            Return pvrc.ToServerReplyContext
        End If
        Dim TableName As String = "tblDataPointEvent"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If
        Dim deletelist As String = ""
        For Each g In syncDataPointEventGuids
            ' The comma is added before every item except the first, so the list has no trailing
            ' comma.
            If deletelist <> "" Then
                deletelist = deletelist & ","
            End If
            deletelist = deletelist & "'" & g.ToString & "'"
        Next
        Dim rc As New ServerReplyContext
            ' Same choice as the single delete: a physical delete when in sync, otherwise the
            ' RecordDeleted flag.
            If RecordInSync Then
                Dim DeleteCommand As New SqliteCommand("Delete from " & TableName & " where [DataPointEvent] In (" & deletelist & ")", LocalDatabase.LocalDatabaseConnection)
                Using DeleteCommand
                    DeleteCommand.CommandType = CommandType.Text
                    Try
                        Await DeleteCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        rc.Success = False
                        rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                    End Try
                End Using
            Else
                Dim DeleteCommand As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [DataPointEvent] In (" & deletelist & ")", LocalDatabase.LocalDatabaseConnection)
                Using DeleteCommand
                    DeleteCommand.CommandType = CommandType.Text
                    Try
                        Await DeleteCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        rc.Success = False
                        rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                    End Try
                End Using

            End If
        Return rc
    End Function
    ''' <summary>
    ''' Reads lookup models from the local table, hiding rows with RecordDeleted set. The optional
    ''' Predicate is raw SQL placed into the where clause.
    ''' </summary>
    Public Async Function DataPointEventLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKDataPointEventModel))
        Dim ModelList As New ServerLKModelListReplyContext(Of LKDataPointEventModel)
        Dim pvrc = ValidateLocalTable(UseMasterDatabase)
        ' The table name is needed here to qualify the RecordDeleted and DataPoint columns in the
        ' appended clauses.
        Dim TableName As String = "tblDataPointEvent"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        If pvrc.Success Then
            Dim sql As New StringBuilder
            ' GetLookupListSortOrder's text is appended verbatim, so it must carry its own "order
            ' by"; an empty result falls back to ordering by DataPoint.
            Dim orderby As String = GetLookupListSortOrder()
            If orderby = "" Then
                orderby = "order by " & TableName & ".DataPoint"
            End If
            sql.Append(LookupSQL(UseMasterDatabase))
            If Predicate = "" Then
                sql.Append(" where " & TableName & ".RecordDeleted = 0 " & orderby & "")
            Else
                ' The predicate is wrapped in parentheses so an OR inside it cannot bypass the
                ' deleted filter. For example, "A or B" becomes where (A or B) and RecordDeleted =
                ' 0.
                sql.Append(" where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & orderby & "")
            End If

            Dim cmd As New SqliteCommand(sql.ToString, LocalDatabase.LocalDatabaseConnection)
            Using cmd
                Try
                    cmd.CommandType = CommandType.Text
                    Using rdr = Await cmd.ExecuteReaderAsync
                        While rdr.Read
                            ' Each row is mapped by the shared ReadLookup, so a row holding an
                            ' invalid Guid string raises an exception that lands in the catch
                            ' below.
                            ModelList.ModelList.Add(ReadLookup(rdr))
                        End While
                    End Using
                    Return ModelList
                Catch ex As Exception
                    ' On failure the reply holds any models read before the error, with Success
                    ' set to False.
                    ModelList.Success = False
                    ModelList.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ModelList.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return ModelList
                End Try
            End Using
        Else
            ModelList.Success = False
            ModelList.ErrorContext = pvrc.ErrorContext
            Return ModelList
        End If

    End Function
    ''' <summary>
    ''' Fetches one non-deleted record by id. The Guid text is formatted into the query and compared
    ''' as text with the stored ToString value.
    ''' </summary>
    Public Async Function DataPointEventLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKDataPointEventModel))
        Dim pvrc = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblDataPointEvent"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If
        If pvrc.Success Then
            Dim ModelItem As New ServerLKModelReplyContext(Of LKDataPointEventModel)
            Dim cmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where DataPointEvent = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Using cmd
                Try
                    cmd.CommandType = CommandType.Text
                    Using rdr = Await cmd.ExecuteReaderAsync
                        ' The loop keeps the last row read; since the id is the primary key there
                        ' is at most one. When nothing matches, Model is left as the reply context
                        ' constructed it.
                        While rdr.Read
                            ModelItem.Model = ReadLookup(rdr)
                        End While
                    End Using
                    Return ModelItem
                Catch ex As Exception
                    ModelItem.Success = False
                    ModelItem.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ModelItem.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return ModelItem
                End Try
            End Using
        Else
            ' Validation failure yields a failed reply carrying the validation error.
            Return New ServerLKModelReplyContext(Of LKDataPointEventModel) With {.Success = False, .ErrorContext = pvrc.ErrorContext}
        End If
    End Function

    ''' <summary>
    ''' Lists the non-deleted events for one DataPoint, using the same ordering rule as the general
    ''' lookup.
    ''' </summary>
    Public Async Function DataPointEventLookupByDataPointAsync(ByVal DataPoint As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDataPointEventModel))
        Dim ModelList As New ServerModelListReplyContext(Of LKDataPointEventModel)
        Dim pvrc = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblDataPointEvent"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        If pvrc.Success Then
            Dim sql As New StringBuilder
            Dim orderby As String = GetLookupListSortOrder()
            If orderby = "" Then
                orderby = "order by " & TableName & ".DataPoint"
            End If
            sql.Append(LookupSQL(UseMasterDatabase))
            ' The {0} placeholder is filled by String.Format, which renders the Guid in default
            ' hyphenated form, matching the stored text for an exact match.
            sql.Append(" where " & TableName & ".DataPoint = '{0}' and " & TableName & ".RecordDeleted=0 " & orderby & "")
            ' The whole statement, including the order by text, passes through String.Format.
            Dim cmd As New SqliteCommand(String.Format(sql.ToString, DataPoint), LocalDatabase.LocalDatabaseConnection)
            Using cmd
                Try
                    cmd.CommandType = CommandType.Text
                    Using rdr = Await cmd.ExecuteReaderAsync
                        While rdr.Read
                            ModelList.ModelList.Add(ReadLookup(rdr))
                        End While
                    End Using
                    Return ModelList
                Catch ex As Exception
                    ModelList.Success = False
                    ModelList.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ModelList.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return ModelList
                End Try
            End Using
        Else
            ModelList.Success = False
            ModelList.ErrorContext = pvrc.ErrorContext
            Return ModelList
        End If

    End Function

    ''' <summary>
    ''' Lists the non-deleted events for one ContactID. Like the other lookups, it defaults to
    ''' ordering by DataPoint, not by contact.
    ''' </summary>
    Public Async Function DataPointEventLookupByContactIDAsync(ByVal ContactID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDataPointEventModel))
        Dim ModelList As New ServerModelListReplyContext(Of LKDataPointEventModel)
        Dim pvrc = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblDataPointEvent"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        If pvrc.Success Then
            Dim sql As New StringBuilder
            Dim orderby As String = GetLookupListSortOrder()
            If orderby = "" Then
                orderby = "order by " & TableName & ".DataPoint"
            End If
            sql.Append(LookupSQL(UseMasterDatabase))
            ' The ContactID Guid fills {0} in the same default text form used when rows are
            ' written.
            sql.Append(" where " & TableName & ".ContactID = '{0}' and " & TableName & ".RecordDeleted=0 " & orderby & "")
            Dim cmd As New SqliteCommand(String.Format(sql.ToString, ContactID), LocalDatabase.LocalDatabaseConnection)
            Using cmd
                Try
                    cmd.CommandType = CommandType.Text
                    Using rdr = Await cmd.ExecuteReaderAsync
                        While rdr.Read
                            ModelList.ModelList.Add(ReadLookup(rdr))
                        End While
                    End Using
                    Return ModelList
                Catch ex As Exception
                    ModelList.Success = False
                    ModelList.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ModelList.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return ModelList
                End Try
            End Using
        Else
            ModelList.Success = False
            ModelList.ErrorContext = pvrc.ErrorContext
            Return ModelList
        End If

    End Function

    ''' <summary>
    ''' Variant of the sync pull that also passes a ContactID and Guid.Empty as the final argument
    ''' to GetAPPToSyncAsync. The local table is validated first, and its rebuilt flag is forwarded
    ''' as in GetDataPointEventToSyncAsync.
    ''' </summary>
    Public Async Function GetDataPointEventAPPToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, ByVal ContactID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncDataPointEventModel))
        Dim pvrc = ValidateLocalTable(UseMasterDatabase)
        If pvrc.Success Then
            Return Await MyBase.GetAPPToSyncAsync(Of syncDataPointEventModel)("DataPointEvent", pvrc.ReplyObject, LastSyncDateTime, Offset, Take, ContactID, UseMasterDatabase, Guid.Empty).ConfigureAwait(False)
        Else
            Dim ModelList As New ServerLKModelListReplyContext(Of syncDataPointEventModel)
            ' Validation errors are returned in the list reply and no base call is made.
            ModelList.SetError(pvrc.ErrorContext, "")
            Return ModelList
        End If
    End Function
End Class
