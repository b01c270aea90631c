' Stores journal records in a local SQLite table and forwards model requests to a remote service
' through inherited base-proxy methods. Every local method picks its table from UseMasterDatabase:
' "tblDLJournal", or "tblDLJournalMaster" when the flag is set. So one instance always works
' against a single table. ValidateLocalTable creates the table, or drops and rebuilds it when its
' recorded version differs from the expected one. The sync methods upsert rows and mark each one
' as pending or synced through ModifiedDateTime and LastSyncDateTime. Deletes either remove rows
' or set RecordDeleted, which every lookup built by DLJournalLookupAsync filters out.
Imports System.Linq.Expressions
Imports System.Runtime.CompilerServices
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
''' <summary>
''' Proxy for journal records that works both on the local SQLite store and on the remote
''' "DLJournal" resource of the base proxy.
''' </summary>
Public Class DLJournalProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves UseMasterDatabase, UseUnauthorisedAPIService and APIKey at whatever the base class
    ''' gives them.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Sets all three connection settings. Here UseUnauthorisedAPIService defaults to True, unlike
    ''' the UseMaster-only overload below, where it defaults to False.
    ''' </summary>
    Public Sub New(ByVal [APIKey] As String, Optional ByVal [UseMaster] As Boolean = False, Optional ByVal [UseUnauthorisedAPIService] As Boolean = True)
        Me.UseUnauthorisedAPIService = [UseUnauthorisedAPIService]
        Me.UseMasterDatabase = [UseMaster]
        Me.APIKey = [APIKey]
    End Sub

    ''' <summary>
    ''' No API key is set here. UseUnauthorisedAPIService defaults to False, the opposite of the
    ''' overload above.
    ''' </summary>
    Public Sub New(ByVal [UseMaster] As Boolean, Optional ByVal [UseUnauthorisedAPIService] As Boolean = False)
        Me.UseUnauthorisedAPIService = [UseUnauthorisedAPIService]
        Me.UseMasterDatabase = [UseMaster]
    End Sub

    ''' <summary>
    ''' ReplyObject stays True when the table already existed at the expected version. It becomes
    ''' False once the table has been created or rebuilt. Any failure sets Success to False and
    ''' returns at once. Example: with a recorded version of 0 and an existing table, the table is
    ''' dropped, the statements from GetCreateSQLite run, and the reply is Success with ReplyObject
    ''' False.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim objectReply As New ServerObjectReplyContext(Of Boolean) With {
            .ReplyObject = True
        }
        Dim tableName As String = "tblDLJournal"
        If (Me.UseMasterDatabase) Then
            tableName = tableName & "Master"
        End If
        Using database As New DatabaseConnection
            ' Raise this whenever the schema from DLJournalModel.GetCreateSQLite changes; the next
            ' call will then drop and recreate the local table, losing its rows.
            Dim expectedVersion As Integer = 1
            Dim versionNumber = LocalDatabase.GetLocalObjectVersionNo(tableName, database.Connection)
            ' A failed version read ends the check before any table change is attempted. The reply
            ' is converted to a Boolean reply carrying False.
            If versionNumber.Success = False Then
                Return versionNumber.AsServerObjectReplyContext(False)
            End If

            Dim tableExists = LocalDatabase.TableExists(tableName, database.Connection)
            If tableExists.Success = False Then
                Return tableExists
            End If
            ' Rebuilds when the version differs or the table is missing. A correct version with no
            ' table still leads to creation.
            If (versionNumber.ReplyObject <> expectedVersion OrElse tableExists.ReplyObject = False) Then
                'Create Table
                If tableExists.ReplyObject Then
                    'Drop the existing table
                    Dim dropTable = LocalDatabase.ExecuteLocalSQL("Drop table " & tableName & "", database.Connection)
                    If dropTable.Success = False Then
                        objectReply.Success = False
                        objectReply.ErrorContext = dropTable.ErrorContext
                        Return objectReply
                    End If
                End If
                ' The model may return several statements, such as a table plus its indexes. Each
                ' runs in order, and the first failure stops the rest.
                Dim createStatement As List(Of String) = Models.DLJournalModel.GetCreateSQLite(Me.UseMasterDatabase)
                For Each statement As String In createStatement
                    'Implicit trust in this SQL
                    Dim createTable = LocalDatabase.ExecuteLocalSQL(statement, database.Connection)
                    If createTable.Success = False Then
                        objectReply.Success = False
                        objectReply.ErrorContext = createTable.ErrorContext
                        Return objectReply
                    End If
                Next
                ' False tells the caller the table is new and empty, so it holds no previously
                ' stored rows.
                objectReply.ReplyObject = False
            End If

        End Using

        Return objectReply
    End Function

    ''' <summary>
    ''' Maps one reader row to a lookup model by column name. TransID, Debtor and InvoiceTransID go
    ''' through Guid.Parse, so those columns must hold GUID text; a NULL or malformed value throws.
    ''' AcademicYear and AcademicYearTerm go through ReadSQLiteNullable and may be NULL.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKDLJournalModel
        Return New LKDLJournalModel With {
            .TransID = Guid.Parse(sdr("TransID")),
            .TransNo = sdr("TransNo"),
            .TransDate = sdr("TransDate"),
            .Debtor = Guid.Parse(sdr("Debtor")),
            .TransValue = sdr("TransValue"),
            .Narrative = sdr("Narrative"),
            .AcademicYear = Core.CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("AcademicYear"), "Guid"),
            .AcademicYearTerm = Core.CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("AcademicYearTerm"), "Guid"),
            .InvoiceTransID = Guid.Parse(sdr("InvoiceTransID"))
        }
    End Function

    ''' <summary>
    ''' Returns the bare select with no where or order clause. DLJournalLookupAsync appends both, so
    ''' anything added here must still accept a trailing " where ...".
    ''' </summary>
    Public Function LookupSQL() As String
        Dim tableName As String = "tblDLJournal"
        If (Me.UseMasterDatabase) Then
            tableName = tableName & "Master"
        End If
        Return "Select * from " & tableName & ""
    End Function

    ''' <summary>
    ''' An empty list returns a default reply without contacting the server. Otherwise only added,
    ''' modified or deleted models are sent. If none of them changed, the update call still goes out
    ''' with an empty list.
    ''' </summary>
    Public Async Function UpdateDLJournalModelListAsync(ByVal DLJournalModels As List(Of DLJournalModel)) As Task(Of ServerReplyContext)

        If (DLJournalModels.Count > 0) Then

            Dim updateModels As List(Of DLJournalModel) = DLJournalModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList
            Dim reply As ServerReplyContext = Await Me.UpdateModelListAsync("DLJournal", updateModels).ConfigureAwait(False)
            ' Change tracking is reset only after the server accepts the batch, so a failed save
            ' leaves every model dirty and a retry resends the same set.
            If reply.Success Then
                For Each model As DLJournalModel In updateModels
                    model.AcceptAllChanges()
                Next
            End If
            Return reply
        End If
        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Passes the sync window (LastSyncDateTime, Offset, Take), customer, owner and split mode
    ''' straight to the base GetToSyncAsync for the "DLJournal" resource.
    ''' </summary>
    Public Async Function GetDLJournalToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, ByVal Owner As Guid, ByVal SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of DLJournalModel))
        Return Await Me.GetToSyncAsync(Of DLJournalModel)("DLJournal", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list so single and batch writes share the same upsert
    ''' and transaction logic.
    ''' </summary>
    Public Async Function UpdateDLJournalToSyncAsync(ByVal RecordInSync As Boolean, ByVal DLJournalModel As DLJournalModel) As Task(Of ServerReplyContext)
        Dim returnReply As ServerReplyContext = Await Me.UpdateDLJournalListToSyncAsync(RecordInSync, New List(Of DLJournalModel) From {
                DLJournalModel
            })
        Return returnReply
    End Function
    ''' <summary>
    ''' Upserts each model into the local table inside one transaction. The three commands are built
    ''' once and reused for each model. Parameters are cleared per model so values from the previous
    ''' row never carry over. The first failure returns before Commit. Disposing an uncommitted
    ''' SqliteTransaction rolls it back, so a failed batch leaves none of its rows written.
    ''' </summary>
    Public Async Function UpdateDLJournalListToSyncAsync(ByVal RecordInSync As Boolean, ByVal DLJournalModels As List(Of DLJournalModel)) As Task(Of ServerReplyContext)
        Dim updateReply As New ServerReplyContext
        Dim tableName As String = "tblDLJournal"
        If (Me.UseMasterDatabase) Then
            tableName = tableName & "Master"
        End If
        Using dbConnection As New DatabaseConnection
            ' The argument true asks Microsoft.Data.Sqlite for a deferred transaction, so the
            ' database lock is taken when the first statement runs, not at BeginTransaction.
            Using trans As SqliteTransaction = dbConnection.Connection.BeginTransaction(True)
                Using checkCmd As New SqliteCommand("Select [TransID] from " & tableName & " where TransID = @TransID", dbConnection.Connection, trans)
                    checkCmd.CommandType = CommandType.Text

                    Using proxyUpdate As New SqliteCommand("Update " & tableName & " Set [TransID] = @TransID,[TransNo] = @TransNo,[TransDate] = @TransDate,[Debtor] = @Debtor,[TransValue] = @TransValue,[Narrative] = @Narrative,[AcademicYear] = @AcademicYear,[AcademicYearTerm] = @AcademicYearTerm,[InvoiceTransID] = @InvoiceTransID,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [TransID]= @TransID", dbConnection.Connection, trans)

                        proxyUpdate.CommandType = CommandType.Text

                        Using proxyInsert As New SqliteCommand("Insert into " & tableName & "([TransID],[TransNo],[TransDate],[Debtor],[TransValue],[Narrative],[AcademicYear],[AcademicYearTerm],[InvoiceTransID],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@TransID,@TransNo,@TransDate,@Debtor,@TransValue,@Narrative,@AcademicYear,@AcademicYearTerm,@InvoiceTransID,@ModifiedDateTime,@LastSyncDateTime,0)", dbConnection.Connection, trans)
                            proxyInsert.CommandType = CommandType.Text
                            Try

                                ' Each model is checked on its own, so a list that holds the same
                                ' TransID twice inserts the first copy and then updates it with
                                ' the second.
                                For Each model As DLJournalModel In DLJournalModels

                                    Dim modelExists As Boolean = False

                                    checkCmd.Parameters.Clear()
                                    ' TransID is bound as GUID text, matching how the insert
                                    ' stores it. The existence check and the update's where clause
                                    ' compare equal strings.
                                    checkCmd.Parameters.AddWithValue("@TransID", model.TransID.ToString)

                                    Try
                                        Using sdr As SqliteDataReader = Await checkCmd.ExecuteReaderAsync
                                            ' Any returned row means the TransID is already
                                            ' present. The loop drains the reader so it is closed
                                            ' before the next command runs on the same connection.
                                            Do While sdr.Read()
                                                modelExists = True
                                            Loop
                                        End Using
                                    Catch ex As Exception
                                        updateReply.Success = False
                                        updateReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                        updateReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(checkCmd)
                                        Return updateReply
                                    End Try

                                    ' The update rewrites every data column plus the two sync
                                    ' timestamps. It leaves RecordDeleted as it is, so a
                                    ' soft-deleted row stays hidden from lookups after an update.
                                    If (modelExists) Then
                                        proxyUpdate.Parameters.Clear()
                                        proxyUpdate.Parameters.AddWithValue("@TransID", model.TransID.ToString)
                                        proxyUpdate.Parameters.AddWithValue("@TransNo", model.TransNo)
                                        ' TransDate is converted to local time and stored as
                                        ' sortable text with milliseconds. DateTime.Now is also
                                        ' local, so stored timestamps share one time basis.
                                        proxyUpdate.Parameters.AddWithValue("@TransDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", model.TransDate.ToLocalTime))
                                        proxyUpdate.Parameters.AddWithValue("@Debtor", model.Debtor.ToString)
                                        proxyUpdate.Parameters.AddWithValue("@TransValue", model.TransValue)
                                        proxyUpdate.Parameters.AddWithValue("@Narrative", model.Narrative)
                                        proxyUpdate.Parameters.AddWithValue("@AcademicYear", Core.CoreFunctions.SetSQLiteNullable(model.AcademicYear, "Guid"))
                                        proxyUpdate.Parameters.AddWithValue("@AcademicYearTerm", Core.CoreFunctions.SetSQLiteNullable(model.AcademicYearTerm, "Guid"))
                                        proxyUpdate.Parameters.AddWithValue("@InvoiceTransID", model.InvoiceTransID.ToString)
                                        ' In sync: ModifiedDateTime is NULL and LastSyncDateTime
                                        ' is now, which marks the row as matching the server. Not
                                        ' in sync: ModifiedDateTime is now and the model's own
                                        ' LastSyncDateTime is kept, which marks the row as a local
                                        ' change still to be sent.
                                        If (RecordInSync) Then
                                            proxyUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                            proxyUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                        Else
                                            proxyUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                            proxyUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", model.LastSyncDateTime))
                                        End If
                                        Try

                                            Await proxyUpdate.ExecuteNonQueryAsync()
                                        Catch ex As Exception

                                            updateReply.Success = False
                                            updateReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                            updateReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(proxyUpdate)
                                            Return updateReply
                                        End Try
                                    Else
                                        ' New rows are inserted with RecordDeleted = 0 so they
                                        ' appear in lookups at once. The same timestamp rules as
                                        ' the update branch decide the sync state.
                                        proxyInsert.Parameters.Clear()
                                        proxyInsert.Parameters.AddWithValue("@TransID", model.TransID.ToString)
                                        proxyInsert.Parameters.AddWithValue("@TransNo", model.TransNo)
                                        proxyInsert.Parameters.AddWithValue("@TransDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", model.TransDate.ToLocalTime))
                                        proxyInsert.Parameters.AddWithValue("@Debtor", model.Debtor.ToString)
                                        proxyInsert.Parameters.AddWithValue("@TransValue", model.TransValue)
                                        proxyInsert.Parameters.AddWithValue("@Narrative", model.Narrative)
                                        proxyInsert.Parameters.AddWithValue("@AcademicYear", Core.CoreFunctions.SetSQLiteNullable(model.AcademicYear, "Guid"))
                                        proxyInsert.Parameters.AddWithValue("@AcademicYearTerm", Core.CoreFunctions.SetSQLiteNullable(model.AcademicYearTerm, "Guid"))
                                        proxyInsert.Parameters.AddWithValue("@InvoiceTransID", model.InvoiceTransID.ToString)
                                        If (RecordInSync) Then
                                            proxyInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                            proxyInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                        Else
                                            proxyInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                            proxyInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", model.LastSyncDateTime))
                                        End If
                                        Try
                                            Await proxyInsert.ExecuteNonQueryAsync()
                                        Catch ex As Exception

                                            updateReply.Success = False
                                            updateReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                            updateReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(proxyInsert)
                                            Return updateReply
                                        End Try
                                    End If
                                Next
                            Catch ex As Exception
                                updateReply.Success = False
                                updateReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                updateReply.ErrorContext.AdditionalInformation = "Connection String : " + dbConnection.Connection.ConnectionString
                                Return updateReply
                            End Try
                        End Using
                    End Using
                End Using
                ' Reached only when every model was written without error; only then are the
                ' batch's inserts and updates made permanent.
                trans.Commit()
            End Using
        End Using
        Return updateReply
    End Function
    ''' <summary>
    ''' RecordInSync True removes the row outright. False sets RecordDeleted = 1 instead, which
    ''' hides the row from every lookup while keeping it in the table. A TransID with no matching
    ''' row changes nothing and still returns a successful reply.
    ''' </summary>
    Public Async Function DeleteDLJournalToSyncAsync(ByVal RecordInSync As Boolean, ByVal TransID As Guid) As Task(Of ServerReplyContext)

        Dim deleteReply As New ServerReplyContext

        Dim tableName As String = "tblDLJournal"
        If (Me.UseMasterDatabase) Then
            tableName = tableName & "Master"
        End If

        Using dbConnection As New DatabaseConnection
            Using trans As SqliteTransaction = dbConnection.Connection.BeginTransaction(True)

                If (RecordInSync = True) Then
                    'Actually Delete the Journal
                    Using proxyDelete As New SqliteCommand("Delete from " & tableName & " where [TransID] = @TransID", dbConnection.Connection, trans)
                        proxyDelete.CommandType = CommandType.Text

                        Try
                            proxyDelete.Parameters.AddWithValue("@TransID", TransID.ToString)
                            Await proxyDelete.ExecuteNonQueryAsync()
                        Catch ex As Exception

                            deleteReply.Success = False
                            deleteReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            deleteReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(proxyDelete)
                        End Try
                    End Using
                Else
                    'Mark the Journal as deleted for sync
                    Using proxyDelete As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [TransID] = @TransID", dbConnection.Connection, trans)
                        proxyDelete.CommandType = CommandType.Text

                        Try
                            proxyDelete.Parameters.AddWithValue("@TransID", TransID.ToString)
                            Await proxyDelete.ExecuteNonQueryAsync()
                        Catch ex As Exception

                            deleteReply.Success = False
                            deleteReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            deleteReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(proxyDelete)
                        End Try
                    End Using
                End If

                trans.Commit()
            End Using
        End Using

        Return deleteReply
    End Function

    ''' <summary>
    ''' Same hard-or-soft delete as DeleteDLJournalToSyncAsync, applied to all given IDs in one
    ''' statement instead of one call per ID.
    ''' </summary>
    Public Async Function DeleteDLJournalListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncTransIDGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim deleteReply As New ServerReplyContext

        Dim tableName As String = "tblDLJournal"
        If (Me.UseMasterDatabase) Then
            tableName = tableName & "Master"
        End If
        ' Builds a quoted, comma-separated list for the In clause. Example: two GUIDs a and b
        ' become 'a','b', and the statement ends "In ('a','b')". Guid.ToString gives the same
        ' hyphenated text the upsert stores, so the values compare equal.
        Dim TransIDs As String = ""
        For Each TransID As Guid In syncTransIDGuids
            If TransIDs <> "" Then
                TransIDs = TransIDs & ","
            End If
            TransIDs = TransIDs & "'" & TransID.ToString & "'"
        Next
        Using dbConnection As New DatabaseConnection
            Using trans As SqliteTransaction = dbConnection.Connection.BeginTransaction(True)

                If (RecordInSync = True) Then
                    'Actually Delete the Journal
                    Using proxyDelete As New SqliteCommand("Delete from " & tableName & " where [TransID] In (" & TransIDs & ")", dbConnection.Connection, trans)
                        proxyDelete.CommandType = CommandType.Text

                        Try
                            Await proxyDelete.ExecuteNonQueryAsync()
                        Catch ex As Exception

                            deleteReply.Success = False
                            deleteReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            deleteReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(proxyDelete)
                        End Try
                    End Using
                Else
                    'Mark the Journal as deleted for sync
                    Using proxyDelete As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [TransID] In (" & TransIDs & ")", dbConnection.Connection, trans)
                        proxyDelete.CommandType = CommandType.Text

                        Try
                            Await proxyDelete.ExecuteNonQueryAsync()
                        Catch ex As Exception

                            deleteReply.Success = False
                            deleteReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            deleteReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(proxyDelete)
                        End Try
                    End Using
                End If

                trans.Commit()
            End Using
        End Using

        Return deleteReply
    End Function

    ''' <summary>
    ''' Shared query builder for every lookup. It starts from LookupSQL, limits the result to rows
    ''' with RecordDeleted = 0, and applies the base sort order or falls back to ordering by
    ''' TransNo. Predicate is raw SQL spliced into the where clause, so column names in it should be
    ''' qualified with the current table name.
    ''' </summary>
    Public Async Function DLJournalLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKDLJournalModel))

        Dim lookupReply As New ServerLKModelListReplyContext(Of LKDLJournalModel)

        Dim returnList As New List(Of LKDLJournalModel)

        Dim tableName As String = "tblDLJournal"
        If (Me.UseMasterDatabase) Then
            tableName = tableName & "Master"
        End If

        Dim sqliteCommand As String = ""
        ' An empty string from the base proxy means no custom ordering was set.
        Dim sortOrder As String = Me.GetLookupListSortOrder

        If (sortOrder = "") Then
            sortOrder = "order by " & tableName & ".TransNo"
        End If
        sqliteCommand = Me.LookupSQL

        If (Predicate = "") Then
            sqliteCommand = sqliteCommand & " where " & tableName & ".RecordDeleted = 0 " & sortOrder
        Else
            ' The predicate is wrapped in parentheses so an Or inside it cannot bypass the deleted
            ' filter. Example: "a or b" gives "where (a or b) and tblDLJournal.RecordDeleted = 0
            ' order by tblDLJournal.TransNo".
            sqliteCommand = sqliteCommand & " where (" & Predicate & ") and " & tableName & ".RecordDeleted = 0 " & sortOrder
        End If


        Using dbConnection As New DatabaseConnection
            Using proxyCmd As New SqliteCommand(sqliteCommand, dbConnection.Connection)
                Try
                    proxyCmd.CommandType = CommandType.Text

                    Using sdr As SqliteDataReader = Await proxyCmd.ExecuteReaderAsync
                        Do While sdr.Read()
                            returnList.Add(DLJournalProxy.ReadLookup(sdr))
                        Loop
                    End Using
                    ' ModelList is set only after every row has been read. On failure it stays
                    ' unset, so callers must check Success before using it.
                    lookupReply.ModelList = returnList
                Catch ex As Exception
                    lookupReply.Success = False
                    lookupReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    lookupReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(proxyCmd)
                End Try
            End Using
        End Using

        Return lookupReply
    End Function

    ''' <summary>
    ''' Looks up one record through the shared query with a TransID predicate. Model is Nothing when
    ''' no live row matches, including rows that are only soft-deleted.
    ''' </summary>
    Public Async Function DLJournalLookupItemAsync(ByVal TransID As Guid) As Task(Of ServerLKModelReplyContext(Of LKDLJournalModel))

        Dim itemReply As New ServerLKModelReplyContext(Of LKDLJournalModel)
        ' The predicate names the table explicitly, so it must match the table
        ' DLJournalLookupAsync queries. Both are chosen from the same UseMasterDatabase flag.
        Dim tableName As String = If(Me.UseMasterDatabase = True, "tblDLJournalMaster", "tblDLJournal")
        Dim lookupReply As ServerLKModelListReplyContext(Of LKDLJournalModel) = Await Me.DLJournalLookupAsync(String.Format(tableName & ".TransID = '{0}'", TransID))

        If (lookupReply.Success) Then
            itemReply.Model = lookupReply.ModelList.FirstOrDefault
        Else
            ' The list lookup's error context is copied onto the item reply so the caller sees the
            ' original failure.
            itemReply.SetError(lookupReply.ErrorContext, "")
        End If

        Return itemReply
    End Function

    ''' <summary>
    ''' Filters live rows by academic year. The GUID is formatted as hyphenated text to match the
    ''' stored value, and rows with NULL in the column never match.
    ''' </summary>
    Public Async Function DLJournalLookupByAcademicYearAsync(ByVal AcademicYear As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLJournalModel))

        Dim tableName As String = If(Me.UseMasterDatabase = True, "tblDLJournalMaster", "tblDLJournal")
        Return Await Me.DLJournalLookupAsync(String.Format("{0}.AcademicYear = '{1}'", tableName, AcademicYear))
    End Function

    ''' <summary>
    ''' Same pattern as the academic-year lookup, filtering on AcademicYearTerm; NULL terms never
    ''' match.
    ''' </summary>
    Public Async Function DLJournalLookupByAcademicYearTermAsync(ByVal AcademicYearTerm As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLJournalModel))

        Dim tableName As String = If(Me.UseMasterDatabase = True, "tblDLJournalMaster", "tblDLJournal")
        Return Await Me.DLJournalLookupAsync(String.Format("{0}.AcademicYearTerm = '{1}'", tableName, AcademicYearTerm))
    End Function

    ''' <summary>
    ''' Returns every live journal row for the given Debtor, ordered as in DLJournalLookupAsync.
    ''' </summary>
    Public Async Function DLJournalLookupByDebtorAsync(ByVal Debtor As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLJournalModel))

        Dim tableName As String = If(Me.UseMasterDatabase = True, "tblDLJournalMaster", "tblDLJournal")
        Return Await Me.DLJournalLookupAsync(String.Format("{0}.Debtor = '{1}'", tableName, Debtor))
    End Function

    ''' <summary>
    ''' Returns every live row that points at the given InvoiceTransID.
    ''' </summary>
    Public Async Function DLJournalLookupByInvoiceTransIDAsync(ByVal InvoiceTransID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLJournalModel))

        Dim tableName As String = If(Me.UseMasterDatabase = True, "tblDLJournalMaster", "tblDLJournal")
        Return Await Me.DLJournalLookupAsync(String.Format("{0}.InvoiceTransID = '{1}'", tableName, InvoiceTransID))
    End Function

    ''' <summary>
    ''' Remote call, not local. Example: the defaults give
    ''' "IncludeArchive=False&amp;Offset=0&amp;Take=10000", since a Boolean formats as True or
    ''' False.
    ''' </summary>
    Public Async Function GetDLJournalModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of DLJournalModel))

        Dim requestQuery As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await Me.GetModelListAsync(Of DLJournalModel)("DLJournal/GetDLJournalModelList", requestQuery).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Fetches a single model from the remote "DLJournal" resource, keyed by TransID in the query
    ''' string.
    ''' </summary>
    Public Async Function GetDLJournalModelAsync(ByVal TransID As Guid) As Task(Of ServerModelReplyContext(Of DLJournalModel))

        Dim requestQuery As String = String.Format("TransID={0}", TransID)
        Return Await Me.GetModelAsync(Of DLJournalModel)("DLJournal", requestQuery).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The remaining Get...By... methods follow the same pattern: one GUID in the query string and
    ''' a dedicated remote list endpoint. Their results are not written to the local table.
    ''' </summary>
    Public Async Function GetDLJournalModelListByAcademicYearAsync(ByVal AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of DLJournalModel))

        Dim requestQuery As String = String.Format("AcademicYear={0}", AcademicYear)
        Return Await Me.GetModelListAsync(Of DLJournalModel)("DLJournal/GetDLJournalModelListByAcademicYear", requestQuery).ConfigureAwait(False)
    End Function

    Public Async Function GetDLJournalModelListByAcademicYearTermAsync(ByVal AcademicYearTerm As Guid) As Task(Of ServerModelListReplyContext(Of DLJournalModel))

        Dim requestQuery As String = String.Format("AcademicYearTerm={0}", AcademicYearTerm)
        Return Await Me.GetModelListAsync(Of DLJournalModel)("DLJournal/GetDLJournalModelListByAcademicYearTerm", requestQuery).ConfigureAwait(False)
    End Function

    Public Async Function GetDLJournalModelListByDebtorAsync(ByVal Debtor As Guid) As Task(Of ServerModelListReplyContext(Of DLJournalModel))

        Dim requestQuery As String = String.Format("Debtor={0}", Debtor)
        Return Await Me.GetModelListAsync(Of DLJournalModel)("DLJournal/GetDLJournalModelListByDebtor", requestQuery).ConfigureAwait(False)
    End Function

    Public Async Function GetDLJournalModelListByInvoiceTransIDAsync(ByVal InvoiceTransID As Guid) As Task(Of ServerModelListReplyContext(Of DLJournalModel))

        Dim requestQuery As String = String.Format("InvoiceTransID={0}", InvoiceTransID)
        Return Await Me.GetModelListAsync(Of DLJournalModel)("DLJournal/GetDLJournalModelListByInvoiceTransID", requestQuery).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Single-model counterpart of UpdateDLJournalModelListAsync. The model is sent whatever its
    ''' change state. Its tracking is reset only when the server reports success, so a failed save
    ''' can be retried with the same pending changes.
    ''' </summary>
    Public Async Function UpdateDLJournalModelAsync(ByVal DLJournalModel As DLJournalModel) As Task(Of ServerReplyContext)

        Dim reply As ServerReplyContext = Await Me.UpdateModelAsync(Of DLJournalModel)("DLJournal", DLJournalModel).ConfigureAwait(False)
        If (reply.Success) Then
            DLJournalModel.AcceptAllChanges()
        End If
        Return reply
    End Function

End Class
