' Gives access to report pupil level records in two places: a remote service reached through the
' base proxy's request helpers, and a local SQLite table named tblReportPupilLevel, or
' tblReportPupilLevelMaster when UseMasterDatabase is set. ValidateLocalTable creates or rebuilds
' that table, and the local methods assume it already exists. Synchronisation runs in three steps:
' fetch a page of changed records from the server, upsert them into the local table in one
' transaction, and delete local rows either outright or by setting RecordDeleted. The local
' lookups hide rows with RecordDeleted set and turn each row into a lookup model through
' ReadLookup.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class ReportPupilLevelProxy
    Inherits TortenixBaseProxy

#Region "Constructors"
    Sub New()
        ' This constructor is blank.  Add constructor code here if required for your
        ' implementation of the base class.
    End Sub

    ''' <summary>
    ''' Sets the API key. In this overload UseUnauthorisedAPIService defaults to True, unlike the
    ''' overload below, where it defaults to False.
    ''' </summary>
    Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService

        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey

    End Sub
    ''' <summary>
    ''' Leaves APIKey unset, so only settings already on the base class apply to requests made from
    ''' this instance.
    ''' </summary>
    Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub


#End Region

#Region "Generic"

    ''' <summary>
    ''' ReplyObject stays True when the table already exists at the expected version. It becomes
    ''' False when the table was dropped and rebuilt, which leaves the table empty. If any step
    ''' fails, Success is False and the error is copied in.
    ''' </summary>
    Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim reply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim tableName = "tblReportPupilLevel"
        If Me.UseMasterDatabase Then tableName &= "Master"

        Using dbconn As New DatabaseConnection
            ' Each stored version number other than this one, and also a missing table, causes the
            ' table to be dropped and recreated on the next call.
            Dim latestVersionNo = 1
            Dim versionNoReply = LocalDatabase.GetLocalObjectVersionNo(tableName, dbconn.Connection)
            ' Turns the version lookup's failure into a Boolean reply with ReplyObject False, so
            ' the caller gets the same reply type on every path.
            If versionNoReply.Success = False Then Return versionNoReply.AsServerObjectReplyContext(False)
            Dim tableExistReply = LocalDatabase.TableExists(tableName, dbconn.Connection)
            If tableExistReply.Success = False Then Return tableExistReply
            ' For example, a stored version of 0 with the table present leads to a drop followed
            ' by a create. A stored version of 1 with the table absent leads to a create only.
            If versionNoReply.ReplyObject <> latestVersionNo OrElse tableExistReply.ReplyObject = False Then
                ' The drop runs only when the table exists, because a plain SQLite DROP TABLE
                ' without IF EXISTS raises an error for a missing table.
                If tableExistReply.ReplyObject Then
                    Dim dropSQL = "Drop table " & tableName
                    Dim dropReply = LocalDatabase.ExecuteLocalSQL(dropSQL, dbconn.Connection)
                    If dropReply.Success = False Then
                        reply.Success = dropReply.Success
                        reply.ErrorContext = dropReply.ErrorContext
                        Return reply
                    End If
                End If

                ' The model supplies the create statements, and the master flag picks which table
                ' variant they build.
                Dim createSQL = ReportPupilLevelModel.GetCreateSQLite(Me.UseMasterDatabase)

                ' Statements run one at a time and in order. The first failure returns straight
                ' away, and any statements that already ran stay applied because no transaction
                ' wraps them.
                For Each q In createSQL
                    Dim createReply = LocalDatabase.ExecuteLocalSQL(q, dbconn.Connection)
                    If createReply.Success = False Then
                        reply.Success = createReply.Success
                        reply.ErrorContext = createReply.ErrorContext
                        Return reply
                    End If
                Next
                ' Marks that a rebuild happened, so the caller can tell that no local rows
                ' survived.
                reply.ReplyObject = False
            End If
        End Using
        Return reply
    End Function

    ''' <summary>
    ''' Shared so that the lookup loop can map rows without an instance. The key columns are stored
    ''' as GUID text, and Guid.Parse throws on a null or malformed value. In
    ''' ReportPupilLevelLookupAsync that exception is caught and turned into a failed reply.
    ''' </summary>
    Shared Function ReadLookup(sdr As SqliteDataReader) As LKReportPupilLevelModel

        Return New LKReportPupilLevelModel With _
                {
                    .ReportPupilLevel = Guid.Parse(sdr("ReportPupilLevel")),
                    .ReportPupil = Guid.Parse(sdr("ReportPupil")),
                    .ReportTechnique = Guid.Parse(sdr("ReportTechnique")),
                    .ReportLevel = Guid.Parse(sdr("ReportLevel"))
                }
    End Function

    ''' <summary>
    ''' Returns an unfiltered select. ReportPupilLevelLookupAsync then appends the where clause and
    ''' ordering, so this string must not contain a where clause itself.
    ''' </summary>
    Function LookupSQL() As String
        Dim tableName = "tblReportPupilLevel"
        If Me.UseMasterDatabase Then tableName &= "Master"

        Return "Select * from " & tableName
    End Function

#End Region

#Region "ReportPupilLevel Specific"

    ''' <summary>
    ''' Remote request through the base helper. The GUIDs are written into the query string in their
    ''' default hyphenated text form.
    ''' </summary>
    Async Function SelectReportCommentInfoByVenueAsync(VenueID As Guid, ReportPeriod As Guid) As Task(Of ServerModelListReplyContext(Of ReportPupilLevel_SelectReportCommentInfoByVenueModel))

        Dim urlParams = $"VenueID={VenueID}&ReportPeriod={ReportPeriod}"
        Return Await Me.GetModelListAsync(Of ReportPupilLevel_SelectReportCommentInfoByVenueModel)("ReportPupilLevel/SelectReportCommentInfoByVenue", urlParams).ConfigureAwait(False)

    End Function
    Async Function GetReportPupilLevelModelListByReportPupilReportTechniqueAsync(ReportPupil As Guid, ReportTechnique As Guid) As Task(Of ServerModelListReplyContext(Of ReportPupilLevelModel))
        Dim urlParameters = $"ReportPupil={ReportPupil}&ReportTechnique={ReportTechnique}"
        Return Await Me.GetModelListAsync(Of ReportPupilLevelModel)("ReportPupilLevel/GetReportPupilLevelModelListByReportPupilReportTechnique", urlParameters).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Changes are accepted only after the server confirms, so a failed update leaves the model
    ''' marked as changed and it can be sent again.
    ''' </summary>
    Async Function UpdateReportPupilLevelModelAsync(ReportPupilLevelModel As ReportPupilLevelModel) As Task(Of ServerReplyContext)
        Dim reply = Await Me.UpdateModelAsync("ReportPupilLevel", ReportPupilLevelModel).ConfigureAwait(False)
        If reply.Success Then ReportPupilLevelModel.AcceptAllChanges()
        Return reply
    End Function

    Async Function UpdateReportPupilLevelModelListAsync(ReportPupilLevelModels As List(Of ReportPupilLevelModel)) As Task(Of ServerReplyContext)

        ' An empty list returns a new reply without contacting the server. A list that is Nothing
        ' throws here.
        If ReportPupilLevelModels.Count <= 0 Then Return New ServerReplyContext

        ' Only added, modified or deleted models are sent. Or evaluates both flags, and when
        ' nothing has changed an empty list is still passed to the server.
        Dim changedModels = (From m In ReportPupilLevelModels
                             Where m.IsAddedOrModified Or m.IsDeleted).ToList
        Dim reply = Await Me.UpdateModelListAsync("ReportPupilLevel", changedModels).ConfigureAwait(False)
        If reply.Success Then
            ' Accepts changes only on the models that were sent, so unchanged models are not
            ' touched.
            For Each _model In changedModels
                _model.AcceptAllChanges()
            Next
        End If

        Return reply
    End Function

#End Region

#Region "LocalDatabase IO"

    ''' <summary>
    ''' Fetches one page of records changed since LastSyncDateTime for the given customer and owner.
    ''' Offset and Take page through the results, and SyncSplitMode is passed on to the base helper
    ''' unchanged.
    ''' </summary>
    Async Function GetReportPupilLevelToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ReportPupilLevelModel))
        Return Await Me.GetToSyncAsync(Of ReportPupilLevelModel)("ReportPupilLevel", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    Async Function UpdateReportPupilLevelToSyncAsync(RecordInSync As Boolean, ReportPupilLevelModel As ReportPupilLevelModel) As Task(Of ServerReplyContext)

        ' Wraps the single model in a list so that one record follows the same upsert and
        ' transaction path as a batch.
        Return Await Me.UpdateReportPupilLevelListToSyncAsync(RecordInSync, New List(Of ReportPupilLevelModel) From {ReportPupilLevelModel})

    End Function
    ''' <summary>
    ''' Upserts each model. It checks for the key first, then runs an update if the row exists or an
    ''' insert if it does not. All rows share one transaction that is committed only after the loop
    ''' finishes, so any early Return leaves the Using block without Commit and disposing the
    ''' transaction rolls back every row already written.
    ''' </summary>
    Async Function UpdateReportPupilLevelListToSyncAsync(RecordInSync As Boolean, ReportPupilLevelModels As List(Of ReportPupilLevelModel)) As Task(Of ServerReplyContext)
        Dim _sr As New ServerReplyContext

        Dim tableName As String = "tblReportPupilLevel"
        If Me.UseMasterDatabase Then
            tableName += "Master"
        End If
        Using dbconn As New DatabaseConnection
            Using dbTransaction = dbconn.Connection.BeginTransaction(True)

                ' The select, update and insert commands are built once, bound to the transaction,
                ' and reused for every row by clearing their parameters each time.
                Dim selectSQL As New SqliteCommand("Select [ReportPupilLevel] from " & tableName & " where ReportPupilLevel = @ReportPupilLevel", dbconn.Connection, dbTransaction)
                selectSQL.CommandType = Data.CommandType.Text

                ' The update does not set RecordDeleted, so a row that was soft-deleted stays
                ' hidden from lookups even after an update.
                Dim updateSQL As New SqliteCommand("Update " & tableName & " Set [ReportPupilLevel] = @ReportPupilLevel,[ReportPupil] = @ReportPupil,[ReportTechnique] = @ReportTechnique,[ReportLevel] = @ReportLevel,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ReportPupilLevel]= @ReportPupilLevel", dbconn.Connection, dbTransaction)
                updateSQL.CommandType = Data.CommandType.Text

                ' New rows always start with RecordDeleted set to 0, so they are visible to the
                ' lookups.
                Dim insertSQL As New SqliteCommand("Insert into " & tableName & "([ReportPupilLevel],[ReportPupil],[ReportTechnique],[ReportLevel],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ReportPupilLevel,@ReportPupil,@ReportTechnique,@ReportLevel,@ModifiedDateTime,@LastSyncDateTime,0)", dbconn.Connection, dbTransaction)
                insertSQL.CommandType = Data.CommandType.Text

                Try
                    For Each pupilLevelModel In ReportPupilLevelModels
                        Dim recordExists As Boolean = False
                        selectSQL.Parameters.Clear()
                        ' Keys are bound as GUID text, which matches how ReadLookup parses them
                        ' and how the lookup filters quote them.
                        selectSQL.Parameters.AddWithValue("@ReportPupilLevel", pupilLevelModel.ReportPupilLevel.ToString())
                        Try
                            Dim sdr = Await selectSQL.ExecuteReaderAsync()
                            Using sdr
                                ' Reads through every returned row; finding at least one row means
                                ' the key already exists and the update path is taken.
                                While sdr.Read
                                    recordExists = True
                                End While
                            End Using
                        Catch ex As Exception

                            _sr.Success = False
                            _sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            _sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(selectSQL)
                            Return _sr
                        End Try

                        ' A missing row jumps past the update block straight to the insert.
                        If recordExists = False Then GoTo insert

                        updateSQL.Parameters.Clear()

                        Try

                            updateSQL.Parameters.AddWithValue("@ReportPupilLevel", pupilLevelModel.ReportPupilLevel.ToString())
                            updateSQL.Parameters.AddWithValue("@ReportPupil", pupilLevelModel.ReportPupil.ToString())
                            updateSQL.Parameters.AddWithValue("@ReportTechnique", pupilLevelModel.ReportTechnique.ToString())
                            updateSQL.Parameters.AddWithValue("@ReportLevel", pupilLevelModel.ReportLevel.ToString())
                            ' When RecordInSync is set, ModifiedDateTime is cleared and
                            ' LastSyncDateTime is set to now, which marks the row as matching the
                            ' server. Otherwise ModifiedDateTime is set to now and the model's own
                            ' LastSyncDateTime is kept, which marks a local change still to be
                            ' sent.
                            If RecordInSync Then
                                updateSQL.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                ' Timestamps are stored as local-time text with millisecond
                                ' precision in year-month-day hour:minute:second order, so they
                                ' sort correctly as strings.
                                updateSQL.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                            Else
                                updateSQL.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                updateSQL.Parameters.AddWithValue("@LastSyncDateTime", $"{pupilLevelModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                            End If
                            Await updateSQL.ExecuteNonQueryAsync()
                            ' Skips the insert block after a successful update so the row is not
                            ' written twice.
                            GoTo NextRecord

                        Catch ex As Exception
                            _sr.Success = False
                            _sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            _sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateSQL)
                            Return _sr
                        End Try

insert:
                        Try
                            insertSQL.Parameters.Clear()
                            insertSQL.Parameters.AddWithValue("@ReportPupilLevel", pupilLevelModel.ReportPupilLevel.ToString())
                            insertSQL.Parameters.AddWithValue("@ReportPupil", pupilLevelModel.ReportPupil.ToString())
                            insertSQL.Parameters.AddWithValue("@ReportTechnique", pupilLevelModel.ReportTechnique.ToString())
                            insertSQL.Parameters.AddWithValue("@ReportLevel", pupilLevelModel.ReportLevel.ToString())
                            ' Uses the same RecordInSync timestamp rule as the update branch, so a
                            ' row gets the same timestamps whether it was inserted or updated.
                            If RecordInSync Then
                                insertSQL.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                insertSQL.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                            Else
                                insertSQL.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                insertSQL.Parameters.AddWithValue("@LastSyncDateTime", $"{pupilLevelModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                            End If

                            Await insertSQL.ExecuteNonQueryAsync()

                        Catch ex As Exception
                            _sr.Success = False
                            _sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            _sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertSQL)
                            Return _sr
                        End Try
NextRecord:
                    Next
                Catch ex As Exception
                    _sr.Success = False
                    _sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    _sr.ErrorContext.AdditionalInformation = "Connection String : " & dbconn.Connection.ConnectionString
                    Return _sr
                End Try

                ' Reached only when every row succeeded, because every failure path returns before
                ' this line.
                dbTransaction.Commit()
            End Using

        End Using
        Return _sr
    End Function
    ''' <summary>
    ''' With RecordInSync set, the row is removed outright. Otherwise RecordDeleted is set to 1,
    ''' which keeps the row for the next sync while hiding it from the lookups. A command failure is
    ''' written into the reply instead of returning early, and control then continues to the commit.
    ''' </summary>
    Async Function DeleteReportPupilLevelToSyncAsync(RecordInSync As Boolean, ReportPupilLevel As Guid) As Task(Of ServerReplyContext)

        Dim _sr As New ServerReplyContext

        Dim tableName As String = "tblReportPupilLevel"
        If Me.UseMasterDatabase Then
            tableName += "Master"
        End If

        Using dbconn As New DatabaseConnection
            Using dbTransaction = dbconn.Connection.BeginTransaction(True)

                If RecordInSync Then
                    Using deleteCmd As New SqliteCommand("Delete from " & tableName & " where [ReportPupilLevel] = @ReportPupilLevel", dbconn.Connection, dbTransaction)
                        deleteCmd.CommandType = Data.CommandType.Text
                        Try
                            deleteCmd.Parameters.AddWithValue("@ReportPupilLevel", ReportPupilLevel.ToString())
                            Await deleteCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            _sr.Success = False
                            _sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            _sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCmd)
                        End Try
                    End Using
                    ' Jumps past the soft-delete so that only one of the two statements runs.
                    GoTo skip
                End If

                Using deleteCmd As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [ReportPupilLevel] = @ReportPupilLevel", dbconn.Connection, dbTransaction)
                    deleteCmd.CommandType = Data.CommandType.Text
                    Try
                        deleteCmd.Parameters.AddWithValue("@ReportPupilLevel", ReportPupilLevel.ToString())
                        Await deleteCmd.ExecuteNonQueryAsync()
                    Catch ex As Exception

                        _sr.Success = False
                        _sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        _sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCmd)
                    End Try
                End Using


skip:
                dbTransaction.Commit()
            End Using
        End Using
        Return _sr
    End Function

    ''' <summary>
    ''' Same hard-delete or soft-delete choice as the single-record version, but applied to a list
    ''' of keys in one statement.
    ''' </summary>
    Async Function DeleteReportPupilLevelListToSyncAsync(RecordInSync As Boolean, syncReportPupilLevelGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim _sr As New ServerReplyContext

        Dim tableName As String = "tblReportPupilLevel"
        If Me.UseMasterDatabase Then tableName += "Master"
        Dim guidString = ""
        ' Builds a comma-separated list of quoted GUID strings. Two keys give 'first','second'; an
        ' empty list leaves the string empty, which produces In ().
        For Each reportPupilLevelGuid In syncReportPupilLevelGuids
            If guidString <> "" Then guidString += ","
            guidString += "'" & reportPupilLevelGuid.ToString & "'"
        Next
        Using dbconn As New DatabaseConnection
            Using dbTransaction = dbconn.Connection.BeginTransaction(True)
                ' Because the keys are written directly into the SQL text, no parameters are bound
                ' on this command.
                If RecordInSync Then
                    Using deleteCmd As New SqliteCommand("Delete from " & tableName & " where [ReportPupilLevel] In (" & guidString & ")", dbconn.Connection, dbTransaction)
                        deleteCmd.CommandType = Data.CommandType.Text
                        Try
                            Await deleteCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            _sr.Success = False
                            _sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            _sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCmd)
                        End Try
                    End Using
                    GoTo skip
                End If

                Using updateCmd As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [ReportPupilLevel] In (" & guidString & ")", dbconn.Connection, dbTransaction)
                    updateCmd.CommandType = Data.CommandType.Text
                    Try
                        Await updateCmd.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        _sr.Success = False
                        _sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        _sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCmd)
                    End Try
                End Using

skip:
                dbTransaction.Commit()

            End Using
        End Using
        Return _sr
    End Function
#End Region

#Region "LocalDatabaseLookups"
    ''' <summary>
    ''' Predicate is raw SQL that the callers below build with table-qualified column names.
    ''' Wrapping it in parentheses keeps the RecordDeleted filter applied to the whole predicate;
    ''' for example "a Or b" becomes "where (a Or b) and ...RecordDeleted = 0".
    ''' </summary>
    Async Function ReportPupilLevelLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKReportPupilLevelModel))

        Dim reply As New ServerLKModelListReplyContext(Of LKReportPupilLevelModel)
        Dim result As New List(Of LKReportPupilLevelModel)

        Dim tablename = "tblReportPupilLevel"
        If Me.UseMasterDatabase Then tablename &= "Master"
        Dim SQL = ""
        ' Uses the sort order from the base class when one is set; otherwise rows are ordered by
        ' ReportPupil.
        Dim orderBy = Me.GetLookupListSortOrder
        If orderBy = "" Then
            orderBy = "order by " & tablename & ".ReportPupil"
        End If

        SQL = Me.LookupSQL()

        If Predicate = "" Then
            SQL &= " where " & tablename & ".RecordDeleted = 0 " & orderBy
        Else
            SQL &= " where (" & Predicate & ") and " & tablename & ".RecordDeleted = 0 " & orderBy
        End If

        Using dbconn As New DatabaseConnection
            Using cmd As New SqliteCommand(SQL, dbconn.Connection)

                Try
                    cmd.CommandType = Data.CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync()
                        While sdr.Read
                            ' Each row goes through ReadLookup, so a malformed GUID ends the loop
                            ' and is reported by the catch below.
                            result.Add(ReportPupilLevelProxy.ReadLookup(sdr))
                        End While
                    End Using
                    ' ModelList is assigned only on success. The failure path returns before this
                    ' point, so callers must check Success before reading the list.
                    reply.ModelList = result

                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return reply
                End Try

            End Using
        End Using

        Return reply
    End Function

    Async Function SelectReportTechniqueInfoByVenueAsync(VenueID As Guid, ReportPeriod As Guid) As Task(Of ServerModelListReplyContext(Of ReportPupilLevel_SelectReportTechniqueInfoByVenueModel))
        Dim urlParams = $"VenueID={VenueID}&ReportPeriod={ReportPeriod}"
        Return Await Me.GetModelListAsync(Of ReportPupilLevel_SelectReportTechniqueInfoByVenueModel)("ReportPupilLevel/SelectReportTechniqueInfoByVenue", urlParams).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Reuses the list lookup with a key filter. When no row matches, FirstOrDefault returns
    ''' Nothing and Success stays as the list lookup left it. On failure, the list lookup's error is
    ''' copied in.
    ''' </summary>
    Async Function ReportPupilLevelLookupItemAsync(ReportPupilLevel As Guid) As Task(Of ServerLKModelReplyContext(Of LKReportPupilLevelModel))
        Dim reply As New ServerLKModelReplyContext(Of LKReportPupilLevelModel)
        ' The filter has to use the same table name as LookupSQL, because the column reference is
        ' qualified with it.
        Dim tableName = If(Me.UseMasterDatabase, "tblReportPupilLevelMaster", "tblReportPupilLevel")
        Dim filter = $"{tableName}.ReportPupilLevel = '{ReportPupilLevel}'"
        Dim listReply = Await Me.ReportPupilLevelLookupAsync(filter)
        If listReply.Success Then
            reply.Model = listReply.ModelList.FirstOrDefault
        Else
            reply.SetError(listReply.ErrorContext, "")
        End If
        Return reply
    End Function
    ''' <summary>
    ''' Filters on ReportLevel. Soft-deleted rows are still excluded because
    ''' ReportPupilLevelLookupAsync always adds that condition.
    ''' </summary>
    Async Function ReportPupilLevelLookupByReportLevelAsync(ReportLevel As Guid) As Task(Of ServerLKModelListReplyContext(Of LKReportPupilLevelModel))
        Dim tableName = If(Me.UseMasterDatabase, "tblReportPupilLevelMaster", "tblReportPupilLevel")
        Dim filter = $"{tableName}.ReportLevel = '{ReportLevel}'"
        Return Await Me.ReportPupilLevelLookupAsync(filter)
    End Function
    ''' <summary>
    ''' Filters on ReportPupil and returns every matching row that is not soft-deleted, in the
    ''' lookup sort order.
    ''' </summary>
    Async Function ReportPupilLevelLookupByReportPupilAsync(ReportPupil As Guid) As Task(Of ServerLKModelListReplyContext(Of LKReportPupilLevelModel))
        Dim tableName = If(Me.UseMasterDatabase, "tblReportPupilLevelMaster", "tblReportPupilLevel")
        Dim filter = $"{tableName}.ReportPupil = '{ReportPupil}'"
        Return Await Me.ReportPupilLevelLookupAsync(filter)
    End Function
    ''' <summary>
    ''' Filters on ReportTechnique and returns every matching row that is not soft-deleted, in the
    ''' lookup sort order.
    ''' </summary>
    Async Function ReportPupilLevelLookupByReportTechniqueAsync(ReportTechnique As Guid) As Task(Of ServerLKModelListReplyContext(Of LKReportPupilLevelModel))
        Dim tableName = If(Me.UseMasterDatabase, "tblReportPupilLevelMaster", "tblReportPupilLevel")
        Dim filter = $"{tableName}.ReportTechnique = '{ReportTechnique}'"
        Return Await Me.ReportPupilLevelLookupAsync(filter)
    End Function
    Async Function ReportPupilLevelLookupByReportPupilReportTechniqueAsync(ReportPupil As Guid, ReportTechnique As Guid) As Task(Of ServerLKModelListReplyContext(Of LKReportPupilLevelModel))
        Dim tableName = If(Me.UseMasterDatabase, "tblReportPupilLevelMaster", "tblReportPupilLevel")
        ' Both conditions are combined with And inside the single predicate, which
        ' ReportPupilLevelLookupAsync then wraps in parentheses.
        Dim filter = $"{tableName}.ReportPupil = '{ReportPupil}' And {tableName}.ReportTechnique = '{ReportTechnique}'"
        Return Await Me.ReportPupilLevelLookupAsync(filter)
    End Function

#End Region

#Region "Server Contact"

    ''' <summary>
    ''' Server paging defaults to the first 10000 records. IncludeArchive is written into the query
    ''' string as True or False.
    ''' </summary>
    Async Function GetReportPupilLevelModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ReportPupilLevelModel))
        Dim urlParams = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await Me.GetModelListAsync(Of ReportPupilLevelModel)("ReportPupilLevel/GetReportPupilLevelModelList", urlParams).ConfigureAwait(False)
    End Function
    Async Function GetReportPupilLevelModelAsync(ReportPupilLevel As Guid) As Task(Of ServerModelReplyContext(Of ReportPupilLevelModel))
        Dim urlParams = $"ReportPupilLevel={ReportPupilLevel}"
        ' A single record is requested from the bare ReportPupilLevel route with the key as a
        ' query parameter, while the list requests add an action segment to the route.
        Return Await Me.GetModelAsync(Of ReportPupilLevelModel)("ReportPupilLevel", urlParams).ConfigureAwait(False)
    End Function

    Async Function GetReportPupilLevelModelListByReportLevelAsync(ReportLevel As Guid) As Task(Of ServerModelListReplyContext(Of ReportPupilLevelModel))
        Dim urlParameters = $"ReportLevel={ReportLevel}"
        Return Await Me.GetModelListAsync(Of ReportPupilLevelModel)("ReportPupilLevel/GetReportPupilLevelModelListByReportLevel", urlParameters).ConfigureAwait(False)
    End Function
    Async Function GetReportPupilLevelModelListByReportPupilAsync(ReportPupil As Guid) As Task(Of ServerModelListReplyContext(Of ReportPupilLevelModel))
        Dim urlParameters = $"ReportPupil={ReportPupil}"
        Return Await Me.GetModelListAsync(Of ReportPupilLevelModel)("ReportPupilLevel/GetReportPupilLevelModelListByReportPupil", urlParameters).ConfigureAwait(False)
    End Function
    Async Function GetReportPupilLevelModelListByReportTechniqueAsync(ReportTechnique As Guid) As Task(Of ServerModelListReplyContext(Of ReportPupilLevelModel))
        Dim urlParameters = $"ReportTechnique={ReportTechnique}"
        Return Await Me.GetModelListAsync(Of ReportPupilLevelModel)("ReportPupilLevel/GetReportPupilLevelModelListByReportTechnique", urlParameters).ConfigureAwait(False)
    End Function

#End Region

End Class
