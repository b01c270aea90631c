' Keeps a local SQLite copy of assessment records, in tblAssessment or, when the master flag is
' set, tblAssessmentMaster. It also forwards reads and updates to a remote service through the
' inherited GetListAsync, GetAsync, UpdateAsync and GetToSyncAsync helpers. ValidateLocalTable is
' the gate: each sync, delete and lookup method calls it first and stops with its error if it
' fails. Sync writes upsert rows by the Assessment key, deletes either remove rows or set
' RecordDeleted, and both lookup methods read only rows with RecordDeleted = 0. LookupSQL and
' ReadLookup are shared by the lookup methods to build the query and map each row.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models
Imports System.Text

''' <summary>
''' Each instance works against the inherited LocalDatabase connection. The same methods serve both
''' the normal and the master table, chosen per call by an optional flag that defaults to the normal
''' table.
''' </summary>
Public Class AssessmentProxy
    Inherits TortenixBaseProxy

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Stores the key in the inherited APIKey property; the parameterless constructor leaves it
    ''' unset.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub


    ''' <summary>
    ''' Makes sure the local table exists at schema version 2 before any local read or write. On any
    ''' failing step it returns Success = False with that step's error. ReplyObject is True when the
    ''' table was already valid or already cached, and False when it was just rebuilt empty. For
    ''' example, a recorded version of 1 with the table present drops the table, recreates it,
    ''' updates tblSyncTables to 2 and returns False.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim ReturnResult As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        ' Changing this number makes each local copy be dropped and rebuilt on its next uncached
        ' validation, so it must move together with the CREATE TABLE text below.
        Dim RequiredVersionNumber As Integer = 2
        Dim TableName As String = "tblAssessment"

        If UseMasterDatabase = True Then
            TableName = "tblAssessmentMaster"
        End If

        ' The cached list makes validation run once per table name; later calls skip every query
        ' and return the initial True.
        If LocalDatabase.ValidatedObjectList.Contains(TableName) = False Then

            ' The version is read from the tblSyncTables bookkeeping that the insert and update
            ' below maintain; -1 is handled there as having no row yet.
            Dim LocalObjectVersionResponse = LocalDatabase.GetLocalObjectVersionNo(TableName)
            If LocalObjectVersionResponse.Success = False Then
                ReturnResult = LocalObjectVersionResponse.AsServerObjectReplyContext(False)
                Return ReturnResult
            End If

            Dim LocalObjectExistsResponse = LocalDatabase.TableExists(TableName)
            If LocalObjectExistsResponse.Success = False Then
                Return LocalObjectExistsResponse
            End If

            Dim LocalObjectVersionNumber As Integer = LocalObjectVersionResponse.ReplyObject
            Dim LocalObjectExists As Boolean = LocalObjectExistsResponse.ReplyObject

            ' A missing table, or any version other than 2, triggers a rebuild; a matching version
            ' with the table present skips straight to caching.
            If LocalObjectVersionNumber <> RequiredVersionNumber OrElse LocalObjectExists = False Then

                ' The old table is dropped only if it exists, so a first run goes straight to
                ' CREATE; any rows the old table held are lost.
                If LocalObjectExists = True Then
                    Dim DropResponse = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
                    If DropResponse.Success = False Then
                        ReturnResult.Success = False
                        ReturnResult.ErrorContext = DropResponse.ErrorContext
                        Return ReturnResult
                    End If
                End If

                Dim LocalTableSQL As New StringBuilder
                LocalTableSQL.AppendLine("CREATE TABLE " & TableName & "(")
                ' Assessment holds the GUID as text and is the primary key, so each GUID appears
                ' at most once; the sync upsert and all lookups match on this column.
                LocalTableSQL.AppendLine("  [Assessment] [text]  Not NULL Primary Key, ")
                LocalTableSQL.AppendLine("  [AssessmentCode] [nvarchar]  Not NULL, ")
                LocalTableSQL.AppendLine("  [Position] [int]  Not NULL, ")
                LocalTableSQL.AppendLine("  [AssessmentValue] [smallint]  Not NULL, ")
                LocalTableSQL.AppendLine("  [NQEQUIV] [smallint]  Not NULL, ")
                LocalTableSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
                LocalTableSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                LocalTableSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                LocalTableSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim CreateResponse = LocalDatabase.ExecuteLocalSQL(LocalTableSQL.ToString)
                If CreateResponse.Success = False Then
                    ReturnResult.Success = False
                    ReturnResult.ErrorContext = CreateResponse.ErrorContext
                    Return ReturnResult
                End If

                ' -1 is treated as no bookkeeping row yet, so one is inserted; any other value
                ' means a row exists and it is updated to the new version.
                If LocalObjectVersionNumber = -1 Then
                    CreateResponse = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "'," & RequiredVersionNumber & ")")
                    If CreateResponse.Success = False Then
                        ReturnResult.Success = False
                        ReturnResult.ErrorContext = CreateResponse.ErrorContext
                        Return ReturnResult
                    End If
                Else
                    CreateResponse = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & RequiredVersionNumber & " where TableName = '" & TableName & "'")
                    If CreateResponse.Success = False Then
                        ReturnResult.Success = False
                        ReturnResult.ErrorContext = CreateResponse.ErrorContext
                        Return ReturnResult
                    End If
                End If
                ' False tells callers the table was just rebuilt and holds no rows;
                ' GetAssessmentToSyncAsync passes this flag on to the base helper.
                ReturnResult.ReplyObject = False
            End If

            ' Reached only after a successful check or rebuild, since every failure above returns
            ' first, so a table that failed is checked again on the next call.
            LocalDatabase.ValidatedObjectList.Add(TableName & "")

        End If
        Return ReturnResult
    End Function

    ''' <summary>
    ''' Maps the current reader row to a lookup model. The reader must be positioned on a row from a
    ''' query returning these six columns, such as LookupSQL's. Assessment is stored as text, so it
    ''' is parsed back to a Guid and throws if the text is not a valid GUID. RecordDeleted and the
    ''' two date columns are not read.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKAssessmentModel
        Dim ReturnValue As New LKAssessmentModel With {
            .Assessment = Guid.Parse(sdr("Assessment")),
            .AssessmentCode = sdr("AssessmentCode"),
            .Position = sdr("Position"),
            .AssessmentValue = sdr("AssessmentValue"),
            .NQEQUIV = sdr("NQEQUIV"),
            .Archive = sdr("Archive")
        }
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Returns only the select with no clause, so callers append their own where and order text;
    ''' the master flag gives Select * from tblAssessmentMaster.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim TableName As String = "tblAssessment"
        If UseMasterDatabase Then TableName &= "Master"
        Return "Select * from " & TableName & ""

    End Function

    ''' <summary>
    ''' Server-side paging with no local table access. The query string is built from the arguments;
    ''' for example True, 0, 50 gives IncludeArchive=True&amp;Offset=0&amp;Take=50.
    ''' </summary>
    Public Async Function GetAssessmentListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AssessmentModel))
        Dim Parameters As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of AssessmentModel)("Assessment/GetAssessmentListAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Fetches one record by GUID from the service; the GUID is formatted in its default hyphenated
    ''' form.
    ''' </summary>
    Public Async Function GetAssessmentAsync(Assessment As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of AssessmentModel))
        Dim Parameters As String = String.Format("Assessment={0}", Assessment)
        Return Await GetAsync(Of AssessmentModel)("Assessment", Parameters, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' AcceptAllChanges is called only when the service reports success; on failure the model is
    ''' returned to the caller untouched by this method.
    ''' </summary>
    Public Async Function UpdateAssessmentAsync(AssessmentModel As AssessmentModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim ReturnResult As ServerReplyContext = Await UpdateAsync(Of AssessmentModel)("Assessment", AssessmentModel, UseMaster).ConfigureAwait(False)
        If ReturnResult.Success Then AssessmentModel.AcceptAllChanges()
        Return ReturnResult
    End Function

    ''' <summary>
    ''' Validates the local table first so the base helper receives ValidateLocalTable's
    ''' valid-or-rebuilt flag as its second argument. On validation failure no remote call is made,
    ''' and the validation error is copied into an empty list result.
    ''' </summary>
    Public Async Function GetAssessmentToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncAssessmentModel))
        Dim ValidateResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If ValidateResult.Success Then
            Return Await GetToSyncAsync(Of syncAssessmentModel)("Assessment", ValidateResult.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim ReturnResult As New ServerLKModelListReplyContext(Of syncAssessmentModel)
            ReturnResult.SetError(ValidateResult.ErrorContext, "")
            Return ReturnResult
        End If
    End Function

    ''' <summary>
    ''' Wraps one model in a single-item list so single and batch sync writes share one code path
    ''' and one result shape.
    ''' </summary>
    Public Async Function UpdateAssessmentToSyncAsync(RecordInSync As Boolean, syncAssessmentModel As syncAssessmentModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Return Await UpdateAssessmentListToSyncAsync(RecordInSync, New List(Of syncAssessmentModel) From {syncAssessmentModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Writes a batch of server records into the local table, updating rows whose Assessment key
    ''' already exists and inserting the rest. RecordInSync decides the timestamps. True clears
    ''' ModifiedDateTime and stamps LastSyncDateTime with now; False stamps ModifiedDateTime with
    ''' now and keeps the item's own LastSyncDateTime. Items are handled in list order with no
    ''' transaction, so a failure partway leaves earlier items written.
    ''' </summary>
    Public Async Function UpdateAssessmentListToSyncAsync(RecordInSync As Boolean, syncAssessmentModels As List(Of syncAssessmentModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValidateResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If ValidateResult.Success = False Then
            Return ValidateResult.ToServerReplyContext
        End If

        Dim TableName As String = "tblAssessment"
        If UseMasterDatabase Then TableName &= "Master"

        ' The three commands are built once and reused for every item; each use clears and re-adds
        ' its parameters so no value carries over from the previous item.
        Dim SelectCommand As New SqliteCommand("Select [Assessment] from " & TableName & " where Assessment = @Assessment", LocalDatabase.LocalDatabaseConnection)
        SelectCommand.CommandType = CommandType.Text
        Dim UpdateCommand As New SqliteCommand("Update " & TableName & " Set [Assessment] = @Assessment,[AssessmentCode] = @AssessmentCode,[Position] = @Position,[AssessmentValue] = @AssessmentValue,[NQEQUIV] = @NQEQUIV,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [Assessment]= @Assessment", LocalDatabase.LocalDatabaseConnection)
        UpdateCommand.CommandType = CommandType.Text
        Dim InsertCommand As New SqliteCommand("Insert into " & TableName & "([Assessment],[AssessmentCode],[Position],[AssessmentValue],[NQEQUIV],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@Assessment,@AssessmentCode,@Position,@AssessmentValue,@NQEQUIV,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        InsertCommand.CommandType = CommandType.Text

        Dim ReturnResult As New ServerReplyContext

        Try
            For Each Item As syncAssessmentModel In syncAssessmentModels
                Dim RecordExists As Boolean = False

                ' A new database is taken to hold no rows, so the existence query is skipped and
                ' every item goes to the insert branch.
                If LocalDatabase.IsNewDatabase Then
                    RecordExists = False
                Else
                    SelectCommand.Parameters.Clear()
                    SelectCommand.Parameters.AddWithValue("@Assessment", Item.Assessment.ToString)
                    Try
                        ' Any returned row means the key exists; because Assessment is the primary
                        ' key there is at most one.
                        Using sdr As SqliteDataReader = Await SelectCommand.ExecuteReaderAsync
                            While sdr.Read
                                RecordExists = True
                            End While
                        End Using
                    Catch ex As Exception
                        ReturnResult.Success = False
                        ReturnResult.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                        ReturnResult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SelectCommand)
                        ' Returning from inside the Try still runs the outer Finally, so the three
                        ' commands are disposed on this path too.
                        Return ReturnResult
                    End Try
                End If

                ' The update text does not set RecordDeleted, so an existing row keeps its current
                ' deleted flag when fresh data arrives.
                If RecordExists Then
                    UpdateCommand.Parameters.Clear()
                    Try
                        UpdateCommand.Parameters.AddWithValue("@Assessment", Item.Assessment.ToString)
                        UpdateCommand.Parameters.AddWithValue("@AssessmentCode", Item.AssessmentCode)
                        UpdateCommand.Parameters.AddWithValue("@Position", Item.Position)
                        UpdateCommand.Parameters.AddWithValue("@AssessmentValue", Item.AssessmentValue)
                        UpdateCommand.Parameters.AddWithValue("@NQEQUIV", Item.NQEQUIV)
                        UpdateCommand.Parameters.AddWithValue("@Archive", Item.Archive)
                        If RecordInSync Then
                            UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            ' Timestamps are stored as text in yyyy-MM-dd HH:mm form, so seconds
                            ' are dropped; a time of 14:05:40 is stored as 14:05.
                            UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            ' Here the row gets a non-null ModifiedDateTime and the item's own
                            ' sync time, unlike the in-sync branch, which clears ModifiedDateTime.
                            UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Item.LastSyncDateTime))
                        End If
                        Await UpdateCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ReturnResult.Success = False
                        ReturnResult.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                        ReturnResult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
                        Return ReturnResult
                    End Try
                Else
                    Try
                        ' New rows always start with RecordDeleted = 0, fixed in the insert text
                        ' rather than taken from the item.
                        InsertCommand.Parameters.Clear()
                        InsertCommand.Parameters.AddWithValue("@Assessment", Item.Assessment.ToString)
                        InsertCommand.Parameters.AddWithValue("@AssessmentCode", Item.AssessmentCode)
                        InsertCommand.Parameters.AddWithValue("@Position", Item.Position)
                        InsertCommand.Parameters.AddWithValue("@AssessmentValue", Item.AssessmentValue)
                        InsertCommand.Parameters.AddWithValue("@NQEQUIV", Item.NQEQUIV)
                        InsertCommand.Parameters.AddWithValue("@Archive", Item.Archive)
                        If RecordInSync Then
                            InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Item.LastSyncDateTime))
                        End If
                        Await InsertCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ReturnResult.Success = False
                        ReturnResult.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                        ReturnResult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCommand)
                        ' An insert failure leaves the loop instead of returning, with the same
                        ' outcome: later items are skipped and the error result is returned after
                        ' the commands are disposed.
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            ' Failures outside the per-command handlers land here and record the connection string
            ' instead of a command dump.
            ReturnResult.Success = False
            ReturnResult.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
            ReturnResult.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            SelectCommand.Dispose()
            UpdateCommand.Dispose()
            InsertCommand.Dispose()
        End Try

        Return ReturnResult
    End Function

    ''' <summary>
    ''' Removes one record locally. RecordInSync True deletes the row outright; False only sets
    ''' RecordDeleted = 1, so the row stays in the table but both lookup methods skip it. A GUID
    ''' with no matching row changes nothing and raises no error.
    ''' </summary>
    Public Async Function DeleteAssessmentToSyncAsync(RecordInSync As Boolean, Assessment As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValidateResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If ValidateResult.Success = False Then
            Return ValidateResult.ToServerReplyContext
        End If

        Dim TableName As String = "tblAssessment"
        If UseMasterDatabase Then TableName &= "Master"

        Dim ReturnResult As New ServerReplyContext

        ' Here the flag chooses hard versus soft delete, whereas in the sync write it chooses the
        ' timestamps.
        If RecordInSync Then
            Using cmd As New SqliteCommand("Delete from " & TableName & " where [Assessment] = @Assessment", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    cmd.Parameters.AddWithValue("@Assessment", Assessment.ToString)
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    ReturnResult.Success = False
                    ReturnResult.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReturnResult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            Using cmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [Assessment] = @Assessment", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    cmd.Parameters.AddWithValue("@Assessment", Assessment.ToString)
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    ReturnResult.Success = False
                    ReturnResult.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReturnResult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End If

        Return ReturnResult
    End Function

    ''' <summary>
    ''' Batch form of DeleteAssessmentToSyncAsync, applying the same hard or soft delete to every
    ''' GUID in one statement.
    ''' </summary>
    Public Async Function DeleteAssessmentListToSyncAsync(RecordInSync As Boolean, syncAssessmentGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValidateResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If ValidateResult.Success = False Then
            Return ValidateResult.ToServerReplyContext
        End If

        Dim TableName As String = "tblAssessment"
        If UseMasterDatabase Then TableName &= "Master"

        ' Builds a quoted, comma-separated list for the IN clause, so two GUIDs give
        ' 'guid1','guid2'. Each item comes from Guid.ToString, so it is a fixed-format hyphenated
        ' string matching how the sync write stores the key.
        Dim AssessmentList As String = ""
        For Each AssessmentGuid As Guid In syncAssessmentGuids
            If AssessmentList <> "" Then AssessmentList &= ","
            AssessmentList = AssessmentList & "'" & AssessmentGuid.ToString & "'"
        Next

        Dim ReturnResult As New ServerReplyContext

        If RecordInSync Then
            Using cmd As New SqliteCommand("Delete from " & TableName & " where [Assessment] In (" & AssessmentList & ")", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    ReturnResult.Success = False
                    ReturnResult.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReturnResult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            Using cmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [Assessment] In (" & AssessmentList & ")", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    ReturnResult.Success = False
                    ReturnResult.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReturnResult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End If

        Return ReturnResult
    End Function

    ''' <summary>
    ''' Returns all non-deleted rows as lookup models, optionally narrowed by Predicate, which is
    ''' raw SQL text placed inside the where clause. The sort comes from the inherited
    ''' GetLookupListSortOrder and falls back to AssessmentCode when that returns an empty string.
    ''' </summary>
    Public Async Function AssessmentLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKAssessmentModel))
        Dim ReturnResult As New ServerLKModelListReplyContext(Of LKAssessmentModel)
        Dim ValidateResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblAssessment"
        If UseMasterDatabase Then TableName &= "Master"

        If ValidateResult.Success Then
            Dim sql As String = ""
            Dim SortOrder As String = GetLookupListSortOrder()
            If SortOrder = "" Then SortOrder = "order by " & TableName & ".AssessmentCode"
            sql = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                sql = sql & " where " & TableName & ".RecordDeleted = 0 " & SortOrder
            Else
                ' The predicate is wrapped in parentheses so an OR inside it cannot escape the
                ' RecordDeleted filter. For example, Archive = 0 gives Select * from tblAssessment
                ' where (Archive = 0) and tblAssessment.RecordDeleted = 0 order by
                ' tblAssessment.AssessmentCode.
                sql = sql & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
            End If

            Using cmd As New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            ' Each row goes through ReadLookup, so a row whose Assessment text is
                            ' not a GUID throws and is reported by the catch below with the
                            ' command text.
                            ReturnResult.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    Return ReturnResult
                Catch ex As Exception
                    ReturnResult.Success = False
                    ReturnResult.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReturnResult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return ReturnResult
                End Try
            End Using
        Else
            ' Validation errors are copied across, and the model list is returned as it was
            ' created.
            ReturnResult.Success = False
            ReturnResult.ErrorContext = ValidateResult.ErrorContext
            Return ReturnResult
        End If
    End Function

    ''' <summary>
    ''' Reads one non-deleted record by GUID. If no row matches, Model is never assigned by this
    ''' method, and a missing or soft-deleted record is not reported as an error.
    ''' </summary>
    Public Async Function AssessmentLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKAssessmentModel))
        Dim ValidateResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If ValidateResult.Success = False Then
            Dim ErrorResult As New ServerLKModelReplyContext(Of LKAssessmentModel)
            ErrorResult.Success = False
            ErrorResult.ErrorContext = ValidateResult.ErrorContext
            Return ErrorResult
        End If

        Dim TableName As String = "tblAssessment"
        If UseMasterDatabase Then TableName &= "Master"

        Dim ReturnResult As New ServerLKModelReplyContext(Of LKAssessmentModel)

        ' The GUID is written into the SQL text in its hyphenated form, matching how the sync
        ' methods store it with ToString.
        Using cmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where Assessment = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                    ' The loop keeps the last row read; the primary key allows at most one.
                    While sdr.Read
                        ReturnResult.Model = ReadLookup(sdr)
                    End While
                End Using
                Return ReturnResult
            Catch ex As Exception
                ReturnResult.Success = False
                ReturnResult.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                ReturnResult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                Return ReturnResult
            End Try
        End Using
    End Function

End Class
