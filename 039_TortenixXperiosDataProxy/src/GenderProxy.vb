' Keeps gender records in step between a remote service and a local SQLite copy. Each local method
' picks tblGender or tblGenderMaster from UseMasterDatabase, opens its own DatabaseConnection, and
' reports failures by filling a reply context's Success and ErrorContext. ValidateLocalTable
' rebuilds the local table when its recorded version is not 1 or the table is missing, so it has
' to run before the local reads and writes can find their table. Sync writes insert, update or
' delete rows inside one transaction, and lookups read only rows not marked deleted, through
' ReadLookup. The remaining methods pass requests to base-class calls against the Gender
' endpoints.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

Public Class GenderProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves APIKey, UseMasterDatabase and UseUnauthorisedAPIService at whatever the base class
    ''' starts them with.
    ''' </summary>
    Public Sub New()

    End Sub


    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True here but to False in the Boolean-only overload,
    ''' so picking an overload changes that setting when the argument is left out.
    ''' </summary>
    Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)

        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey

    End Sub

    ''' <summary>
    ''' Sets no APIKey, so the key stays at its base-class value.
    ''' </summary>
    Public Sub New(ByVal UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)

        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster

    End Sub


#Region "Standard Calls"
    ''' <summary>
    ''' ReplyObject comes back True when the local table already exists at version 1, and False when
    ''' it had to be rebuilt. On failure the reply carries Success False and the error. Example:
    ''' stored version 0 with the table present, so the table is dropped, recreated from the model's
    ''' SQL, and False is returned.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        Dim ReplyContext As New ServerObjectReplyContext(Of Boolean)
        ReplyContext.ReplyObject = True

        Dim Version As Integer = 1
        Dim TableName As String = "tblGender"

        ' The Master suffix gives tblGenderMaster. Every local method here repeats this choice, so
        ' the version check, the writes and the lookups all use the same table.
        If Me.UseMasterDatabase Then
            TableName &= "Master"
        End If

        Using DD As New DatabaseConnection()

            ' The version number is stored per table name, so the plain and Master tables are
            ' versioned separately.
            Dim vlocal As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, DD.Connection)

            If Not vlocal.Success Then
                ReplyContext = vlocal.AsServerObjectReplyContext(Of Boolean)(False)
                Return ReplyContext
            End If

            Dim vtablex As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName,
                                                                                    DD.Connection)
            ' vtablex is already a Boolean reply, so it can be returned as it is without
            ' conversion.
            If Not vtablex.Success Then
                Return vtablex

            End If


            ' A rebuild is triggered by either condition. A table missing but with a matching
            ' version is still recreated, and a version mismatch on an existing table drops it
            ' first.
            If (vlocal.ReplyObject <> Version OrElse vtablex.ReplyObject = False) Then

                ' Drop only when the table exists, so the create statements never meet a table of
                ' the same name.
                If vtablex.ReplyObject = True Then

                    Dim rcTable As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", DD.Connection)

                    If Not rcTable.Success Then
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = rcTable.ErrorContext
                        Return ReplyContext
                    End If

                End If

                ' GetCreateSQLite returns several statements, run one by one. The first one that
                ' fails stops the rebuild and returns its error.
                Dim SQL As List(Of String) = GenderModel.GetCreateSQLite(Me.UseMasterDatabase)

                For Each CreateSQL As String In SQL

                    Dim rcCreate As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(CreateSQL, DD.Connection)

                    If Not rcCreate.Success Then
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = rcCreate.ErrorContext
                        Return ReplyContext
                    End If

                Next

                ' False tells the caller the table is new, so any rows it held before are gone.
                ReplyContext.ReplyObject = False

            End If

        End Using

        Return ReplyContext

    End Function

#End Region

#Region "Asynchronous Calls"

    ''' <summary>
    ''' Maps one reader row to a lookup model. Gender is parsed from text because the writes below
    ''' store Guid.ToString. The other columns are assigned from the reader's Object values by
    ''' implicit conversion, so a NULL or a mistyped column surfaces as an exception here.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKGenderModel

        Return New LKGenderModel() With {
                         .Gender = Guid.Parse(sdr("Gender")),
                         .GenderDsc = sdr("GenderDsc"),
                         .SelfIdentify = sdr("SelfIdentify"),
                         .Pronoun = sdr("Pronoun"),
                         .Archive = sdr("Archive")
           }


    End Function

    ''' <summary>
    ''' Returns a select with no where clause. GenderLookupAsync appends its own where and order by,
    ''' so the text must stay a bare select.
    ''' </summary>
    Public Function LookupSQL() As String


        Dim TableName As String = "tblGender"

        If Me.UseMasterDatabase Then
            TableName &= "Master"
        End If

        Return "Select * from " & TableName & ""


    End Function

    ''' <summary>
    ''' Inserts or updates every model in one transaction. Commit is reached only after all rows
    ''' succeed, so a failure partway leaves the table as it was. The check, update and insert
    ''' commands are built once and reused, with their parameters cleared for each model. An empty
    ''' list writes nothing and just commits.
    ''' </summary>
    Public Async Function UpdateGenderListToSyncAsync(ByVal RecordInSync As Boolean, ByVal GenderModels As List(Of GenderModel)) As Task(Of ServerReplyContext)

        Dim ReplyContext As New ServerReplyContext()
        Dim Version As Integer = 1

        Dim TableName As String = "tblGender"

        If Me.UseMasterDatabase Then
            TableName &= "Master"
        End If

        Using DD As New DatabaseConnection

            ' Each command below is bound to this transaction. On SQLite a command on a connection
            ' with an open transaction must be enlisted in it.
            Using tsqlCheck As SqliteTransaction = DD.Connection.BeginTransaction(True)

                Dim cmdCheck As SqliteCommand
                Dim cmdUpdate As SqliteCommand
                Dim cmdInsert As SqliteCommand

                cmdCheck = New SqliteCommand("Select [Gender] from " & TableName & " where Gender = @Gender", DD.Connection, tsqlCheck)

                cmdCheck.CommandType = System.Data.CommandType.Text


                cmdUpdate = New SqliteCommand("Update " & TableName & " Set [Gender] = @Gender,[GenderDsc] = @GenderDsc,[SelfIdentify] = @SelfIdentify,[Pronoun] = @Pronoun,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [Gender]= @Gender", DD.Connection, tsqlCheck)

                cmdUpdate.CommandType = System.Data.CommandType.Text


                cmdInsert = New SqliteCommand("Insert into " & TableName & "([Gender],[GenderDsc],[SelfIdentify],[Pronoun],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@Gender,@GenderDsc,@SelfIdentify,@Pronoun,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", DD.Connection, tsqlCheck)

                cmdInsert.CommandType = System.Data.CommandType.Text


                Try

                    ' Each model costs one select to decide between update and insert, all on the
                    ' same connection and transaction.
                    For Each m As GenderModel In GenderModels

                        Dim Exists As Boolean = False

                        cmdCheck.Parameters.Clear()
                        cmdCheck.Parameters.AddWithValue("@Gender", m.Gender.ToString)

                        Try

                            Using sdr As SqliteDataReader = Await cmdCheck.ExecuteReaderAsync

                                ' Any returned row counts as existing, whatever the number of
                                ' matches.
                                While sdr.Read
                                    Exists = True
                                End While

                            End Using

                        Catch ex As Exception
                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdCheck)

                            Return ReplyContext

                        End Try

                        If Exists = True Then

                            ' The parameters are cleared so the previous model's values are not
                            ' kept beside the new ones.
                            cmdUpdate.Parameters.Clear()

                            Try

                                ' Gender is both set and matched on, so the key value written is
                                ' the same one used to find the row.
                                cmdUpdate.Parameters.AddWithValue("@Gender", m.Gender.ToString)
                                cmdUpdate.Parameters.AddWithValue("@GenderDsc", m.GenderDsc)
                                cmdUpdate.Parameters.AddWithValue("@SelfIdentify", m.SelfIdentify)
                                cmdUpdate.Parameters.AddWithValue("@Pronoun", m.Pronoun)
                                cmdUpdate.Parameters.AddWithValue("@Archive", m.Archive)

                                If RecordInSync Then 'This record is being updated during a sync process so we don't want to record the Modified time or else the record will be re-transmitted back at the next sync.
                                    cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    ' Timestamps are written as text in the form year-month-day
                                    ' hour:minute:second.milliseconds. Lookups and sync selection
                                    ' compare these strings, so the format has to stay the same on
                                    ' every write.
                                    cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else 'This record is being modified outside of the sync process if the update is a success so do not alter the LastSyncDateTime so the record is picked up at next sync
                                    cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
                                End If

                                ' The update does not touch RecordDeleted, so a row already marked
                                ' deleted stays hidden from lookups after being updated.
                                Await cmdUpdate.ExecuteNonQueryAsync

                            Catch ex As Exception
                                ReplyContext.Success = False
                                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)

                                Return ReplyContext

                            End Try

                        Else

                            Try

                                cmdInsert.Parameters.Clear()

                                cmdInsert.Parameters.AddWithValue("@Gender", m.Gender.ToString)
                                cmdInsert.Parameters.AddWithValue("@GenderDsc", m.GenderDsc)
                                cmdInsert.Parameters.AddWithValue("@SelfIdentify", m.SelfIdentify)
                                cmdInsert.Parameters.AddWithValue("@Pronoun", m.Pronoun)
                                cmdInsert.Parameters.AddWithValue("@Archive", m.Archive)

                                If RecordInSync Then 'Record is been added during a sync process so we don't want to record the Modified time or else the record will be re-transmitted back at the next sync.
                                    cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
                                End If

                                Await cmdInsert.ExecuteNonQueryAsync

                            Catch ex As Exception
                                ReplyContext.Success = False
                                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdInsert)
                                ' An insert failure returns without Commit, like the update
                                ' failure, so rows written before it are rolled back.
                                Return ReplyContext
                            End Try

                        End If

                    Next

                Catch ex As Exception
                    ' This outer handler catches anything the inner handlers do not, and records
                    ' the connection string rather than a command.
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = "Connection String : " & DD.Connection.ConnectionString
                    Return ReplyContext
                End Try

                ' Commit comes only after the loop finishes, so no row from this call is kept
                ' unless every model was written.
                tsqlCheck.Commit()

            End Using

        End Using

        Return ReplyContext

    End Function

    ''' <summary>
    ''' A delete made during sync removes the row outright. Otherwise the row is only marked
    ''' RecordDeleted = 1, which GenderLookupAsync filters out while the row stays in the table.
    ''' </summary>
    Public Async Function DeleteGenderToSyncAsync(ByVal RecordInSync As Boolean, ByVal Gender As Guid) As Task(Of ServerReplyContext)

        Dim rc As New ServerReplyContext()
        Dim Version As Integer = 1

        Dim TableName As String = "tblGender"

        If Me.UseMasterDatabase Then
            TableName &= "Master"
        End If

        Using DD As New DatabaseConnection

            Using tsqlCheck As SqliteTransaction = DD.Connection.BeginTransaction(True)

                Dim SQL As String

                If RecordInSync = True Then
                    SQL = "Delete from " & TableName & " where [Gender] = @Gender"

                    Using cmdDelete As New SqliteCommand(SQL, DD.Connection, tsqlCheck)
                        cmdDelete.CommandType = System.Data.CommandType.Text

                        Try
                            ' The key is matched as text, the same form the writes store.
                            cmdDelete.Parameters.AddWithValue("@Gender", Gender.ToString)

                            Await cmdDelete.ExecuteNonQueryAsync

                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDelete)
                        End Try

                    End Using

                Else
                    SQL = "Update " & TableName & " Set RecordDeleted = 1 where [Gender] = @Gender"

                    Using cmdUpdate As New SqliteCommand(SQL, DD.Connection, tsqlCheck)
                        cmdUpdate.CommandType = System.Data.CommandType.Text

                        Try
                            cmdUpdate.Parameters.AddWithValue("@Gender", Gender.ToString)

                            Await cmdUpdate.ExecuteNonQueryAsync

                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                        End Try

                    End Using

                End If

                tsqlCheck.Commit()

            End Using

        End Using


        Return rc

    End Function
    ''' <summary>
    ''' Same split as DeleteGenderToSyncAsync, applied to many keys in one statement and one
    ''' transaction.
    ''' </summary>
    Public Async Function DeleteGenderListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncGenderGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim rc As New ServerReplyContext()
        Dim Version As Integer = 1

        Dim TableName As String = "tblGender"

        If Me.UseMasterDatabase Then
            TableName &= "Master"
        End If

        Dim GenderList As String = ""

        ' Builds a quoted, comma-separated list. Two keys a and b give 'a','b', which is placed
        ' inside In (...). The text comes from Guid.ToString, so it holds only hex digits and
        ' hyphens.
        For Each Gender As Guid In syncGenderGuids
            If GenderList <> "" Then
                GenderList &= ","
            End If

            GenderList &= "'" & Gender.ToString & "'"
        Next


        Using DD As New DatabaseConnection

            Using tsqlCheck As SqliteTransaction = DD.Connection.BeginTransaction(True)

                Dim SQL As String

                If RecordInSync = True Then
                    SQL = "Delete from " & TableName & " where [Gender] In (" & GenderList & ")"

                    Using cmdDelete As New SqliteCommand(SQL, DD.Connection, tsqlCheck)
                        cmdDelete.CommandType = System.Data.CommandType.Text

                        Try

                            Await cmdDelete.ExecuteNonQueryAsync

                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDelete)
                        End Try

                    End Using

                Else
                    SQL = "Update " & TableName & " Set RecordDeleted = 1 where [Gender] In (" & GenderList & ")"

                    Using cmdUpdate As New SqliteCommand(SQL, DD.Connection, tsqlCheck)
                        cmdUpdate.CommandType = System.Data.CommandType.Text

                        Try

                            Await cmdUpdate.ExecuteNonQueryAsync

                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                        End Try

                    End Using

                End If

                tsqlCheck.Commit()

            End Using

        End Using


        Return rc

    End Function
    ''' <summary>
    ''' Returns rows not marked deleted, as lookup models. The optional Predicate is wrapped in
    ''' parentheses, so an OR inside it cannot get around the RecordDeleted filter. Example with
    ''' predicate P on the plain table: Select * from tblGender where (P) and
    ''' tblGender.RecordDeleted = 0 order by tblGender.GenderDsc.
    ''' </summary>
    Public Async Function GenderLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKGenderModel))

        Dim ReplyContext As New ServerLKModelListReplyContext(Of LKGenderModel)
        Dim LKGender As New List(Of LKGenderModel)

        Dim TableName As String = "tblGender"

        If Me.UseMasterDatabase Then
            TableName &= "Master"
        End If

        Dim SQL As String = ""

        ' The sort order comes from the base class. If it returns an empty string, the list is
        ' sorted by description.
        Dim OrderSQL As String = GetLookupListSortOrder()

        If OrderSQL = "" Then
            OrderSQL = "order by " & TableName & ".GenderDsc"
        End If

        SQL = Me.LookupSQL()

        If Predicate = "" Then
            ' The where clause is added here because LookupSQL returns a bare select.
            SQL &= " where " & TableName & ".RecordDeleted = 0 " & OrderSQL
        Else
            SQL &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & OrderSQL
        End If

        Using DD As New DatabaseConnection()

            Using sqlServerComm As SqliteCommand = New SqliteCommand(SQL, DD.Connection)

                Try

                    sqlServerComm.CommandType = CommandType.Text

                    Using sdr As SqliteDataReader = Await sqlServerComm.ExecuteReaderAsync()

                        While sdr.Read()

                            LKGender.Add(GenderProxy.ReadLookup(sdr))

                        End While

                    End Using

                    ReplyContext.ModelList = LKGender

                    ' A successful read returns inside the Try. Control only reaches the final
                    ' Return after an exception, with Success set to False.
                    Return ReplyContext

                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlServerComm)

                End Try

            End Using

        End Using

        Return ReplyContext

    End Function
    ''' <summary>
    ''' Reuses GenderLookupAsync with a key predicate, so an unknown or soft-deleted key gives a
    ''' successful reply whose Model is Nothing.
    ''' </summary>
    Public Async Function GenderLookupItemAsync(ByVal Gender As Guid) As Task(Of ServerLKModelReplyContext(Of LKGenderModel))

        Dim ReplyContext As New ServerLKModelReplyContext(Of LKGenderModel)()

        ' The same table names the If blocks elsewhere build, written inline.
        Dim TableName As String = If(Me.UseMasterDatabase, "tblGenderMaster", "tblGender")

        ' String.Format prints the Guid in its default hyphenated form, which matches the
        ' Guid.ToString text stored by the writes.
        Dim rc As ServerLKModelListReplyContext(Of LKGenderModel) = Await Me.GenderLookupAsync(String.Format(TableName & ".Gender = '{0}'", Gender))

        If rc.Success = True Then

            ReplyContext.Model = rc.ModelList.FirstOrDefault

        Else

            ReplyContext.SetError(rc.ErrorContext, "")

        End If

        Return ReplyContext

    End Function
    ''' <summary>
    ''' Sends paging and the archive flag as query text. With the defaults it sends
    ''' IncludeArchive=False&amp;Offset=0&amp;Take=10000, because a Boolean formats as True or
    ''' False.
    ''' </summary>
    Public Async Function GetGenderModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of GenderModel))

        Dim Params As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)

        Return Await Me.GetModelListAsync(Of GenderModel)("Gender/GetGenderModelList", Params).ConfigureAwait(False)

    End Function

    Public Async Function GetGenderModelAsync(ByVal Gender As Guid) As Task(Of ServerModelReplyContext(Of GenderModel))

        Dim Params As String = String.Format("Gender={0}", Gender)

        ' Only the key is sent. The endpoint path is the bare Gender route.
        Return Await Me.GetModelAsync(Of GenderModel)("Gender", Params).ConfigureAwait(False)

    End Function

    Public Async Function UpdateGenderModelAsync(ByVal GenderModel As GenderModel) As Task(Of ServerReplyContext)

        Dim rc As ServerReplyContext = Await Me.UpdateModelAsync(Of GenderModel)("Gender", GenderModel).ConfigureAwait(False)


        ' Changes are accepted only after the server confirms, so a failed save keeps the model
        ' marked as changed and it can be sent again.
        If rc.Success = True Then
            GenderModel.AcceptAllChanges()
        End If

        Return rc

    End Function

    ''' <summary>
    ''' Sends only added, modified or deleted models and accepts their changes on success. A list
    ''' with items but no changes still calls the server, with an empty list. An empty input list
    ''' returns a new reply without any call.
    ''' </summary>
    Public Async Function UpdateGenderModelListAsync(ByVal GenderModels As List(Of GenderModel)) As Task(Of ServerReplyContext)

        If GenderModels.Count > 0 Then  'there must be at least one record to update

            Dim GenderModelsChanged As List(Of GenderModel) = (From m As GenderModel In GenderModels Where m.IsAddedOrModified = True Or m.IsDeleted()).ToList

            Dim rc As ServerReplyContext = Await Me.UpdateModelListAsync(Of GenderModel)("Gender", GenderModelsChanged).ConfigureAwait(False)

            If rc.Success = True Then

                For Each m In GenderModelsChanged
                    m.AcceptAllChanges()
                Next

            End If

            Return rc

        Else

            Return New ServerReplyContext

        End If

    End Function

    ''' <summary>
    ''' All filtering by time, paging, customer, owner and split mode happens in the base call. This
    ''' method only names the Gender endpoint.
    ''' </summary>
    Public Async Function GetGenderToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, ByVal Owner As Guid, ByVal SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of GenderModel))

        Return Await Me.GetToSyncAsync(Of GenderModel)("Gender", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

    End Function

    Public Async Function UpdateGenderToSyncAsync(ByVal RecordInSync As Boolean, ByVal GenderModel As GenderModel) As Task(Of ServerReplyContext)

        ' Wrapping one model in a list gives it the same insert-or-update logic and the same
        ' transaction handling as a batch.
        Dim rc As ServerReplyContext = Await Me.UpdateGenderListToSyncAsync(RecordInSync, New List(Of GenderModel) From {GenderModel})

        Return rc

    End Function

#End Region

End Class
