' Keeps a local SQLite copy of teaching contract records in step with a remote service, and reads
' lookup lists from that copy. Every local method picks the table tblTeachingContract, or
' tblTeachingContractMaster when UseMasterDatabase is set, and opens its own DatabaseConnection.
' Failures come back inside a reply context rather than as exceptions. The local reads and writes
' assume the table exists; ValidateLocalTable creates it, or rebuilds it when its stored version
' differs. The sync methods upsert or delete rows inside one transaction and stamp
' ModifiedDateTime and LastSyncDateTime by RecordInSync, while the model methods near the end hand
' a route name and query string to inherited remote calls.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite
Imports System.Text.Json

''' <summary>
''' UseMasterDatabase, UseUnauthorisedAPIService and APIKey are set here but declared in
''' TortenixBaseProxy, which also supplies the remote helpers (GetModelListAsync, UpdateModelAsync,
''' GetToSyncAsync and the rest) and GetLookupListSortOrder.
''' </summary>
Public Class TeachingContractProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True in this overload but to False in the Boolean-only
    ''' overload, so choosing a different overload changes the flag's value when the argument is
    ''' omitted.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets only the two flags; APIKey is not assigned by this overload.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' Returns ReplyObject True when the table already exists at the expected version. It returns
    ''' False after the table has been created or rebuilt, which tells the caller the table is newly
    ''' created. On any failure Success is False and the error context is passed through.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        Dim sc As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        ' The base name gains a "Master" suffix when UseMasterDatabase is set, so the table
        ' becomes tblTeachingContractMaster; the other methods build the name the same way.
        Dim TableBaseName As String = "tblTeachingContract"

        If UseMasterDatabase Then
            TableBaseName += "Master"
        End If

        Using ld As New DatabaseConnection
            ' Schema version this code expects. A stored version that differs from it causes the
            ' existing table to be dropped and recreated on the next call.
            Dim TeachingContractVersionNo As Integer = 2

            ' A failed version lookup is returned at once, converted to a Boolean reply with
            ' ReplyObject False.
            Dim rc As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableBaseName, ld.Connection)

            If Not rc.Success Then
                sc = rc.AsServerObjectReplyContext(False)
                Return sc
            End If

            Dim lt As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableBaseName, ld.Connection)
            If Not lt.Success Then
                Return lt
            End If

            ' Example: stored version 1 with the table present gives a drop and then a create. A
            ' missing table skips the drop and is created whatever version was stored. Stored
            ' version 2 with the table present leaves everything as it is.
            If rc.ReplyObject <> TeachingContractVersionNo OrElse lt.ReplyObject = False Then
                If lt.ReplyObject Then
                    ' The drop runs only when the table exists, because dropping a missing table
                    ' would raise an error. Dropping discards every local row, including rows not
                    ' yet sent to the server.
                    Dim lrc As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableBaseName & "", ld.Connection)
                    If Not lrc.Success Then
                        sc.Success = False
                        sc.ErrorContext = lrc.ErrorContext
                        Return sc
                    End If
                End If

                ' The create statements run in list order and the loop stops at the first failure.
                ' They are not wrapped in a transaction, so statements that ran before a failure
                ' stay applied.
                Dim CommandList As List(Of String) = TeachingContractModel.GetCreateSQLite(UseMasterDatabase)
                For Each sql In CommandList
                    Dim createReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sql, ld.Connection)
                    If Not createReply.Success Then
                        sc.Success = False
                        sc.ErrorContext = createReply.ErrorContext
                        Return sc
                    End If
                Next
                ' False marks that the table was created during this call.
                sc.ReplyObject = False
            End If
        End Using

        Return sc
    End Function

    ''' <summary>
    ''' Maps the current reader row to a lookup model. The key column holds the text written by
    ''' Guid.ToString, so Guid.Parse turns it back into a Guid. ContractDocumentUploaded may be NULL
    ''' and goes through ReadSQLiteNullable. The other columns are assigned straight from the
    ''' reader's Object values.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKTeachingContractModel
        Return New LKTeachingContractModel With {.TeachingContract = Guid.Parse(sdr("TeachingContract")), .TeacherContractDsc = sdr("TeacherContractDsc"), .ContractBasis = sdr("ContractBasis"), .ContractRequiresSigning = sdr("ContractRequiresSigning"), .ContractSigningFrequency = sdr("ContractSigningFrequency"), .ContractDocumentName = sdr("ContractDocumentName"), .ContractDocumentMediaType = sdr("ContractDocumentMediaType"), .ContractDocumentUploaded = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("ContractDocumentUploaded"), "DateTime"), .Archive = sdr("Archive")}
    End Function

    ''' <summary>
    ''' Returns the bare select with no where clause; TeachingContractLookupAsync appends the filter
    ''' and the ordering.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim TableBaseName As String = "tblTeachingContract"

        If UseMasterDatabase Then
            TableBaseName += "Master"
        End If

        Return "Select * from " & TableBaseName & ""
    End Function

    ''' <summary>
    ''' Upserts each model into the local table inside one transaction. A key that already exists
    ''' gets an update and a new key gets an insert. RecordInSync decides how the two timestamp
    ''' columns are stamped. The first failing statement returns an error reply before Commit is
    ''' reached.
    ''' </summary>
    Public Async Function UpdateTeachingContractListToSyncAsync(RecordInSync As Boolean, TeachingContractModels As List(Of TeachingContractModel)) As Task(Of ServerReplyContext)
        Dim sc As New ServerReplyContext
        Dim TableBaseName As String = "tblTeachingContract"

        If UseMasterDatabase Then
            TableBaseName += "Master"
        End If

        Using ld As New DatabaseConnection
            ' The argument True asks Microsoft.Data.Sqlite for a deferred transaction. An early
            ' Return disposes the transaction without committing, so the library rolls back every
            ' row already written in this batch.
            Using TransactionCommand As SqliteTransaction = ld.Connection.BeginTransaction(True)

                Try
                    ' Despite its name, this command only checks whether a row with the key
                    ' exists; it is reused for every model.
                    Dim CreateCommand As New SqliteCommand("Select [TeachingContract] from " & TableBaseName & " where TeachingContract = @TeachingContract", ld.Connection, TransactionCommand)
                    CreateCommand.CommandType = Data.CommandType.Text

                    ' The where clause matches on the same key that the Set clause writes back, so
                    ' the primary key value never changes. RecordDeleted is not touched, so an
                    ' existing soft-deleted row stays deleted.
                    Dim UpdateCommand As New SqliteCommand("Update " & TableBaseName & " Set [TeachingContract] = @TeachingContract,[TeacherContractDsc] = @TeacherContractDsc,[ContractBasis] = @ContractBasis,[ContractRequiresSigning] = @ContractRequiresSigning,[ContractSigningFrequency] = @ContractSigningFrequency,[ContractDocumentName] = @ContractDocumentName,[ContractDocumentMediaType] = @ContractDocumentMediaType,[ContractDocumentUploaded] = @ContractDocumentUploaded,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [TeachingContract]= @TeachingContract", ld.Connection, TransactionCommand)
                    UpdateCommand.CommandType = Data.CommandType.Text

                    ' New rows always start with RecordDeleted = 0.
                    Dim InsertCommand As New SqliteCommand("Insert into " & TableBaseName & "([TeachingContract],[TeacherContractDsc],[ContractBasis],[ContractRequiresSigning],[ContractSigningFrequency],[ContractDocumentName],[ContractDocumentMediaType],[ContractDocumentUploaded],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@TeachingContract,@TeacherContractDsc,@ContractBasis,@ContractRequiresSigning,@ContractSigningFrequency,@ContractDocumentName,@ContractDocumentMediaType,@ContractDocumentUploaded,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", ld.Connection, TransactionCommand)
                    InsertCommand.CommandType = Data.CommandType.Text

                    For Each multm In TeachingContractModels

                        Dim CreateNotSuccessful As Boolean = False
                        ' Clearing the parameters on each pass lets the three command objects be
                        ' reused across models without stale values.
                        CreateCommand.Parameters.Clear()

                        CreateCommand.Parameters.AddWithValue("@TeachingContract", multm.TeachingContract.ToString)

                        Try
                            ' Reading one row is enough to prove the key exists, so the loop exits
                            ' on the first row.
                            Using sdr As SqliteDataReader = Await CreateCommand.ExecuteReaderAsync
                                While sdr.Read
                                    CreateNotSuccessful = True
                                    Exit While
                                End While
                            End Using

                        Catch ex As Exception
                            sc.Success = False
                            sc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            sc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CreateCommand)
                            Return sc
                        End Try

                        ' CreateNotSuccessful is True when the key was found, so that branch
                        ' updates and the other branch inserts.
                        If CreateNotSuccessful Then
                            UpdateCommand.Parameters.Clear()
                            Try
                                UpdateCommand.Parameters.AddWithValue("@TeachingContract", multm.TeachingContract.ToString)
                                UpdateCommand.Parameters.AddWithValue("@TeacherContractDsc", multm.TeacherContractDsc)
                                UpdateCommand.Parameters.AddWithValue("@ContractBasis", multm.ContractBasis)
                                UpdateCommand.Parameters.AddWithValue("@ContractRequiresSigning", multm.ContractRequiresSigning)
                                UpdateCommand.Parameters.AddWithValue("@ContractSigningFrequency", multm.ContractSigningFrequency)
                                UpdateCommand.Parameters.AddWithValue("@ContractDocumentName", multm.ContractDocumentName)
                                UpdateCommand.Parameters.AddWithValue("@ContractDocumentMediaType", multm.ContractDocumentMediaType)
                                ' ContractDocumentUploaded may be empty, so it is converted by
                                ' SetSQLiteNullable rather than passed directly.
                                UpdateCommand.Parameters.AddWithValue("@ContractDocumentUploaded", CoreFunctions.SetSQLiteNullable(multm.ContractDocumentUploaded, "DateTime"))
                                UpdateCommand.Parameters.AddWithValue("@Archive", multm.Archive)
                                ' RecordInSync True means the row matches the server:
                                ' ModifiedDateTime is cleared and LastSyncDateTime is stamped with
                                ' the current local time. False records a local edit:
                                ' ModifiedDateTime is stamped now and the model's own
                                ' LastSyncDateTime is kept. Both values are written as text in the
                                ' format yyyy-MM-dd HH:mm:ss.fff.
                                If RecordInSync Then
                                    UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{multm.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If

                                Await UpdateCommand.ExecuteNonQueryAsync
                            Catch ex As Exception
                                sc.Success = False
                                sc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                sc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
                                Return sc
                            End Try
                        Else

                            Try


                                InsertCommand.Parameters.Clear()
                                InsertCommand.Parameters.AddWithValue("@TeachingContract", multm.TeachingContract.ToString)
                                InsertCommand.Parameters.AddWithValue("@TeacherContractDsc", multm.TeacherContractDsc)
                                InsertCommand.Parameters.AddWithValue("@ContractBasis", multm.ContractBasis)
                                InsertCommand.Parameters.AddWithValue("@ContractRequiresSigning", multm.ContractRequiresSigning)
                                InsertCommand.Parameters.AddWithValue("@ContractSigningFrequency", multm.ContractSigningFrequency)
                                InsertCommand.Parameters.AddWithValue("@ContractDocumentName", multm.ContractDocumentName)
                                InsertCommand.Parameters.AddWithValue("@ContractDocumentMediaType", multm.ContractDocumentMediaType)
                                ' The insert sets the same columns in the same way as the update
                                ' branch above, so the two branches must be changed together.
                                InsertCommand.Parameters.AddWithValue("@ContractDocumentUploaded", CoreFunctions.SetSQLiteNullable(multm.ContractDocumentUploaded, "DateTime"))
                                InsertCommand.Parameters.AddWithValue("@Archive", multm.Archive)
                                If RecordInSync Then
                                    InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{multm.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If
                                Await InsertCommand.ExecuteNonQueryAsync
                            Catch ex As Exception
                                sc.Success = False
                                sc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                sc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCommand)
                                Return sc
                            End Try

                        End If

                    Next

                Catch ex As Exception
                    ' This outer handler catches failures outside the per-row handlers, such as
                    ' building the commands, and records the connection string instead of a
                    ' command.
                    sc.Success = False
                    sc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    sc.ErrorContext.AdditionalInformation = "Connection String : " + ld.Connection.ConnectionString
                    Return sc
                End Try
                ' Reached only when every model was written without error, so the batch commits as
                ' a whole.
                TransactionCommand.Commit()
            End Using
        End Using
        Return sc
    End Function

    ''' <summary>
    ''' Removes one record locally. RecordInSync True deletes the row outright; False only sets
    ''' RecordDeleted = 1, which keeps the row but hides it from the lookup queries.
    ''' </summary>
    Public Async Function DeleteTeachingContractToSyncAsync(RecordInSync As Boolean, TeachingContract As Guid) As Task(Of ServerReplyContext)
        Dim sc As New ServerReplyContext
        Dim TableBaseName As String = "tblTeachingContract"

        If UseMasterDatabase Then
            TableBaseName += "Master"
        End If

        Using ld As New DatabaseConnection
            Using TransactionCommand As SqliteTransaction = ld.Connection.BeginTransaction(True)
                ' A caught failure in either branch is reported only through sc, and Commit below
                ' still runs on both paths.
                If RecordInSync Then
                    Using NewCommand As New SqliteCommand("Delete from " & TableBaseName & " where [TeachingContract] = @TeachingContract", ld.Connection, TransactionCommand)
                        NewCommand.CommandType = Data.CommandType.Text
                        Try
                            NewCommand.Parameters.AddWithValue("@TeachingContract", TeachingContract.ToString)
                            Await NewCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            sc.Success = False
                            sc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            sc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(NewCommand)
                        End Try
                    End Using
                Else
                    Using UpdateCommand As New SqliteCommand("Update " & TableBaseName & " Set RecordDeleted = 1 where [TeachingContract] = @TeachingContract", ld.Connection, TransactionCommand)
                        UpdateCommand.CommandType = Data.CommandType.Text
                        Try
                            UpdateCommand.Parameters.AddWithValue("@TeachingContract", TeachingContract.ToString)
                            Await UpdateCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            sc.Success = False
                            sc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            sc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
                        End Try
                    End Using
                End If
                TransactionCommand.Commit()
            End Using
        End Using
        Return sc
    End Function

    ''' <summary>
    ''' List form of the single delete, using the same RecordInSync rule as that method. The keys
    ''' are written into an In clause instead of being bound as parameters.
    ''' </summary>
    Public Async Function DeleteTeachingContractListToSyncAsync(RecordInSync As Boolean, syncTeachingContractGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim sc As New ServerReplyContext
        Dim TableBaseName As String = "tblTeachingContract"
        If UseMasterDatabase Then
            TableBaseName += "Master"
        End If

        ' Builds a quoted, comma-separated key list; two Guids g1 and g2 give 'g1','g2'.
        Dim FilterClauseItems = ""
        For Each itm In syncTeachingContractGuids
            If FilterClauseItems <> "" Then
                FilterClauseItems += ","

            End If
            FilterClauseItems += "'" + itm.ToString + "'"
        Next

        Using ld As New DatabaseConnection
            Using TransactionCommand As SqliteTransaction = ld.Connection.BeginTransaction(True)

                If RecordInSync Then
                    ' The whole key list goes into one statement, so all the listed rows are
                    ' deleted in a single execution.
                    Using NewCommand As New SqliteCommand("Delete from " & TableBaseName & " where [TeachingContract] In (" + FilterClauseItems + ")", ld.Connection, TransactionCommand)
                        NewCommand.CommandType = Data.CommandType.Text
                        Try
                            Await NewCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            sc.Success = False
                            sc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            sc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(NewCommand)
                        End Try
                    End Using
                Else
                    Using UpdateCommand As New SqliteCommand("Update " & TableBaseName & " Set RecordDeleted = 1 where [TeachingContract] In (" + FilterClauseItems + ")", ld.Connection, TransactionCommand)
                        UpdateCommand.CommandType = Data.CommandType.Text
                        Try
                            Await UpdateCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            sc.Success = False
                            sc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            sc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
                        End Try
                    End Using
                End If
                ' Commit runs whether or not the statement succeeded; the outcome is visible only
                ' in sc.
                TransactionCommand.Commit()
            End Using
        End Using
        Return sc
    End Function

    ''' <summary>
    ''' Reads lookup rows from the local table. It excludes soft-deleted rows and optionally narrows
    ''' them with a raw SQL predicate that the caller supplies.
    ''' </summary>
    Public Async Function TeachingContractLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKTeachingContractModel))
        Dim sc As New ServerLKModelListReplyContext(Of LKTeachingContractModel)
        Dim sl As New List(Of LKTeachingContractModel)
        Dim TableBaseName As String = "tblTeachingContract"

        Dim strsql As String = ""

        If UseMasterDatabase Then
            TableBaseName = "tblTeachingContractMaster"

        End If


        ' A sort order from the base class takes precedence; when it is empty, rows are ordered by
        ' description.
        Dim Orderby = GetLookupListSortOrder()
        If Orderby = "" Then
            Orderby = "order by " & TableBaseName & ".TeacherContractDsc"
        End If

        strsql = LookupSQL()
        ' Example with no predicate and no master table: Select * from tblTeachingContract where
        ' tblTeachingContract.RecordDeleted = 0 order by tblTeachingContract.TeacherContractDsc. A
        ' predicate P is wrapped as (P) and joined to the RecordDeleted filter with and.
        If Predicate = "" Then
            strsql += " where " & TableBaseName & ".RecordDeleted = 0 " & Orderby

        Else
            strsql += " where (" & Predicate & ") and " & TableBaseName & ".RecordDeleted = 0 " & Orderby
        End If
        Using ld As New DatabaseConnection
            ' The command has no parameters, so the predicate text must be complete SQL.
            Using cmd As New SqliteCommand(strsql, ld.Connection)
                Try
                    cmd.CommandType = Data.CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            sl.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' ModelList is set only when every row was read; on failure it keeps its
                    ' initial value and Success is False.
                    sc.ModelList = sl

                Catch ex As Exception
                    sc.Success = False
                    sc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    sc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End Using

        Return sc
    End Function

    ''' <summary>
    ''' Builds a key predicate and reuses the list lookup, so soft-deleted rows are excluded here
    ''' too.
    ''' </summary>
    Public Async Function TeachingContractLookupItemAsync(TeachingContract As Guid) As Task(Of ServerLKModelReplyContext(Of LKTeachingContractModel))
        'The Lookup item method is a filter on the LookupList Method Predicates on the primary key field

        Dim sc As New ServerLKModelReplyContext(Of LKTeachingContractModel)

        Dim TableBaseName As String = "tblTeachingContract"

        If UseMasterDatabase Then
            TableBaseName = "tblTeachingContractMaster"
        End If

        ' With UseMasterDatabase set, this produces the predicate
        ' tblTeachingContractMaster.TeachingContract = 'guid-text'.
        Dim lkms = Await TeachingContractLookupAsync(String.Format(TableBaseName & ".TeachingContract = '{0}'", TeachingContract))
        If lkms.Success Then
            ' No matching row gives Model = Nothing, while Success still reports True.
            sc.Model = lkms.ModelList.FirstOrDefault()
        Else
            sc.SetError(lkms.ErrorContext, "")
        End If
        Return sc
    End Function


    ''' <summary>
    ''' The query string sent to the service has the form
    ''' IncludeArchive=False&amp;Offset=0&amp;Take=10000 when the defaults are used.
    ''' </summary>
    Public Async Function GetTeachingContractModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of TeachingContractModel))
        Dim PredicateString As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetModelListAsync(Of TeachingContractModel)("TeachingContract/GetTeachingContractModelList", PredicateString).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The key is formatted with Guid's default text inside the query string
    ''' TeachingContract=guid-text.
    ''' </summary>
    Public Async Function GetTeachingContractModelAsync(TeachingContract As Guid) As Task(Of ServerModelReplyContext(Of TeachingContractModel))
        Dim PredicateString As String = $"TeachingContract={TeachingContract}"
        Return Await GetModelAsync(Of TeachingContractModel)("TeachingContract", PredicateString).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' AcceptAllChanges runs only on success, so a failed model keeps its pending change state and
    ''' can be sent again.
    ''' </summary>
    Public Async Function UpdateTeachingContractModelAsync(TeachingContractModel As TeachingContractModel) As Task(Of ServerReplyContext)
        Dim sc As ServerReplyContext = Await UpdateModelAsync(Of TeachingContractModel)("TeachingContract", TeachingContractModel).ConfigureAwait(False)
        'if the update has been successful we can assume that no validation errors exist in the business tier
        'using this knowledge we can now update the transaction state of the in memory copy
        If sc.Success Then TeachingContractModel.AcceptAllChanges()

        Return sc
    End Function


    Public Async Function UpdateTeachingContractModelListAsync(TeachingContractModels As List(Of TeachingContractModel)) As Task(Of ServerReplyContext)
        ' An empty list returns a default reply without calling the service.
        If TeachingContractModels.Count > 0 Then
            'Extract from the TeachingContractModels Collection those models that are pending update or delete
            Dim ql = TeachingContractModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted)
            ' ToList fixes the filtered set once, so the same instances are sent and then
            ' accepted. A non-empty list with nothing pending still calls UpdateModelListAsync,
            ' with an empty list.
            Dim cl = ql.ToList
            Dim sc As ServerReplyContext = Await UpdateModelListAsync(Of TeachingContractModel)("TeachingContract", cl).ConfigureAwait(False)
            'if the update has been successful we can assume that no validation errors exist in the business tier
            'using this knowledge we can now update the transaction state of the in memory copy
            If sc.Success Then
                For Each mdl In cl
                    mdl.AcceptAllChanges()
                Next
            End If
            Return sc
        Else
            Return New ServerReplyContext
        End If
    End Function

    Public Async Function GetTeachingContractToSyncAsync(LastSyncDateTime As Date,
                                              Offset As Integer,
                                              Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of TeachingContractModel))
        ' Passes all paging, customer, owner and split-mode arguments through unchanged to the
        ' inherited GetToSyncAsync under the route TeachingContract.
        Return Await GetToSyncAsync(Of TeachingContractModel)("TeachingContract", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function
    Public Async Function UpdateTeachingContractToSyncAsync(RecordInSync As Boolean, TeachingContractModel As TeachingContractModel) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list so it goes through the same upsert, timestamp
        ' and transaction logic as a batch.
        Return Await UpdateTeachingContractListToSyncAsync(RecordInSync, New List(Of TeachingContractModel)({TeachingContractModel}))
    End Function

End Class
