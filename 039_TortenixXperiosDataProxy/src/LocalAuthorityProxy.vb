' Keeps local-authority records in a local SQLite table and exchanges them with a remote service
' through base-class helpers. UseMasterDatabase picks the table, tblLocalAuthority or
' tblLocalAuthorityMaster, and every local method repeats that choice. ValidateLocalTable makes
' sure the table exists at the expected schema version, and the local reads and writes depend on
' that. The sync methods upsert or delete rows inside a transaction and stamp them according to
' RecordInSync. The lookups return only rows whose RecordDeleted is 0, mapped through ReadLookup.
' The remote methods pass an endpoint name and query-string parameters to the base class and
' accept model changes only when the call succeeds.
Imports Microsoft
Imports Microsoft.Data
Imports Microsoft.Data.Sqlite

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class LocalAuthorityProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Sets nothing, so UseMasterDatabase, UseUnauthorisedAPIService and APIKey keep whatever the
    ''' base class gives them.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True here but to False in the overload below, so
    ''' leaving it out gives different behaviour depending on the overload called.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets no APIKey, so only the local-table methods or unauthorised service calls have what they
    ''' need.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' Returns ReplyObject True when the table already exists at the current version, and False
    ''' when it had to be built or rebuilt. For example, a stored version of 0 with the table
    ''' present gives drop, create, then False. Success is cleared on any failure.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim lsr As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        Dim TableName As String = "tblLocalAuthority"
        If UseMasterDatabase = True Then TableName &= "Master"

        Using dbc As New DatabaseConnection
            ' The schema version this code expects. Any stored version that differs, higher or
            ' lower, triggers a rebuild.
            Dim VersionNo As Integer = 1

            ' If the version cannot be read, the failure is returned with ReplyObject False
            ' instead of carrying on against an unknown schema.
            Dim Response = LocalDatabase.GetLocalObjectVersionNo(TableName, dbc.Connection)
            If Response.Success = False Then
                lsr = Response.AsServerObjectReplyContext(Of Boolean)(False)
                Return lsr
            End If

            Dim tbExists = LocalDatabase.TableExists(TableName, dbc.Connection)
            ' A failed existence check returns that reply itself, so its ReplyObject comes from
            ' TableExists, not from this method's own result.
            If tbExists.Success = False Then Return tbExists

            ' Rebuilds when either the version differs or the table is missing. A missing table
            ' with a matching version still gets created.
            If Response.ReplyObject <> VersionNo OrElse tbExists.ReplyObject = False Then
                ' Drops only a table that exists, because a plain DROP TABLE on an absent table
                ' fails in SQLite.
                If tbExists.ReplyObject = True Then
                    Dim rspRemoveTable = LocalDatabase.ExecuteLocalSQL($"Drop table {TableName}", dbc.Connection)
                    If rspRemoveTable.Success = False Then
                        lsr.Success = False
                        lsr.ErrorContext = rspRemoveTable.ErrorContext
                        Return lsr
                    End If
                End If

                ' The model supplies the create statements for the chosen table. They run one by
                ' one outside any transaction, and the first failure stops the loop.
                Dim CreateSQLite As List(Of String) = LocalAuthorityModel.GetCreateSQLite(UseMasterDatabase)

                For Each iLine As String In CreateSQLite
                    Dim rspCreateTable = LocalDatabase.ExecuteLocalSQL(iLine, dbc.Connection)
                    If rspCreateTable.Success = False Then
                        lsr.Success = False
                        lsr.ErrorContext = rspCreateTable.ErrorContext
                        Return lsr
                    End If
                Next
                ' False tells the caller that the table was rebuilt rather than already current.
                lsr.ReplyObject = False
            End If

        End Using

        Return lsr

    End Function

    ''' <summary>
    ''' Maps the reader's current row by column name. LocalAuthority is stored as guid text and
    ''' parsed back. A NULL in any of these columns makes the CStr or CBool conversion throw.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKLocalAuthorityModel

        Return New LKLocalAuthorityModel With {.LocalAuthority = Guid.Parse(CStr(sdr("LocalAuthority"))), .LocalAuthorityDsc = CStr(sdr("LocalAuthorityDsc")), .LocalAuthorityNo = CStr(sdr("LocalAuthorityNo")), .Archive = CBool(sdr("Archive"))}

    End Function

    ''' <summary>
    ''' Returns a bare SELECT with no WHERE or ORDER BY, so callers must append both.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim TableName As String = "tblLocalAuthority"
        If UseMasterDatabase = True Then TableName &= "Master"
        Return $"Select * from {TableName}"
    End Function

    ''' <summary>
    ''' Upserts each model: it checks whether the key exists, then updates or inserts, all in one
    ''' transaction. The first error returns straight away, and disposing the uncommitted
    ''' transaction undoes earlier rows. With RecordInSync True, ModifiedDateTime is cleared and
    ''' LastSyncDateTime is set to now, marking the row as matching the server. With False,
    ''' ModifiedDateTime is set to now and the model's own LastSyncDateTime is kept.
    ''' </summary>
    Public Async Function UpdateLocalAuthorityListToSyncAsync(ByVal RecordInSync As Boolean, ByVal LocalAuthorityModels As List(Of LocalAuthorityModel)) As Task(Of ServerReplyContext)
        Dim lsr As New ServerReplyContext()

        Dim TableName As String = "tblLocalAuthority"
        If Me.UseMasterDatabase = True Then TableName &= "Master"

        Using dbc As New DatabaseConnection
            ' The True argument requests a deferred SQLite transaction, so locks are taken on
            ' first access rather than at BEGIN.
            Using trn As Microsoft.Data.Sqlite.SqliteTransaction = dbc.Connection.BeginTransaction(True)
                ' The three commands are built once and reused for every model, which is why each
                ' use clears its parameters first.
                Dim cmdCheck As SqliteCommand = New SqliteCommand($"Select [LocalAuthority] from {TableName} where LocalAuthority = @LocalAuthority", dbc.Connection, trn)
                cmdCheck.CommandType = CommandType.Text
                ' The key is also written back to itself in SET, so the statement changes no row
                ' identity.
                Dim cmdUpdate As SqliteCommand = New SqliteCommand($"Update {TableName} Set [LocalAuthority] = @LocalAuthority,[LocalAuthorityDsc] = @LocalAuthorityDsc,[LocalAuthorityNo] = @LocalAuthorityNo,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [LocalAuthority]= @LocalAuthority", dbc.Connection, trn)
                cmdUpdate.CommandType = CommandType.Text
                ' New rows always start with RecordDeleted 0, so they appear in the lookups.
                Dim cmdAdd As SqliteCommand = New SqliteCommand($"Insert into {TableName}([LocalAuthority],[LocalAuthorityDsc],[LocalAuthorityNo],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@LocalAuthority,@LocalAuthorityDsc,@LocalAuthorityNo,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", dbc.Connection, trn)
                cmdAdd.CommandType = CommandType.Text
                Try
                    For Each iModel In LocalAuthorityModels
                        ' Reset for each model so one model's match cannot carry over to the next.
                        Dim exists = False

                        cmdCheck.Parameters.Clear()
                        ' The key is bound as Guid.ToString text, the same form used by every
                        ' insert, update and delete here, so matches compare equal strings.
                        cmdCheck.Parameters.AddWithValue("@LocalAuthority", iModel.LocalAuthority.ToString)
                        Try
                            Using sdr As SqliteDataReader = Await cmdCheck.ExecuteReaderAsync
                                ' Drains the reader; any returned row means the key is present.
                                Do While sdr.Read
                                    exists = True
                                Loop
                            End Using
                        Catch ex As Exception
                            lsr.Success = False
                            lsr.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                            lsr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdCheck)
                            Return lsr
                        End Try
                        If exists = True Then
                            cmdUpdate.Parameters.Clear()
                            Try
                                cmdUpdate.Parameters.AddWithValue("@LocalAuthority", iModel.LocalAuthority.ToString)
                                cmdUpdate.Parameters.AddWithValue("@LocalAuthorityDsc", iModel.LocalAuthorityDsc)
                                cmdUpdate.Parameters.AddWithValue("@LocalAuthorityNo", iModel.LocalAuthorityNo)
                                cmdUpdate.Parameters.AddWithValue("@Archive", iModel.Archive)
                                If RecordInSync = True Then
                                    cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    ' Local time is stored as text with millisecond precision; a
                                    ' time of 14:05:07 becomes "14:05:07.000" after the date part.
                                    cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    ' Keeps the model's last sync time so the row still shows when
                                    ' it last matched the server while ModifiedDateTime marks the
                                    ' local change.
                                    cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", iModel.LastSyncDateTime))
                                End If
                                Await cmdUpdate.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                lsr.Success = False
                                lsr.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                                lsr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                                Return lsr
                            End Try
                        Else
                            Try
                                cmdAdd.Parameters.Clear()
                                cmdAdd.Parameters.AddWithValue("@LocalAuthority", iModel.LocalAuthority.ToString)
                                cmdAdd.Parameters.AddWithValue("@LocalAuthorityDsc", iModel.LocalAuthorityDsc)
                                cmdAdd.Parameters.AddWithValue("@LocalAuthorityNo", iModel.LocalAuthorityNo)
                                cmdAdd.Parameters.AddWithValue("@Archive", iModel.Archive)
                                If RecordInSync = True Then
                                    cmdAdd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    cmdAdd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    cmdAdd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    cmdAdd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", iModel.LastSyncDateTime))
                                End If
                                Await cmdAdd.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                lsr.Success = False
                                lsr.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                                lsr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdAdd)
                                Return lsr
                            End Try

                        End If

                    Next
                Catch ex As Exception
                    lsr.Success = False
                    ' Catches errors outside the per-command handlers, such as a Nothing list at
                    ' the For Each. It records the connection string instead of a command dump.
                    lsr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    lsr.ErrorContext.AdditionalInformation = "Connection String : " & dbc.Connection.ConnectionString
                    Return lsr
                End Try
                ' The early returns above leave the transaction uncommitted, so disposing it rolls
                ' back the whole batch.
                trn.Commit()
            End Using
        End Using
        ' Reached only after Commit, returning the reply untouched by any error branch.
        Return lsr

    End Function

    ''' <summary>
    ''' With RecordInSync True the row is removed outright. Otherwise it is kept with RecordDeleted
    ''' = 1, which hides it from the lookups because they filter on RecordDeleted = 0.
    ''' </summary>
    Public Async Function DeleteLocalAuthorityToSyncAsync(ByVal RecordInSync As Boolean, ByVal LocalAuthority As System.Guid) As Task(Of ServerReplyContext)
        Dim lsr As New Tortenix.Xperios.Core.ServerReplyContext

        Dim TableName As String = "tblLocalAuthority"
        If Me.UseMasterDatabase = True Then TableName &= "Master"

        Using dbc As New DatabaseConnection
            Using trn As Microsoft.Data.Sqlite.SqliteTransaction = dbc.Connection.BeginTransaction(True)
                If RecordInSync = True Then
                    Using cmd As New SqliteCommand($"Delete from {TableName} where [LocalAuthority] = @LocalAuthority", dbc.Connection, trn)
                        cmd.CommandType = CommandType.Text
                        Try
                            ' Binds the key in the same ToString text form the rows were written
                            ' with.
                            cmd.Parameters.AddWithValue("@LocalAuthority", LocalAuthority.ToString)

                            Await cmd.ExecuteNonQueryAsync

                        Catch ex As Exception
                            lsr.Success = False
                            lsr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            lsr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using

                Else

                    Using cmd As New SqliteCommand($"Update {TableName} Set RecordDeleted = 1 where [LocalAuthority] = @LocalAuthority", dbc.Connection, trn)
                        cmd.CommandType = CommandType.Text
                        Try
                            cmd.Parameters.AddWithValue("@LocalAuthority", LocalAuthority.ToString)

                            Await cmd.ExecuteNonQueryAsync

                        Catch ex As Exception
                            lsr.Success = False
                            lsr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            lsr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                End If

                ' Commits the single statement run in either branch above.
                trn.Commit()
            End Using
        End Using

        Return lsr

    End Function

    ''' <summary>
    ''' Same hard or soft delete as the single-key method, but for many keys in one statement
    ''' through an IN list.
    ''' </summary>
    Public Async Function DeleteLocalAuthorityListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncLocalAuthorityGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim lsr As New Tortenix.Xperios.Core.ServerReplyContext

        Dim TableName As String = "tblLocalAuthority"
        If Me.UseMasterDatabase = True Then TableName &= "Master"

        Dim pks As String = ""

        ' Builds a quoted, comma-separated key list; two guids g1 and g2 give 'g1','g2'.
        ' Guid.ToString yields the same text the rows were stored with.
        For Each rcd In syncLocalAuthorityGuids
            If pks <> "" Then pks &= ","
            pks &= "'" & rcd.ToString & "'"
        Next
        Using dbc As New DatabaseConnection
            Using trn As Microsoft.Data.Sqlite.SqliteTransaction = dbc.Connection.BeginTransaction(True)
                If RecordInSync = True Then
                    ' The keys are embedded in the SQL text rather than bound, so the IN list
                    ' length follows the input.
                    Using cmd As New SqliteCommand($"Delete from {TableName} where [LocalAuthority] In ({pks})", dbc.Connection, trn)
                        cmd.CommandType = CommandType.Text
                        Try
                            Await cmd.ExecuteNonQueryAsync

                        Catch ex As Exception
                            lsr.Success = False
                            lsr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            lsr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                Else
                    Using cmd As New SqliteCommand($"Update {TableName} Set RecordDeleted = 1 where [LocalAuthority] In ({pks})", dbc.Connection, trn)
                        cmd.CommandType = CommandType.Text
                        Try
                            Await cmd.ExecuteNonQueryAsync

                        Catch ex As Exception
                            lsr.Success = False
                            lsr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            lsr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                End If

                trn.Commit()
            End Using
        End Using
        Return lsr

    End Function

    ''' <summary>
    ''' Builds "Select * from table where [(Predicate) and] table.RecordDeleted = 0 order by ..."
    ''' and reads each row through ReadLookup. Predicate is raw SQL text; the parentheses keep a
    ''' predicate such as "A or B" from bypassing the RecordDeleted filter.
    ''' </summary>
    Public Async Function LocalAuthorityLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKLocalAuthorityModel))
        Dim lklm As New ServerLKModelListReplyContext(Of LKLocalAuthorityModel)

        Dim lkl As New List(Of LKLocalAuthorityModel)

        Dim SQL As String = ""

        Dim TableName As String = "tblLocalAuthority"
        If Me.UseMasterDatabase = True Then TableName &= "Master"

        ' The base class may supply a full "order by" clause, appended as is. When it gives none,
        ' rows are sorted by description.
        Dim OrderBy As String = Me.GetLookupListSortOrder

        If OrderBy = "" Then OrderBy = "order by " & TableName & ".LocalAuthorityDsc"

        SQL = Me.LookupSQL()
        If Predicate = "" Then
            ' A space must separate the filter from OrderBy, which starts with "order by" rather
            ' than a space.
            SQL &= " where " & TableName & ".RecordDeleted = 0 " & OrderBy
        Else
            SQL &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & OrderBy
        End If

        Using dbc As New DatabaseConnection

            Using Cmd As New SqliteCommand(SQL, dbc.Connection)
                Try
                    Cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await Cmd.ExecuteReaderAsync
                        Do While sdr.Read()
                            lkl.Add(ReadLookup(sdr))
                        Loop
                    End Using

                    ' Set only when the read completes; after an error ModelList is left as the
                    ' reply created it.
                    lklm.ModelList = lkl

                Catch ex As Exception
                    lklm.Success = False
                    lklm.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    lklm.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd)
                End Try
            End Using
        End Using

        Return lklm

    End Function

    ''' <summary>
    ''' Reuses the list lookup with a predicate on the qualified key column, so deleted rows are
    ''' excluded here too. Returns the first match, Nothing when there is none, or the list call's
    ''' error.
    ''' </summary>
    Public Async Function LocalAuthorityLookupItemAsync(LocalAuthority As Guid) As Task(Of ServerLKModelReplyContext(Of LKLocalAuthorityModel))

        Dim lrmc As New ServerLKModelReplyContext(Of LKLocalAuthorityModel)

        Dim x As String = If(UseMasterDatabase = True, "tblLocalAuthorityMaster", "tblLocalAuthority")

        ' String.Format writes the guid in its default hyphenated form, the same text the sync
        ' methods store.
        Dim lklm As ServerLKModelListReplyContext(Of LKLocalAuthorityModel) = Await Me.LocalAuthorityLookupAsync(String.Format(x & ".LocalAuthority = '{0}'", LocalAuthority))

        If lklm.Success = True Then

            lrmc.Model = lklm.ModelList.FirstOrDefault
        Else
            lrmc.SetError(lklm.ErrorContext, "")

        End If

        Return lrmc

    End Function

        ''' <summary>
        ''' Parameters form a query string. The defaults give
        ''' "IncludeArchive=False&amp;Offset=0&amp;Take=10000", since a Boolean formats as True or
        ''' False.
        ''' </summary>
        Public Async Function GetLocalAuthorityModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of LocalAuthorityModel))

        Dim Parameters As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)

        Return Await Me.GetModelListAsync(Of LocalAuthorityModel)("LocalAuthority/GetLocalAuthorityModelList", Parameters).ConfigureAwait(False)

        End Function

        ''' <summary>
        ''' Fetches one model from the "LocalAuthority" endpoint with the key passed as a query
        ''' parameter.
        ''' </summary>
        Public Async Function GetLocalAuthorityModelAsync(LocalAuthority As Guid) As Task(Of ServerModelReplyContext(Of LocalAuthorityModel))

        Dim Parameters As String = String.Format("LocalAuthority={0}", LocalAuthority)

        Return Await Me.GetModelAsync(Of LocalAuthorityModel)("LocalAuthority", Parameters).ConfigureAwait(False)

        End Function

        ''' <summary>
        ''' Accepts changes only on success, so after a failed save the model still carries its
        ''' pending changes and can be sent again.
        ''' </summary>
        Public Async Function UpdateLocalAuthorityModelAsync(LocalAuthorityModel As LocalAuthorityModel) As Task(Of ServerReplyContext)

        Dim lsr = Await Me.UpdateModelAsync(Of LocalAuthorityModel)("LocalAuthority", LocalAuthorityModel).ConfigureAwait(False)

        If lsr.Success = True Then LocalAuthorityModel.AcceptAllChanges

        Return lsr

    End Function

        Public Async Function UpdateLocalAuthorityModelListAsync(LocalAuthorityModels As List(Of LocalAuthorityModel)) As Task(Of ServerReplyContext)

        ' An empty list returns a fresh reply without calling the server.
        If LocalAuthorityModels.Count <= 0 Then
            Dim emptyReply As New ServerReplyContext()
            Return emptyReply
        End If

        ' Only added, modified or deleted models are sent; unchanged ones are skipped and keep
        ' their state.
        Dim lmodels = (From m In LocalAuthorityModels Where m.IsAddedOrModified Or m.IsDeleted).ToList

        Dim lsr = Await Me.UpdateModelListAsync(Of LocalAuthorityModel)("LocalAuthority", lmodels).ConfigureAwait(False)

        If lsr.Success = True Then

            ' Accepts changes only on the models that were actually sent.
            For Each iModel In lmodels
                iModel.AcceptAllChanges
            Next

        End If

        Return lsr

    End Function

        ''' <summary>
        ''' Passes the sync window, paging and ownership filters straight to the base class for the
        ''' "LocalAuthority" endpoint.
        ''' </summary>
        Public Async Function GetLocalAuthorityToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of LocalAuthorityModel))

        Return Await Me.GetToSyncAsync(Of LocalAuthorityModel)("LocalAuthority", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

        End Function

        ''' <summary>
        ''' Wraps the single model in a list so it goes through the same transactional upsert and
        ''' timestamp rules as a batch.
        ''' </summary>
        Public Async Function UpdateLocalAuthorityToSyncAsync(RecordInSync As Boolean, LocalAuthorityModel As LocalAuthorityModel) As Task(Of ServerReplyContext)

        Return Await Me.UpdateLocalAuthorityListToSyncAsync(RecordInSync, New List(Of LocalAuthorityModel) From {LocalAuthorityModel})

    End Function

End Class
