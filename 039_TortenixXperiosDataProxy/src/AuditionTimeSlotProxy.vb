' Keeps audition time slots in step between a remote service and a local SQLite table, whose name
' gains a Master suffix when UseMasterDatabase is set. ValidateLocalTable creates or rebuilds that
' table when it is missing or its stored version differs from 1. The sync methods write service
' rows locally inside one transaction, choosing insert or update per row and a physical or flagged
' delete by RecordInSync. Local lookups read the same table and drop rows flagged RecordDeleted,
' while the Get and Update model methods reach the service through base-class helpers. Every
' outcome is reported through a reply context's Success and ErrorContext, not by an exception.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

Partial Public Class AuditionTimeSlotProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Relies entirely on the base constructor, so UseMasterDatabase, APIKey and
    ''' UseUnauthorisedAPIService keep whatever values the base class gives them.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Unlike the Boolean-only overload, UseUnauthorisedAPIService defaults to True here, and the
    ''' key is stored on the inherited APIKey property.
    ''' </summary>
    Public Sub New(ByVal APIKey As String,
                   Optional ByVal UseMaster As Boolean = False,
                   Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets no API key, and UseUnauthorisedAPIService defaults to False, the opposite of the
    ''' overload that takes a key.
    ''' </summary>
    Public Sub New(UseMaster As Boolean,
                   Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' Makes sure the local slot table exists and matches the model version. A failed lookup, a
    ''' failed drop or a failed create statement returns that error.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        '3) IF the table does not exist or the VersionNo value of information in the database is different from what is static in the proxy
        '   then the table will be recreated to ensure that the database is in sync with the local proxy model and the version is stored in the database.
        Dim result As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        ' Every local method builds the table name the same way: "tblAuditionTimeSlot", or
        ' "tblAuditionTimeSlotMaster" when the master database is in use.
        Dim TableName As String = "tblAuditionTimeSlot"

        If (UseMasterDatabase = True) Then
            TableName = TableName & "Master"
        End If

        Using dbc As New DatabaseConnection
            'Get the object version
            Dim VersionNo As Integer = 1
            ' The version lookup runs first; if it fails, the method returns at once with
            ' ReplyObject False and never checks whether the table exists.
            Dim objVerResponse = LocalDatabase.GetLocalObjectVersionNo(TableName, dbc.Connection)

            ' AsServerObjectReplyContext(False) carries the lookup's error across into a Boolean
            ' reply.
            If Not objVerResponse.Success Then
                Return objVerResponse.AsServerObjectReplyContext(False)
            End If

            'Check if the table exists (as we might on first use)
            Dim tableExistsResponse = LocalDatabase.TableExists(TableName, dbc.Connection)

            If Not tableExistsResponse.Success Then
                ' The existence reply is returned as it stands, so its error context reaches the
                ' caller unchanged.
                Return tableExistsResponse
            ElseIf Not (objVerResponse.ReplyObject = VersionNo AndAlso tableExistsResponse.ReplyObject) Then
                'No - Table Doesn't exist!!  Or wrong version
                'If the table exists, drop it
                If tableExistsResponse.ReplyObject = True Then

                    ' Dropping first lets the create statements run against a clean name, whether
                    ' the table was merely at an old version or damaged.
                    Dim dropresponse = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName, dbc.Connection)

                    If Not dropresponse.Success Then
                        result.Success = False
                        result.ErrorContext = dropresponse.ErrorContext
                        Return result
                    End If

                End If

                'Create the table
                Dim CreateSQLite = AuditionTimeSlotModel.GetCreateSQLite(UseMasterDatabase)

                ' The model supplies the create script as a sequence of statements, run in order.
                ' The first one that fails stops the loop, and the statements before it are left
                ' applied.
                For Each strExec As String In CreateSQLite
                    Dim createresponse = LocalDatabase.ExecuteLocalSQL(strExec,
                                                  dbc.Connection)

                    ' On failure ReplyObject is still True from its initial value, so callers must
                    ' read Success before trusting the Boolean.
                    If Not createresponse.Success Then
                        result.Success = False
                        result.ErrorContext = createresponse.ErrorContext
                        Return result
                    End If
                Next

                'Return result
                result.ReplyObject = False
            End If

        End Using

        ' ReplyObject True means the table already matched and nothing was touched; False means it
        ' was dropped where present and created again, so any local rows it held are gone.
        Return result

    End Function

    ''' <summary>
    ''' Shared so it can map rows without a proxy instance. The two key columns are stored as GUID
    ''' text by the sync writers, hence the Guid.Parse calls. The remaining columns are assigned
    ''' from the reader by conversion, with Duration cast explicitly to Integer.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKAuditionTimeSlotModel

        Dim model = New LKAuditionTimeSlotModel
        ' A null or non-GUID value in either key column makes Parse throw, and
        ' AuditionTimeSlotLookupAsync turns that into a failed reply.
        model.AuditionTimeSlot = Guid.Parse(sdr("AuditionTimeSlot"))
        model.Audition = Guid.Parse(sdr("Audition"))
        model.SlotTime = sdr("SlotTime")
        model.AvailableSpaces = sdr("AvailableSpaces")
        model.AllocatedSpaces = sdr("AllocatedSpaces")
        model.Duration = CType(sdr("Duration"), Integer)

        Return model

    End Function

    ''' <summary>
    ''' Returns only the bare select, for example "Select * from tblAuditionTimeSlotMaster"; the
    ''' where clause and ordering are appended by AuditionTimeSlotLookupAsync.
    ''' </summary>
    Public Function LookupSQL() As String

        Dim sqlStr As String = "tblAuditionTimeSlot"

        If (UseMasterDatabase = True) Then
            sqlStr = sqlStr & "Master"
        End If

        Return "Select * from " & sqlStr & ""

    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list so one insert-or-update path serves both entry
    ''' points.
    ''' </summary>
    Public Async Function UpdateAuditionTimeSlotToSyncAsync(ByVal RecordInSync As Boolean, ByVal AuditionTimeSlotModel As AuditionTimeSlotModel) As Task(Of ServerReplyContext)
        Return Await UpdateAuditionTimeSlotListToSyncAsync(RecordInSync, New List(Of AuditionTimeSlotModel) From {AuditionTimeSlotModel})
    End Function


    ''' <summary>
    ''' Upserts each model into the local table inside one transaction. Any failure returns before
    ''' the commit, and disposing an uncommitted SqliteTransaction rolls it back, so a batch is
    ''' written completely or not at all. An empty list commits an empty transaction and returns a
    ''' successful default reply.
    ''' </summary>
    Public Async Function UpdateAuditionTimeSlotListToSyncAsync(ByVal RecordInSync As Boolean,
                                              ByVal AuditionTimeSlotModels As List(Of AuditionTimeSlotModel)) As Task(Of ServerReplyContext)

        Dim result As New ServerReplyContext

        'Update the Version and AuditionTimeSlots in the Local Database 

        Dim TableName As String = "tblAuditionTimeSlot"

        If (UseMasterDatabase = True) Then
            TableName = TableName & "Master"
        End If

        Using dbc As New DatabaseConnection

            ' The Boolean passed to BeginTransaction asks Microsoft.Data.Sqlite for a deferred
            ' transaction, which takes its locks only when the first statement needs them.
            Using trans As Microsoft.Data.Sqlite.SqliteTransaction = dbc.Connection.BeginTransaction(True)
                ' The three commands are built once and reused for every model. Each iteration
                ' clears and re-adds the parameters, so values from one model never carry over to
                ' the next.
                Dim selectCmd As New Microsoft.Data.Sqlite.SqliteCommand("Select [AuditionTimeSlot] from " & TableName & " where AuditionTimeSlot = @AuditionTimeSlot", dbc.Connection, trans)
                selectCmd.CommandType = Data.CommandType.Text

                ' The update leaves RecordDeleted alone, so a row already flagged deleted stays
                ' flagged after being refreshed.
                Dim updateCmd As New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set " &
                                          "[AuditionTimeSlot] = @AuditionTimeSlot," &
                                          "[Audition] = @Audition," &
                                          "[SlotTime] = @SlotTime," &
                                          "[AvailableSpaces] = @AvailableSpaces," &
                                          "[AllocatedSpaces] = @AllocatedSpaces," &
                                          "[Duration] = @Duration," &
                                          "[ModifiedDateTime] = @ModifiedDateTime, " &
                                          "[LastSyncDateTime] = @LastSyncDateTime " &
                             "Where  [AuditionTimeSlot]= @AuditionTimeSlot", dbc.Connection, trans)

                updateCmd.CommandType = Data.CommandType.Text

                ' New rows always start with RecordDeleted set to 0.
                Dim InsertCmd As New Microsoft.Data.Sqlite.SqliteCommand("Insert into " & TableName &
                                  "([AuditionTimeSlot]," &
                                  "[Audition]," &
                                  "[SlotTime]," &
                                  "[AvailableSpaces]," &
                                  "[AllocatedSpaces]," &
                                  "[Duration]," &
                                  "[ModifiedDateTime]," &
                                  "[LastSyncDateTime]," &
                                  "[RecordDeleted]) " &
                                  "values " &
                                  "(@AuditionTimeSlot," &
                                  "@Audition," &
                                  "@SlotTime," &
                                  "@AvailableSpaces," &
                                  "@AllocatedSpaces," &
                                  "@Duration," &
                                  "@ModifiedDateTime," &
                                  "@LastSyncDateTime," &
                                   "0)", dbc.Connection, trans)

                InsertCmd.CommandType = Data.CommandType.Text

                Try

                    ' Each model is checked for an existing row first, which decides between the
                    ' update and insert commands.
                    For Each Model In AuditionTimeSlotModels 'update the records table
                        Dim blnFound As Boolean = False

                        'First check if the record is there
                        selectCmd.Parameters.Clear()
                        ' Keys are written and compared as Guid.ToString text, the same "D" format
                        ' that ReadLookup parses back.
                        selectCmd.Parameters.AddWithValue("@AuditionTimeSlot", Model.AuditionTimeSlot.ToString)

                        Try
                            ' Any row returned marks the model as found. Only the key is selected,
                            ' because existence is all this check needs.
                            Using sdr As Microsoft.Data.Sqlite.SqliteDataReader = Await selectCmd.ExecuteReaderAsync

                                While (sdr.Read)
                                    blnFound = True
                                End While

                            End Using
                        Catch ex As Exception
                            With result
                                .Success = False
                                ' The failing command's text and parameters are attached as
                                ' additional information, so the SQL that failed can be seen in
                                ' the error.
                                .ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                .ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(selectCmd)
                            End With
                            Return result
                        End Try

                        If blnFound Then

                            'Update Record

                            updateCmd.Parameters.Clear()

                            Try
                                updateCmd.Parameters.AddWithValue("@AuditionTimeSlot", Model.AuditionTimeSlot.ToString)
                                updateCmd.Parameters.AddWithValue("@Audition", Model.Audition.ToString)
                                ' Timestamps are written as text with millisecond precision, for
                                ' example 2:05:09.7 pm on 3 March 2024 becomes "2024-03-03
                                ' 14:05:09.700". SlotTime is converted to local time before
                                ' formatting.
                                updateCmd.Parameters.AddWithValue("@SlotTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Model.SlotTime.ToLocalTime))
                                updateCmd.Parameters.AddWithValue("@AvailableSpaces", Model.AvailableSpaces)
                                updateCmd.Parameters.AddWithValue("@AllocatedSpaces", Model.AllocatedSpaces)
                                updateCmd.Parameters.AddWithValue("@Duration", Model.Duration)

                                ' An in-sync write clears ModifiedDateTime and stamps
                                ' LastSyncDateTime with the current time. Any other write stamps
                                ' ModifiedDateTime with the current time and keeps the model's own
                                ' LastSyncDateTime, leaving the row marked as changed locally.
                                If (RecordInSync = True) Then  'Update lastsyncdatetime / modified date time to null here
                                    updateCmd.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
                                    updateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    updateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    updateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Model.LastSyncDateTime))
                                End If

                                ' A failure here returns before the commit, so updates already
                                ' made for earlier models in the list are rolled back too.
                                Await updateCmd.ExecuteNonQueryAsync
                            Catch ex As Exception
                                With result
                                    .Success = False
                                    .ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                    .ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCmd)
                                End With
                                Return result
                            End Try

                        Else
                            'Insert as a new record)

                            Try
                                'Insert Record Here
                                InsertCmd.Parameters.Clear()
                                ' The insert is bound the same way as the update, so both paths
                                ' store identical formats.
                                InsertCmd.Parameters.AddWithValue("@AuditionTimeSlot", Model.AuditionTimeSlot.ToString)
                                InsertCmd.Parameters.AddWithValue("@Audition", Model.Audition.ToString)
                                InsertCmd.Parameters.AddWithValue("@SlotTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Model.SlotTime.ToLocalTime))
                                InsertCmd.Parameters.AddWithValue("@AvailableSpaces", Model.AvailableSpaces)
                                InsertCmd.Parameters.AddWithValue("@AllocatedSpaces", Model.AllocatedSpaces)
                                InsertCmd.Parameters.AddWithValue("@Duration", Model.Duration)


                                ' The same RecordInSync rule as the update path decides which of
                                ' the two timestamps is null.
                                If (RecordInSync = True) Then  'Update lastsyncdatetime / modified dat time to null here
                                    InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
                                    InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Model.LastSyncDateTime))
                                End If

                                ' A failed insert also returns before the commit, discarding
                                ' everything written earlier in the batch.
                                Await InsertCmd.ExecuteNonQueryAsync
                            Catch ex As Exception
                                With result
                                    .Success = False
                                    .ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                    .ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCmd)
                                End With
                                Return result
                            End Try

                        End If

                    Next


                Catch ex As Exception
                    ' This outer handler catches anything the per-command handlers did not, and
                    ' records the connection string rather than a command.
                    With result
                        .Success = False
                        .ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        .ErrorContext.AdditionalInformation = "Connection String : " & dbc.Connection.ConnectionString
                    End With
                    Return result
                End Try

                ' The commit is reached only after every model has been written without error.
                trans.Commit()
                Return result


            End Using

        End Using

    End Function

    ''' <summary>
    ''' Removes one slot by key: an in-sync call deletes the row, while any other call only sets
    ''' RecordDeleted to 1, so the lookups stop returning it.
    ''' </summary>
    Public Async Function DeleteAuditionTimeSlotToSyncAsync(ByVal RecordInSync As Boolean, ByVal AuditionTimeSlot As Guid) As Task(Of ServerReplyContext)

        Dim result As New ServerReplyContext

        'Update the Version and AuditionTimeSlots in the Local Database 
        Dim TableName As String = "tblAuditionTimeSlot"

        If (UseMasterDatabase = True) Then
            TableName = TableName & "Master"
        End If

        Using dbc As New DatabaseConnection
            ' The transaction scopes the single statement, and the commit below makes it
            ' permanent.
            Using trans As Microsoft.Data.Sqlite.SqliteTransaction = dbc.Connection.BeginTransaction(True)

                'Record in sync is yes then we are doing a physical delete
                'If record insync value is no then we only update the record deleted flag
                'RecordIn sync flag is Yes when you are posting downward sync updates
                'RecordInSyc falg is no when you are post upward sync updates or other updates

                If (RecordInSync = True) Then
                    'Delete
                    Dim delCmd As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & TableName & " where [AuditionTimeSlot] = @AuditionTimeSlot", dbc.Connection, trans)
                    ' Only one of the two command branches runs, chosen by RecordInSync.
                    Using (delCmd)
                        delCmd.CommandType = Data.CommandType.Text

                        Try
                            delCmd.Parameters.AddWithValue("@AuditionTimeSlot", AuditionTimeSlot.ToString)
                            Await delCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            With result
                                .Success = False
                                ' Errors are recorded on the result rather than returned early, so
                                ' control still reaches the commit and the caller learns of the
                                ' failure only through Success.
                                .ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                .ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(delCmd)
                            End With
                        End Try


                    End Using

                Else
                    'Update the RecordDeleted Flag
                    Dim delCmd As New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [AuditionTimeSlot] = @AuditionTimeSlot", dbc.Connection, trans)
                    Using (delCmd)
                        delCmd.CommandType = Data.CommandType.Text

                        Try
                            delCmd.Parameters.AddWithValue("@AuditionTimeSlot", AuditionTimeSlot.ToString)
                            Await delCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            With result
                                .Success = False
                                .ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                .ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(delCmd)
                            End With
                        End Try

                    End Using

                End If

                ' Runs whichever way the command ended, because neither catch block returns.
                trans.Commit()


            End Using

        End Using

        ' Success stays at the reply's default unless one of the catch blocks set it to False.
        Return result

    End Function


    ''' <summary>
    ''' The batch form of the single delete: the same RecordInSync choice is applied to all keys at
    ''' once through a single IN list.
    ''' </summary>
    Public Async Function DeleteAuditionTimeSlotListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncAuditionTimeSlotGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim result As New ServerReplyContext

        'Update the Version and AuditionTimeSlots in the Local Database 
        Dim TableName As String = "tblAuditionTimeSlot"

        If (UseMasterDatabase = True) Then
            TableName = TableName & "Master"
        End If

        ' The keys are joined as quoted, comma-separated text, for example two GUIDs g1 and g2
        ' become 'g1','g2', matching the text form the sync writers store.
        Dim syncAuditionTimeSlotGuidString As String = ""

        For Each syncAuditionTimeSlotGuid In syncAuditionTimeSlotGuids
            ' A comma is added only once the string is non-empty, so there is no leading comma
            ' before the first key.
            If syncAuditionTimeSlotGuidString <> "" Then
                syncAuditionTimeSlotGuidString += ","
            End If

            syncAuditionTimeSlotGuidString = syncAuditionTimeSlotGuidString & "'" & syncAuditionTimeSlotGuid.ToString & "'"
        Next

        Using dbc As New DatabaseConnection
            Using trans As Microsoft.Data.Sqlite.SqliteTransaction = dbc.Connection.BeginTransaction(True)

                'Record in sync is yes then we are doing a physical delete
                'If record insync value is no then we only update the record deleted flag
                'RecordIn sync flag is Yes when you are posting downward sync updates
                'RecordInSyc falg is no when you are post upward sync updates or other updates

                If (RecordInSync = True) Then
                    'Delete
                    Dim delCmd As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & TableName & " where [AuditionTimeSlot] In (" & syncAuditionTimeSlotGuidString & ")", dbc.Connection, trans)
                    Using (delCmd)
                        delCmd.CommandType = Data.CommandType.Text

                        Try
                            ' One statement covers the whole list, so either all the matched rows
                            ' are deleted or none are.
                            Await delCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            With result
                                .Success = False
                                .ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                .ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(delCmd)
                            End With
                        End Try


                    End Using

                Else
                    'Update the RecordDeleted Flag
                    Dim delCmd As New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [AuditionTimeSlot] In (" & syncAuditionTimeSlotGuidString & ")", dbc.Connection, trans)
                    Using (delCmd)
                        delCmd.CommandType = Data.CommandType.Text

                        Try
                            Await delCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            With result
                                .Success = False
                                .ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                .ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(delCmd)
                            End With
                        End Try

                    End Using

                End If

                ' As in the single-key form, the commit runs even after a recorded error.
                trans.Commit()


            End Using

        End Using

        Return result

    End Function

    ''' <summary>
    ''' Returns local lookup models for rows not flagged deleted. The optional predicate is raw SQL,
    ''' and it is wrapped in parentheses so that an OR inside it cannot bypass the RecordDeleted
    ''' filter, for example "a OR b" becomes "where (a OR b) and tbl.RecordDeleted = 0 order by
    ''' ...".
    ''' </summary>
    Public Async Function AuditionTimeSlotLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKAuditionTimeSlotModel))
        Dim ModelList As New List(Of LKAuditionTimeSlotModel)
        Dim result As New ServerLKModelListReplyContext(Of LKAuditionTimeSlotModel)

        Dim TableName As String = "tblAuditionTimeSlot"

        If (UseMasterDatabase = True) Then
            TableName = TableName & "Master"
        End If

        Dim sqlStr As String = ""

        ' A sort order from GetLookupListSortOrder takes precedence. Only when it returns an empty
        ' string are rows ordered by the Audition column.
        Dim sortstr = GetLookupListSortOrder()

        If (sortstr = "") Then
            sortstr = "order by " & TableName & ".Audition"
        End If

        sqlStr = LookupSQL()

        If (Predicate = "") Then
            sqlStr = sqlStr & " where " &
            TableName & ".RecordDeleted = 0 " & sortstr
        Else
            sqlStr = sqlStr & " where (" & Predicate & ") and " &
                TableName & ".RecordDeleted = 0 " & sortstr
        End If

        Using dbc As New DatabaseConnection
            ' Lookups open no transaction, because they only read.
            Using cmd As New Microsoft.Data.Sqlite.SqliteCommand(sqlStr, dbc.Connection)

                Try
                    cmd.CommandType = Data.CommandType.Text

                    Using sdr As Microsoft.Data.Sqlite.SqliteDataReader = Await cmd.ExecuteReaderAsync
                        While (sdr.Read)
                            ' Each row is mapped by the shared ReadLookup, so the column handling
                            ' there applies to every lookup result.
                            ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using

                    ' ModelList is assigned only after every row has been read. A mapping or read
                    ' error goes to the catch block instead of returning a partial list.
                    result.ModelList = ModelList

                Catch ex As Exception
                    With result
                        .Success = False
                        .ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        .ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    End With
                End Try

            End Using

        End Using

        Return result

    End Function

    ''' <summary>
    ''' Reuses the filtered lookup with a predicate on the key column, so a row flagged deleted is
    ''' not found either.
    ''' </summary>
    Public Async Function AuditionTimeSlotLookupItemAsync(ByVal AuditionTimeSlot As Guid) As Task(Of ServerLKModelReplyContext(Of LKAuditionTimeSlotModel))
        Dim result As New ServerLKModelReplyContext(Of LKAuditionTimeSlotModel)

        Dim TableName As String = If(UseMasterDatabase, "tblAuditionTimeSlotMaster", "tblAuditionTimeSlot")

        ' The GUID is formatted into the predicate in its default text form, matching how keys are
        ' stored.
        Dim lkList = Await AuditionTimeSlotLookupAsync(String.Format(TableName & ".AuditionTimeSlot = '{0}'", AuditionTimeSlot))

        If lkList.Success Then
            ' FirstOrDefault gives Nothing when no live row matches, and the reply still reports
            ' success.
            result.Model = lkList.ModelList.FirstOrDefault
        Else
            ' The lookup's error context is passed on, so a failure here reads the same as one
            ' from the list lookup.
            result.SetError(lkList.ErrorContext, "")
        End If

        Return result

    End Function

    ''' <summary>
    ''' Returns every live slot for one audition, in the lookup's sort order. The lookup's reply is
    ''' handed back unchanged.
    ''' </summary>
    Public Async Function AuditionTimeSlotLookupByAuditionAsync(ByVal Audition As Guid) As Task(Of ServerLKModelListReplyContext(Of LKAuditionTimeSlotModel))
        Dim result As ServerLKModelListReplyContext(Of LKAuditionTimeSlotModel)

        Dim TableName As String = If(UseMasterDatabase, "tblAuditionTimeSlotMaster", "tblAuditionTimeSlot")
        result = Await AuditionTimeSlotLookupAsync(String.Format("{0}.Audition = '{1}'", TableName, Audition))

        Return result

    End Function

    ''' <summary>
    ''' Paging defaults to the first 10000 rows. Values go to the service as a query string such as
    ''' "IncludeArchive=False&amp;Offset=0&amp;Take=10000", because Boolean interpolation yields
    ''' "False" or "True".
    ''' </summary>
    Public Async Function GetAuditionTimeSlotModelListAsync(Optional ByVal IncludeArchive As Boolean = False,
                                                      Optional ByVal Offset As Integer = 0,
                                                      Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of AuditionTimeSlotModel))

        Dim Predicate As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

        ' ConfigureAwait(False) resumes without the caller's synchronisation context, so code
        ' after these awaits should not assume it runs on the UI thread.
        Dim result = Await GetModelListAsync(Of AuditionTimeSlotModel)($"AuditionTimeSlot/GetAuditionTimeSlotModelList", Predicate).ConfigureAwait(False)

        Return result

    End Function

    Public Async Function GetAuditionTimeSlotModelAsync(ByVal AuditionTimeSlot As Guid) As Task(Of ServerModelReplyContext(Of AuditionTimeSlotModel))

        ' The single-model request passes the key as a query value under the base resource name,
        ' while the list requests use named action paths.
        Dim Predicate As String = $"AuditionTimeSlot={AuditionTimeSlot}"
        Return Await GetModelAsync(Of AuditionTimeSlotModel)($"AuditionTimeSlot", Predicate).ConfigureAwait(False)

    End Function

    Public Async Function GetAuditionTimeSlotModelListByAuditionAsync(ByVal Audition As Guid) As Task(Of ServerModelListReplyContext(Of AuditionTimeSlotModel))


        'Get the models
        Dim Predicate As String = $"Audition={Audition}"

        ' The list is filtered on the service side by the audition's key.
        Dim result = Await GetModelListAsync(Of AuditionTimeSlotModel)($"AuditionTimeSlot/GetAuditionTimeSlotModelListByAudition", Predicate).ConfigureAwait(False)

        Return result

    End Function

    ''' <summary>
    ''' Sends one model to the service. It accepts the model's changes only on success, so after a
    ''' failure it still counts as changed and can be saved again.
    ''' </summary>
    Public Async Function UpdateAuditionTimeSlotModelAsync(ByVal AuditionTimeSlotModel As AuditionTimeSlotModel) As Task(Of ServerReplyContext)

        'Save the record
        Dim result = Await UpdateModelAsync(Of AuditionTimeSlotModel)($"AuditionTimeSlot", AuditionTimeSlotModel).ConfigureAwait(False)

        If result.Success Then
            AuditionTimeSlotModel.AcceptAllChanges()
        End If

        Return result

    End Function


    ''' <summary>
    ''' Sends only the models that are added, modified or deleted. An empty input list returns a
    ''' fresh reply without calling the service at all.
    ''' </summary>
    Public Async Function UpdateAuditionTimeSlotModelListAsync(ByVal AuditionTimeSlotModels As List(Of AuditionTimeSlotModel)) As Task(Of ServerReplyContext)

        'Out of the list of models only save those that have been updated
        If AuditionTimeSlotModels.Count > 0 Then

            ' Or, unlike OrElse, evaluates both checks on every model. A non-empty list with no
            ' changes still calls the service, but with an empty list.
            Dim updateModelList = AuditionTimeSlotModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList

            'Save the records
            Dim result = Await UpdateModelListAsync(Of AuditionTimeSlotModel)($"AuditionTimeSlot", updateModelList).ConfigureAwait(False)

            If result.Success Then
                ' Changes are accepted only on the models actually sent, and only after the whole
                ' save has succeeded.
                For Each m In updateModelList
                    m.AcceptAllChanges()
                Next
            End If

            Return result
        Else
            Return New ServerReplyContext
        End If

    End Function


    ''' <summary>
    ''' Fetches one page of slots changed since LastSyncDateTime through the base GetToSyncAsync
    ''' helper. The results are what UpdateAuditionTimeSlotListToSyncAsync can then write locally
    ''' with RecordInSync set.
    ''' </summary>
    Public Async Function GetAuditionTimeSlotToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, ByVal Owner As Guid, ByVal SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of AuditionTimeSlotModel))

        Return Await GetToSyncAsync(Of AuditionTimeSlotModel)("AuditionTimeSlot", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

    End Function

End Class
