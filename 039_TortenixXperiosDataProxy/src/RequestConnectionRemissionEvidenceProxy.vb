' Keeps a local SQLite table of request connection remission evidence records in step with a
' remote service, and wraps the remote calls for the same records. ValidateLocalTable makes sure
' the local table exists at the expected version and drops and recreates it when it does not. The
' other local methods assume that table is present, so it needs to run before them. The upsert and
' delete methods write rows and mark their sync state through ModifiedDateTime, LastSyncDateTime
' and RecordDeleted, and the lookups read back only rows whose RecordDeleted is 0, using LookupSQL
' and ReadLookup. UseMasterDatabase is shared by every local method: it picks the table name with
' a "Master" suffix. The remote methods build a URL extension and query string, pass them to the
' inherited helpers, and accept model changes only after a successful send.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

''' <summary>
''' Every local method works out its own table name from UseMasterDatabase rather than caching it,
''' so changing that property between calls switches tables, for example from
''' tblRequestConnectionRemissionEvidence to tblRequestConnectionRemissionEvidenceMaster.
''' </summary>
Public Class RequestConnectionRemissionEvidenceProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Sets nothing, so the API key, master-table choice and service choice keep whatever defaults
    ''' the base class gives them.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' In this overload UseUnauthorisedAPIService defaults to True, while the overload without a
    ''' key defaults it to False, so the two constructors pick different services when the optional
    ''' argument is left out.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        MyBase.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets no API key, so calls through this instance rely on whatever key the base class already
    ''' holds.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        MyBase.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' The reply has three outcomes: ReplyObject True when the table already existed at the
    ''' expected version and was left alone, ReplyObject False when it was rebuilt, and Success
    ''' False when a step failed. For example, a stored version of 0 with the table present leads to
    ''' a drop, a recreate and a reply of False.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        ' Starts as "nothing to do", and only the rebuild branch or an error changes it.
        ValidateLocalTable = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        Dim tableName As String = "tblRequestConnectionRemissionEvidence"
        If UseMasterDatabase Then tableName = tableName & "Master"

        Using dbConn As New DatabaseConnection
            ' Raising this number makes every local table whose stored version differs be dropped
            ' and recreated on its next validation, and that discards its local rows.
            Dim expectedVersion As Integer = 1
            Dim dbVersionReply As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(tableName, dbConn.Connection)
            If dbVersionReply.Success = False Then
                ' Carries the failed version lookup over into a Boolean reply with ReplyObject
                ' False, keeping its error details.
                ValidateLocalTable = dbVersionReply.AsServerObjectReplyContext(Of Boolean)(False)
                Exit Function
            End If
            Dim DBTableExistsReply As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(tableName, dbConn.Connection)
            If DBTableExistsReply.Success = False Then
                ' Already the right reply type, so it is returned as-is and its error passes
                ' straight to the caller.
                ValidateLocalTable = DBTableExistsReply
                Exit Function
            End If
            ' Rebuilds on either condition: a version mismatch, or a missing table whatever
            ' version was reported.
            If (dbVersionReply.ReplyObject <> expectedVersion) OrElse
               (DBTableExistsReply.ReplyObject = False) Then
                ' A plain SQLite DROP TABLE fails on a table that does not exist, so the drop is
                ' attempted only when the table was found.
                If DBTableExistsReply.ReplyObject = True Then
                    Dim DropReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & tableName & "", dbConn.Connection)
                    If DropReply.Success = False Then
                        ValidateLocalTable.Success = False
                        ValidateLocalTable.ErrorContext = DropReply.ErrorContext
                        Return ValidateLocalTable
                    End If
                End If
                ' The create script may hold several statements, and they run one by one without a
                ' transaction, so a failure part way through leaves the earlier statements applied
                ' and returns that statement's error.
                Dim createSQLs = Models.RequestConnectionRemissionEvidenceModel.GetCreateSQLite(UseMasterDatabase)
                For Each sql In createSQLs
                    Dim CreateReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sql, dbConn.Connection)
                    If CreateReply.Success = False Then
                        ValidateLocalTable.Success = False
                        ValidateLocalTable.ErrorContext = CreateReply.ErrorContext
                        Return ValidateLocalTable
                    End If
                Next

                ' Reports that the table was newly created and not one that was already valid.
                ValidateLocalTable.ReplyObject = False

            End If

        End Using

    End Function

    ''' <summary>
    ''' Maps the current row of an open reader to a lookup model. The two GUID columns are stored as
    ''' text, and Guid.Parse throws on text that is not a GUID. The other columns are assigned
    ''' directly, so each is expected to hold a non-null value that converts to the model property's
    ''' type.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As Models.LKRequestConnectionRemissionEvidenceModel
        Dim retObj As New Models.LKRequestConnectionRemissionEvidenceModel
        retObj.RequestConnectionRemissionEvidence = System.Guid.Parse(sdr("RequestConnectionRemissionEvidence"))
        retObj.RequestConnectionID = System.Guid.Parse(sdr("RequestConnectionID"))
        retObj.RemissionEvidenceDsc = sdr("RemissionEvidenceDsc")
        retObj.MediaType = sdr("MediaType")
        retObj.FileExtension = sdr("FileExtension")
        retObj.LinkURL = sdr("LinkURL")
        retObj.DateEvidenceProvided = sdr("DateEvidenceProvided")
        Return retObj
    End Function

    ''' <summary>
    ''' Returns the bare select with no where or order clause, and
    ''' RequestConnectionRemissionEvidenceLookupAsync appends both.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim tableName As String = "tblRequestConnectionRemissionEvidence"
        If UseMasterDatabase Then tableName = tableName & "Master"
        Return "Select * from " & tableName & ""
    End Function


    ''' <summary>
    ''' Wraps the single model in a one-item list so it goes through the same transactional upsert
    ''' as a batch.
    ''' </summary>
    Public Async Function UpdateRequestConnectionRemissionEvidenceToSyncAsync(RecordInSync As Boolean, RequestConnectionRemissionEvidenceModel As Models.RequestConnectionRemissionEvidenceModel) As Task(Of ServerReplyContext)
        Return Await UpdateRequestConnectionRemissionEvidenceListToSyncAsync(RecordInSync, New List(Of Models.RequestConnectionRemissionEvidenceModel) From {RequestConnectionRemissionEvidenceModel})
    End Function

    ''' <summary>
    ''' Upserts each model: it looks up the key, then runs the update or the insert, all inside one
    ''' transaction that is committed only after every model has been written. On the first
    ''' exception it returns straight away without committing, and disposing the uncommitted
    ''' transaction rolls back the rows already written in this batch.
    ''' </summary>
    Public Async Function UpdateRequestConnectionRemissionEvidenceListToSyncAsync(RecordInSync As Boolean, RequestConnectionRemissionEvidenceModels As List(Of Models.RequestConnectionRemissionEvidenceModel)) As Task(Of ServerReplyContext)
        Dim retObj As New ServerReplyContext
        Dim tableName As String = "tblRequestConnectionRemissionEvidence"
        If UseMasterDatabase Then tableName = tableName & "Master"

        Using dbConn As New DatabaseConnection()
            ' The True argument asks Microsoft.Data.Sqlite for a deferred transaction, which takes
            ' its write lock at the first write and not at BEGIN.
            Using trans = dbConn.Connection.BeginTransaction(True)
                ' The three commands are built once and reused for each model, which is why each
                ' use clears and refills its parameters first.
                Using checkRequestConnectionRemissionEvidenceCmd As New Microsoft.Data.Sqlite.SqliteCommand("Select [RequestConnectionRemissionEvidence] from " & tableName & " where RequestConnectionRemissionEvidence = @RequestConnectionRemissionEvidence", dbConn.Connection, trans)
                    checkRequestConnectionRemissionEvidenceCmd.CommandType = Data.CommandType.Text
                    Using updateRequestConnectionRemissionEvidenceCmd As New Microsoft.Data.Sqlite.SqliteCommand("Update " & tableName & " Set " _
                                                                                & "[RequestConnectionRemissionEvidence] = @RequestConnectionRemissionEvidence," _
                                                                                & "[RequestConnectionID] = @RequestConnectionID," _
                                                                                & "[RemissionEvidenceDsc] = @RemissionEvidenceDsc," _
                                                                                & "[MediaType] = @MediaType," _
                                                                                & "[FileExtension] = @FileExtension," _
                                                                                & "[LinkURL] = @LinkURL," _
                                                                                & "[DateEvidenceProvided] = @DateEvidenceProvided," _
                                                                                & "[ModifiedDateTime] = @ModifiedDateTime, " _
                                                                                & "[LastSyncDateTime] = @LastSyncDateTime " _
                                                                                & "Where  [RequestConnectionRemissionEvidence]= @RequestConnectionRemissionEvidence", dbConn.Connection, trans)
                        updateRequestConnectionRemissionEvidenceCmd.CommandType = Data.CommandType.Text
                        ' New rows always start with RecordDeleted 0. The update statement leaves
                        ' RecordDeleted alone, so a row that was soft-deleted stays flagged even
                        ' after it is upserted again.
                        Using insertRequestConnectionRemissionEvidenceCmd As New Microsoft.Data.Sqlite.SqliteCommand("Insert into " &
                           tableName _
                           & "([RequestConnectionRemissionEvidence],[RequestConnectionID],[RemissionEvidenceDsc],[MediaType],[FileExtension],[LinkURL],[DateEvidenceProvided],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@RequestConnectionRemissionEvidence,@RequestConnectionID,@RemissionEvidenceDsc,@MediaType,@FileExtension,@LinkURL,@DateEvidenceProvided,@ModifiedDateTime,@LastSyncDateTime,0)", dbConn.Connection, trans)
                            insertRequestConnectionRemissionEvidenceCmd.CommandType = Data.CommandType.Text
                            For Each RequestConnectionRemissionEvidenceModel In RequestConnectionRemissionEvidenceModels
                                Try
                                    ' A row counts as existing if the reader returns any row for
                                    ' the key. The key is bound as the default GUID text, matching
                                    ' how the insert stores it.
                                    Dim RequestConnectionRemissionEvidenceExists As Boolean = False
                                    checkRequestConnectionRemissionEvidenceCmd.Parameters.Clear()
                                    checkRequestConnectionRemissionEvidenceCmd.Parameters.AddWithValue("@RequestConnectionRemissionEvidence", RequestConnectionRemissionEvidenceModel.RequestConnectionRemissionEvidence.ToString)
                                    Using dtr = Await checkRequestConnectionRemissionEvidenceCmd.ExecuteReaderAsync()
                                        While dtr.Read
                                            RequestConnectionRemissionEvidenceExists = True
                                        End While

                                    End Using
                                    If RequestConnectionRemissionEvidenceExists Then
                                        updateRequestConnectionRemissionEvidenceCmd.Parameters.Clear()
                                        ' The key is also set in the update's SET list, but to the
                                        ' same value used in the WHERE clause, so the row keeps
                                        ' its identity.
                                        updateRequestConnectionRemissionEvidenceCmd.Parameters.AddWithValue("@RequestConnectionRemissionEvidence", RequestConnectionRemissionEvidenceModel.RequestConnectionRemissionEvidence.ToString)
                                        updateRequestConnectionRemissionEvidenceCmd.Parameters.AddWithValue("@RequestConnectionID", RequestConnectionRemissionEvidenceModel.RequestConnectionID.ToString)
                                        updateRequestConnectionRemissionEvidenceCmd.Parameters.AddWithValue("@RemissionEvidenceDsc", RequestConnectionRemissionEvidenceModel.RemissionEvidenceDsc)
                                        updateRequestConnectionRemissionEvidenceCmd.Parameters.AddWithValue("@MediaType", RequestConnectionRemissionEvidenceModel.MediaType)
                                        updateRequestConnectionRemissionEvidenceCmd.Parameters.AddWithValue("@FileExtension", RequestConnectionRemissionEvidenceModel.FileExtension)
                                        updateRequestConnectionRemissionEvidenceCmd.Parameters.AddWithValue("@LinkURL", RequestConnectionRemissionEvidenceModel.LinkURL)
                                        ' Converts to local time before formatting as 24-hour
                                        ' year-month-day hours:minutes:seconds.milliseconds text.
                                        ' A Date of Unspecified kind is treated as UTC by
                                        ' ToLocalTime and shifted, while a Local one is left as it
                                        ' is.
                                        updateRequestConnectionRemissionEvidenceCmd.Parameters.AddWithValue("@DateEvidenceProvided", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", RequestConnectionRemissionEvidenceModel.DateEvidenceProvided.ToLocalTime))
                                        ' When the record came from the server, ModifiedDateTime
                                        ' is cleared and LastSyncDateTime set to now, marking the
                                        ' row as matching. Otherwise ModifiedDateTime is set to
                                        ' now to show a pending local change, and the model's own
                                        ' LastSyncDateTime is kept, formatted without any
                                        ' time-zone conversion.
                                        If RecordInSync Then
                                            updateRequestConnectionRemissionEvidenceCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                            updateRequestConnectionRemissionEvidenceCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                        Else
                                            updateRequestConnectionRemissionEvidenceCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                            updateRequestConnectionRemissionEvidenceCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", RequestConnectionRemissionEvidenceModel.LastSyncDateTime))
                                        End If
                                        Await updateRequestConnectionRemissionEvidenceCmd.ExecuteNonQueryAsync()
                                    Else
                                        insertRequestConnectionRemissionEvidenceCmd.Parameters.Clear()
                                        insertRequestConnectionRemissionEvidenceCmd.Parameters.AddWithValue("@RequestConnectionRemissionEvidence", RequestConnectionRemissionEvidenceModel.RequestConnectionRemissionEvidence.ToString)
                                        insertRequestConnectionRemissionEvidenceCmd.Parameters.AddWithValue("@RequestConnectionID", RequestConnectionRemissionEvidenceModel.RequestConnectionID.ToString)
                                        insertRequestConnectionRemissionEvidenceCmd.Parameters.AddWithValue("@RemissionEvidenceDsc", RequestConnectionRemissionEvidenceModel.RemissionEvidenceDsc)
                                        insertRequestConnectionRemissionEvidenceCmd.Parameters.AddWithValue("@MediaType", RequestConnectionRemissionEvidenceModel.MediaType)
                                        insertRequestConnectionRemissionEvidenceCmd.Parameters.AddWithValue("@FileExtension", RequestConnectionRemissionEvidenceModel.FileExtension)
                                        insertRequestConnectionRemissionEvidenceCmd.Parameters.AddWithValue("@LinkURL", RequestConnectionRemissionEvidenceModel.LinkURL)
                                        insertRequestConnectionRemissionEvidenceCmd.Parameters.AddWithValue("@DateEvidenceProvided", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", RequestConnectionRemissionEvidenceModel.DateEvidenceProvided.ToLocalTime))
                                        ' Same sync-state rule as the update branch, so an
                                        ' inserted row and an updated row end up with the same
                                        ' timestamps for the same RecordInSync value.
                                        If RecordInSync Then
                                            insertRequestConnectionRemissionEvidenceCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                            insertRequestConnectionRemissionEvidenceCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                        Else
                                            insertRequestConnectionRemissionEvidenceCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                            insertRequestConnectionRemissionEvidenceCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", RequestConnectionRemissionEvidenceModel.LastSyncDateTime))
                                        End If
                                        Await insertRequestConnectionRemissionEvidenceCmd.ExecuteNonQueryAsync()
                                    End If
                                Catch ex As Exception
                                    ' Returns at once, and the Using blocks dispose the commands
                                    ' and the uncommitted transaction on the way out.
                                    retObj.Success = False
                                    retObj.ErrorContext =
                                    ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                                    retObj.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateRequestConnectionRemissionEvidenceCmd)
                                    Return retObj
                                End Try
                            Next
                        End Using
                    End Using
                End Using
                ' Reached only when every model was written. A commit failure is reported with the
                ' connection string as extra information, and the transaction is then disposed.
                Try

                    trans.Commit()
                Catch ex As Exception
                    retObj.Success = False
                    retObj.ErrorContext =
                        ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    retObj.ErrorContext.AdditionalInformation = "Connection String : " & dbConn.Connection.ConnectionString
                End Try
            End Using
        End Using
        Return retObj
    End Function

    ''' <summary>
    ''' With RecordInSync True the row is removed outright. Otherwise it stays in the table with
    ''' RecordDeleted set to 1, which the lookups filter out. A GUID with no matching row affects
    ''' nothing and raises no error.
    ''' </summary>
    Public Async Function DeleteRequestConnectionRemissionEvidenceToSyncAsync(RecordInSync As Boolean, RequestConnectionRemissionEvidence As System.Guid) As Task(Of ServerReplyContext)
        Dim retObj As New ServerReplyContext
        Dim tableName As String = "tblRequestConnectionRemissionEvidence"
        If UseMasterDatabase Then tableName = tableName & "Master"

        Using dbConn As New DatabaseConnection
            Using trans = dbConn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using cmd As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & tableName & " where [RequestConnectionRemissionEvidence] = @RequestConnectionRemissionEvidence", dbConn.Connection, trans)
                        cmd.CommandType = Data.CommandType.Text
                        Try
                            ' The GUID is bound as its default text form, the same form the upsert
                            ' stores, so the comparison matches.
                            cmd.Parameters.AddWithValue("@RequestConnectionRemissionEvidence", RequestConnectionRemissionEvidence.ToString)
                            Await cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            retObj.Success = False
                            retObj.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            retObj.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                Else
                    Using cmd As New Microsoft.Data.Sqlite.SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [RequestConnectionRemissionEvidence] = @RequestConnectionRemissionEvidence", dbConn.Connection, trans)
                        cmd.CommandType = Data.CommandType.Text
                        Try
                            cmd.Parameters.AddWithValue("@RequestConnectionRemissionEvidence", RequestConnectionRemissionEvidence.ToString)
                            Await cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            retObj.Success = False
                            retObj.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            retObj.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using

                End If

                ' Commits after either branch. When the statement threw, there is no change of its
                ' own in the transaction to keep.
                trans.Commit()
            End Using
        End Using
        Return retObj
    End Function

    ''' <summary>
    ''' Batch form of the single delete: it acts on every listed GUID with one statement.
    ''' </summary>
    Public Async Function DeleteRequestConnectionRemissionEvidenceListToSyncAsync(RecordInSync As Boolean, syncRequestConnectionRemissionEvidenceGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim retObj As New ServerReplyContext
        Dim tableName As String = "tblRequestConnectionRemissionEvidence"
        If UseMasterDatabase Then tableName = tableName & "Master"
        ' Builds a comma-separated list of quoted GUID strings for the IN clause. Two GUIDs give
        ' 'guid1','guid2' in their default text form. An empty input list leaves the string empty,
        ' which produces IN (); SQLite accepts that and it matches no rows.
        Dim syncGuidList As String = ""
        For Each g In syncRequestConnectionRemissionEvidenceGuids
            If syncGuidList <> "" Then syncGuidList &= ","
            syncGuidList &= "'" & g.ToString & "'"
        Next
        Using dbConn As New DatabaseConnection
            Using trans = dbConn.Connection.BeginTransaction(True)
                ' Same choice as the single delete: a hard delete when in sync, otherwise a
                ' soft-delete flag.
                If RecordInSync Then
                    Using cmd As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & tableName & " where [RequestConnectionRemissionEvidence] In (" & syncGuidList & ")", dbConn.Connection, trans)
                        cmd.CommandType = Data.CommandType.Text
                        Try
                            Await cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            retObj.Success = False
                            retObj.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            retObj.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                Else
                    Using cmd As New Microsoft.Data.Sqlite.SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [RequestConnectionRemissionEvidence] In (" & syncGuidList & ")", dbConn.Connection, trans)
                        cmd.CommandType = Data.CommandType.Text
                        Try
                            Await cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            retObj.Success = False
                            retObj.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            retObj.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using

                End If

                trans.Commit()
            End Using
        End Using
        Return retObj
    End Function

    ''' <summary>
    ''' Predicate is a raw SQL condition that refers to columns through the table name. It is
    ''' wrapped in parentheses so an OR inside it cannot bypass the deleted-row filter. For example
    ''' "a OR b" becomes "where (a OR b) and tbl.RecordDeleted = 0 order by ...".
    ''' </summary>
    Public Async Function RequestConnectionRemissionEvidenceLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKRequestConnectionRemissionEvidenceModel))
        Dim retObj As New ServerLKModelListReplyContext(Of LKRequestConnectionRemissionEvidenceModel)
        Dim retList As New List(Of LKRequestConnectionRemissionEvidenceModel)
        Dim tableName As String = "tblRequestConnectionRemissionEvidence"
        If UseMasterDatabase Then tableName = tableName & "Master"

        Dim sqlText As String = ""

        ' The inherited sort order is used as a complete clause. Only when it comes back empty
        ' does the fallback order by RequestConnectionID apply.
        Dim orderBy = GetLookupListSortOrder()
        If orderBy = "" Then orderBy = "order by " & tableName & ".RequestConnectionID"

        sqlText = LookupSQL()

        If Predicate = "" Then
            sqlText = sqlText & " where " & tableName & ".RecordDeleted = 0 " & orderBy
        Else
            sqlText = sqlText & " where (" & Predicate & ") and " & tableName & ".RecordDeleted = 0 " & orderBy
        End If
        Using dbConn As New DatabaseConnection()
            Using cmd As New Microsoft.Data.Sqlite.SqliteCommand(sqlText, dbConn.Connection)
                Try
                    cmd.CommandType = Data.CommandType.Text
                    ' Each row is mapped by ReadLookup, so a row that fails to convert throws here
                    ' and turns the whole lookup into an error reply.
                    Using sdr = Await cmd.ExecuteReaderAsync()
                        While sdr.Read
                            retList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' The list is set only after every row has been read, so a failed read never
                    ' exposes a partial list.
                    retObj.ModelList = retList
                Catch ex As Exception
                    retObj.Success = False
                    retObj.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    retObj.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End Using
        Return retObj
    End Function

    ''' <summary>
    ''' Reuses the list lookup with a key predicate and takes the first match. A record that is
    ''' missing or soft-deleted gives Model Nothing without any error being set, and a failed lookup
    ''' copies its error into this reply.
    ''' </summary>
    Public Async Function RequestConnectionRemissionEvidenceLookupItemAsync(RequestConnectionRemissionEvidence As System.Guid) As Task(Of ServerLKModelReplyContext(Of LKRequestConnectionRemissionEvidenceModel))
        Dim retObj As New ServerLKModelReplyContext(Of LKRequestConnectionRemissionEvidenceModel)
        Dim Table As String = If(UseMasterDatabase, "tblRequestConnectionRemissionEvidenceMaster", "tblRequestConnectionRemissionEvidence")
        ' The GUID is formatted in its default text form inside quotes, matching the text stored
        ' by the upsert.
        Dim ListReply = Await RequestConnectionRemissionEvidenceLookupAsync(String.Format(Table & ".RequestConnectionRemissionEvidence = '{0}'", RequestConnectionRemissionEvidence))
        If ListReply.Success Then
            retObj.Model = ListReply.ModelList.FirstOrDefault
        Else
            retObj.SetError(ListReply.ErrorContext, "")
        End If
        Return retObj
    End Function

    ''' <summary>
    ''' Returns every non-deleted local row for the given request connection, in the same order as
    ''' the general lookup.
    ''' </summary>
    Public Async Function RequestConnectionRemissionEvidenceLookupByRequestConnectionIDAsync(RequestConnectionID As System.Guid) As Task(Of ServerLKModelListReplyContext(Of LKRequestConnectionRemissionEvidenceModel))
        Dim Table As String = If(UseMasterDatabase, "tblRequestConnectionRemissionEvidenceMaster", "tblRequestConnectionRemissionEvidence")
        Return Await RequestConnectionRemissionEvidenceLookupAsync(String.Format("{0}.RequestConnectionID = '{1}'", Table, RequestConnectionID))
    End Function

    ''' <summary>
    ''' Pages the remote list through Offset and Take. The Boolean is formatted as "True" or
    ''' "False", so the defaults give IncludeArchive=False&amp;Offset=0&amp;Take=10000.
    ''' </summary>
    Public Async Function GetRequestConnectionRemissionEvidenceModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of Models.RequestConnectionRemissionEvidenceModel))

        Const UrlExtension As String = "RequestConnectionRemissionEvidence/GetRequestConnectionRemissionEvidenceModelList"
        Dim paramString As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of Models.RequestConnectionRemissionEvidenceModel)(UrlExtension, paramString).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The key goes into the query string without escaping, which GUID text does not need.
    ''' </summary>
    Public Async Function GetRequestConnectionRemissionEvidenceModelAsync(RequestConnectionRemissionEvidence As System.Guid) As Task(Of ServerModelReplyContext(Of Models.RequestConnectionRemissionEvidenceModel))

        Const UrlExtension As String = "RequestConnectionRemissionEvidence"
        Dim paramString As String = String.Format("RequestConnectionRemissionEvidence={0}", RequestConnectionRemissionEvidence)
        Return Await GetModelAsync(Of Models.RequestConnectionRemissionEvidenceModel)(UrlExtension, paramString).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Remote counterpart of the local lookup by RequestConnectionID, paged only by what the
    ''' service returns.
    ''' </summary>
    Public Async Function GetRequestConnectionRemissionEvidenceModelListByRequestConnectionIDAsync(RequestConnectionID As System.Guid) As Task(Of ServerModelListReplyContext(Of Models.RequestConnectionRemissionEvidenceModel))

        Const UrlExtension As String = "RequestConnectionRemissionEvidence/GetRequestConnectionRemissionEvidenceModelListByRequestConnectionID"
        Dim paramString As String = String.Format("RequestConnectionID={0}", RequestConnectionID)
        Return Await GetModelListAsync(Of Models.RequestConnectionRemissionEvidenceModel)(UrlExtension, paramString).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Accepts the model's changes only after a successful send, so after a failure the model still
    ''' reports itself as changed.
    ''' </summary>
    Public Async Function UpdateRequestConnectionRemissionEvidenceModelAsync(RequestConnectionRemissionEvidenceModel As Models.RequestConnectionRemissionEvidenceModel) As Task(Of ServerReplyContext)
        Dim retObj As ServerReplyContext = Await UpdateModelAsync(Of Models.RequestConnectionRemissionEvidenceModel)("RequestConnectionRemissionEvidence", RequestConnectionRemissionEvidenceModel).ConfigureAwait(False)
        If retObj.Success = True Then
            RequestConnectionRemissionEvidenceModel.AcceptAllChanges()
        End If
        Return retObj
    End Function

    Public Async Function UpdateRequestConnectionRemissionEvidenceModelListAsync(RequestConnectionRemissionEvidenceModels As List(Of Models.RequestConnectionRemissionEvidenceModel)) As Task(Of ServerReplyContext)
        Dim retObj As ServerReplyContext
        ' An empty input list gets a fresh reply with no call to the service. A non-empty list in
        ' which nothing has changed still makes the call, with an empty list.
        If RequestConnectionRemissionEvidenceModels.Count > 0 Then
            ' Sends only added, modified or deleted models. For example, five models of which two
            ' were edited send two, and only those two then have their changes accepted.
            Dim updatedModels = RequestConnectionRemissionEvidenceModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            retObj = Await UpdateModelListAsync(Of Models.RequestConnectionRemissionEvidenceModel)("RequestConnectionRemissionEvidence", updatedModels).ConfigureAwait(False)
            If retObj.Success Then
                For Each updatedModel In updatedModels
                    updatedModel.AcceptAllChanges()
                Next
            End If
        Else
            retObj = New ServerReplyContext
        End If

        Return retObj
    End Function

    ''' <summary>
    ''' Passes every paging, customer, owner and split-mode argument straight to the inherited sync
    ''' fetch, which is told the entity name.
    ''' </summary>
    Public Async Function GetRequestConnectionRemissionEvidenceToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of Models.RequestConnectionRemissionEvidenceModel))
        Return Await GetToSyncAsync(Of Models.RequestConnectionRemissionEvidenceModel)("RequestConnectionRemissionEvidence", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

End Class
