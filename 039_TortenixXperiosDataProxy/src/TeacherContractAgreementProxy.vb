' Reads and writes teacher contract agreement records in two places: a local SQLite table and,
' through the base proxy's service helpers, a remote service. The local table is
' "tblTeacherContractAgreement", or the same name with "Master" appended when UseMasterDatabase is
' set, and every local method picks the name the same way. ValidateLocalTable creates the table,
' so it has to run before the upsert, delete and lookup methods touch it. The sync methods move
' rows between the two stores and record either a sync time or a local modification time. Failures
' come back in reply contexts with Success and ErrorContext set, not as thrown exceptions.
Imports System.Threading.Tasks
Imports Microsoft.Data.Sqlite
Imports Newtonsoft
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class TeacherContractAgreementProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves the API key and both flags at whatever the base constructor sets.
    ''' </summary>
    Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' The UseUnauthorisedAPIService default here is True, while the Boolean-only overload below
    ''' defaults it to False.
    ''' </summary>
    Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets no API key, so the key keeps its base-class value.
    ''' </summary>
    Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' Returns ReplyObject True when the table already exists at the expected version, and False
    ''' when the table was just created or rebuilt. On failure it sets Success to False. For
    ''' example, if the stored version is 0 and the table exists, the table is dropped, recreated,
    ''' and ReplyObject is False.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim _result As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        Dim tablename As String = "tblTeacherContractAgreement"
        If UseMasterDatabase Then tablename &= "Master"

        Using _databaseConnection As New DatabaseConnection
            ' This is the schema version the code expects. Raising it makes the next validation
            ' drop and recreate the table, which discards every local row in it.
            Dim VersionNo As Integer = 1
            Dim getSchemaVersion = LocalDatabase.GetLocalObjectVersionNo(tablename, _databaseConnection.Connection)
            If getSchemaVersion.Success = False Then
                ' Turns the version lookup failure into a Boolean reply carrying ReplyObject
                ' False.
                _result = getSchemaVersion.AsServerObjectReplyContext(False)
                Return _result
            End If

            Dim tableExists = LocalDatabase.TableExists(tablename, _databaseConnection.Connection)
            If tableExists.Success = False Then
                ' The existence check's own reply, including its error, is handed straight back to
                ' the caller.
                Return tableExists
            End If

            ' The table is rebuilt if either condition holds: the stored version differs, or the
            ' table is missing. A missing table with a matching version still gets created.
            If getSchemaVersion.ReplyObject <> VersionNo OrElse tableExists.ReplyObject = False Then
                If tableExists.ReplyObject = True Then
                    ' Dropping only happens when the table exists, so a DROP against a missing
                    ' table is never issued.
                    Dim dropTableRecord = LocalDatabase.ExecuteLocalSQL("Drop table " & tablename & "", _databaseConnection.Connection)
                    If dropTableRecord.Success = False Then
                        _result.Success = False
                        _result.ErrorContext = dropTableRecord.ErrorContext
                        Return _result
                    End If
                End If

                ' The model supplies a list of create statements, which run in order. The first
                ' one that fails stops the loop and returns its error, so any earlier statements
                ' have already been applied.
                Dim SQL As List(Of String) = TeacherContractAgreementModel.GetCreateSQLite(UseMasterDatabase)
                For Each itm In SQL
                    Dim createTableRecord = LocalDatabase.ExecuteLocalSQL(itm, _databaseConnection.Connection)
                    If createTableRecord.Success = False Then
                        _result.Success = False
                        _result.ErrorContext = createTableRecord.ErrorContext
                        Return _result
                    End If

                Next
                ' False here tells the caller the table is new and empty.
                _result.ReplyObject = False
            End If

        End Using

        Return _result
    End Function

    ''' <summary>
    ''' Maps one reader row to a lookup model by column name. The three key columns go through
    ''' Guid.Parse, so a null or non-GUID value throws. AcademicYearTerm goes through
    ''' ReadSQLiteNullable and so may be empty. Any exception reaches the caller, which in
    ''' TeacherContractAgreementLookupAsync is caught and reported.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKTeacherContractAgreementModel
        Dim _Model As New LKTeacherContractAgreementModel

        _Model.TeacherContractAgreement = Guid.Parse(sdr.Item("TeacherContractAgreement"))
        _Model.TeacherContract = Guid.Parse(sdr.Item("TeacherContract"))
        _Model.AcademicYear = Guid.Parse(sdr.Item("AcademicYear"))
        _Model.AcademicYearTerm = ReadSQLiteNullable(Of Guid)(sdr.Item("AcademicYearTerm"), "Guid")
        _Model.AgreementDate = sdr.Item("AgreementDate")

        Return _Model
    End Function

    ''' <summary>
    ''' Returns a SELECT with no WHERE or ORDER BY. Callers append both, and ReadLookup relies on
    ''' the column names that * brings back.
    ''' </summary>
    Public Function LookupSQL() As String

        Dim tablename As String = "tblTeacherContractAgreement"
        If UseMasterDatabase Then tablename &= "Master"

        Dim sb As String = "Select * from " & tablename & ""

        Return sb
    End Function

    ''' <summary>
    ''' Fetches a playlist of models that have been updated since the last reported sync time.
    ''' Intended to keep the device's local database in parity with the online database
    ''' </summary>
    ''' <param name="Offset">The number of records to skip over, used to iterate through datasets larger than the playlist size. Leave as 0 for the first call.</param>
    ''' <param name="Take">The maximum number of records to return. Can never be higher than the playlist size.</param>
    Public Async Function GetTeacherContractAgreementToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of TeacherContractAgreementModel))
        ' The entity name, sync time, paging window and split mode are passed to the base helper.
        ' Offset and Take let the caller page through a large change set.
        Return Await GetToSyncAsync(Of TeacherContractAgreementModel)("TeacherContractAgreement", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Updates a Model in the local database (Does NOT update it on the Online Database)
    ''' </summary>
    ''' <param name="TeacherContractAgreementModel">The <see cref="TeacherContractAgreementModel"> Model to be updated</see></param>
    Public Async Function UpdateTeacherContractAgreementToSyncAsync(RecordInSync As Boolean, TeacherContractAgreementModel As TeacherContractAgreementModel) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list so it goes through the same transactional
        ' upsert as a batch.
        Return Await UpdateTeacherContractAgreementListToSyncAsync(RecordInSync, New List(Of TeacherContractAgreementModel) From {TeacherContractAgreementModel})
    End Function

    ''' <summary>
    ''' Updates a list of Models in the local database (Does NOT update them on the Online Database)
    ''' </summary>
    ''' <param name="TeacherContractAgreementModels">The List of <see cref="TeacherContractAgreementModel"> Models to be updated</see></param>
    Public Async Function UpdateTeacherContractAgreementListToSyncAsync(RecordInSync As Boolean, TeacherContractAgreementModels As List(Of TeacherContractAgreementModel)) As Task(Of ServerReplyContext)
        ' Upserts each model inside one transaction: it looks up the key, then updates the row if
        ' found or inserts it if not. Commit is only reached when every item succeeds. Any failure
        ' returns earlier, so the uncommitted transaction is disposed and none of the batch's
        ' writes are kept.
        Dim _Result As New ServerReplyContext

        Dim updateStatment As SqliteCommand = Nothing
        Dim readStatment As SqliteCommand = Nothing
        Dim insertStatment As SqliteCommand = Nothing

        Dim tablename As String = "tblTeacherContractAgreement"
        If UseMasterDatabase Then tablename &= "Master"

        Using _databaseConnection As New DatabaseConnection
            Using _Transaction = _databaseConnection.Connection.BeginTransaction(True)
                Try
                    ' The three commands are built once, bound to the shared connection and
                    ' transaction, and reused for every item, with their parameters cleared each
                    ' time.
                    readStatment = New SqliteCommand("Select [TeacherContractAgreement] from " & tablename & " where TeacherContractAgreement = @TeacherContractAgreement", _databaseConnection.Connection, _Transaction)
                    readStatment.CommandType = CommandType.Text

                    ' The key column is set to its own value, so the row's identity never changes.
                    ' RecordDeleted is not in the SET list, so updating a soft-deleted row leaves
                    ' it hidden from lookups.
                    updateStatment = New SqliteCommand("Update " & tablename & " Set [TeacherContractAgreement] = @TeacherContractAgreement,[TeacherContract] = @TeacherContract,[AcademicYear] = @AcademicYear,[AcademicYearTerm] = @AcademicYearTerm,[AgreementDate] = @AgreementDate,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [TeacherContractAgreement]= @TeacherContractAgreement", _databaseConnection.Connection, _Transaction)
                    updateStatment.CommandType = CommandType.Text

                    ' New rows always start with RecordDeleted 0, which makes them visible to the
                    ' lookups that filter on that column.
                    insertStatment = New SqliteCommand("Insert into " & tablename & "([TeacherContractAgreement],[TeacherContract],[AcademicYear],[AcademicYearTerm],[AgreementDate],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@TeacherContractAgreement,@TeacherContract,@AcademicYear,@AcademicYearTerm,@AgreementDate,@ModifiedDateTime,@LastSyncDateTime,0)", _databaseConnection.Connection, _Transaction)
                    insertStatment.CommandType = CommandType.Text

                    For Each itm In TeacherContractAgreementModels
                        ' Reset for each item so a hit on one model does not turn the next model's
                        ' insert into an update.
                        Dim HasRows As Boolean = False

                        ' get data
                        readStatment.Parameters.Clear()
                        ' Keys are bound as GUID text, matching how they are written and parsed
                        ' back.
                        readStatment.Parameters.AddWithValue("@TeacherContractAgreement", itm.TeacherContractAgreement.ToString)

                        Try
                            ' The reader is closed before the update or insert runs on the same
                            ' connection.
                            Using rs As SqliteDataReader = Await readStatment.ExecuteReaderAsync
                                While rs.Read = True
                                    HasRows = True
                                End While
                            End Using
                        Catch ex As Exception
                            _Result.Success = False
                            ' The error carries the exception and this method's signature.
                            ' AdditionalInformation holds the failing command as documented by
                            ' DocumentSQLiteCommand.
                            _Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            _Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(readStatment)
                            Return _Result

                        End Try

                        If HasRows = True Then
                            ' Update
                            updateStatment.Parameters.Clear()
                            Try
                                updateStatment.Parameters.AddWithValue("@TeacherContractAgreement", itm.TeacherContractAgreement.ToString)
                                updateStatment.Parameters.AddWithValue("@TeacherContract", itm.TeacherContract.ToString)
                                updateStatment.Parameters.AddWithValue("@AcademicYear", itm.AcademicYear.ToString)
                                updateStatment.Parameters.AddWithValue("@AcademicYearTerm", SetSQLiteNullable(itm.AcademicYearTerm, "Guid"))
                                ' Dates are stored as text in the form yyyy-MM-dd HH:mm:ss.fff, to
                                ' millisecond precision.
                                updateStatment.Parameters.AddWithValue("@AgreementDate", $"{itm.AgreementDate:yyyy-MM-dd HH:mm:ss.fff}")
                                ' When RecordInSync is set, the row now matches the server:
                                ' ModifiedDateTime is cleared and LastSyncDateTime becomes the
                                ' current local time. Otherwise ModifiedDateTime is stamped with
                                ' the current time to mark a local change, and the model's own
                                ' LastSyncDateTime is kept.
                                If RecordInSync Then
                                    updateStatment.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    updateStatment.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    updateStatment.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    updateStatment.Parameters.AddWithValue("@LastSyncDateTime", $"{itm.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If

                                Await updateStatment.ExecuteNonQueryAsync
                            Catch ex As Exception
                                _Result.Success = False
                                _Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                _Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateStatment)
                                Return _Result

                            End Try

                        Else
                            ' Insert
                            Try
                                insertStatment.Parameters.Clear()
                                insertStatment.Parameters.AddWithValue("@TeacherContractAgreement", itm.TeacherContractAgreement.ToString)
                                insertStatment.Parameters.AddWithValue("@TeacherContract", itm.TeacherContract.ToString)
                                insertStatment.Parameters.AddWithValue("@AcademicYear", itm.AcademicYear.ToString)
                                insertStatment.Parameters.AddWithValue("@AcademicYearTerm", SetSQLiteNullable(itm.AcademicYearTerm, "Guid"))
                                insertStatment.Parameters.AddWithValue("@AgreementDate", $"{itm.AgreementDate:yyyy-MM-dd HH:mm:ss.fff}")
                                ' The same in-sync rule as the update branch, so an inserted row
                                ' and an updated row end up in the same state.
                                If RecordInSync Then
                                    insertStatment.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    insertStatment.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    insertStatment.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    insertStatment.Parameters.AddWithValue("@LastSyncDateTime", $"{itm.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If

                                Await insertStatment.ExecuteNonQueryAsync
                            Catch ex As Exception
                                _Result.Success = False
                                _Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                _Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertStatment)

                                Return _Result

                            End Try
                        End If

                    Next
                Catch ex As Exception
                    ' Catches failures outside the per-item handlers, such as building the
                    ' commands, and records the connection string instead of a command.
                    _Result.Success = False
                    _Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    _Result.ErrorContext.AdditionalInformation = $"Connection String : {_databaseConnection.Connection.ConnectionString}"
                    Return _Result

                End Try

                ' Reached only after every model has been written.
                _Transaction.Commit()
            End Using

        End Using

        Return _Result
    End Function

    ''' <summary>
    ''' Removes a Model from the local database, or marks it as deleted
    ''' </summary>
    ''' <param name="RecordInSync">Usually true, if the deleted model was not added to the deletion playlist</param>
    ''' <param name="TeacherContractAgreement">The <see cref="TeacherContractAgreementModel"> Model to be deleted</see></param>
    Public Async Function DeleteTeacherContractAgreementToSyncAsync(RecordInSync As Boolean, TeacherContractAgreement As Guid) As Task(Of ServerReplyContext)
        ' With RecordInSync set, the row is physically deleted. Otherwise RecordDeleted is set to
        ' 1, which keeps the row but hides it from every lookup here. An unknown key affects no
        ' rows and is not reported as an error.
        Dim _Result As New ServerReplyContext

        Dim tablename As String = "tblTeacherContractAgreement"
        If UseMasterDatabase Then tablename &= "Master"

        Using _databaseConnection As New DatabaseConnection
            Using _Transaction = _databaseConnection.Connection.BeginTransaction(True)

                If RecordInSync Then
                    ' Remove
                    Using removeCommand As New SqliteCommand("Delete from " & tablename & " where [TeacherContractAgreement] = @TeacherContractAgreement", _databaseConnection.Connection, _Transaction)
                        removeCommand.CommandType = CommandType.Text

                        Try
                            ' The key is bound as GUID text, matching how rows are written.
                            removeCommand.Parameters.AddWithValue("@TeacherContractAgreement", TeacherContractAgreement.ToString)

                            Await removeCommand.ExecuteNonQueryAsync

                        Catch ex As Exception
                            _Result.Success = False
                            _Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            _Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(removeCommand)

                        End Try
                    End Using

                Else
                    ' Mark Deleted
                    Using updatecommand As New SqliteCommand("Update " & tablename & " Set RecordDeleted = 1 where [TeacherContractAgreement] = @TeacherContractAgreement", _databaseConnection.Connection, _Transaction)
                        updatecommand.CommandType = CommandType.Text

                        Try
                            ' Soft delete matches by key only, so repeating it on an
                            ' already-marked row changes nothing.
                            updatecommand.Parameters.AddWithValue("@TeacherContractAgreement", TeacherContractAgreement.ToString)

                            Await updatecommand.ExecuteNonQueryAsync

                        Catch ex As Exception
                            _Result.Success = False
                            _Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            _Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updatecommand)

                        End Try
                    End Using

                End If

                _Transaction.Commit()
            End Using
        End Using

        Return _Result
    End Function

    ''' <summary>
    ''' Removes a list of Models from the local database, or marks them as deleted
    ''' </summary>
    ''' <param name="RecordInSync">Usually true, if the deleted model was not added to the deletion playlist</param>
    ''' <param name="syncTeacherContractAgreementGuids">The List of <see cref="TeacherContractAgreementModel"> Models to be deleted</see></param>
    Public Async Function DeleteTeacherContractAgreementListToSyncAsync(RecordInSync As Boolean, syncTeacherContractAgreementGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        ' Applies the same hard-delete or soft-delete rule as the single-item method, but to a
        ' whole list in one statement within one transaction.
        Dim _Result As New ServerReplyContext

        Dim updatecommand As SqliteCommand = Nothing
        Dim removeCommand As SqliteCommand = Nothing

        Dim tablename As String = "tblTeacherContractAgreement"
        If UseMasterDatabase Then tablename &= "Master"

        ' Builds a comma-separated list of quoted GUID texts for the IN clause. For example, two
        ' GUIDs g1 and g2 give 'g1','g2'. The first item gets no leading comma because ParamList
        ' is still empty at that point.
        Dim ParamList As String = ""
        For Each itm In syncTeacherContractAgreementGuids
            If ParamList <> "" Then ParamList &= ","
            ParamList &= $"'{itm.ToString}'"
        Next

        Using _databaseConnection As New DatabaseConnection
            Using _Transaction = _databaseConnection.Connection.BeginTransaction(True)
                If RecordInSync Then
                    ' Remove
                    removeCommand = New SqliteCommand($"Delete from {tablename} where [TeacherContractAgreement] In ({ParamList})", _databaseConnection.Connection, _Transaction)

                    Try
                        removeCommand.CommandType = CommandType.Text

                        Await removeCommand.ExecuteNonQueryAsync

                    Catch ex As Exception
                        _Result.Success = False
                        _Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        _Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(removeCommand)

                    End Try

                Else
                    ' Mark Deleted
                    updatecommand = New SqliteCommand($"Update {tablename} Set RecordDeleted = 1 where [TeacherContractAgreement] In ({ParamList})", _databaseConnection.Connection, _Transaction)

                    Try
                        updatecommand.CommandType = CommandType.Text

                        Await updatecommand.ExecuteNonQueryAsync

                    Catch ex As Exception
                        _Result.Success = False
                        _Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        _Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updatecommand)

                    End Try

                End If

                _Transaction.Commit()
            End Using
        End Using

        Return _Result
    End Function

    ''' <summary>
    ''' Returns a List of <see cref="LKTeacherContractAgreementModel">LKTeacherContractAgreementModel</see> that match the given <paramref name="Predicate"/>
    ''' </summary>
    ''' <param name="Predicate">SQLite Where Condition, WITHOUT 'WHERE'</param>
    Public Async Function TeacherContractAgreementLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKTeacherContractAgreementModel))

        ' Returns every non-deleted row that matches the optional predicate, as lookup models in
        ' the chosen sort order.
        Dim _Result As New ServerLKModelListReplyContext(Of LKTeacherContractAgreementModel)
        Dim _List As New List(Of LKTeacherContractAgreementModel)

        Dim tablename As String = "tblTeacherContractAgreement"
        If UseMasterDatabase Then tablename &= "Master"

        Dim query As String = ""
        ' Uses the sort order supplied by the base class. When that is empty, it falls back to
        ' ordering by TeacherContract.
        Dim sortOrder As String = GetLookupListSortOrder()
        If sortOrder = "" Then sortOrder = "order by " & tablename & ".TeacherContract"

        query = LookupSQL()
        ' The caller's predicate is wrapped in parentheses so that an OR inside it cannot bypass
        ' the deleted filter. For example, "A or B" becomes "where (A or B) and
        ' tblTeacherContractAgreement.RecordDeleted = 0 order by ...".
        If Predicate = "" Then
            query &= " where " & tablename & ".RecordDeleted = 0 " & sortOrder
        Else
            query &= " where (" & Predicate & ") and " & tablename & ".RecordDeleted = 0 " & sortOrder
        End If

        Using _databaseConnection As New DatabaseConnection
            Using command As New SqliteCommand(query, _databaseConnection.Connection)

                Try
                    command.CommandType = CommandType.Text

                    ' Every row is mapped through ReadLookup. A row that fails to parse aborts the
                    ' whole lookup through the catch below.
                    Using rs As SqliteDataReader = Await command.ExecuteReaderAsync
                        Do While rs.Read = True
                            _List.Add(ReadLookup(rs))

                        Loop
                    End Using

                    ' The list is assigned only after every row has been read, so a failed read
                    ' never yields a partial list.
                    _Result.ModelList = _List

                Catch ex As Exception
                    _Result.Success = False
                    _Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    _Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command)

                End Try

            End Using
        End Using

        Return _Result
    End Function

    ''' <summary>
    ''' Reuses the list lookup with a key-equality predicate. A missing or soft-deleted key gives
    ''' Success with Model set to Nothing, not an error.
    ''' </summary>
    Public Async Function TeacherContractAgreementLookupItemAsync(TeacherContractAgreement As Guid) As Task(Of ServerLKModelReplyContext(Of LKTeacherContractAgreementModel))

        Dim _Result As New ServerLKModelReplyContext(Of LKTeacherContractAgreementModel)

        Dim tablename As String = If(UseMasterDatabase, "tblTeacherContractAgreementMaster", "tblTeacherContractAgreement")

        ' The GUID is quoted because keys are stored as text. The table prefix matches the name
        ' that LookupSQL selects from.
        Dim predicate As String = $"{tablename}.TeacherContractAgreement = '{TeacherContractAgreement}'"
        Dim _ListResult = Await TeacherContractAgreementLookupAsync(predicate)
        If _ListResult.Success Then
            _Result.Model = _ListResult.ModelList.FirstOrDefault
        Else
            ' Copies the list lookup's error into the single-item reply with an empty extra
            ' message.
            _Result.SetError(_ListResult.ErrorContext, "")
        End If

        Return _Result
    End Function

    ''' <summary>
    ''' Filters the list lookup on AcademicYear. Soft-deleted rows and the default sort order apply
    ''' as usual.
    ''' </summary>
    Public Async Function TeacherContractAgreementLookupByAcademicYearAsync(AcademicYear As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTeacherContractAgreementModel))

        Dim _Result As ServerLKModelListReplyContext(Of LKTeacherContractAgreementModel)

        Dim tablename As String = If(UseMasterDatabase, "tblTeacherContractAgreementMaster", "tblTeacherContractAgreement")

        Dim predicate As String = $"{tablename}.AcademicYear = '{AcademicYear}'"
        _Result = Await TeacherContractAgreementLookupAsync(predicate)

        Return _Result
    End Function
    ''' <summary>
    ''' Filters on AcademicYearTerm. Rows whose term is empty can never match a GUID value.
    ''' </summary>
    Public Async Function TeacherContractAgreementLookupByAcademicYearTermAsync(AcademicYearTerm As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTeacherContractAgreementModel))

        Dim _Result As ServerLKModelListReplyContext(Of LKTeacherContractAgreementModel)

        Dim tablename As String = If(UseMasterDatabase, "tblTeacherContractAgreementMaster", "tblTeacherContractAgreement")

        Dim predicate As String = $"{tablename}.AcademicYearTerm = '{AcademicYearTerm}'"
        _Result = Await TeacherContractAgreementLookupAsync(predicate)

        Return _Result
    End Function
    ''' <summary>
    ''' Filters on TeacherContract and returns the list lookup's reply unchanged.
    ''' </summary>
    Public Async Function TeacherContractAgreementLookupByTeacherContractAsync(TeacherContract As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTeacherContractAgreementModel))

        Dim _Result As ServerLKModelListReplyContext(Of LKTeacherContractAgreementModel)

        Dim tablename As String = If(UseMasterDatabase, "tblTeacherContractAgreementMaster", "tblTeacherContractAgreement")

        Dim predicate As String = $"{tablename}.TeacherContract = '{TeacherContract}'"
        _Result = Await TeacherContractAgreementLookupAsync(predicate)

        Return _Result
    End Function

    ''' <summary>
    ''' Builds the query string for the remote list call. With the defaults it asks for the first
    ''' 10000 records and excludes archived ones.
    ''' </summary>
    Public Async Function GetTeacherContractAgreementModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of TeacherContractAgreementModel))
        Dim readerString = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

        ' The route names both the entity and the action. The base helper performs the request and
        ' wraps the reply.
        Dim _ServiceResult = Await GetModelListAsync(Of TeacherContractAgreementModel)("TeacherContractAgreement/GetTeacherContractAgreementModelList", readerString).ConfigureAwait(False)

        Return _ServiceResult
    End Function

    ''' <summary>
    ''' Fetches one record from the remote service by key. The entity name alone serves as the route
    ''' here.
    ''' </summary>
    Public Async Function GetTeacherContractAgreementModelAsync(TeacherContractAgreement As Guid) As Task(Of ServerModelReplyContext(Of TeacherContractAgreementModel))
        Dim readerString = $"TeacherContractAgreement={TeacherContractAgreement}"

        Dim _ServiceResult = Await GetModelAsync(Of TeacherContractAgreementModel)("TeacherContractAgreement", readerString).ConfigureAwait(False)

        Return _ServiceResult
    End Function

    ''' <summary>
    ''' Remote list filtered by AcademicYear, using the same route pattern as the other list calls.
    ''' </summary>
    Public Async Function GetTeacherContractAgreementModelListByAcademicYearAsync(AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of TeacherContractAgreementModel))
        Dim readerString = $"AcademicYear={AcademicYear}"

        Dim _ServiceResult = Await GetModelListAsync(Of TeacherContractAgreementModel)("TeacherContractAgreement/GetTeacherContractAgreementModelListByAcademicYear", readerString).ConfigureAwait(False)

        Return _ServiceResult
    End Function

    ''' <summary>
    ''' Remote list filtered by AcademicYearTerm.
    ''' </summary>
    Public Async Function GetTeacherContractAgreementModelListByAcademicYearTermAsync(AcademicYearTerm As Guid) As Task(Of ServerModelListReplyContext(Of TeacherContractAgreementModel))
        Dim readerString = $"AcademicYearTerm={AcademicYearTerm}"

        Dim _ServiceResult = Await GetModelListAsync(Of TeacherContractAgreementModel)("TeacherContractAgreement/GetTeacherContractAgreementModelListByAcademicYearTerm", readerString).ConfigureAwait(False)

        Return _ServiceResult
    End Function

    ''' <summary>
    ''' Remote list filtered by TeacherContract.
    ''' </summary>
    Public Async Function GetTeacherContractAgreementModelListByTeacherContractAsync(TeacherContract As Guid) As Task(Of ServerModelListReplyContext(Of TeacherContractAgreementModel))
        Dim readerString = $"TeacherContract={TeacherContract}"

        Dim _ServiceResult = Await GetModelListAsync(Of TeacherContractAgreementModel)("TeacherContractAgreement/GetTeacherContractAgreementModelListByTeacherContract", readerString).ConfigureAwait(False)

        Return _ServiceResult
    End Function
    ''' <summary>
    ''' Updates a Model on the Online Database
    ''' </summary>
    ''' <param name="TeacherContractAgreementModel">The <see cref="TeacherContractAgreementModel"> Model to be updated</see></param>
    Public Async Function UpdateTeacherContractAgreementModelAsync(TeacherContractAgreementModel As TeacherContractAgreementModel) As Task(Of ServerReplyContext)
        ' On success, AcceptAllChanges clears the model's change tracking so it no longer counts
        ' as added or modified. On failure, the pending changes are kept so they can be sent
        ' again.
        Dim _ServiceResult = Await UpdateModelAsync(Of TeacherContractAgreementModel)("TeacherContractAgreement", TeacherContractAgreementModel).ConfigureAwait(False)

        If _ServiceResult.Success = True Then
            TeacherContractAgreementModel.AcceptAllChanges()
        End If

        Return _ServiceResult
    End Function

    ''' <summary>
    ''' Updates a List of Models on the Online Database
    ''' </summary>
    ''' <param name="TeacherContractAgreementModels">The <see cref="TeacherContractAgreementModel"> Model to be updated</see></param>
    Public Async Function UpdateTeacherContractAgreementModelListAsync(TeacherContractAgreementModels As List(Of TeacherContractAgreementModel)) As Task(Of ServerReplyContext)

        ' An empty input returns a default reply without calling the service.
        If TeacherContractAgreementModels.Count > 0 Then

            ' Only models that are added, modified or deleted are sent. If none qualify, the
            ' service is still called, with an empty list.
            Dim _modelList = TeacherContractAgreementModels.Where(Function(m) m.IsAddedOrModified = True Or m.IsDeleted = True).ToList
            Dim _ServiceResult = Await UpdateModelListAsync(Of TeacherContractAgreementModel)("TeacherContractAgreement", _modelList).ConfigureAwait(False)
            If _ServiceResult.Success = True Then
                ' Change tracking is reset only on the models that were actually sent, and only
                ' when the service call succeeded.
                For Each itm In _modelList
                    itm.AcceptAllChanges()
                Next
            End If

            Return _ServiceResult

        Else
            Dim _result As New ServerReplyContext
            Return _result
        End If

    End Function
End Class
