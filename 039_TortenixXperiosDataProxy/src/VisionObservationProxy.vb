' Keeps a local SQLite table of vision observation records in step with a remote service, and
' passes model reads and writes to that service through the inherited proxy helpers. Every
' local-table method builds the table name the same way, adding "Master" when UseMasterDatabase is
' set, so a constructor must fix that flag before any call. ValidateLocalTable should run before
' the sync writers, since it drops and recreates the table when the stored version differs from 1
' or the table is missing. Each sync writer and deleter opens its own connection and transaction.
' Lookups append filters to the select from LookupSQL and map rows with ReadLookup.
Imports System.Reflection
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class VisionObservationProxy
    Inherits TortenixBaseProxy

#Region "Constructors and Destructors"

    ''' <summary>
    ''' Sets no flags itself, so UseMasterDatabase, UseUnauthorisedAPIService and APIKey keep
    ''' whatever the base constructor leaves.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The parameterless base constructor runs implicitly before these assignments.
    ''' UseUnauthorisedAPIService defaults to True here but to False in the overload below.
    ''' </summary>
    Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Overload without a key; APIKey is left as the base class sets it.
    ''' </summary>
    Public Sub New(ByVal UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

#End Region

#Region "Local DB"

    ''' <summary>
    ''' ReplyObject stays True only when the table already existed at the expected version and was
    ''' left alone. It becomes False when the table was created or rebuilt. On any failure Success
    ''' is False and the method returns at once.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        Dim voReply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        Dim sOracleTableName As String = "tblVisionObservation"

        If UseMasterDatabase Then sOracleTableName = sOracleTableName & "Master"

        Using oConn = New DatabaseConnection

            ' Schema version this code expects. Raising it makes the next validation drop and
            ' rebuild every existing local table, and the rows in them are lost.
            Dim iCurrentVersionNo As Integer = 1

            ' The version is checked before the table's existence. A lookup failure is turned into
            ' a Boolean reply whose ReplyObject is False.
            Dim roReply As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(sOracleTableName, oConn.Connection)
            If Not roReply.Success Then
                voReply = roReply.AsServerObjectReplyContext(False)
                Return voReply
            End If

            Dim robReply As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(sOracleTableName, oConn.Connection)
            If Not robReply.Success Then Return robReply

            ' Worked cases: stored version 0 with the table present drops and recreates it.
            ' Version 1 with the table missing only creates it. Version 1 with the table present
            ' does nothing, and ReplyObject stays True.
            If roReply.ReplyObject <> iCurrentVersionNo OrElse Not robReply.ReplyObject Then
                ' The table is dropped only when it exists, so a missing table does not make the
                ' drop statement fail.
                If robReply.ReplyObject Then
                    Dim sReply = LocalDatabase.ExecuteLocalSQL("Drop table " & sOracleTableName & "", oConn.Connection)
                    If Not sReply.Success Then
                        voReply.Success = False
                        voReply.ErrorContext = sReply.ErrorContext
                        Return voReply
                    End If
                End If
                ' The create statements run in list order. The first one that fails stops the loop
                ' and returns its error context.
                Dim asCreateTable As List(Of String) = VisionObservationModel.GetCreateSQLite(UseMasterDatabase)
                For Each sSql As String In asCreateTable
                    Dim createReply = LocalDatabase.ExecuteLocalSQL(sSql, oConn.Connection)
                    If Not createReply.Success Then
                        voReply.Success = False
                        voReply.ErrorContext = createReply.ErrorContext
                        Return voReply
                    End If
                Next
                ' Tells the caller the table was just built rather than found intact.
                voReply.ReplyObject = False
            End If
        End Using

        Return voReply

    End Function

    ''' <summary>
    ''' Maps the reader's current row. VisionObservation must hold GUID text, or Guid.Parse throws.
    ''' A NULL in any of the three columns makes its CType throw. Callers run this inside their own
    ''' try block, so such errors come back as a failed reply.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKVisionObservationModel

        Dim vo As New LKVisionObservationModel With {.VisionObservation = Guid.Parse(CType(sdr("VisionObservation"), String)),
                                         .VisionObservationDsc = CType(sdr("VisionObservationDsc"), String),
                                         .Archive = CType(sdr("Archive"), Boolean)}

        Return vo

    End Function

    ''' <summary>
    ''' Returns the select with no where clause. Callers append their own where and order by text,
    ''' so nothing else may be added here.
    ''' </summary>
    Public Function LookupSQL() As String

        Dim sOracleTableName As String = "tblVisionObservation"

        If UseMasterDatabase Then sOracleTableName = sOracleTableName & "Master"

        Return String.Concat("Select * from ", sOracleTableName, "")

    End Function

    ''' <summary>
    ''' Upserts each model into the local table inside one transaction. When RecordInSync is True,
    ''' ModifiedDateTime is cleared and LastSyncDateTime is stamped now. When it is False,
    ''' ModifiedDateTime is stamped now and the model's own LastSyncDateTime is kept. Any failure
    ''' returns before the commit, so a batch is written in full or not at all.
    ''' </summary>
    Public Async Function UpdateVisionObservationListToSyncAsync(ByVal RecordInSync As Boolean, ByVal VisionObservationModels As List(Of VisionObservationModel)) As Task(Of ServerReplyContext)

        Dim voReply As New ServerReplyContext

        Dim sOracleTableName As String = "tblVisionObservation"

        If UseMasterDatabase Then sOracleTableName = sOracleTableName & "Master"

        Using oConn As New DatabaseConnection

            ' In Microsoft.Data.Sqlite, True asks for a deferred transaction, which takes the
            ' write lock only at the first write.
            Using oTran As SqliteTransaction = oConn.Connection.BeginTransaction(True)

                Dim insertCommand As SqliteCommand
                Dim editCommand As SqliteCommand
                Dim updateCommand As SqliteCommand

                ' The probe, update and insert commands are built once and reused for every model.
                ' Their parameters are cleared before each use so values do not build up.
                editCommand = New SqliteCommand(String.Concat("Select [VisionObservation] from ",
                                                              sOracleTableName, " where VisionObservation = @VisionObservation"), oConn.Connection, oTran)
                editCommand.CommandType = CommandType.Text

                updateCommand = New SqliteCommand(String.Concat("Update ", sOracleTableName,
                                     " Set [VisionObservation] = @VisionObservation,[VisionObservationDsc] = @VisionObservationDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [VisionObservation]= @VisionObservation"), oConn.Connection, oTran)
                updateCommand.CommandType = CommandType.Text

                ' New rows start with RecordDeleted = 0 so the lookups, which filter on that
                ' column, can see them. The update statement does not touch RecordDeleted, so a
                ' soft-deleted row stays hidden after an update.
                insertCommand = New SqliteCommand(String.Concat("Insert into ",
                            sOracleTableName, "([VisionObservation],[VisionObservationDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@VisionObservation,@VisionObservationDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)"), oConn.Connection, oTran)
                insertCommand.CommandType = CommandType.Text

                Try

                    Dim bRecordExists As Boolean

                    For Each Model In VisionObservationModels

                        bRecordExists = False
                        editCommand.Parameters.Clear()
                        ' Keys are stored and compared as GUID text in the default hyphenated
                        ' format. VisionObservationLookupItemAsync and the delete methods format
                        ' keys the same way, so they match these rows.
                        editCommand.Parameters.AddWithValue("@VisionObservation", Model.VisionObservation.ToString)
                        Try
                            Using dr = Await editCommand.ExecuteReaderAsync
                                ' Any returned row marks the record as existing. The rows are read
                                ' only to reach the end of the reader.
                                Do While dr.Read
                                    bRecordExists = True
                                Loop
                            End Using
                        Catch ex As Exception
                            voReply.Success = False
                            voReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            voReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(editCommand)
                            Return voReply
                        End Try

                        If bRecordExists Then
                            updateCommand.Parameters.Clear()
                            Try
                                updateCommand.Parameters.AddWithValue("@VisionObservation", Model.VisionObservation.ToString)
                                updateCommand.Parameters.AddWithValue("@VisionObservationDsc", Model.VisionObservationDsc)
                                updateCommand.Parameters.AddWithValue("@Archive", Model.Archive)
                                ' Timestamps are written as text in the form year-month-day
                                ' hour:minute:second.millisecond, using local time from Date.Now.
                                If RecordInSync Then
                                    updateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    updateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    updateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    updateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Model.LastSyncDateTime))
                                End If
                                ' The update's WHERE also matches on VisionObservation, so setting
                                ' that column to the same value leaves the key unchanged.
                                Await updateCommand.ExecuteNonQueryAsync
                            Catch ex As Exception
                                voReply.Success = False
                                voReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                voReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCommand)
                                Return voReply
                            End Try
                        Else
                            Try
                                insertCommand.Parameters.Clear()
                                insertCommand.Parameters.AddWithValue("@VisionObservation", Model.VisionObservation.ToString)
                                insertCommand.Parameters.AddWithValue("@VisionObservationDsc", Model.VisionObservationDsc)
                                insertCommand.Parameters.AddWithValue("@Archive", Model.Archive)
                                If RecordInSync Then
                                    insertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    insertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    insertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    insertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Model.LastSyncDateTime))
                                End If
                                Await insertCommand.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                voReply.Success = False
                                voReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                voReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertCommand)
                                ' Returning before the commit rolls back the rows written earlier in this batch.
                                Return voReply
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    ' Handles failures outside the per-command handlers, such as enumerating the
                    ' model list. It reports the connection string instead of a command.
                    voReply.Success = False
                    voReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    voReply.ErrorContext.AdditionalInformation = "Connection String : " & oConn.Connection.ConnectionString
                    Return voReply
                Finally
                    ' Disposes all three commands on every path, including early returns, before
                    ' the transaction's Using block ends.
                    editCommand.Dispose()
                    updateCommand.Dispose()
                    insertCommand.Dispose()
                End Try
                ' Runs only after normal completion; the failure paths return before it.
                oTran.Commit()

            End Using

        End Using

        Return voReply

    End Function

    ''' <summary>
    ''' When RecordInSync is True, the row is physically deleted. Otherwise RecordDeleted is set to
    ''' 1, so the row stays in the table but drops out of lookups, which filter on RecordDeleted =
    ''' 0. The key is passed as a parameter in the same text format the writers use.
    ''' </summary>
    Public Async Function DeleteVisionObservationToSyncAsync(ByVal RecordInSync As Boolean, ByVal VisionObservation As Guid) As Task(Of ServerReplyContext)

        Dim voReply As New ServerReplyContext

        Dim sOracleTableName As String = "tblVisionObservation"

        If UseMasterDatabase Then sOracleTableName = sOracleTableName & "Master"

        Using oConn As New DatabaseConnection

            Using oTran As SqliteTransaction = oConn.Connection.BeginTransaction(True)

                If RecordInSync Then
                    Dim deleteCommand As New SqliteCommand(String.Concat("Delete from ", sOracleTableName, " where [VisionObservation] = @VisionObservation"), oConn.Connection, oTran)

                    Using deleteCommand
                        deleteCommand.CommandType = CommandType.Text
                        Try
                            deleteCommand.Parameters.AddWithValue("@VisionObservation", VisionObservation.ToString)
                            Await deleteCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            voReply.Success = False
                            voReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            voReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCommand)
                        End Try
                    End Using
                Else
                    Dim updateCommand As New SqliteCommand(String.Concat("Update ", sOracleTableName,
                                         " Set RecordDeleted = 1 where [VisionObservation] = @VisionObservation"), oConn.Connection, oTran)
                    Using updateCommand
                        updateCommand.CommandType = CommandType.Text
                        Try
                            updateCommand.Parameters.AddWithValue("@VisionObservation", VisionObservation.ToString)
                            Await updateCommand.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            voReply.Success = False
                            voReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            voReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCommand)
                        End Try
                    End Using
                End If
                oTran.Commit()
            End Using

        End Using

        Return voReply

    End Function

    ''' <summary>
    ''' Same choice between a hard delete and a soft delete as the single-key version, applied to
    ''' many keys in one statement and one transaction.
    ''' </summary>
    Public Async Function DeleteVisionObservationListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncVisionObservationGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim voReply As New ServerReplyContext

        Dim sOracleTableName As String = "tblVisionObservation"

        If UseMasterDatabase Then sOracleTableName = sOracleTableName & "Master"

        ' Builds a comma-separated list of quoted GUID literals. For example, two keys give
        ' 'x','y' and the clause In ('x','y'). An empty input gives In (), which SQLite accepts
        ' and which matches no rows.
        Dim asyncVisionObservationGuids As String = ""
        For Each syncGuid In syncVisionObservationGuids
            If asyncVisionObservationGuids <> "" Then asyncVisionObservationGuids &= ","
            asyncVisionObservationGuids &= "'" & syncGuid.ToString & "'"
        Next

        Using oConn As New DatabaseConnection

            Using oTran As SqliteTransaction = oConn.Connection.BeginTransaction(True)

                If RecordInSync Then
                    Dim deleteCommand As New SqliteCommand(String.Concat("Delete from ", sOracleTableName, " where [VisionObservation] In (", asyncVisionObservationGuids, ")"), oConn.Connection, oTran)

                    Using deleteCommand
                        deleteCommand.CommandType = CommandType.Text
                        Try
                            Await deleteCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            voReply.Success = False
                            voReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            voReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCommand)
                        End Try
                    End Using
                Else
                    Dim updateCommand As New SqliteCommand(String.Concat("Update ", sOracleTableName,
                                         " Set RecordDeleted = 1 where [VisionObservation] In (", asyncVisionObservationGuids, ")"), oConn.Connection, oTran)
                    Using updateCommand
                        updateCommand.CommandType = CommandType.Text
                        Try
                            Await updateCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            voReply.Success = False
                            voReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            voReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCommand)
                        End Try
                    End Using
                End If
                oTran.Commit()
            End Using
        End Using

        Return voReply

    End Function

#End Region

#Region "Lookup"

    ''' <summary>
    ''' Returns rows that are not soft-deleted, mapped by ReadLookup. Predicate is raw SQL spliced
    ''' into the query, so callers must qualify columns with the table name. It is wrapped in
    ''' parentheses so an OR inside it cannot bypass the RecordDeleted filter.
    ''' </summary>
    Public Async Function VisionObservationLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKVisionObservationModel))

        Dim lkvoReply As New ServerLKModelListReplyContext(Of LKVisionObservationModel)
        Dim vom As New List(Of LKVisionObservationModel)

        Dim sOracleTableName As String = "tblVisionObservation"

        If UseMasterDatabase Then sOracleTableName = sOracleTableName & "Master"

        Dim sSql As String = ""

        ' The sort text must start with "order by", because it is appended directly after the
        ' filter.
        Dim sSortOrder As String = Me.GetLookupListSortOrder

        If sSortOrder = "" Then sSortOrder = "order by " & sOracleTableName & ".VisionObservationDsc"

        sSql = LookupSQL()

        ' With no predicate and the default sort, the text becomes: Select * from
        ' tblVisionObservation where tblVisionObservation.RecordDeleted = 0 order by
        ' tblVisionObservation.VisionObservationDsc.
        If Predicate = "" Then
            sSql = sSql & " where " & sOracleTableName & ".RecordDeleted = 0 " & sSortOrder
        Else
            sSql = sSql & " where (" & Predicate & ") and " & sOracleTableName & ".RecordDeleted = 0 " & sSortOrder
        End If

        Using conn As New DatabaseConnection

            ' Reads outside any transaction.
            Using command As New SqliteCommand(sSql, conn.Connection)
                Try
                    command.CommandType = System.Data.CommandType.Text
                    Using dr = Await command.ExecuteReaderAsync
                        Do While dr.Read
                            vom.Add(ReadLookup(dr))
                        Loop
                    End Using
                    ' ModelList is set only after every row has been read. A failure partway
                    ' through leaves it unset, and Success becomes False.
                    lkvoReply.ModelList = vom
                Catch ex As Exception
                    lkvoReply.Success = False
                    lkvoReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    lkvoReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command)
                End Try
            End Using

        End Using

        Return lkvoReply

    End Function

    ''' <summary>
    ''' Reuses the list lookup with a key predicate. Model comes back as Nothing when no row matches
    ''' or when the row is soft-deleted.
    ''' </summary>
    Public Async Function VisionObservationLookupItemAsync(ByVal VisionObservation As Guid) As Task(Of ServerLKModelReplyContext(Of LKVisionObservationModel))

        Dim lkvoReply As New ServerLKModelReplyContext(Of LKVisionObservationModel)
        Dim sSql As String
        Dim sOracleTableName As String = "tblVisionObservation"

        If UseMasterDatabase Then sOracleTableName = sOracleTableName & "Master"

        ' Guid formatted through {0} gives the same hyphenated text the writers store, so the
        ' string comparison can match.
        sSql = String.Format(sOracleTableName & ".VisionObservation = '{0}'", VisionObservation)

        Dim lkvolreply As ServerLKModelListReplyContext(Of LKVisionObservationModel) = Await VisionObservationLookupAsync(sSql)

        If lkvolreply.Success Then
            lkvoReply.Model = lkvolreply.ModelList.FirstOrDefault
        Else
            ' Copies the list lookup's error context into this single-item reply.
            lkvoReply.SetError(lkvolreply.ErrorContext, "")
        End If

        Return lkvoReply

    End Function

#End Region

#Region "VisionObservation"

    ''' <summary>
    ''' Fetches one page of models from the service. With the defaults, the query string is
    ''' IncludeArchive=False&amp;Offset=0&amp;Take=10000.
    ''' </summary>
    Public Async Function GetVisionObservationModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of VisionObservationModel))

        Dim sParams As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of VisionObservationModel)("VisionObservation/GetVisionObservationModelList", sParams).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' The key goes into the query string as GUID text; the inherited helper fetches the model by
    ''' route name.
    ''' </summary>
    Public Async Function GetVisionObservationModelAsync(ByVal VisionObservation As Guid) As Task(Of ServerModelReplyContext(Of VisionObservationModel))

        Dim sParams As String = String.Format("VisionObservation={0}", VisionObservation)

        Return Await GetModelAsync(Of VisionObservationModel)("VisionObservation", sParams).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Change tracking is reset only after the service reports success, so a failed save leaves the
    ''' model's state as it was.
    ''' </summary>
    Public Async Function UpdateVisionObservationModelAsync(ByVal VisionObservationModel As VisionObservationModel) As Task(Of ServerReplyContext)

        Dim reply = Await UpdateModelAsync(Of VisionObservationModel)("VisionObservation", VisionObservationModel).ConfigureAwait(False)

        If reply.Success Then
            VisionObservationModel.AcceptAllChanges()
        End If

        Return reply

    End Function

    Public Async Function UpdateVisionObservationModelListAsync(ByVal VisionObservationModels As List(Of VisionObservationModel)) As Task(Of ServerReplyContext)

        ' An empty input list makes no service call and returns a fresh reply.
        If VisionObservationModels.Count > 0 Then

            ' Only added, modified or deleted models are sent; unchanged ones stay out. If none
            ' are dirty, the call is still made with an empty list.
            Dim dirtyRecords = VisionObservationModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList()
            Dim reply As ServerReplyContext = Await UpdateModelListAsync(Of VisionObservationModel)("VisionObservation", dirtyRecords).ConfigureAwait(False)

            If reply.Success Then
                ' Only the models that were sent have their change tracking reset, and only after
                ' a successful reply.
                For Each model In dirtyRecords
                    model.AcceptAllChanges()
                Next
            End If

            Return reply

        End If

        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Passes the sync window, paging values, customer, owner and split mode straight to the
    ''' inherited sync fetch under the "VisionObservation" route.
    ''' </summary>
    Public Async Function GetVisionObservationToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, ByVal Owner As Guid, ByVal SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of VisionObservationModel))

        Return Await GetToSyncAsync(Of VisionObservationModel)("VisionObservation", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Wraps the single model in a one-element list so single and batch writes share the same
    ''' upsert, timestamp and transaction logic.
    ''' </summary>
    Public Async Function UpdateVisionObservationToSyncAsync(ByVal RecordInSync As Boolean, ByVal VisionObservationModel As VisionObservationModel) As Task(Of ServerReplyContext)

        Dim reply = Await UpdateVisionObservationListToSyncAsync(RecordInSync, New List(Of VisionObservationModel) From {VisionObservationModel})

        Return reply

    End Function

#End Region

End Class
