' Keeps a local SQLite copy of faculty records and reads it for lookups, alongside calls that
' fetch and save faculty models through the base proxy's remote helpers. Every local method works
' on tblFaculty, or on tblFacultyMaster when UseMasterDatabase is set, and ValidateLocalTable is
' the step that makes sure that table exists at the expected layout before rows are written or
' read. The sync methods upsert or remove rows inside one SQLite transaction per call, stamping
' ModifiedDateTime and LastSyncDateTime according to RecordInSync. The lookup methods build a
' query from LookupSQL, hide rows flagged RecordDeleted, and turn each row into a light model
' through ReadLookup.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Microsoft.Data.Sqlite
Imports System.ServiceModel
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core.DataEnums

#Disable Warning BC42304 ' XML comment param tag does not match a parameter on the corresponding 'Public Sub New'

Public Class FacultyProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Sets none of the API key, master-table or unauthorised-service settings, so they stay as the
    ''' base class has them.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Here UseUnauthorisedAPIService defaults to True, while the overload below defaults it to
    ''' False, so which overload a caller picks changes the service used when the flag is left out.
    ''' </summary>
    Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Leaves APIKey unset and only picks the table variant and service mode.
    ''' </summary>
    Public Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' Returns ReplyObject True when the table already exists at version 1, and False when it had
    ''' to be created or rebuilt. On any database failure it returns Success False with the error.
    ''' For example, a stored version of 0 with the table present drops the table, runs the create
    ''' statements and replies False.
    ''' </summary>
    Public Overloads Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim sRC As ServerObjectReplyContext(Of Boolean) = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim TableName As String = "tblFaculty"
        If UseMasterDatabase Then TableName &= "Master"
        Using dbConnection As New DatabaseConnection
            ' The layout version this code expects. When it differs from the stored number, an
            ' existing local table is dropped and recreated, so its local rows are lost.
            Dim VersionNo As Integer = 1
            Dim orc As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, dbConnection.Connection)
            If orc.Success = False Then
                ' Passes the version lookup's failure on as a Boolean reply instead of continuing
                ' with an unknown version.
                Return orc.AsServerObjectReplyContext(False)
            End If
            Dim trc As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, dbConnection.Connection)
            If trc.Success = False Then Return trc
            ' Rebuilds when the stored version differs or the table is missing. A matching version
            ' with the table present skips all of this and keeps ReplyObject True.
            If orc.ReplyObject <> VersionNo OrElse trc.ReplyObject = False Then
                ' SQLite's plain DROP TABLE fails on a missing table, so the drop runs only when
                ' TableExists reported one.
                If trc.ReplyObject Then
                    Dim sdrc As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", dbConnection.Connection)
                    If sdrc.Success = False Then
                        sRC.Success = False
                        sRC.ErrorContext = sdrc.ErrorContext
                        Return sRC
                    End If
                End If
                ' The model can supply several statements. They run in list order and stop at the
                ' first failure, which leaves any later statements unrun.
                Dim SQL As List(Of String) = FacultyModel.GetCreateSQLite(UseMasterDatabase)
                For Each s As String In SQL
                    Dim sdrc As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(s, dbConnection.Connection)
                    If sdrc.Success = False Then
                        sRC.Success = False
                        sRC.ErrorContext = sdrc.ErrorContext
                        Return sRC
                    End If
                Next
                ' Signals to the caller that the table was just created rather than already valid.
                sRC.ReplyObject = False
            End If
        End Using
        Return sRC
    End Function

    ''' <summary>
    ''' Maps the current reader row to a lookup model. Faculty is stored as text and parsed back to
    ''' a Guid, which throws if the text is not a GUID. Manager goes through ReadSQLiteNullable so a
    ''' null column is allowed. Because it is Shared, it works with any reader whose query returns
    ''' these four columns.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKFacultyModel
        Dim m As New LKFacultyModel With {
         .Faculty = Guid.Parse(sdr("Faculty")),
         .FacultyDsc = sdr("FacultyDsc"),
         .Manager = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Manager"), "Guid"),
         .Archive = sdr("Archive")
        }
        Return m
    End Function
    ''' <summary>
    ''' Returns the select with no filter, so FacultyLookupAsync can append its own where and order
    ''' clauses.
    ''' </summary>
    Public Shadows Function LookupSQL() As String
        Dim sTableName As String = "tblFaculty"
        If UseMasterDatabase = True Then sTableName &= "Master"
        Return "Select * from " & sTableName & ""
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list, so it follows exactly the same transaction and
    ''' upsert path as the list version.
    ''' </summary>
    Public Async Function UpdateFacultyToSyncAsync(ByVal RecordInSync As Boolean, ByVal FacultyModel As FacultyModel) As Task(Of ServerReplyContext)
        Return Await UpdateFacultyListToSyncAsync(RecordInSync, New List(Of FacultyModel) From {FacultyModel})
    End Function

    ''' <summary>
    ''' Upserts each model. It looks up the key first, then updates the row if one exists or inserts
    ''' it with RecordDeleted 0 if not. Any failure returns before Commit, so the uncommitted
    ''' transaction is disposed and none of this call's rows are kept.
    ''' </summary>
    Public Async Function UpdateFacultyListToSyncAsync(ByVal RecordInSync As Boolean, ByVal FacultyModels As List(Of FacultyModel)) As Task(Of ServerReplyContext)

        Dim sRC As New ServerReplyContext
        Dim TableName As String = "tblFaculty"
        If UseMasterDatabase = True Then TableName &= "Master"
        Dim Transaction As SqliteTransaction
        Using Connection As New DatabaseConnection
            ' Microsoft.Data.Sqlite requires every command on a connection with a pending
            ' transaction to carry that transaction, which is why it is passed to each command
            ' below.
            Transaction = Connection.Connection.BeginTransaction(True)
            Using Transaction
                ' The three commands are built once and reused for every model. Their parameters
                ' are cleared per model so values from the previous model do not linger.
                Dim cmdSelect As New SqliteCommand("Select [Faculty] from " & TableName & " where Faculty = @Faculty", Connection.Connection, Transaction)
                cmdSelect.CommandType = CommandType.Text
                Dim cmdUpdate As New SqliteCommand("Update " & TableName & " Set [Faculty] = @Faculty,[FacultyDsc] = @FacultyDsc,[Manager] = @Manager,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [Faculty]= @Faculty", Connection.Connection, Transaction)
                cmdUpdate.CommandType = CommandType.Text
                Dim cmdInsert As New SqliteCommand("Insert into " & TableName & "([Faculty],[FacultyDsc],[Manager],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@Faculty,@FacultyDsc,@Manager,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", Connection.Connection, Transaction)
                cmdInsert.CommandType = CommandType.Text
                Try
                    For Each Model In FacultyModels
                        ' Found turns True if the key query returns any row at all.
                        Dim Found As Boolean = False
                        cmdSelect.Parameters.Clear()
                        cmdSelect.Parameters.AddWithValue("@Faculty", Model.Faculty.ToString)
                        Try
                            Using sdr As SqliteDataReader = Await cmdSelect.ExecuteReaderAsync
                                Do While sdr.Read
                                    Found = True
                                Loop
                            End Using
                        Catch ex As Exception
                            sRC.Success = False
                            ' The error records the select command's text and parameters so the
                            ' failing key can be identified.
                            sRC.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                            sRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdSelect)
                            Return sRC
                        End Try
                        If Found Then
                            cmdUpdate.Parameters.Clear()
                            Try
                                cmdUpdate.Parameters.AddWithValue("@Faculty", Model.Faculty.ToString)
                                cmdUpdate.Parameters.AddWithValue("@FacultyDsc", Model.FacultyDsc)
                                cmdUpdate.Parameters.AddWithValue("@Manager", CoreFunctions.SetSQLiteNullable(Model.Manager, "Guid"))
                                cmdUpdate.Parameters.AddWithValue("@Archive", Model.Archive)
                                ' When RecordInSync is set, the row matches the server:
                                ' ModifiedDateTime is cleared and LastSyncDateTime becomes now.
                                ' Otherwise ModifiedDateTime becomes now, marking a pending local
                                ' change, and the model's own LastSyncDateTime is kept. Both
                                ' stamps use local time as yyyy-MM-dd HH:mm:ss.fff text.
                                If RecordInSync Then
                                    cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Model.LastSyncDateTime))
                                End If

                                ' Update covers every column except RecordDeleted, so a row
                                ' previously flagged deleted stays flagged after an update.
                                Await cmdUpdate.ExecuteNonQueryAsync
                            Catch ex As Exception
                                sRC.Success = False
                                sRC.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                                sRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                                Return sRC
                            End Try
                        Else
                            Try
                                cmdInsert.Parameters.Clear()
                                cmdInsert.Parameters.AddWithValue("@Faculty", Model.Faculty.ToString)
                                cmdInsert.Parameters.AddWithValue("@FacultyDsc", Model.FacultyDsc)
                                cmdInsert.Parameters.AddWithValue("@Manager", CoreFunctions.SetSQLiteNullable(Model.Manager, "Guid"))
                                cmdInsert.Parameters.AddWithValue("@Archive", Model.Archive)
                                ' Uses the same timestamp rule as the update branch, so a new row
                                ' carries the same sync state an updated one would.
                                If RecordInSync Then
                                    cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Model.LastSyncDateTime))
                                End If
                                Await cmdInsert.ExecuteNonQueryAsync
                            Catch ex As Exception
                                sRC.Success = False
                                sRC.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                                sRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdInsert)
                                Return sRC
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    ' Catches failures outside the per-command handlers, such as enumerating the
                    ' list, and records the connection string instead of a command.
                    sRC.Success = False
                    sRC.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    sRC.ErrorContext.AdditionalInformation = "Connection String : " & Connection.Connection.ConnectionString
                    Return sRC
                End Try
                ' Reached only when every model was written, so the whole list is applied
                ' together.
                Transaction.Commit()
            End Using
        End Using
        Return sRC

    End Function

    ''' <summary>
    ''' When RecordInSync is set, the row is physically deleted. Otherwise it is only flagged
    ''' RecordDeleted 1, so lookups hide it while the row stays in the table. A failure is recorded
    ''' in the returned reply's Success and ErrorContext.
    ''' </summary>
    Public Async Function DeleteFacultyToSyncAsync(ByVal RecordInSync As Boolean, ByVal Faculty As Guid) As Task(Of ServerReplyContext)

        Dim sRC As New ServerReplyContext
        Dim TableName As String = "tblFaculty"
        If UseMasterDatabase = True Then TableName &= "Master"
        Dim cmdDeleteRecord As SqliteCommand
        Dim cmdDeleteRecordInSync As SqliteCommand
        Dim Transaction As SqliteTransaction
        Using Connection As New DatabaseConnection
            Transaction = Connection.Connection.BeginTransaction(True)
            Using Transaction
                If RecordInSync Then
                    cmdDeleteRecord = New SqliteCommand("Delete from " & TableName & " where [Faculty] = @Faculty", Connection.Connection, Transaction)
                    Using cmdDeleteRecord
                        cmdDeleteRecord.CommandType = CommandType.Text
                        Try
                            ' Guid.ToString gives the same text form that the upsert stored, so
                            ' the comparison matches the stored key.
                            cmdDeleteRecord.Parameters.AddWithValue("@Faculty", Faculty.ToString)
                            Await cmdDeleteRecord.ExecuteNonQueryAsync
                        Catch ex As Exception
                            sRC.Success = False
                            sRC.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                            sRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDeleteRecord)
                        End Try
                    End Using
                Else
                    ' Flagging instead of deleting keeps the row, which FacultyLookupAsync then
                    ' filters out through its RecordDeleted = 0 condition.
                    cmdDeleteRecordInSync = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [Faculty] = @Faculty", Connection.Connection, Transaction)
                    Using cmdDeleteRecordInSync
                        cmdDeleteRecordInSync.CommandType = CommandType.Text
                        Try
                            cmdDeleteRecordInSync.Parameters.AddWithValue("@Faculty", Faculty.ToString)
                            Await cmdDeleteRecordInSync.ExecuteNonQueryAsync
                        Catch ex As Exception
                            sRC.Success = False
                            sRC.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                            sRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDeleteRecordInSync)
                        End Try
                    End Using
                End If
                Transaction.Commit()
            End Using
        End Using
        Return sRC

    End Function
    ''' <summary>
    ''' Does the same as DeleteFacultyToSyncAsync for many keys in one statement, using an IN list
    ''' instead of a parameter.
    ''' </summary>
    Public Async Function DeleteFacultyListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncFacultyGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim sRC As New ServerReplyContext
        Dim TableName As String = "tblFaculty"
        If UseMasterDatabase = True Then TableName &= "Master"
        Dim cmdDeleteRecord As SqliteCommand
        Dim cmdDeleteRecordInSync As SqliteCommand
        Dim Transaction As SqliteTransaction
        ' Builds a quoted, comma-separated key list. For example, two GUIDs g1 and g2 become
        ' 'g1','g2', written in the same text form the upsert stores.
        Dim ModelList As String = ""
        For Each Model In syncFacultyGuids
            If ModelList <> "" Then ModelList &= ","
            ModelList += "'" & Model.ToString & "'"
        Next
        Using Connection As New DatabaseConnection
            Transaction = Connection.Connection.BeginTransaction(True)
            Using Transaction
                ' Uses the same delete rule as the single-key method: remove the rows when
                ' RecordInSync is set, otherwise flag them RecordDeleted.
                If RecordInSync Then
                    cmdDeleteRecord = New SqliteCommand("Delete from " & TableName & " where [Faculty] In (" & ModelList & ")", Connection.Connection, Transaction)
                    Using cmdDeleteRecord
                        cmdDeleteRecord.CommandType = CommandType.Text
                        Try
                            Await cmdDeleteRecord.ExecuteNonQueryAsync
                        Catch ex As Exception
                            sRC.Success = False
                            sRC.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                            sRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDeleteRecord)
                        End Try
                    End Using
                Else
                    cmdDeleteRecordInSync = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [Faculty] In (" & ModelList & ")", Connection.Connection, Transaction)
                    Using cmdDeleteRecordInSync
                        cmdDeleteRecordInSync.CommandType = CommandType.Text
                        Try
                            Await cmdDeleteRecordInSync.ExecuteNonQueryAsync
                        Catch ex As Exception
                            sRC.Success = False
                            sRC.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                            sRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDeleteRecordInSync)
                        End Try
                    End Using
                End If
                Transaction.Commit()
            End Using
        End Using
        Return sRC

    End Function

    ''' <summary>
    ''' Returns the non-deleted rows, sorted and optionally filtered by Predicate, as lookup models.
    ''' Predicate is inserted as raw SQL text, so it must name columns qualified with the same table
    ''' name this method uses.
    ''' </summary>
    Public Async Function FacultyLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKFacultyModel))

        Dim sRC As New ServerLKModelListReplyContext(Of LKFacultyModel)
        Dim mList As New List(Of LKFacultyModel)
        Dim sSQL As String
        Dim TableName As String = "tblFaculty"
        If UseMasterDatabase = True Then TableName &= "Master"
        sSQL = ""
        ' A sort order supplied by GetLookupListSortOrder wins. The text falls back to ordering by
        ' description only when that returns empty.
        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then SortOrder = "order by " & TableName & ".FacultyDsc"
        sSQL = LookupSQL()
        If Predicate = "" Then
            sSQL &= " where " & TableName & ".RecordDeleted = 0 " & SortOrder
        Else
            ' Wrapping Predicate in parentheses keeps an OR inside it from bypassing the
            ' deleted-row filter. For example, "tblFaculty.Manager = 'm'" becomes "Select * from
            ' tblFaculty where (tblFaculty.Manager = 'm') and tblFaculty.RecordDeleted = 0 order
            ' by tblFaculty.FacultyDsc".
            sSQL &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
        End If

        Using dbConnection As New DatabaseConnection
            Using dbCommand As New SqliteCommand(sSQL, dbConnection.Connection)
                Try
                    dbCommand.CommandType = CommandType.Text
                    Dim sdr As SqliteDataReader = Await dbCommand.ExecuteReaderAsync
                    Using sdr
                        Do While sdr.Read
                            ' Each row is mapped by ReadLookup, so the select must return the
                            ' columns it reads.
                            mList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    sRC.ModelList = mList
                    Return sRC
                Catch ex As Exception
                    sRC.Success = False
                    ' The error records the full generated SQL, including the predicate, through
                    ' DocumentSQLiteCommand.
                    sRC.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    sRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(dbCommand)
                    Return sRC
                End Try
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Looks up one faculty by key through FacultyLookupAsync. A row flagged RecordDeleted is
    ''' therefore not found, and Model is left as FirstOrDefault's default value.
    ''' </summary>
    Public Async Function FacultyLookupItemAsync(ByVal Faculty As Guid) As Task(Of ServerLKModelReplyContext(Of LKFacultyModel))
        Dim sRC As New ServerLKModelReplyContext(Of LKFacultyModel)
        ' This must match the table name FacultyLookupAsync uses, because the predicate qualifies
        ' the column with it.
        Dim TableName As String = If(UseMasterDatabase, "tblFacultyMaster", "tblFaculty")
        Dim result = Await FacultyLookupAsync($"{TableName}.Faculty = '{Faculty}'")
        If result.Success Then
            sRC.Model = result.ModelList.FirstOrDefault()

        Else
            ' Copies the lookup's error into this single-item reply so callers see the same
            ' failure details.
            sRC.SetError(result.ErrorContext, "")
        End If

        Return sRC
    End Function
    ''' <summary>
    ''' Returns every non-deleted faculty whose Manager equals the given key, in the lookup's sort
    ''' order. An empty list means none matched.
    ''' </summary>
    Public Async Function FacultyLookupByManagerAsync(ByVal Manager As Guid) As Task(Of ServerLKModelListReplyContext(Of LKFacultyModel))
        Dim TableName As String = If(UseMasterDatabase, "tblFacultyMaster", "tblFaculty")
        Return Await FacultyLookupAsync($"{TableName}.Manager = '{Manager}'")
    End Function

    ''' <summary>
    ''' Remote read. Options travel as query-string style post text. For example, the defaults give
    ''' "IncludeArchive=False&amp;Offset=0&amp;Take=10000", so a caller needing more than 10000 rows
    ''' has to page with Offset.
    ''' </summary>
    Public Async Function GetFacultyModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of FacultyModel))
        Dim sPostText As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetModelListAsync(Of FacultyModel)("Faculty/GetFacultyModelList", sPostText).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Unlike the other reads, this uses the bare "Faculty" endpoint name with the key as post
    ''' text.
    ''' </summary>
    Public Async Function GetFacultyModelAsync(ByVal Faculty As Guid) As Task(Of ServerModelReplyContext(Of FacultyModel))
        Dim sPostText As String = $"Faculty={Faculty}"
        Return Await GetModelAsync(Of FacultyModel)("Faculty", sPostText).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Remote counterpart of FacultyLookupByManagerAsync. It returns full models from the service
    ''' rather than lookup rows from the local table.
    ''' </summary>
    Public Async Function GetFacultyModelListByManagerAsync(ByVal Manager As Guid) As Task(Of ServerModelListReplyContext(Of FacultyModel))
        Dim sPostText As String = $"Manager={Manager}"
        Return Await GetModelListAsync(Of FacultyModel)("Faculty/GetFacultyModelListByManager", sPostText).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Change tracking is accepted only on success, so a failed save leaves the model still marked
    ''' changed and it can be sent again.
    ''' </summary>
    Public Async Function UpdateFacultyModelAsync(ByVal FacultyModel As FacultyModel) As Task(Of ServerReplyContext)

        Dim sRC As ServerReplyContext = Await UpdateModelAsync(Of FacultyModel)("Faculty", FacultyModel).ConfigureAwait(False)
        If sRC.Success Then FacultyModel.AcceptAllChanges()
        Return sRC
    End Function

    Public Async Function UpdateFacultyModelListAsync(ByVal FacultyModels As List(Of FacultyModel)) As Task(Of ServerReplyContext)

        ' An empty list returns a fresh reply without contacting the service.
        If FacultyModels.Count <= 0 Then Return New ServerReplyContext
        ' Only added, modified or deleted models are sent. Unchanged ones never reach the service
        ' and keep their tracking state untouched.
        Dim sFacultyModels As List(Of FacultyModel) = FacultyModels.
            Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList

        Dim sRC As ServerReplyContext = Await UpdateModelListAsync(Of FacultyModel)("Faculty", sFacultyModels).ConfigureAwait(False)

        ' Accepts changes only on the models that were actually sent, and only when the whole list
        ' call succeeded.
        If sRC.Success Then
            For Each Item In sFacultyModels
                Item.AcceptAllChanges()
            Next
        End If

        Return sRC
    End Function
    ''' <summary>
    ''' Fetches faculty changes from the service in pages, starting after LastSyncDateTime. The rows
    ''' are then typically written locally through UpdateFacultyListToSyncAsync with RecordInSync
    ''' set, although this method writes nothing itself.
    ''' </summary>
    Public Async Function GetFacultyToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer,
                            ByVal CustomerID As Guid, ByVal Owner As Guid, ByVal SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of FacultyModel))

        Return Await GetToSyncAsync(Of FacultyModel)("Faculty", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function


End Class
