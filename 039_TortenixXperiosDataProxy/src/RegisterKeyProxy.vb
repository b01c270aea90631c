' Keeps register key records in a local SQLite table and passes register key reads, saves and sync
' fetches through to the base class's model calls. Each local method picks tblRegisterKey or
' tblRegisterKeyMaster from UseMasterDatabase, which the constructors set, so one instance works
' against one table. ValidateLocalTable needs to run before the other local methods, because it
' creates the table when it is missing or at the wrong version. The sync methods upsert or delete
' rows and stamp ModifiedDateTime and LastSyncDateTime according to RecordInSync.
' RegisterKeyLookupAsync reads the rows that are not marked deleted through LookupSQL and
' ReadLookup.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite


''' <summary>
''' Two paths share this class: the local table, reached through DatabaseConnection, and the base
''' class's model, list and sync calls, which are keyed by the "RegisterKey" name.
''' </summary>
Public Class RegisterKeyProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Sets nothing itself, so UseMasterDatabase, APIKey and UseUnauthorisedAPIService keep
    ''' whatever values the base class gives them.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True here but to False in the UseMaster-only overload,
    ''' so choosing an overload changes that flag as well as whether APIKey is set.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' Returns True in ReplyObject when the table already exists at version 1, and False when it
    ''' had to be (re)created. Callers can read False as "the table is new and empty". On any failed
    ''' step it returns early with Success False.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim returnReply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim tableName As String = "tblRegisterKey"

        If Me.UseMasterDatabase Then
            ' Every local method in this class repeats this suffix rule, so the master and
            ' non-master tables are never mixed within one instance.
            tableName = tableName & "Master"
        End If

        Using connection As New DatabaseConnection
            ' The stored version is compared with this number. Raising it makes the next call drop
            ' the table and rebuild it from RegisterKeyModel.GetCreateSQLite, losing the rows
            ' stored locally.
            Dim thisTableVersionNo As Integer = 1
            Dim tableVersionReply As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(tableName, connection.Connection)
            If tableVersionReply.Success = False Then
                ' Converts the failed Integer reply into a Boolean reply whose ReplyObject is
                ' False, keeping the error details.
                returnReply = tableVersionReply.AsServerObjectReplyContext(False)
                Return returnReply
            End If

            Dim tableExistsReply As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(tableName, connection.Connection)
            If tableExistsReply.Success = False Then
                Return tableExistsReply
            End If

            ' Example: a stored version of 0 with the table present runs the drop and then the
            ' create; a stored version of 1 with the table absent skips the drop and only creates.
            If tableVersionReply.ReplyObject <> thisTableVersionNo OrElse tableExistsReply.ReplyObject = False Then
                'drop and recreate table
                If tableExistsReply.ReplyObject = True Then
                    Dim dropReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & tableName & "", connection.Connection)
                    If dropReply.Success = False Then
                        returnReply.Success = dropReply.Success
                        returnReply.ErrorContext = dropReply.ErrorContext
                        Return returnReply
                    End If
                End If

                ' The create script can hold several statements, run one at a time on the same
                ' connection. The first failure stops the loop and returns, which may leave the
                ' table partly built.
                Dim SQLCommandList As List(Of String) = RegisterKeyModel.GetCreateSQLite(Me.UseMasterDatabase)
                For Each sqlCommandString In SQLCommandList
                    Dim createReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sqlCommandString, connection.Connection)
                    If createReply.Success = False Then
                        returnReply.Success = createReply.Success
                        returnReply.ErrorContext = createReply.ErrorContext
                        Return returnReply
                    End If
                Next

                returnReply.ReplyObject = False
            End If
        End Using

        Return returnReply
    End Function

    ''' <summary>
    ''' Maps one row to a lookup model by column name, so the query behind the reader must return
    ''' all nine of these columns. The key is stored as text and parsed back with Guid.Parse, which
    ''' throws on text that is not a GUID. RegisterKeyLookupAsync catches that exception.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKRegisterKeyModel
        Dim lk As New LKRegisterKeyModel()

        lk.RegisterKey = Guid.Parse(CStr(sdr("RegisterKey")))
        lk.RegisterKeyDsc = CStr(sdr("RegisterKeyDsc"))
        lk.RegisterKeyChar = CStr(sdr("RegisterKeyChar"))
        ' The flag columns go through CBool, so a stored 0 becomes False and any other number
        ' becomes True.
        lk.Present = CBool(sdr("Present"))
        lk.Chargeable = CBool(sdr("Chargeable"))
        lk.ColourHex = CStr(sdr("ColourHex"))
        lk.ParentCanSelect = CBool(sdr("ParentCanSelect"))
        lk.Archive = CBool(sdr("Archive"))
        lk.AbsentReasonProvided = CBool(sdr("AbsentReasonProvided"))

        Return lk
    End Function

    ''' <summary>
    ''' Returns the bare select with no where or order clause. RegisterKeyLookupAsync appends both,
    ''' so any text added here has to stay valid before a where clause.
    ''' </summary>
    Public Function LookupSQL() As String

        Dim sql As String = "tblRegisterKey"

        If Me.UseMasterDatabase Then
            sql = sql & "Master"
        End If
        Return "Select * from " & sql & ""
    End Function

    ''' <summary>
    ''' Upserts a batch inside one transaction. Per model, a select on the key decides between
    ''' update and insert, and all three commands are built once and reused with their parameters
    ''' cleared each time. Commit runs only after every model is written, so the batch is stored
    ''' whole or not at all.
    ''' </summary>
    Public Async Function UpdateRegisterKeyListToSyncAsync(RecordInSync As Boolean, RegisterKeyModels As List(Of RegisterKeyModel)) As Task(Of ServerReplyContext)
        Dim returnReply As New ServerReplyContext
        Dim tableName As String = "tblRegisterKey"

        If Me.UseMasterDatabase Then
            tableName = tableName & "Master"
        End If


        Using Connection As New DatabaseConnection
            ' The argument True asks Microsoft.Data.Sqlite for a deferred transaction, so the
            ' database lock is taken at the first read or write rather than at once.
            Using transaction = Connection.Connection.BeginTransaction(True)


            Using selectCommand As New SqliteCommand("Select [RegisterKey] from " & tableName & " where RegisterKey = @RegisterKey", Connection.Connection, transaction)
                selectCommand.CommandType = CommandType.Text

                Using updateCommand As New SqliteCommand("Update " & tableName & " Set [RegisterKey] = @RegisterKey,[RegisterKeyDsc] = @RegisterKeyDsc,[RegisterKeyChar] = @RegisterKeyChar,[Present] = @Present,[Chargeable] = @Chargeable,[ColourHex] = @ColourHex,[ParentCanSelect] = @ParentCanSelect,[Archive] = @Archive,[AbsentReasonProvided] = @AbsentReasonProvided,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [RegisterKey]= @RegisterKey", Connection.Connection, transaction)
                    updateCommand.CommandType = CommandType.Text


                    ' New rows always start with RecordDeleted = 0. The update statement leaves
                    ' that column alone, so upserting a row already marked deleted keeps it marked
                    ' deleted.
                    Using insertCommand As New SqliteCommand("Insert into " & tableName & "([RegisterKey],[RegisterKeyDsc],[RegisterKeyChar],[Present],[Chargeable],[ColourHex],[ParentCanSelect],[Archive],[AbsentReasonProvided],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@RegisterKey,@RegisterKeyDsc,@RegisterKeyChar,@Present,@Chargeable,@ColourHex,@ParentCanSelect,@Archive,@AbsentReasonProvided,@ModifiedDateTime,@LastSyncDateTime,0)", Connection.Connection, transaction)
                        insertCommand.CommandType = CommandType.Text


                        Try

                            ' An empty list skips the loop and commits an empty transaction. A
                            ' Nothing entry throws at the key read below, which sits outside the
                            ' inner Try, so the outer catch reports it along with the connection
                            ' string.
                            For Each RegisterKey In RegisterKeyModels

                                Dim recordExists As Boolean = False
                                selectCommand.Parameters.Clear()

                                ' Keys are bound as Guid.ToString() text. Matching depends on
                                ' every writer storing the same hyphenated form, which all methods
                                ' in this class use.
                                selectCommand.Parameters.AddWithValue("@RegisterKey", RegisterKey.RegisterKey.ToString())

                                Try

                                    Using dr As SqliteDataReader = Await selectCommand.ExecuteReaderAsync
                                        ' Draining the reader only records that at least one row
                                        ' exists. A duplicate key still takes the update path, and
                                        ' the update changes every matching row.
                                        While dr.Read
                                            recordExists = True
                                        End While
                                    End Using

                                Catch ex As Exception
                                    returnReply.Success = False
                                    returnReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                                    returnReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(selectCommand)
                                    Return returnReply
                                End Try

                                If recordExists Then

                                    updateCommand.Parameters.Clear()


                                    Try


                                        updateCommand.Parameters.AddWithValue("@RegisterKey", RegisterKey.RegisterKey.ToString())
                                        updateCommand.Parameters.AddWithValue("@RegisterKeyDsc", RegisterKey.RegisterKeyDsc)
                                        updateCommand.Parameters.AddWithValue("@RegisterKeyChar", RegisterKey.RegisterKeyChar)
                                        updateCommand.Parameters.AddWithValue("@Present", RegisterKey.Present)
                                        updateCommand.Parameters.AddWithValue("@Chargeable", RegisterKey.Chargeable)
                                        updateCommand.Parameters.AddWithValue("@ColourHex", RegisterKey.ColourHex)
                                        updateCommand.Parameters.AddWithValue("@ParentCanSelect", RegisterKey.ParentCanSelect)
                                        updateCommand.Parameters.AddWithValue("@Archive", RegisterKey.Archive)
                                        updateCommand.Parameters.AddWithValue("@AbsentReasonProvided", RegisterKey.AbsentReasonProvided)


                                        ' RecordInSync True marks the row as matching the server:
                                        ' no pending local change, and the sync stamp set to now.
                                        ' False records a local edit made now and keeps the
                                        ' model's own LastSyncDateTime.
                                        If RecordInSync Then
                                            updateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                            ' Timestamps are stored as text in local time with
                                            ' milliseconds. For example, a time of 14:05:09.042 is
                                            ' written as "14:05:09.042" after the date part, so
                                            ' text order matches time order.
                                            updateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                        Else
                                            updateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                            updateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", RegisterKey.LastSyncDateTime))

                                        End If


                                        Await updateCommand.ExecuteNonQueryAsync()

                                    Catch ex As Exception
                                        returnReply.Success = False
                                        returnReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                                        returnReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCommand)
                                        Return returnReply
                                    End Try
                                Else
                                    Try


                                        insertCommand.Parameters.Clear()

                                        insertCommand.Parameters.AddWithValue("@RegisterKey", RegisterKey.RegisterKey.ToString())
                                        insertCommand.Parameters.AddWithValue("@RegisterKeyDsc", RegisterKey.RegisterKeyDsc)
                                        insertCommand.Parameters.AddWithValue("@RegisterKeyChar", RegisterKey.RegisterKeyChar)
                                        insertCommand.Parameters.AddWithValue("@Present", RegisterKey.Present)
                                        insertCommand.Parameters.AddWithValue("@Chargeable", RegisterKey.Chargeable)
                                        insertCommand.Parameters.AddWithValue("@ColourHex", RegisterKey.ColourHex)
                                        insertCommand.Parameters.AddWithValue("@ParentCanSelect", RegisterKey.ParentCanSelect)
                                        insertCommand.Parameters.AddWithValue("@Archive", RegisterKey.Archive)

                                        insertCommand.Parameters.AddWithValue("@AbsentReasonProvided", RegisterKey.AbsentReasonProvided)


                                        ' Same RecordInSync rule and timestamp format as the
                                        ' update branch, so an inserted row and an updated row end
                                        ' up stamped alike.
                                        If RecordInSync Then
                                            insertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                            insertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                        Else
                                            insertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                            insertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", RegisterKey.LastSyncDateTime))
                                        End If

                                        Await insertCommand.ExecuteNonQueryAsync()

                                    Catch ex As Exception
                                        returnReply.Success = False
                                        returnReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                                        returnReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertCommand)
                                        ' Returns before the commit, so rows written earlier in
                                        ' this call are rolled back.
                                        Return returnReply
                                    End Try

                                End If
                            Next
                        Catch ex As Exception
                            returnReply.Success = False
                            returnReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            returnReply.ErrorContext.AdditionalInformation = "Connection String : " & Connection.Connection.ConnectionString
                            Return returnReply
                        End Try


                        ' Reached only when no model failed. Every failure path returns earlier,
                        ' so the Using blocks dispose the transaction without committing it.
                        transaction.Commit()

                    End Using
                End Using
            End Using
            End Using
        End Using

        Return returnReply
    End Function

    ''' <summary>
    ''' RecordInSync True deletes the row outright. False only sets RecordDeleted = 1, which hides
    ''' the row from RegisterKeyLookupAsync but keeps it in the table.
    ''' </summary>
    Public Async Function DeleteRegisterKeyToSyncAsync(RecordInSync As Boolean, RegisterKey As Guid) As Task(Of ServerReplyContext)
        Dim returnReply As New ServerReplyContext
        Dim tableName As String = "tblRegisterKey"

        If Me.UseMasterDatabase Then
            tableName = tableName & "Master"
        End If

        Using Connection As New DatabaseConnection
            Using transaction = Connection.Connection.BeginTransaction(True)

                If RecordInSync Then
                    Using deleteCommand As New SqliteCommand("Delete from " & tableName & " where [RegisterKey] = @RegisterKey", Connection.Connection, transaction)
                        deleteCommand.CommandType = CommandType.Text


                        Try

                            deleteCommand.Parameters.AddWithValue("@RegisterKey", RegisterKey.ToString())
                            Await deleteCommand.ExecuteNonQueryAsync()

                        Catch ex As Exception
                            returnReply.Success = False
                            returnReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            returnReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCommand)
                        End Try
                    End Using
                Else
                    Using deleteCommand As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [RegisterKey] = @RegisterKey", Connection.Connection, transaction)
                        deleteCommand.CommandType = CommandType.Text
                        Try

                            deleteCommand.Parameters.AddWithValue("@RegisterKey", RegisterKey.ToString())
                            Await deleteCommand.ExecuteNonQueryAsync()

                        Catch ex As Exception
                            returnReply.Success = False
                            returnReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            returnReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCommand)
                        End Try
                    End Using
                End If

                transaction.Commit()
            End Using
        End Using

        Return returnReply
    End Function

    ''' <summary>
    ''' Does the same as DeleteRegisterKeyToSyncAsync for many keys at once, using a single
    ''' statement with an IN list instead of one command per key.
    ''' </summary>
    Public Async Function DeleteRegisterKeyListToSyncAsync(RecordInSync As Boolean, syncRegisterKeyGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim returnReply As New ServerReplyContext
        Dim tableName As String = "tblRegisterKey"

        If Me.UseMasterDatabase Then
            tableName = tableName & "Master"
        End If

        ' Builds the IN list by hand. Two GUIDs give "'<guid1>','<guid2>'", and since
        ' Guid.ToString holds only hex digits and hyphens, the quoting is enough. An empty list
        ' produces "In ()".
        Dim syncRegisterKeysString As String = ""
        For Each syncGuid In syncRegisterKeyGuids
            If syncRegisterKeysString <> "" Then
                syncRegisterKeysString += ","
            End If
            syncRegisterKeysString += "'" & syncGuid.ToString & "'"
        Next

        Using Connection As New DatabaseConnection
            ' This transaction is not in a Using block. It ends with the Commit below or when the
            ' connection is disposed.
            Dim transaction = Connection.Connection.BeginTransaction(True)

            If RecordInSync Then
                Using deleteCommand As New SqliteCommand("Delete from " & tableName & " where [RegisterKey] In (" & syncRegisterKeysString & ")", Connection.Connection, transaction)
                    deleteCommand.CommandType = CommandType.Text


                    Try

                        Await deleteCommand.ExecuteNonQueryAsync()

                    Catch ex As Exception
                        returnReply.Success = False
                        returnReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        returnReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCommand)
                    End Try
                End Using
            Else
                Using deleteCommand As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [RegisterKey] In (" & syncRegisterKeysString & ")", Connection.Connection, transaction)

                    deleteCommand.CommandType = CommandType.Text
                    Try

                        Await deleteCommand.ExecuteNonQueryAsync()

                    Catch ex As Exception
                        returnReply.Success = False
                        returnReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        returnReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCommand)
                    End Try
                End Using
            End If

            transaction.Commit()
        End Using

        Return returnReply
    End Function


    ''' <summary>
    ''' The optional Predicate is a raw SQL condition spliced into the where clause. Its column
    ''' names can be qualified with the table name this instance uses, as RegisterKeyLookupItemAsync
    ''' does.
    ''' </summary>
    Public Async Function RegisterKeyLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKRegisterKeyModel))
        Dim returnReply = New ServerLKModelListReplyContext(Of LKRegisterKeyModel)
        Dim LKRegisterKeys As New List(Of LKRegisterKeyModel)

        Dim sql As String = ""
        Dim tableName As String = "tblRegisterKey"

        If Me.UseMasterDatabase Then
            tableName = tableName & "Master"
        End If
        sql = ""

        ' Uses the sort order from the base class when it gives one, and otherwise falls back to
        ' ordering by description.
        Dim sortOrder As String = GetLookupListSortOrder()

        If sortOrder = "" Then
            sortOrder = "order by " & tableName & ".RegisterKeyDsc"
        End If

        sql = LookupSQL()


        If Predicate = "" Then
            sql = sql & " where " & tableName & ".RecordDeleted = 0 " & sortOrder
        Else
            ' The predicate is wrapped in parentheses so an OR inside it cannot get around the
            ' RecordDeleted = 0 filter. Example with no predicate on the non-master table: "Select
            ' * from tblRegisterKey where tblRegisterKey.RecordDeleted = 0 order by
            ' tblRegisterKey.RegisterKeyDsc".
            sql = sql & " where (" & Predicate & ") and " & tableName & ".RecordDeleted = 0 " & sortOrder
        End If
        Using connection As New DatabaseConnection

            Using command As New SqliteCommand(sql, connection.Connection)

                Try
                    command.CommandType = CommandType.Text

                    Using dr As SqliteDataReader = Await command.ExecuteReaderAsync

                        While dr.Read
                            LKRegisterKeys.Add(ReadLookup(dr))
                        End While
                    End Using
                    ' ModelList is assigned only after every row has been read. If reading fails
                    ' midway, the reply gets the error and none of the rows read so far.
                    returnReply.ModelList = LKRegisterKeys
                Catch ex As Exception
                    returnReply.Success = False
                    returnReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    returnReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command)
                End Try


            End Using
        End Using

        Return returnReply
    End Function

    ''' <summary>
    ''' Returns the first matching row that is not marked deleted. Model is Nothing when no row
    ''' matches, and that still counts as a success.
    ''' </summary>
    Public Async Function RegisterKeyLookupItemAsync(RegisterKey As Guid) As Task(Of ServerLKModelReplyContext(Of LKRegisterKeyModel))
        Dim returnReply = New ServerLKModelReplyContext(Of LKRegisterKeyModel)

        Dim tableName As String = If(Me.UseMasterDatabase, "tblRegisterKeyMaster", "tblRegisterKey")
        ' String.Format writes the Guid in its default hyphenated form, the same text the sync
        ' methods store. Without that match the comparison would find no row.
        Dim lookupReply As ServerLKModelListReplyContext(Of LKRegisterKeyModel) = Await RegisterKeyLookupAsync(String.Format(tableName & ".RegisterKey = '{0}'", RegisterKey))

        If lookupReply.Success = True Then
            returnReply.Model = lookupReply.ModelList.FirstOrDefault
        Else
            returnReply.SetError(lookupReply.ErrorContext, "")
        End If

        Return returnReply
    End Function

    ''' <summary>
    ''' Goes through the base class's GetModelListAsync, not the local table. The search text is
    ''' built by interpolation, so the defaults give
    ''' "IncludeArchive=False&amp;Offset=0&amp;Take=10000".
    ''' </summary>
    Public Async Function GetRegisterKeyModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of RegisterKeyModel))

        Dim search = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

        ' ConfigureAwait(False) means the code after the await does not need to resume on the
        ' caller's synchronization context.
        Dim modelListReply As ServerModelListReplyContext(Of RegisterKeyModel) = Await Me.GetModelListAsync(Of RegisterKeyModel)("RegisterKey/GetRegisterKeyModelList", search).ConfigureAwait(False)

        Return modelListReply
    End Function


    Public Async Function GetRegisterKeyModelAsync(RegisterKey As Guid) As Task(Of ServerModelReplyContext(Of RegisterKeyModel))
        ' Uses the same interpolated search form, for example "RegisterKey=" followed by the
        ' hyphenated GUID.
        Dim search = $"RegisterKey={RegisterKey}"

        Dim modelReply As ServerModelReplyContext(Of RegisterKeyModel) = Await Me.GetModelAsync(Of RegisterKeyModel)("RegisterKey", search).ConfigureAwait(False)

        Return modelReply
    End Function

    Public Async Function UpdateRegisterKeyModelAsync(RegisterKeyModel As RegisterKeyModel) As Task(Of ServerReplyContext)
        Dim replyContext As ServerReplyContext = Await Me.UpdateModelAsync(Of RegisterKeyModel)("RegisterKey", RegisterKeyModel).ConfigureAwait(False)

        ' AcceptAllChanges runs only after a successful save. On failure this method leaves the
        ' model as it was.
        If replyContext.Success = True Then
            RegisterKeyModel.AcceptAllChanges()
        End If

        Return replyContext
    End Function

    Public Async Function UpdateRegisterKeyModelListAsync(RegisterKeyModels As List(Of RegisterKeyModel)) As Task(Of ServerReplyContext)
        Dim ModifiedRegisterKeyModels As List(Of RegisterKeyModel)

        ' An empty input list returns a new ServerReplyContext without calling the base class.
        If RegisterKeyModels.Count > 0 Then

            ' Sends only models that are added, modified or deleted. From three models where one
            ' is modified, one unchanged and one deleted, two are sent. If none qualify, an empty
            ' list is still passed on.
            ModifiedRegisterKeyModels = RegisterKeyModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList

            Dim replyContext As ServerReplyContext = Await Me.UpdateModelListAsync(Of RegisterKeyModel)("RegisterKey", ModifiedRegisterKeyModels).ConfigureAwait(False)

            If replyContext.Success = True Then
                ' Only the models that were sent are accepted. Unchanged models in the input are
                ' left as they are.
                For Each RegisterKeyModel In ModifiedRegisterKeyModels
                    RegisterKeyModel.AcceptAllChanges()
                Next
            End If

            Return replyContext

        End If

        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Passes the sync window and paging values through to the base class's GetToSyncAsync under
    ''' the "RegisterKey" name.
    ''' </summary>
    Public Async Function GetRegisterKeyToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of RegisterKeyModel))
        Return Await Me.GetToSyncAsync(Of RegisterKeyModel)("RegisterKey", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-element list, so it takes the same
    ''' select-then-update-or-insert path and single transaction as the batch method.
    ''' </summary>
    Public Async Function UpdateRegisterKeyToSyncAsync(RecordInSync As Boolean, RegisterKeyModel As RegisterKeyModel) As Task(Of ServerReplyContext)

        Return Await Me.UpdateRegisterKeyListToSyncAsync(RecordInSync, New List(Of RegisterKeyModel) From {RegisterKeyModel})
    End Function
End Class
