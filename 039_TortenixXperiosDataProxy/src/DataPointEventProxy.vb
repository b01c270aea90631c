' Keeps DataPointEvent records in a local SQLite table and forwards the matching web API calls to
' generic methods inherited from the base proxy. Every SQLite method derives the table name the
' same way, adding "Master" when UseMasterDatabase is set, so the flag chosen at construction
' decides which table each call touches. The other SQLite methods assume the table that
' ValidateLocalTable creates or rebuilds already exists. Sync writes stamp ModifiedDateTime and
' LastSyncDateTime to record whether a row still differs from the server, and lookups hide rows
' flagged RecordDeleted. Web API methods build query strings or pass models through, and mark
' models unchanged only after a successful send.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Adds the DataPointEvent table names, SQL text and endpoint paths to the inherited proxy, which
''' supplies UseMasterDatabase, APIKey, UseUnauthorisedAPIService, GetLookupListSortOrder and the
''' generic web calls.
''' </summary>
Public Class DataPointEventProxy
    Inherits TortenixBaseProxy

#Region "Constructor"

    ''' <summary>
    ''' Leaves every setting at whatever the base constructor assigns.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The base parameterless constructor runs implicitly first. This overload defaults
    ''' UseUnauthorisedAPIService to True, so a caller passing only a key gets the unauthorised
    ''' service.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        MyBase.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' No API key is assigned here, and UseUnauthorisedAPIService defaults to False, the opposite
    ''' of the key overload above.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        MyBase.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
    End Sub

#End Region

#Region "Database Methods"


#Region "SQLite Database"

    ''' <summary>
    ''' Makes sure the local table exists at the expected schema version. ReplyObject is True when
    ''' the table was already current and False when it was just created or rebuilt. Success is
    ''' False, with the failing step's error, if the version check, the existence check, the drop or
    ''' any create statement fails.
    ''' </summary>
    Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim ModelReply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim TableName As String = "tblDataPointEvent"
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If

        Using dbConnectionContext As New DatabaseConnection

            ' Raising this number makes every existing local table fail the check below, so it is
            ' dropped and rebuilt and loses all of its rows.
            Dim CurrentVersion As Integer = 1
            'check Table and View versions
            'Create Tables if needed else check
            Dim VersionNoContext As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, dbConnectionContext.Connection)
            If VersionNoContext.Success = False Then
                ' A failed version lookup is converted into a Boolean reply carrying False, so the
                ' caller sees the same error with this method's reply type.
                ModelReply = VersionNoContext.AsServerObjectReplyContext(Of Boolean)(False)
                Return ModelReply
            End If
            Dim TableExistsContext As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, dbConnectionContext.Connection)
            If TableExistsContext.Success = False Then
                Return TableExistsContext
            End If
            ' Example: a stored version of 0 with the table present drops and recreates it;
            ' version 1 with the table missing only creates it; version 1 with the table present
            ' skips the block and keeps ReplyObject True.
            If VersionNoContext.ReplyObject <> CurrentVersion OrElse TableExistsContext.ReplyObject = False Then
                'drop the table if its wrong
                If TableExistsContext.ReplyObject = True Then
                    Dim dropSQLContext As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", dbConnectionContext.Connection)
                    If dropSQLContext.Success = False Then
                        ModelReply.Success = False
                        ModelReply.ErrorContext = dropSQLContext.ErrorContext
                        Return ModelReply
                    End If
                End If

                'now recreate the table
                Dim SQLScript As List(Of String) = Models.DataPointEventModel.GetCreateSQLite(UseMasterDatabase)
                ' The statements run in list order, and the loop stops at the first failure, so a
                ' partly created schema can be left behind with Success False.
                For Each SQLString As String In SQLScript
                    Dim createSQLContext As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(SQLString, dbConnectionContext.Connection)
                    If createSQLContext.Success = False Then
                        ModelReply.Success = False
                        ModelReply.ErrorContext = createSQLContext.ErrorContext
                        Return ModelReply
                    End If

                Next

                ' Reaching here means the table was created fresh, which the reply reports as
                ' False.
                ModelReply.ReplyObject = False

            End If

        End Using
        Return ModelReply
    End Function

    ''' <summary>
    ''' Maps one row from LookupSQL into a lookup model. The three id columns are stored as Guid
    ''' text and parsed back, so a missing or malformed value throws out of the reader loop into the
    ''' caller's catch. DateTime, DataValue and DataXML are assigned from the raw column values by
    ''' conversion.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKDataPointEventModel
        Dim localModel As New LKDataPointEventModel With {
            .DataPointEvent = Guid.Parse(sdr.Item("DataPointEvent")),
            .DataPoint = Guid.Parse(sdr.Item("DataPoint")),
            .DateTime = sdr.Item("DateTime"),
            .ContactID = Guid.Parse(sdr.Item("ContactID")),
            .DataValue = sdr.Item("DataValue"),
            .DataXML = sdr.Item("DataXML")
        }

        Return localModel

    End Function

    ''' <summary>
    ''' Returns a bare select over the chosen table with no where or order clause;
    ''' DataPointEventLookupAsync appends both.
    ''' </summary>
    Function LookupSQL() As String
        Dim SQLString As String
        Dim TableName As String = "tblDataPointEvent"
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If

        SQLString = "Select * from " & TableName & ""
        Return SQLString
    End Function

#End Region

#Region "SQLite - Sync"


    ''' <summary>
    ''' Wraps the single model in a one-item list so it shares the batch path, including its single
    ''' transaction.
    ''' </summary>
    Public Async Function UpdateDataPointEventToSyncAsync(ByVal RecordInSync As Boolean, ByVal DataPointEventModel As DataPointEventModel) As Task(Of ServerReplyContext)
        Return Await UpdateDataPointEventListToSyncAsync(RecordInSync, New List(Of DataPointEventModel) From {DataPointEventModel})
    End Function

    ''' <summary>
    ''' Upserts each model inside one transaction: a lookup by id decides between update and insert.
    ''' RecordInSync True marks the row as matching the server, while False marks it as a local
    ''' change still to send. Any failure returns before Commit, so the whole batch is rolled back
    ''' when the transaction is disposed; an empty list commits nothing and returns the default
    ''' reply.
    ''' </summary>
    Public Async Function UpdateDataPointEventListToSyncAsync(ByVal RecordInSync As Boolean, ByVal DataPointEventModels As List(Of DataPointEventModel)) As Task(Of ServerReplyContext)

        Dim ModelReply As New ServerReplyContext
        Dim TableName As String = "tblDataPointEvent"

        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If

        Using dbConnectionContext As New DatabaseConnection()
            Using dbTransaction As SqliteTransaction = dbConnectionContext.Connection.BeginTransaction(True)

                ' The three commands are created once and reused for every model, with their
                ' parameters cleared and re-added on each pass.
                Dim existCommand As New SqliteCommand("Select [DataPointEvent] from " & TableName & " where DataPointEvent = @DataPointEvent", dbConnectionContext.Connection, dbTransaction)
                existCommand.CommandType = CommandType.Text
                ' The update rewrites every data column, including the key with its own value, and
                ' never touches RecordDeleted, so a soft-deleted row stays deleted after an
                ' update.
                Dim updateCommand As New SqliteCommand("Update " & TableName & " Set [DataPointEvent] = @DataPointEvent,[DataPoint] = @DataPoint,[DateTime] = @DateTime,[ContactID] = @ContactID,[DataValue] = @DataValue,[DataXML] = @DataXML,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [DataPointEvent]= @DataPointEvent", dbConnectionContext.Connection, dbTransaction)
                updateCommand.CommandType = CommandType.Text

                ' Inserted rows always start with RecordDeleted = 0 so the lookups can see them.
                Dim insertCommand As New SqliteCommand("Insert into " & TableName & "([DataPointEvent],[DataPoint],[DateTime],[ContactID],[DataValue],[DataXML],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@DataPointEvent,@DataPoint,@DateTime,@ContactID,@DataValue,@DataXML,@ModifiedDateTime,@LastSyncDateTime,0)", dbConnectionContext.Connection, dbTransaction)
                insertCommand.CommandType = CommandType.Text


                Try
                    Dim DoUpdate As Boolean = False
                    For Each DataPointEventModel As DataPointEventModel In DataPointEventModels

                        ' Reset for every model so a previous model's match cannot turn this one's
                        ' insert into an update.
                        DoUpdate = False

                        existCommand.Parameters.Clear()
                        existCommand.Parameters.AddWithValue("@DataPointEvent", DataPointEventModel.DataPointEvent.ToString)


                        Try
                            Using sdr As SqliteDataReader = Await existCommand.ExecuteReaderAsync
                                ' Any returned row means the id already exists; the loop only
                                ' drains the reader.
                                While sdr.Read
                                    DoUpdate = True
                                End While
                            End Using

                        Catch ex As Exception
                            ModelReply.Success = False
                            ModelReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ModelReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(existCommand)

                            Return ModelReply
                        End Try


                        If DoUpdate = True Then
                            ' Update
                            updateCommand.Parameters.Clear()

                            updateCommand.Parameters.AddWithValue("@DataPointEvent", DataPointEventModel.DataPointEvent.ToString)
                            updateCommand.Parameters.AddWithValue("@DataPoint", DataPointEventModel.DataPoint.ToString)
                            ' Dates are stored as local-time text in a fixed sortable format, for
                            ' example 2:05:09.5 PM becomes "14:05:09.500" after the date part.
                            updateCommand.Parameters.AddWithValue("@DateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DataPointEventModel.DateTime.ToLocalTime))
                            updateCommand.Parameters.AddWithValue("@ContactID", DataPointEventModel.ContactID.ToString)
                            updateCommand.Parameters.AddWithValue("@DataValue", DataPointEventModel.DataValue)
                            updateCommand.Parameters.AddWithValue("@DataXML", DataPointEventModel.DataXML)
                            ' An in-sync write clears ModifiedDateTime and stamps LastSyncDateTime
                            ' with now, so the row no longer counts as changed locally.
                            If RecordInSync = True Then
                                updateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                updateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))

                            Else
                                ' A local edit stamps ModifiedDateTime with now and keeps the
                                ' model's own LastSyncDateTime, leaving the row marked as changed
                                ' since its last sync.
                                updateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                updateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DataPointEventModel.LastSyncDateTime))
                            End If
                            Try
                                Await updateCommand.ExecuteNonQueryAsync
                            Catch ex As Exception
                                ModelReply.Success = False
                                ModelReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                ModelReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCommand)

                                Return ModelReply

                            End Try


                        Else
                            ' Insert
                            insertCommand.Parameters.Clear()
                            insertCommand.Parameters.AddWithValue("@DataPointEvent", DataPointEventModel.DataPointEvent.ToString)
                            insertCommand.Parameters.AddWithValue("@DataPoint", DataPointEventModel.DataPoint.ToString)
                            insertCommand.Parameters.AddWithValue("@DateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DataPointEventModel.DateTime.ToLocalTime))
                            insertCommand.Parameters.AddWithValue("@ContactID", DataPointEventModel.ContactID.ToString)
                            insertCommand.Parameters.AddWithValue("@DataValue", DataPointEventModel.DataValue)
                            insertCommand.Parameters.AddWithValue("@DataXML", DataPointEventModel.DataXML)
                            If RecordInSync = True Then
                                insertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                insertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                            Else
                                insertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                insertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DataPointEventModel.LastSyncDateTime))
                            End If

                            Try
                                Await insertCommand.ExecuteNonQueryAsync

                            Catch ex As Exception
                                ModelReply.Success = False
                                ModelReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                ModelReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertCommand)
                                ' As with an existence or update failure, this returns before
                                ' Commit, and disposing the uncommitted transaction rolls the
                                ' whole batch back.
                                Return ModelReply

                            End Try

                        End If

                    Next

                Catch ex As Exception
                    ' Catches failures outside the per-command handlers, such as building
                    ' parameters, and records the connection string instead of a command.
                    ModelReply.Success = False
                    ModelReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ModelReply.ErrorContext.AdditionalInformation = "Connection String : " & dbConnectionContext.Connection.ConnectionString
                    Return ModelReply
                End Try

                ' Committing only after every model has been written keeps the batch
                ' all-or-nothing.
                dbTransaction.Commit()
            End Using
        End Using
        Return ModelReply

    End Function

    ''' <summary>
    ''' Removes one event by id. When RecordInSync is True, the row is physically deleted. Otherwise
    ''' RecordDeleted is set to 1, which hides it from the lookups while keeping the row. Command
    ''' errors are written into the reply rather than thrown, and the method goes on to Commit.
    ''' </summary>
    Public Async Function DeleteDataPointEventToSyncAsync(ByVal RecordInSync As Boolean, ByVal DataPointEvent As Guid) As Task(Of ServerReplyContext)

        Dim ModelReply As New ServerReplyContext
        Dim TableName As String = "tblDataPointEvent"
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If
        Using dbConnectionContext As New DatabaseConnection
            Using dbTransaction As SqliteTransaction = dbConnectionContext.Connection.BeginTransaction(True)

                If RecordInSync = True Then
                    ' The id is compared as Guid text, the same form the sync writes store.
                    Dim deleteCommand As New SqliteCommand("Delete from " & TableName & " where [DataPointEvent] = @DataPointEvent", dbConnectionContext.Connection, dbTransaction)

                    Using (deleteCommand)
                        deleteCommand.CommandType = CommandType.Text
                        deleteCommand.Parameters.AddWithValue("@DataPointEvent", DataPointEvent.ToString)


                        Try
                            Await deleteCommand.ExecuteNonQueryAsync

                        Catch ex As Exception
                            ModelReply.Success = False
                            ModelReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ModelReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCommand)

                        End Try

                    End Using
                Else
                    ' Flags the row instead of removing it, so a row that is not yet in sync is
                    ' still present in the table.
                    Dim deleteCommand As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [DataPointEvent] = @DataPointEvent", dbConnectionContext.Connection, dbTransaction)

                    Using (deleteCommand)
                        deleteCommand.CommandType = CommandType.Text
                        deleteCommand.Parameters.AddWithValue("@DataPointEvent", DataPointEvent.ToString)

                        Try
                            Await deleteCommand.ExecuteNonQueryAsync

                        Catch ex As Exception
                            ModelReply.Success = False
                            ModelReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ModelReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCommand)

                        End Try

                    End Using
                End If
                ' Commit is reached on both branches, including after a caught command error, so
                ' callers must check Success.
                dbTransaction.Commit()

            End Using ' end of transaction

        End Using ' end of connection
        Return ModelReply
    End Function

    ''' <summary>
    ''' Same in-sync and not-in-sync split as the single delete, but it applies to every listed id
    ''' in one statement and one transaction.
    ''' </summary>
    Public Async Function DeleteDataPointEventListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncDataPointEventGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim ModelReply As New ServerReplyContext
        Dim TableName As String = "tblDataPointEvent"
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If
        ' Builds a quoted, comma-separated list from each Guid's ToString, for example two ids
        ' give "'id1','id2'", matching the text the sync writes store.
        Dim SQLidList As String = ""
        For Each dataPointEventGuid As Guid In syncDataPointEventGuids
            If SQLidList <> "" Then SQLidList = SQLidList & ","
            SQLidList = SQLidList & "'" & dataPointEventGuid.ToString & "'"
        Next

        Using dbConnectionContext As New DatabaseConnection
            Using dbTransaction As SqliteTransaction = dbConnectionContext.Connection.BeginTransaction(True)

                If RecordInSync = True Then
                    ' The id list is concatenated into the SQL rather than bound as parameters, so
                    ' the statement is sent with no parameters.
                    Dim deleteCommand As New SqliteCommand("Delete from " & TableName & " where [DataPointEvent] In (" & SQLidList & ")", dbConnectionContext.Connection, dbTransaction)


                    Using (deleteCommand)
                        deleteCommand.CommandType = CommandType.Text

                        Try
                            Await deleteCommand.ExecuteNonQueryAsync

                        Catch ex As Exception
                            ModelReply.Success = False
                            ModelReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ModelReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCommand)

                        End Try

                    End Using
                Else
                    ' Soft-deletes every listed id at once by setting RecordDeleted to 1.
                    Dim deleteCommand As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [DataPointEvent] In (" & SQLidList & ")", dbConnectionContext.Connection, dbTransaction)


                    Using (deleteCommand)
                        deleteCommand.CommandType = CommandType.Text

                        Try
                            Await deleteCommand.ExecuteNonQueryAsync

                        Catch ex As Exception
                            ModelReply.Success = False
                            ModelReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ModelReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCommand)

                        End Try

                    End Using
                End If
                ' As in the single delete, Commit runs even after a caught command error, so
                ' Success is the only failure signal.
                dbTransaction.Commit()

            End Using ' end of transaction

        End Using ' end of connection

        Return ModelReply
    End Function

#End Region



#Region "SQLite Lookup"


    ''' <summary>
    ''' Runs LookupSQL with an optional caller-supplied where fragment and always adds the
    ''' RecordDeleted = 0 filter. Rows are read with ReadLookup in the chosen sort order. On failure
    ''' ModelList is never assigned and Success is False.
    ''' </summary>
    Public Async Function DataPointEventLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKDataPointEventModel))
        Dim ModelReply As New ServerLKModelListReplyContext(Of LKDataPointEventModel)
        Dim listObject As New List(Of LKDataPointEventModel)

        Dim TableName As String = "tblDataPointEvent"
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If
        Dim SQLString As String = ""
        ' The base proxy may supply a sort clause; when it is empty, the rows are ordered by
        ' DataPoint.
        Dim sortOrder As String = GetLookupListSortOrder()
        If sortOrder = "" Then
            sortOrder = "order by " & TableName & ".DataPoint"
        End If

        SQLString = LookupSQL()
        If Predicate = "" Then
            SQLString = SQLString & " where " & TableName & ".RecordDeleted = 0 " & sortOrder
        Else
            ' The predicate is wrapped in parentheses so an OR inside it cannot bypass the deleted
            ' filter; "a OR b" becomes "where (a OR b) and ... RecordDeleted = 0".
            SQLString = SQLString & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & sortOrder
        End If
        Using dbConnectionContext As New DatabaseConnection

            Using sqlCommand As New SqliteCommand(SQLString, dbConnectionContext.Connection)

                Try
                    sqlCommand.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await sqlCommand.ExecuteReaderAsync

                        While sdr.Read
                            listObject.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' Assigned only after every row has been read, so a read error never exposes a
                    ' partial list.
                    ModelReply.ModelList = listObject

                Catch ex As Exception
                    ModelReply.Success = False
                    ModelReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ModelReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCommand)

                End Try

            End Using

        End Using
        Return ModelReply
    End Function

    Public Async Function DataPointEventLookupItemAsync(ByVal DataPointEvent As Guid) As Task(Of ServerLKModelReplyContext(Of LKDataPointEventModel))
        Dim ModelReply As New ServerLKModelReplyContext(Of LKDataPointEventModel)

        Dim TableName As String = If(UseMasterDatabase, "tblDataPointEventMaster", "tblDataPointEvent")
        ' The predicate qualifies the column with the table name and quotes the Guid's default
        ' text form, which is how ids are stored.
        Dim LookupReply As ServerLKModelListReplyContext(Of LKDataPointEventModel) = Await DataPointEventLookupAsync(String.Format(TableName & ".DataPointEvent = '{0}'", DataPointEvent))

        If LookupReply.Success = True Then
            ' FirstOrDefault gives Nothing when no undeleted row has this id, with Success still
            ' True.
            ModelReply.Model = LookupReply.ModelList.FirstOrDefault
        Else
            ModelReply.SetError(LookupReply.ErrorContext, "")
        End If

        Return ModelReply
    End Function

    Public Async Function DataPointEventLookupByContactIDAsync(ByVal ContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDataPointEventModel))
        Dim TableName As String = If(UseMasterDatabase, "tblDataPointEventMaster", "tblDataPointEvent")
        ' Returns every undeleted event for the contact through the shared lookup, including its
        ' sort order and deleted filter.
        Return Await DataPointEventLookupAsync(String.Format("{0}.ContactID = '{1}'", TableName, ContactID))

    End Function

    Public Async Function DataPointEventLookupByDataPointAsync(ByVal DataPoint As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDataPointEventModel))
        Dim TableName As String = If(UseMasterDatabase, "tblDataPointEventMaster", "tblDataPointEvent")
        ' Same pattern as the contact lookup, filtering on the DataPoint column instead.
        Return Await DataPointEventLookupAsync(String.Format("{0}.DataPoint = '{1}'", TableName, DataPoint))

    End Function



#End Region


#Region "Web API"

    Public Async Function GetDataPointEventModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of DataPointEventModel))
        ' With the defaults the query string is "IncludeArchive=False&Offset=0&Take=10000",
        ' because Boolean interpolation produces True or False.
        Dim Args As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        ' ConfigureAwait(False) lets the continuation resume without the caller's synchronization
        ' context, and the result is returned unchanged.
        Return Await GetModelListAsync(Of DataPointEventModel)("DataPointEvent/GetDataPointEventModelList", Args).ConfigureAwait(False)
    End Function

    Public Async Function GetDataPointEventModelAsync(ByVal DataPointEvent As Guid) As Task(Of ServerModelReplyContext(Of DataPointEventModel))
        Dim args As String = $"DataPointEvent={DataPointEvent.ToString}"
        ' The single-model fetch uses the bare "DataPointEvent" path with the id as its only
        ' argument.
        Return Await GetModelAsync(Of DataPointEventModel)("DataPointEvent", args).ConfigureAwait(False)
    End Function


    Public Async Function GetDataPointEventModelListByContactIDAsync(ByVal ContactID As Guid) As Task(Of ServerModelListReplyContext(Of DataPointEventModel))
        Dim Args As String = $"ContactID={ContactID.ToString}"
        Return Await GetModelListAsync(Of DataPointEventModel)("DataPointEvent/GetDataPointEventModelListByContactID", Args).ConfigureAwait(False)
    End Function

    Public Async Function GetDataPointEventModelListByDataPointAsync(ByVal DataPoint As Guid) As Task(Of ServerModelListReplyContext(Of DataPointEventModel))
        Dim Args As String = $"DataPoint={DataPoint.ToString}"
        Return Await GetModelListAsync(Of DataPointEventModel)("DataPointEvent/GetDataPointEventModelListByDataPoint", Args).ConfigureAwait(False)
    End Function

    Public Async Function UpdateDataPointEventModelAsync(ByVal DataPointEventModel As DataPointEventModel) As Task(Of ServerReplyContext)

        ' AcceptAllChanges runs only after a successful send, so a failed update leaves the model
        ' marked changed and it can be sent again.
        Dim ModelReply As ServerReplyContext = Await UpdateModelAsync(Of DataPointEventModel)("DataPointEvent", DataPointEventModel).ConfigureAwait(False)
        If ModelReply.Success = True Then
            DataPointEventModel.AcceptAllChanges()
        End If
        Return ModelReply
    End Function

    ''' <summary>
    ''' Sends only the models that are added, modified or deleted, then accepts changes on exactly
    ''' those models once the server call succeeds.
    ''' </summary>
    Public Async Function UpdateDataPointEventModelListAsync(ByVal DataPointEventModels As List(Of DataPointEventModel)) As Task(Of ServerReplyContext)
        Dim ModelReply As ServerReplyContext
        If DataPointEventModels.Count > 0 Then
            ' A non-empty input whose models are all unchanged still makes the server call, with
            ' an empty list.
            Dim changedstuff As List(Of DataPointEventModel) = DataPointEventModels.Where(Function(m) m.IsAddedOrModified = True Or m.IsDeleted = True).ToList
            Dim dataList As List(Of DataPointEventModel) = changedstuff
            ModelReply = Await UpdateModelListAsync(Of DataPointEventModel)("DataPointEvent", dataList).ConfigureAwait(False)
            If ModelReply.Success = True Then
                For Each datapointeventModel As DataPointEventModel In dataList
                    datapointeventModel.AcceptAllChanges()
                Next
            End If

        Else
            ' An empty input returns a default reply without contacting the server.
            ModelReply = New ServerReplyContext()
        End If

        Return ModelReply
    End Function

    Public Async Function GetDataPointEventToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of DataPointEventModel))
        ' Passes every paging, owner and split-mode argument straight to the base sync fetch for
        ' the "DataPointEvent" endpoint.
        Return Await GetToSyncAsync(Of DataPointEventModel)("DataPointEvent", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function
#End Region

#End Region

End Class
