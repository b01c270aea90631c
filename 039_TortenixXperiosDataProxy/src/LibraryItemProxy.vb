' Keeps a local SQLite table of library items in step with a remote web service, and reads that
' table back as lookup models. Each local method picks the normal or the master table from
' UseMasterDatabase and opens its own DatabaseConnection. Most local methods catch SQL errors into
' the reply's ErrorContext rather than letting them escape. ValidateLocalTable needs to run before
' the other local methods, because it creates the table when it is missing or at the wrong
' version. Writes run inside a transaction and record sync timestamps, deletes are either physical
' or a RecordDeleted flag that lookups filter out, and the remote methods pass a route name and
' query string to base-class helpers.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.LibraryItemModel

''' <summary>
''' Supplies library-item table names, SQL statements and service routes on top of
''' TortenixBaseProxy, which holds the shared settings (UseMasterDatabase,
''' UseUnauthorisedAPIService, APIKey) that every method here reads.
''' </summary>
Public Class LibraryItemProxy
    Inherits TortenixBaseProxy

#Region "Constructors + Local Connection Options"

    ''' <summary>
    ''' Leaves every connection setting as the base constructor initialised it.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The unauthorised-service flag defaults to True in this overload but to False in the
    ''' Boolean-only overload, so the overload chosen changes which service is used when the flag is
    ''' omitted.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets no API key, so calls that need one rely on whatever the base already holds.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' Returns True only when the table already existed at the required version and was left
    ''' untouched. Returns False when it had to be created or recreated, which tells the caller the
    ''' table is now empty and needs a full reload. Also returns False, with Success cleared, on any
    ''' failure.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        ' The reply starts as True and is switched to False only on the rebuild path, so a table
        ' that is already valid falls straight through to the final Return.
        Dim reply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        ' Every local method builds the table name the same way: "tblLibraryItem", with "Master"
        ' appended when UseMasterDatabase is set. Both tables therefore share one schema and one
        ' set of statements.
        Dim Table As String = "tblLibraryItem"
        If Me.UseMasterDatabase Then Table &= "Master"

        Using LocalConnection As New DatabaseConnection

            'Req'd db version of table
            Dim ReqTableVersionNo As Integer = 5
            'Does local table exist
            Dim tbleVNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(Table, LocalConnection.Connection)
            ' A failed version lookup aborts before the existence check and converts the error
            ' into a Boolean reply whose value is False.
            If Not tbleVNo.Success Then
                Return tbleVNo.AsServerObjectReplyContext(False)
            End If
            'Does the table exist
            Dim tableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(Table, LocalConnection.Connection)
            ' The existence reply is already Boolean-typed, so it is returned as it stands, error
            ' included.
            If Not tableExists.Success Then
                Return tableExists
            End If
            ' Either a version mismatch or a missing table forces a rebuild. For example, stored
            ' version 4 on an existing table leads to a drop, then a create, then False. Version 5
            ' with no table leads to a create only.
            If tbleVNo.ReplyObject <> ReqTableVersionNo OrElse Not tableExists.ReplyObject Then

                'Drop table
                If tableExists.ReplyObject Then
                    ' The drop is attempted only when the table exists; a missing table goes
                    ' straight to creation.
                    Dim dt = LocalDatabase.ExecuteLocalSQL("Drop table " & Table & "", LocalConnection.Connection)
                    ' A failed drop returns before any create statement runs, leaving the old
                    ' table in place.
                    If Not dt.Success Then
                        reply.Success = dt.Success
                        reply.ErrorContext = dt.ErrorContext
                        Return reply
                    End If
                End If

                'Create Table
                Dim SQLList As List(Of String) = GetCreateSQLite(UseMasterDatabase)
                ' The create statements run in list order, and the first failure stops the loop,
                ' so later statements in the list are not run.
                For Each SQL As String In SQLList
                    Dim ct = LocalDatabase.ExecuteLocalSQL(SQL, LocalConnection.Connection)
                    If Not ct.Success Then
                        reply.Success = ct.Success
                        reply.ErrorContext = ct.ErrorContext
                        Return reply
                    End If
                Next

                'Table Dropped or not exists - no records returned
                reply.ReplyObject = False
            End If
        End Using

        ' Reached both by the untouched-table path (True) and by a successful rebuild (False).
        Return reply

    End Function

#End Region

#Region "Local Table Lookup Read"

    ''' <summary>
    ''' Maps one reader row to a lookup model by column name, so the query must return every column
    ''' read here; LookupSQL's "Select *" provides them. It is Shared so any reader positioned on a
    ''' row can use it.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKLibraryItemModel

        Dim Model As LKLibraryItemModel = New LKLibraryItemModel
        With Model
            ' LibraryItem is stored as text produced by Guid.ToString in the write methods, so
            ' Parse recovers the same Guid. A value that does not parse throws, and
            ' LibraryItemLookupAsync's Try turns that into an error reply.
            .LibraryItem = Guid.Parse(CStr(sdr.Item("LibraryItem")))
            .Title = sdr.Item("Title")
            .Description = sdr.Item("Description")
            .Library = sdr.Item("Library")
            .Category = sdr.Item("Category")
            .Section = sdr.Item("Section")
            .URI = sdr.Item("URI")
            .URI2 = sdr.Item("URI2")
            .MediaType = sdr.Item("MediaType")
            .Tags = sdr.Item("Tags")
            .ContactCategory = sdr.Item("ContactCategory")
            .LibraryItemType = sdr.Item("LibraryItemType")
            .TrainingContent = sdr.Item("TrainingContent")
            .Publish = sdr.Item("Publish")
            .ShowAsNew = sdr.Item("ShowAsNew")
            .ShowAsUpdated = sdr.Item("ShowAsUpdated")
            .Rating = sdr.Item("Rating")
            .SharedItem = sdr.Item("SharedItem")
            .Archive = sdr.Item("Archive")
        End With

        Return Model

    End Function

    ''' <summary>
    ''' Returns the unfiltered base query. LibraryItemLookupAsync appends the WHERE and ORDER BY
    ''' clauses, so this string must end without either.
    ''' </summary>
    Public Overloads Function LookupSQL() As String
        Dim Table As String = "tblLibraryItem"
        If Me.UseMasterDatabase Then Table &= "Master"
        Dim SQL As String = "Select * from " & Table & ""
        ' Debug.Print is compiled only into debug builds, so release builds just return the SQL.
        Debug.Print(SQL)
        Return SQL
    End Function

#End Region

#Region "Local Table Update"

    ''' <summary>
    ''' Wraps the single model in a one-item list so it goes through the same transaction and upsert
    ''' logic as a batch.
    ''' </summary>
    Public Async Function UpdateLibraryItemToSyncAsync(
            RecordInSync As Boolean,
            LibraryItemModel As Tortenix.Xperios.Models.LibraryItemModel) As Task(Of ServerReplyContext)

        Dim reply As ServerReplyContext = Await UpdateLibraryItemListToSyncAsync(RecordInSync, New List(Of Tortenix.Xperios.Models.LibraryItemModel) From {LibraryItemModel})
        Return reply

    End Function

    ''' <summary>
    ''' Upserts each model: a row that already exists is updated, otherwise a new row is inserted.
    ''' All rows share one transaction that is committed only after the whole list succeeds.
    ''' RecordInSync decides whether rows are stamped as synced or as locally modified. An empty
    ''' list commits an empty transaction and returns a default reply.
    ''' </summary>
    Public Async Function UpdateLibraryItemListToSyncAsync(
            RecordInSync As Boolean,
            LibraryItemModels As List(Of Tortenix.Xperios.Models.LibraryItemModel)) As Task(Of ServerReplyContext)

        Dim reply As New ServerReplyContext()                      'The reply object
        Dim Table As String = "tblLibraryItem"
        ' Holds the outcome of the existence check for the current item and chooses between the
        ' update and insert commands.
        Dim SavedRecord As Boolean = False
        If Me.UseMasterDatabase Then Table &= "Master"

        Using LocalConnection As New DatabaseConnection
            ' Start a local database transaction
            Using SQLiteTransaction = LocalConnection.Connection.BeginTransaction(True)
                ' Remember to assign the transaction to the command object

                'Define Check Commands
                Using CheckCommand As New SQLiteCommand("Select [LibraryItem] from " & Table & " where LibraryItem = @LibraryItem", LocalConnection.Connection, SQLiteTransaction)

                    ' The three commands are prepared once and reused for every item, so each
                    ' iteration must clear their parameters before adding new ones.
                    CheckCommand.CommandType = System.Data.CommandType.Text

                    'Define update command
                    Using UpdateCommand As New SQLiteCommand("Update " & Table & " Set [LibraryItem] = @LibraryItem,[Title] = @Title,[Description] = @Description,[Library] = @Library,[Category] = @Category,[Section] = @Section,[URI] = @URI,[URI2] = @URI2,[MediaType] = @MediaType,[Tags] = @Tags,[ContactCategory] = @ContactCategory,[LibraryItemType] = @LibraryItemType,[TrainingContent] = @TrainingContent,[Publish] = @Publish,[ShowAsNew] = @ShowAsNew,[ShowAsUpdated] = @ShowAsUpdated,[Rating] = @Rating,[SharedItem] = @SharedItem,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [LibraryItem]= @LibraryItem", LocalConnection.Connection, SQLiteTransaction)

                        UpdateCommand.CommandType = System.Data.CommandType.Text

                        'Define insert command
                        Using InsertCommand As New SQLiteCommand("Insert into " & Table & "([LibraryItem],[Title],[Description],[Library],[Category],[Section],[URI],[URI2],[MediaType],[Tags],[ContactCategory],[LibraryItemType],[TrainingContent],[Publish],[ShowAsNew],[ShowAsUpdated],[Rating],[SharedItem],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@LibraryItem,@Title,@Description,@Library,@Category,@Section,@URI,@URI2,@MediaType,@Tags,@ContactCategory,@LibraryItemType,@TrainingContent,@Publish,@ShowAsNew,@ShowAsUpdated,@Rating,@SharedItem,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalConnection.Connection, SQLiteTransaction)

                            InsertCommand.CommandType = System.Data.CommandType.Text

                            Try
                                ' A Nothing list throws here and is reported by the outer Catch,
                                ' together with the connection string.
                                For Each LibraryItemModel As Tortenix.Xperios.Models.LibraryItemModel In LibraryItemModels

                                    ' Reset for each item so that the previous item's match cannot
                                    ' route this item to the update command.
                                    SavedRecord = False

                                    'Reset Check Command
                                    CheckCommand.Parameters.Clear()
                                    ' The key is bound as Guid text in the same format used by the
                                    ' insert, so the text comparison in the WHERE clause matches
                                    ' rows this class wrote.
                                    CheckCommand.Parameters.AddWithValue("@LibraryItem", LibraryItemModel.LibraryItem.ToString)

                                    'Try to read existing record
                                    Try
                                        ' The Using closes the reader before the update or insert
                                        ' runs on the same connection and transaction.
                                        Using sdr As SqliteDataReader = Await CheckCommand.ExecuteReaderAsync
                                            ' Any returned row marks the item as existing; the
                                            ' loop simply drains the reader.
                                            While sdr.Read
                                                SavedRecord = True
                                            End While
                                        End Using
                                    Catch ex As Exception
                                        'Return the error if unable to read the local table
                                        reply.Success = False
                                        reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                        reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CheckCommand)
                                        Return reply
                                    End Try

                                    ' The update rewrites every column, the key included, but
                                    ' leaves RecordDeleted untouched, so an item already flagged
                                    ' as deleted stays hidden from lookups after an update.
                                    If SavedRecord Then

                                        'Reset Update Command
                                        UpdateCommand.Parameters.Clear()

                                        Try
                                            'Update Variables
                                            UpdateCommand.Parameters.AddWithValue("@LibraryItem", LibraryItemModel.LibraryItem.ToString)
                                            UpdateCommand.Parameters.AddWithValue("@Title", LibraryItemModel.Title)

                                            UpdateCommand.Parameters.AddWithValue("@Description", LibraryItemModel.Description)

                                            UpdateCommand.Parameters.AddWithValue("@Library", LibraryItemModel.Library)

                                            UpdateCommand.Parameters.AddWithValue("@Category", LibraryItemModel.Category)

                                            UpdateCommand.Parameters.AddWithValue("@Section", LibraryItemModel.Section)

                                            UpdateCommand.Parameters.AddWithValue("@URI", LibraryItemModel.URI)

                                            UpdateCommand.Parameters.AddWithValue("@URI2", LibraryItemModel.URI2)

                                            UpdateCommand.Parameters.AddWithValue("@MediaType", LibraryItemModel.MediaType)

                                            UpdateCommand.Parameters.AddWithValue("@Tags", LibraryItemModel.Tags)

                                            UpdateCommand.Parameters.AddWithValue("@ContactCategory", LibraryItemModel.ContactCategory)

                                            UpdateCommand.Parameters.AddWithValue("@LibraryItemType", LibraryItemModel.LibraryItemType)

                                            UpdateCommand.Parameters.AddWithValue("@TrainingContent", LibraryItemModel.TrainingContent)

                                            UpdateCommand.Parameters.AddWithValue("@Publish", LibraryItemModel.Publish)

                                            UpdateCommand.Parameters.AddWithValue("@ShowAsNew", LibraryItemModel.ShowAsNew)

                                            UpdateCommand.Parameters.AddWithValue("@ShowAsUpdated", LibraryItemModel.ShowAsUpdated)

                                            UpdateCommand.Parameters.AddWithValue("@Rating", LibraryItemModel.Rating)

                                            UpdateCommand.Parameters.AddWithValue("@SharedItem", LibraryItemModel.SharedItem)

                                            UpdateCommand.Parameters.AddWithValue("@Archive", LibraryItemModel.Archive)

                                            ' When in sync, ModifiedDateTime is cleared and
                                            ' LastSyncDateTime becomes now. When not in sync,
                                            ' ModifiedDateTime becomes now and the model's own
                                            ' LastSyncDateTime is kept, which marks the row as
                                            ' changed locally since its last sync. Times are
                                            ' written as text in year-month-day
                                            ' hour:minute:second.millisecond form.
                                            If RecordInSync Then
                                                UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                            Else
                                                UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                                UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", LibraryItemModel.LastSyncDateTime))
                                            End If

                                            'Run update
                                            Dim count = Await UpdateCommand.ExecuteNonQueryAsync
                                        Catch ex As Exception
                                            'Return the error if unable to update the local copy of the record
                                            reply.Success = False
                                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
                                            Return reply
                                        End Try

                                    Else

                                        ' The insert mirrors the update's parameters and timestamp
                                        ' rule, and it also writes RecordDeleted as a literal 0 so
                                        ' that new rows are visible to lookups.
                                        Try
                                            'Update Variables
                                            'Reset Insert Command
                                            InsertCommand.Parameters.Clear()

                                            'Main Update Variables
                                            InsertCommand.Parameters.AddWithValue("@LibraryItem", LibraryItemModel.LibraryItem.ToString)
                                            InsertCommand.Parameters.AddWithValue("@Title", LibraryItemModel.Title)

                                            InsertCommand.Parameters.AddWithValue("@Description", LibraryItemModel.Description)

                                            InsertCommand.Parameters.AddWithValue("@Library", LibraryItemModel.Library)

                                            InsertCommand.Parameters.AddWithValue("@Category", LibraryItemModel.Category)

                                            InsertCommand.Parameters.AddWithValue("@Section", LibraryItemModel.Section)

                                            InsertCommand.Parameters.AddWithValue("@URI", LibraryItemModel.URI)

                                            InsertCommand.Parameters.AddWithValue("@URI2", LibraryItemModel.URI2)

                                            InsertCommand.Parameters.AddWithValue("@MediaType", LibraryItemModel.MediaType)

                                            InsertCommand.Parameters.AddWithValue("@Tags", LibraryItemModel.Tags)

                                            InsertCommand.Parameters.AddWithValue("@ContactCategory", LibraryItemModel.ContactCategory)

                                            InsertCommand.Parameters.AddWithValue("@LibraryItemType", LibraryItemModel.LibraryItemType)

                                            InsertCommand.Parameters.AddWithValue("@TrainingContent", LibraryItemModel.TrainingContent)

                                            InsertCommand.Parameters.AddWithValue("@Publish", LibraryItemModel.Publish)

                                            InsertCommand.Parameters.AddWithValue("@ShowAsNew", LibraryItemModel.ShowAsNew)

                                            InsertCommand.Parameters.AddWithValue("@ShowAsUpdated", LibraryItemModel.ShowAsUpdated)

                                            InsertCommand.Parameters.AddWithValue("@Rating", LibraryItemModel.Rating)

                                            InsertCommand.Parameters.AddWithValue("@SharedItem", LibraryItemModel.SharedItem)

                                            InsertCommand.Parameters.AddWithValue("@Archive", LibraryItemModel.Archive)

                                            ' Uses the same timestamp rule as the update branch,
                                            ' so a row's sync state does not depend on whether it
                                            ' was inserted or updated.
                                            If RecordInSync Then
                                                InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                            Else
                                                InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                                InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", LibraryItemModel.LastSyncDateTime))
                                            End If

                                            'Run insert
                                            Dim count = Await InsertCommand.ExecuteNonQueryAsync

                                        Catch ex As Exception
                                            'Return the error if unable to create the local copy of the record
                                            reply.Success = False
                                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCommand)
                                            ' Like a failed check or update, an insert failure
                                            ' returns from inside the transaction's Using block,
                                            ' skipping the commit.
                                            Return reply
                                        End Try

                                    End If
                                Next

                            Catch ex As Exception
                                ' Catches failures outside the per-item Try blocks, such as
                                ' enumerating a Nothing list or binding the check parameter, and
                                ' returns before the commit.
                                reply.Success = False
                                reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                reply.ErrorContext.AdditionalInformation = "Connection String : " & LocalConnection.Connection.ConnectionString
                                Return reply
                            End Try


                            'Commit the local transaction
                            SQLiteTransaction.Commit()

                        End Using 'InsertCommand
                    End Using 'UpdateCommand
                End Using 'CheckCommand
            End Using 'SQLiteTransaction
        End Using 'LocalConnection

        'Return the response
        Return reply

    End Function

    ''' <summary>
    ''' Removes a single item. With RecordInSync it deletes the row outright. Otherwise it sets
    ''' RecordDeleted to 1, so the row stays in the table but lookups no longer return it. Both
    ''' paths run inside a transaction.
    ''' </summary>
    Public Async Function DeleteLibraryItemToSyncAsync(
            RecordInSync As Boolean,
            LibraryItem As Guid) As Task(Of ServerReplyContext)

        Dim reply As New ServerReplyContext()                      'The reply object
        Dim Table As String = "tblLibraryItem"
        If Me.UseMasterDatabase Then Table &= "Master"

        Using LocalConnection As New DatabaseConnection
            ' Start a local database transaction
            Using SQLiteTransaction = LocalConnection.Connection.BeginTransaction(True)
                ' Remember to assign the transaction to the command object

                If RecordInSync Then
                    ' Physical delete, used when the removal does not need to be recorded for a
                    ' later sync.
                    Using DeleteCommand As New SQLiteCommand("Delete from " & Table & " where [LibraryItem] = @LibraryItem", LocalConnection.Connection, SQLiteTransaction)

                        DeleteCommand.CommandType = System.Data.CommandType.Text
                        Try
                            'Main Update Variables
                            DeleteCommand.Parameters.AddWithValue("@LibraryItem", LibraryItem.ToString)
                            ' The count is not checked, so a Guid that matches no row still leaves
                            ' Success unchanged.
                            Dim count = Await DeleteCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            'Return the error if unable to delete the local copy of the record
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                        End Try

                    End Using

                Else

                    ' Soft delete: the row remains, with its flag set, and LibraryItemLookupAsync
                    ' filters it out through RecordDeleted = 0.
                    Using DeleteCommand As New SQLiteCommand("Update " & Table & " Set RecordDeleted = 1 where [LibraryItem] = @LibraryItem", LocalConnection.Connection, SQLiteTransaction)

                        DeleteCommand.CommandType = System.Data.CommandType.Text
                        Try
                            'Main Update Variables
                            DeleteCommand.Parameters.AddWithValue("@LibraryItem", LibraryItem.ToString)
                            Dim count = Await DeleteCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            'Return the error if unable to mark the local copy of the record as deleted
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                        End Try

                    End Using

                End If
                'Commit the local transaction
                SQLiteTransaction.Commit()

            End Using 'SQLiteTransaction
        End Using 'LocalConnection

        'Return the response
        Return reply

    End Function

    ''' <summary>
    ''' Batch form of DeleteLibraryItemToSyncAsync. It applies the same physical-or-flag choice to
    ''' every Guid in a single statement and a single transaction.
    ''' </summary>
    Public Async Function DeleteLibraryItemListToSyncAsync(
            RecordInSync As Boolean,
            syncLibraryItemGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim reply As New ServerReplyContext()                      'The reply object
        Dim Table As String = "tblLibraryItem"
        If Me.UseMasterDatabase Then Table &= "Master"

        ' Builds a quoted, comma-separated list of Guids; two Guids g1 and g2 produce 'g1','g2',
        ' which goes inside the IN clause.
        Dim GUIDList As String = ""
        For Each RID As Guid In syncLibraryItemGuids
            If GUIDList <> "" Then GUIDList &= ","
            GUIDList &= "'" & RID.ToString & "'"
        Next

        Using LocalConnection As New DatabaseConnection
            ' Start a local database transaction
            Using SQLiteTransaction = LocalConnection.Connection.BeginTransaction(True)
                ' Remember to assign the transaction to the command object

                If RecordInSync Then
                    ' One statement covers the whole list, so no per-item parameters are bound;
                    ' the Guids are already in the SQL text.
                    Using DeleteCommand As New SQLiteCommand("Delete from " & Table & " where [LibraryItem] In (" & GUIDList & ")", LocalConnection.Connection, SQLiteTransaction)

                        DeleteCommand.CommandType = System.Data.CommandType.Text
                        Try
                            Dim count = Await DeleteCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            'Return the error if unable to delete the local copies of the records
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                        End Try

                    End Using

                Else

                    ' Flags every listed row as deleted in one statement, the batch counterpart of
                    ' the single-item soft delete.
                    Using DeleteCommand As New SQLiteCommand("Update " & Table & " Set RecordDeleted = 1 where [LibraryItem] In (" & GUIDList & ")", LocalConnection.Connection, SQLiteTransaction)

                        DeleteCommand.CommandType = System.Data.CommandType.Text
                        Try
                            Dim count = Await DeleteCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            'Return the error if unable to mark the local copies of the records as deleted
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                        End Try

                    End Using

                End If

                'Commit the local transaction
                SQLiteTransaction.Commit()

            End Using 'SQLiteTransaction
        End Using 'LocalConnection

        'Return the response
        Return reply

    End Function

#End Region

#Region "Local Table Lookup Methods"


    ''' <summary>
    ''' Runs the lookup query with an optional predicate, always excluding rows whose RecordDeleted
    ''' is set, and maps each row through ReadLookup. The other lookup methods build their
    ''' predicates and delegate here.
    ''' </summary>
    Public Overloads Async Function LibraryItemLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKLibraryItemModel))

        Dim reply As New ServerLKModelListReplyContext(Of LKLibraryItemModel)    'The reply object
        Dim LKModelList As New List(Of LKLibraryItemModel)                           'The list of models to return

        Dim Table As String = "tblLibraryItem"
        If Me.UseMasterDatabase Then Table &= "Master"

        Dim SQL As String = ""

        ' A sort order from the base takes precedence; only an empty one falls back to sorting by
        ' Title.
        Dim SortOrder As String = Me.GetLookupListSortOrder
        If SortOrder = "" Then
            SortOrder = "order by " & Table & ".Title"
        End If

        SQL = Me.LookupSQL
        ' With a predicate such as "a OR b" the query becomes "... where (a OR b) and
        ' tblLibraryItem.RecordDeleted = 0 order by tblLibraryItem.Title". The parentheses keep an
        ' OR in the predicate from bypassing the deleted-row filter.
        If Predicate = "" Then
            SQL = SQL & " where " & Table & ".RecordDeleted = 0 " & SortOrder
        Else
            SQL = SQL & " where (" & Predicate & ") and " & Table & ".RecordDeleted = 0 " & SortOrder
        End If

        Using LocalConnection As New DatabaseConnection
            ' No transaction is used here because the command only reads.
            Using SQLiteCmd As New SQLiteCommand(SQL, LocalConnection.Connection)

                Try
                    SQLiteCmd.CommandType = System.Data.CommandType.Text

                    'Connect to LibraryItem local table
                    Using sdr As SqliteDataReader = Await SQLiteCmd.ExecuteReaderAsync
                        'Read all records to LK list
                        While sdr.Read
                            ' Rows are added in the query's sort order; a row that ReadLookup
                            ' cannot map ends the read and is reported by the Catch.
                            LKModelList.Add(ReadLookup(sdr))
                        End While
                    End Using

                    ' An empty result still counts as success and returns an empty list.
                    reply.ModelList = LKModelList
                    Return reply
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLiteCmd)
                    Return reply
                End Try

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Finds one item by Guid through LibraryItemLookupAsync, so flagged-deleted rows are not
    ''' found. Model is Nothing when there is no match; on failure the lookup's error is copied into
    ''' this reply.
    ''' </summary>
    Public Overloads Async Function LibraryItemLookupItemAsync(
            LibraryItem As Guid) As Task(Of ServerLKModelReplyContext(Of LKLibraryItemModel))

        Dim reply As New ServerLKModelReplyContext(Of LKLibraryItemModel)        'The reply object
        Dim Table As String = ""
        If UseMasterDatabase Then
            Table = "tblLibraryItemMaster"
        Else
            Table = "tblLibraryItem"
        End If

        ' The table qualifier matches the one LookupSQL uses, and String.Format writes the Guid in
        ' the same hyphenated text form the writes store.
        Dim replyObject = Await LibraryItemLookupAsync(String.Format(Table & ".LibraryItem = '{0}'", LibraryItem))
        If replyObject.Success Then
            ' FirstOrDefault yields Nothing for no match; the key should be unique, so at most one
            ' row is expected.
            reply.Model = replyObject.ModelList.FirstOrDefault
        Else
            reply.SetError(replyObject.ErrorContext, "")
        End If

        Return reply

    End Function

    ''' <summary>
    ''' Filters by type through LibraryItemLookupAsync; the type 3, for example, becomes
    ''' "tblLibraryItem.LibraryItemType = '3'" on the normal table.
    ''' </summary>
    Public Overloads Async Function LibraryItemLookupByLibraryItemTypeAsync(
            LibraryItemType As Integer) As Task(Of ServerLKModelListReplyContext(Of LKLibraryItemModel))

        Dim Table As String = ""
        If UseMasterDatabase Then
            Table = "tblLibraryItemMaster"
        Else
            Table = "tblLibraryItem"
        End If

        ' The list reply, including any error, is passed through unchanged.
        Dim replyObject = Await LibraryItemLookupAsync(String.Format(Table & ".LibraryItemType = '{0}'", LibraryItemType))
        Return replyObject

    End Function

    ''' <summary>
    ''' Filters on the TrainingContent column through LibraryItemLookupAsync, so deleted-flagged
    ''' rows are excluded here too.
    ''' </summary>
    Public Overloads Async Function LibraryItemLookupByTrainingContentAsync(
            TrainingContent As Boolean) As Task(Of ServerLKModelListReplyContext(Of LKLibraryItemModel))

        Dim Table As String = ""
        If UseMasterDatabase Then
            Table = "tblLibraryItemMaster"
        Else
            Table = "tblLibraryItem"
        End If

        ' The Boolean is written into the predicate as 1 or 0.
        Dim replyObject = Await LibraryItemLookupAsync(String.Format(Table & ".TrainingContent = {0}", If(TrainingContent, 1, 0)))
        Return replyObject

    End Function

#End Region

#Region "Remote Web Methods"

    'Get remote LibraryItem list from web service
    Public Async Function GetLibraryItemModelListAsync(
            Optional IncludeArchive As Boolean = False,
            Optional Offset As Integer = 0,
            Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.LibraryItemModel))

        ' Boolean values format as "True" or "False" in the query string. The defaults request the
        ' first 10000 items, excluding archived ones.
        Dim Params As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of Tortenix.Xperios.Models.LibraryItemModel)("LibraryItem/GetLibraryItemModelList", Params).ConfigureAwait(False)

    End Function

    Public Async Function GetLibraryItemModelAsync(
            LibraryItem As Guid) As Task(Of ServerModelReplyContext(Of Tortenix.Xperios.Models.LibraryItemModel))

        ' Sends the Guid as a query parameter to the "LibraryItem" route and returns the
        ' single-model reply from the base helper.
        Dim Parameters As String = String.Format("LibraryItem={0}", LibraryItem)
        Return Await GetModelAsync(Of Tortenix.Xperios.Models.LibraryItemModel)("LibraryItem", Parameters).ConfigureAwait(False)

    End Function

    Public Async Function GetLibraryItemModelListByLibraryItemTypeAsync(
            LibraryItemType As Integer) As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.LibraryItemModel))

        ' Asks the service for items of one type; unlike the local lookup, this reads from the
        ' service rather than the local table.
        Dim Parameters As String = String.Format("LibraryItemType={0}", LibraryItemType)
        Return Await GetModelListAsync(Of Tortenix.Xperios.Models.LibraryItemModel)("LibraryItem/GetLibraryItemModelListByLibraryItemType", Parameters).ConfigureAwait(False)

    End Function

    Public Async Function GetLibraryItemModelListByTrainingContentAsync(
            TrainingContent As Boolean) As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.LibraryItemModel))

        ' The flag is sent as "True" or "False" text, whereas the local lookup writes it into SQL
        ' as 1 or 0.
        Dim Parameters As String = String.Format("TrainingContent={0}", TrainingContent)
        Return Await GetModelListAsync(Of Tortenix.Xperios.Models.LibraryItemModel)("LibraryItem/GetLibraryItemModelListByTrainingContent", Parameters).ConfigureAwait(False)

    End Function

    Public Async Function UpdateLibraryItemModelAsync(
        LibraryItemModel As Tortenix.Xperios.Models.LibraryItemModel) As Task(Of ServerReplyContext)

        ' Changes are accepted only after the service reports success, so a failed send leaves the
        ' model's change tracking in place for a retry.
        Dim reply As ServerReplyContext = Await UpdateModelAsync(Of Tortenix.Xperios.Models.LibraryItemModel)("LibraryItem", LibraryItemModel).ConfigureAwait(False)
        If reply.Success Then
            LibraryItemModel.AcceptAllChanges()
        End If
        Return reply

    End Function

    Public Async Function UpdateLibraryItemModelListAsync(
        LibraryItemModels As List(Of Tortenix.Xperios.Models.LibraryItemModel)) As Task(Of ServerReplyContext)

        If LibraryItemModels.Count > 0 Then
            ' Only added, modified or deleted models are sent, yet on success every model in the
            ' list has its changes accepted, the unsent ones included.
            Dim Success As ServerReplyContext = Await UpdateModelListAsync(Of Tortenix.Xperios.Models.LibraryItemModel)("LibraryItem", LibraryItemModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList()).ConfigureAwait(False)
            If Success.Success Then
                For Each LibraryItemModel As Tortenix.Xperios.Models.LibraryItemModel In LibraryItemModels
                    LibraryItemModel.AcceptAllChanges()
                Next
            End If
            Return Success
        Else
            ' An empty list makes no service call and returns a default reply.
            Return New ServerReplyContext()
        End If

    End Function

#End Region

#Region "Remote Web Methods Synchronisation"

    Public Async Function GetLibraryItemToSyncAsync(
            LastSyncDateTime As Date,
            Offset As Integer, Take As Integer,
            CustomerID As Guid,
            Owner As Guid,
            SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of Models.LibraryItemModel))

        ' Fetches one page of items changed since LastSyncDateTime for the given customer and
        ' owner. Offset and Take page through the results, and the split mode is passed to the
        ' base sync helper unchanged.
        Return Await GetToSyncAsync(Of Models.LibraryItemModel)("LibraryItem", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

    End Function

#End Region

End Class
