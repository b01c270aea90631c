' Reads, writes and syncs non-working-time records across two stores: a remote service reached
' through the inherited GetModelAsync, GetModelListAsync, UpdateModelAsync and GetToSyncAsync
' helpers, and a local SQLite table. The local table is tblNonWorkingTime, or
' tblNonWorkingTimeMaster when the inherited UseMasterDatabase flag is set, and every local method
' re-derives that name from the flag on each call. ValidateLocalTable creates or rebuilds that
' table, and the local methods query and write it. The sync methods upsert or delete rows,
' stamping them as in sync or locally modified. The lookup methods read rows not flagged
' RecordDeleted into LK models through ReadLookup.
Imports System.Threading.Tasks
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

''' <summary>
''' Holds no fields of its own; UseMasterDatabase, UseUnauthorisedAPIService and APIKey are
''' inherited settings that the constructors fill and the methods read.
''' </summary>
Public Class NonWorkingTimeProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves every inherited setting at the base class default.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates a NonWorkingTime proxy using UseMaster and APIKey.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        ' UseUnauthorisedAPIService defaults to True in this overload, unlike the overload without
        ' a key where it defaults to False.
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        MyBase.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets no APIKey, so the key keeps whatever value the base constructor gave it.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        MyBase.UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' Standard Local database Table validater
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        ' ReplyObject stays True only when the table already existed at the expected version; a
        ' rebuild sets it to False.
        Dim toRet As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        Dim tblName As String = "tblNonWorkingTime"
        If UseMasterDatabase Then
            tblName &= "Master"
        End If

        Using nCon As New DatabaseConnection
            ' The table is treated as current only when the version recorded in the local database
            ' equals this constant.
            Const verNo As Integer = 3
            Dim tblVer = LocalDatabase.GetLocalObjectVersionNo(tblName, nCon.Connection)
            If Not tblVer.Success Then
                ' A failed version read is turned into a failed Boolean reply whose ReplyObject is
                ' False.
                toRet = tblVer.AsServerObjectReplyContext(False)
                Return toRet
            End If
            Dim tblExists = LocalDatabase.TableExists(tblName, nCon.Connection)
            If Not tblExists.Success Then
                ' The existence check already returns a Boolean reply, so its failure is handed
                ' back unchanged.
                Return tblExists
            End If
            ' For example, a table present at version 2 is dropped and recreated, and a missing
            ' table is created directly without a drop.
            If tblVer.ReplyObject <> verNo OrElse Not tblExists.ReplyObject Then
                If tblExists.ReplyObject Then
                    ' Dropping removes every local row in the table, so a rebuilt table starts
                    ' empty.
                    Dim ret = LocalDatabase.ExecuteLocalSQL("Drop table " & tblName & "", nCon.Connection)
                    If Not ret.Success Then
                        toRet.Success = False
                        toRet.ErrorContext = ret.ErrorContext
                        Return toRet
                    End If
                End If
                ' The statements run in list order with no transaction, so a failure part way
                ' leaves the earlier statements applied.
                Dim sqlStrings As List(Of String) = NonWorkingTimeModel.GetCreateSQLite(UseMasterDatabase)
                For Each sqlSTR In sqlStrings
                    Dim createReply = LocalDatabase.ExecuteLocalSQL(sqlSTR, nCon.Connection)
                    If Not createReply.Success Then
                        toRet.Success = False
                        toRet.ErrorContext = createReply.ErrorContext
                        Return toRet
                    End If
                Next

                ' False tells the caller that the table was created or rebuilt during this call.
                toRet.ReplyObject = False
            End If
        End Using

        Return toRet
    End Function

    ''' <summary>
    ''' Maps the reader's current row into a lookup model by column name, so it works with any query
    ''' whose columns match, such as LookupSQL. NonWorkingTime and AcademicYear are parsed as
    ''' required Guids. ContactID, ServiceType and LeaveType go through ReadSQLiteNullable so that
    ''' database NULLs become empty Guid? values. The remaining columns are assigned with late-bound
    ''' conversion.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKNonWorkingTimeModel
        Dim mdl As New LKNonWorkingTimeModel With {
    .NonWorkingTime = Guid.Parse(sdr("NonWorkingTime")),
    .ContactID = Core.CoreFunctions.ReadSQLiteNullable(Of System.Guid)(sdr("ContactID"), "Guid"),
    .ServiceType = Core.CoreFunctions.ReadSQLiteNullable(Of System.Guid)(sdr("ServiceType"), "Guid"),
    .AcademicYear = Guid.Parse(sdr("AcademicYear")),
    .FromDate = sdr("FromDate"),
    .ToDate = sdr("ToDate"),
    .LeaveType = Core.CoreFunctions.ReadSQLiteNullable(Of System.Guid)(sdr("LeaveType"), "Guid"),
    .Description = sdr("Description"),
    .Approved = sdr("Approved"),
    .Archive = sdr("Archive")
  }
        Return mdl
    End Function

    ''' <summary>
    ''' Returns the bare select with no filter or order; NonWorkingTimeLookupAsync appends the where
    ''' clause and the sort.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim tblName As String = "tblNonWorkingTime"
        If UseMasterDatabase Then
            tblName &= "Master"
        End If

        Return "Select * from " & tblName & ""
    End Function

    Public Async Function GetNonWorkingTimeModelListByAcademicYearServiceTypeAsync(AcademicYear As Guid, ServiceType As Nullable(Of Guid)) As Task(Of ServerModelListReplyContext(Of NonWorkingTimeModel))
        ' When ServiceType has no value, String.Format renders it as an empty string, so the query
        ' becomes "AcademicYear=<guid>&ServiceType=".
        Dim paras As String = String.Format("AcademicYear={0}&ServiceType={1}", AcademicYear, ServiceType)
        Return Await GetModelListAsync(Of NonWorkingTimeModel)("NonWorkingTime/GetNonWorkingTimeModelListByAcademicYearServiceType", paras).ConfigureAwait(False)
    End Function

    Public Async Function UpdateNonWorkingTimeModelAsync(NonWorkingTimeModel As NonWorkingTimeModel) As Task(Of ServerReplyContext)
        Dim reply As ServerReplyContext = Await UpdateModelAsync("NonWorkingTime", NonWorkingTimeModel).ConfigureAwait(False)
        ' Changes are accepted only on success, so a rejected model keeps its change tracking and
        ' can be sent again.
        If reply.Success Then NonWorkingTimeModel.AcceptAllChanges()
        Return reply
    End Function

    Public Async Function UpdateNonWorkingTimeModelListAsync(NonWorkingTimeModels As List(Of NonWorkingTimeModel)) As Task(Of ServerReplyContext)
        Dim reply As New ServerReplyContext
        ' An empty input list never reaches the server; a new ServerReplyContext with its default
        ' state is returned.
        If NonWorkingTimeModels.Count > 0 Then
            ' Only models that are added, modified or deleted are sent. If none qualify, an empty
            ' list is still passed to UpdateModelListAsync.
            Dim nonWorkingTimeUpdate As List(Of NonWorkingTimeModel) = NonWorkingTimeModels.Where(Function(m As NonWorkingTimeModel) m.IsAddedOrModified Or m.IsDeleted).ToList
            reply = Await UpdateModelListAsync("NonWorkingTime", nonWorkingTimeUpdate).ConfigureAwait(False)
            If reply.Success Then
                ' Only the models that were actually sent accept their changes; the unchanged
                ' models are left as they were.
                For Each nonWorkingTime As NonWorkingTimeModel In nonWorkingTimeUpdate
                    nonWorkingTime.AcceptAllChanges()
                Next
            End If
            Return reply
        End If
        Return New ServerReplyContext
    End Function

#Region " Sync Functions "
    Public Async Function GetNonWorkingTimeToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of NonWorkingTimeModel))
        ' Offset and Take page the server's rows changed since LastSyncDateTime, and the base
        ' helper carries the customer, owner and split-mode filters.
        Return Await GetToSyncAsync(Of NonWorkingTimeModel)("NonWorkingTime", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    Public Async Function UpdateNonWorkingTimeToSyncAsync(RecordInSync As Boolean, NonWorkingTimeModel As NonWorkingTimeModel) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list so that it goes through the same upsert and
        ' transaction as a batch.
        Return Await UpdateNonWorkingTimeListToSyncAsync(RecordInSync, New List(Of NonWorkingTimeModel) From {NonWorkingTimeModel})
    End Function

    ''' <summary>
    ''' Upserts each model by its NonWorkingTime key. A select decides between an update of the
    ''' existing row and an insert of a new one. RecordInSync decides whether the rows are stamped
    ''' as matching the server or as locally modified.
    ''' </summary>
    Public Async Function UpdateNonWorkingTimeListToSyncAsync(RecordInSync As Boolean, NonWorkingTimeModels As List(Of NonWorkingTimeModel)) As Task(Of ServerReplyContext)
        Dim toRet As New ServerReplyContext
        Dim tblName As String = "tblNonWorkingTime"
        If UseMasterDatabase Then
            tblName &= "Master"
        End If

        Using nCon As New DatabaseConnection
            ' The whole batch runs in one transaction. A failing select, update or insert
            ' returns inside this Using, so the transaction is disposed uncommitted and the
            ' batch is rolled back.
            Using nTrans As SqliteTransaction = nCon.Connection.BeginTransaction(True)

                ' The three commands are built once, bound to the transaction, and reused for
                ' every model; each use clears the parameters first.
                Dim selectCmd As New SqliteCommand("Select [NonWorkingTime] from " & tblName & " where NonWorkingTime = @NonWorkingTime", nCon.Connection, nTrans)
                selectCmd.CommandType = CommandType.Text
                Dim updateCmd As New SqliteCommand("Update " & tblName & " Set [NonWorkingTime] = @NonWorkingTime,[ContactID] = @ContactID,[ServiceType] = @ServiceType,[AcademicYear] = @AcademicYear,[FromDate] = @FromDate,[ToDate] = @ToDate,[LeaveType] = @LeaveType,[Description] = @Description,[Approved] = @Approved,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [NonWorkingTime]= @NonWorkingTime", nCon.Connection, nTrans)
                updateCmd.CommandType = CommandType.Text
                ' Inserts write RecordDeleted as 0, but the update statement never touches
                ' RecordDeleted, so an existing row flagged as deleted stays flagged after an
                ' update.
                Dim insertCmd As New SqliteCommand("Insert into " & tblName & "([NonWorkingTime],[ContactID],[ServiceType],[AcademicYear],[FromDate],[ToDate],[LeaveType],[Description],[Approved],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@NonWorkingTime,@ContactID,@ServiceType,@AcademicYear,@FromDate,@ToDate,@LeaveType,@Description,@Approved,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", nCon.Connection, nTrans)
                insertCmd.CommandType = CommandType.Text

                Try
                    For Each mdl As NonWorkingTimeModel In NonWorkingTimeModels
                        Dim recordExists As Boolean = False
                        selectCmd.Parameters.Clear()
                        ' The key is stored and compared as the Guid's default hyphenated text,
                        ' the same form the lookup predicates quote.
                        selectCmd.Parameters.AddWithValue("@NonWorkingTime", mdl.NonWorkingTime.ToString)
                        Try
                            Using sdr As SqliteDataReader = Await selectCmd.ExecuteReaderAsync
                                ' The reader is drained fully, and any returned row marks the
                                ' record as existing.
                                While sdr.Read
                                    recordExists = True
                                End While
                            End Using
                        Catch ex As Exception
                            toRet.Success = False
                            toRet.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            toRet.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(selectCmd)
                            Return toRet
                        End Try

                        If recordExists Then
                            updateCmd.Parameters.Clear()
                            Try
                                updateCmd.Parameters.AddWithValue("@NonWorkingTime", mdl.NonWorkingTime.ToString)
                                updateCmd.Parameters.AddWithValue("@ContactID", Core.CoreFunctions.SetSQLiteNullable(mdl.ContactID, "Guid"))
                                updateCmd.Parameters.AddWithValue("@ServiceType", Core.CoreFunctions.SetSQLiteNullable(mdl.ServiceType, "Guid"))
                                updateCmd.Parameters.AddWithValue("@AcademicYear", mdl.AcademicYear.ToString)
                                ' ToLocalTime leaves a Local DateTime unchanged and treats an
                                ' Unspecified one as UTC, so the stored text is always in local
                                ' time with millisecond precision.
                                updateCmd.Parameters.AddWithValue("@FromDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", mdl.FromDate.ToLocalTime))
                                updateCmd.Parameters.AddWithValue("@ToDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", mdl.ToDate.ToLocalTime))
                                updateCmd.Parameters.AddWithValue("@LeaveType", Core.CoreFunctions.SetSQLiteNullable(mdl.LeaveType, "Guid"))
                                updateCmd.Parameters.AddWithValue("@Description", mdl.Description)
                                updateCmd.Parameters.AddWithValue("@Approved", mdl.Approved)
                                updateCmd.Parameters.AddWithValue("@Archive", mdl.Archive)
                                ' In sync: ModifiedDateTime is cleared to NULL and
                                ' LastSyncDateTime becomes now. Not in sync: ModifiedDateTime
                                ' becomes now and the model's own LastSyncDateTime is kept,
                                ' written without any time-zone conversion.
                                If RecordInSync Then
                                    updateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    updateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    updateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    updateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", mdl.LastSyncDateTime))
                                End If
                                Await updateCmd.ExecuteNonQueryAsync
                            Catch ex As Exception
                                toRet.Success = False
                                toRet.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                toRet.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCmd)
                                Return toRet
                            End Try
                        Else
                            Try
                                insertCmd.Parameters.Clear()
                                insertCmd.Parameters.AddWithValue("@NonWorkingTime", mdl.NonWorkingTime.ToString)
                                insertCmd.Parameters.AddWithValue("@ContactID", Core.CoreFunctions.SetSQLiteNullable(mdl.ContactID, "Guid"))
                                insertCmd.Parameters.AddWithValue("@ServiceType", Core.CoreFunctions.SetSQLiteNullable(mdl.ServiceType, "Guid"))
                                insertCmd.Parameters.AddWithValue("@AcademicYear", mdl.AcademicYear.ToString)
                                insertCmd.Parameters.AddWithValue("@FromDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", mdl.FromDate.ToLocalTime))
                                insertCmd.Parameters.AddWithValue("@ToDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", mdl.ToDate.ToLocalTime))
                                insertCmd.Parameters.AddWithValue("@LeaveType", Core.CoreFunctions.SetSQLiteNullable(mdl.LeaveType, "Guid"))
                                insertCmd.Parameters.AddWithValue("@Description", mdl.Description)
                                insertCmd.Parameters.AddWithValue("@Approved", mdl.Approved)
                                insertCmd.Parameters.AddWithValue("@Archive", mdl.Archive)
                                ' Applies the same in-sync stamping rules as the update branch, so
                                ' a row reads the same whichever branch wrote it.
                                If RecordInSync Then
                                    insertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    insertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    insertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    insertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", mdl.LastSyncDateTime))
                                End If
                                Await insertCmd.ExecuteNonQueryAsync
                            Catch ex As Exception
                                toRet.Success = False
                                toRet.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                toRet.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertCmd)
                                Return toRet
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    ' Catches failures outside the three per-statement handlers and attaches the
                    ' connection string instead of a command dump.
                    toRet.Success = False
                    toRet.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    toRet.ErrorContext.AdditionalInformation = "Connection String : " & nCon.Connection.ConnectionString
                    Return toRet
                End Try

                ' Reached only after every model has been written without error, so a partial
                ' batch is never committed.
                nTrans.Commit()
            End Using
        End Using
        Return toRet
    End Function

    ''' <summary>
    ''' With RecordInSync, the row is physically deleted. Otherwise RecordDeleted is set to 1, which
    ''' hides the row from every lookup while keeping it in the table. A key with no row affects
    ''' nothing and is not an error.
    ''' </summary>
    Public Async Function DeleteNonWorkingTimeToSyncAsync(RecordInSync As Boolean, NonWorkingTime As Guid) As Task(Of ServerReplyContext)
        Dim toRet As New ServerReplyContext
        Dim tblName As String = "tblNonWorkingTime"
        If UseMasterDatabase Then
            tblName &= "Master"
        End If

        Using nCon As New DatabaseConnection
            Using nTrans As SqliteTransaction = nCon.Connection.BeginTransaction(True)

                If RecordInSync Then
                    ' The command is bound to the transaction and disposed in the Finally block
                    ' whether or not execution threw.
                    Dim nCmd As New SqliteCommand("Delete from " & tblName & " where [NonWorkingTime] = @NonWorkingTime", nCon.Connection, nTrans)
                    Try
                        nCmd.CommandType = CommandType.Text
                        nCmd.Parameters.AddWithValue("@NonWorkingTime", NonWorkingTime.ToString)
                        Await nCmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        toRet.Success = False
                        ' On failure, the error context and a dump of the command are stored in
                        ' toRet, which the method returns after the commit below.
                        toRet.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        toRet.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(nCmd)
                    Finally
                        nCmd.Dispose()
                    End Try
                Else
                    Dim nCmd As New SqliteCommand("Update " & tblName & " Set RecordDeleted = 1 where [NonWorkingTime] = @NonWorkingTime", nCon.Connection, nTrans)
                    Try
                        nCmd.CommandType = CommandType.Text
                        nCmd.Parameters.AddWithValue("@NonWorkingTime", NonWorkingTime.ToString)
                        Await nCmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        toRet.Success = False
                        toRet.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        toRet.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(nCmd)
                    Finally
                        nCmd.Dispose()
                    End Try
                End If

                ' Commits the single statement run above; the result of the call is carried in
                ' toRet.
                nTrans.Commit()
            End Using
        End Using
        Return toRet
    End Function

    ''' <summary>
    ''' Applies the same hard-delete or RecordDeleted choice as the single delete, but to every
    ''' listed key in one statement.
    ''' </summary>
    Public Async Function DeleteNonWorkingTimeListToSyncAsync(RecordInSync As Boolean, syncNonWorkingTimeGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim toRet As New ServerReplyContext
        Dim tblName As String = "tblNonWorkingTime"
        If UseMasterDatabase Then
            tblName &= "Master"
        End If

        ' Builds a quoted, comma-separated list. For example, two Guids g1 and g2 become
        ' 'g1','g2', written in the same text form used for the stored keys.
        Dim syncNonWorkingTimeGuidString As String = ""
        For Each whatGuid In syncNonWorkingTimeGuids
            If syncNonWorkingTimeGuidString <> "" Then syncNonWorkingTimeGuidString &= ","
            syncNonWorkingTimeGuidString &= "'" & whatGuid.ToString & "'"
        Next


        Using nCon As New DatabaseConnection
            Using nTrans As SqliteTransaction = nCon.Connection.BeginTransaction(True)

                If RecordInSync Then
                    ' The keys are placed literally inside the In list, so one statement covers
                    ' the whole list within the transaction.
                    Dim nCmd As New SqliteCommand("Delete from " & tblName & " where [NonWorkingTime] In (" & syncNonWorkingTimeGuidString & ")", nCon.Connection, nTrans)
                    Try
                        nCmd.CommandType = CommandType.Text
                        Await nCmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        toRet.Success = False
                        toRet.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        toRet.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(nCmd)
                    Finally
                        nCmd.Dispose()
                    End Try
                Else
                    ' Flags every listed row with RecordDeleted = 1 in one statement; keys that
                    ' match no row are simply not updated.
                    Dim nCmd As New SqliteCommand("Update " & tblName & " Set RecordDeleted = 1 where [NonWorkingTime] In (" & syncNonWorkingTimeGuidString & ")", nCon.Connection, nTrans)
                    Try
                        nCmd.CommandType = CommandType.Text
                        Await nCmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        toRet.Success = False
                        toRet.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        toRet.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(nCmd)
                    Finally
                        nCmd.Dispose()
                    End Try
                End If

                ' Commits whichever single statement ran; an error from it is reported through
                ' toRet.
                nTrans.Commit()
            End Using
        End Using
        Return toRet
    End Function
#End Region

    ''' <summary>
    ''' Returns all lookup rows in one list.
    ''' </summary>
    Public Async Function NonWorkingTimeLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKNonWorkingTimeModel))
        ' Builds LookupSQL plus a where clause and a sort, then reads every matching row through
        ' ReadLookup. On any exception, Success is cleared and the command text is attached.
        ' ModelList is assigned only after the reader finishes, so a failure part way does not
        ' return the rows read so far.
        Dim toRet As New ServerLKModelListReplyContext(Of LKNonWorkingTimeModel)

        Dim mdls As New List(Of LKNonWorkingTimeModel)
        Dim tblName As String = "tblNonWorkingTime"
        If UseMasterDatabase Then
            tblName &= "Master"
        End If
        Dim sqlCommand As String = ""
        ' A non-empty sort order from the base class is appended as-is, so it must include its own
        ' "order by"; the fallback sorts by ContactID.
        Dim lookupSortOrder As String = GetLookupListSortOrder()
        If lookupSortOrder = "" Then
            lookupSortOrder = "order by " & tblName & ".ContactID"
        End If

        sqlCommand = LookupSQL()
        If Predicate = "" Then
            ' Rows with RecordDeleted = 1 are always excluded, which is how soft deletes from the
            ' sync methods disappear from lookups.
            sqlCommand &= " where " & tblName & ".RecordDeleted = 0 " & lookupSortOrder
        Else
            ' The predicate is wrapped in parentheses so that an Or inside it cannot bypass the
            ' RecordDeleted filter. For example, "a Or b" becomes "where (a Or b) and
            ' tblNonWorkingTime.RecordDeleted = 0 order by ...".
            sqlCommand &= " where (" & Predicate & ") and " & tblName & ".RecordDeleted = 0 " & lookupSortOrder
        End If

        Using nCon As New DatabaseConnection
            Using nComm As New SqliteCommand(sqlCommand, nCon.Connection)
                Try
                    nComm.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await nComm.ExecuteReaderAsync
                        While sdr.Read
                            ' Each row is mapped by ReadLookup and kept in reader order, which
                            ' follows the sort clause.
                            mdls.Add(ReadLookup(sdr))
                        End While
                    End Using

                    toRet.ModelList = mdls
                Catch ex As Exception
                    toRet.Success = False
                    toRet.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    toRet.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(nComm)
                End Try
            End Using
        End Using

        Return toRet
    End Function

    ''' <summary>
    ''' Returns the LKModel for a given NonWorkingTime
    ''' </summary>
    Public Async Function NonWorkingTimeLookupItemAsync(NonWorkingTime As Guid) As Task(Of ServerLKModelReplyContext(Of LKNonWorkingTimeModel))
        Dim toRet As New ServerLKModelReplyContext(Of LKNonWorkingTimeModel)

        Dim tblName As String = If(UseMasterDatabase, "tblNonWorkingTimeMaster", "tblNonWorkingTime")
        ' Filters on the key through the general lookup, so a soft-deleted row is not found
        ' either.
        Dim reply As ServerLKModelListReplyContext(Of LKNonWorkingTimeModel) = Await NonWorkingTimeLookupAsync(String.Format(tblName & ".NonWorkingTime = '{0}'", NonWorkingTime))
        If reply.Success Then
            ' FirstOrDefault gives Nothing when no row matches, while Success stays as the list
            ' reply set it; callers must check Model for Nothing.
            toRet.Model = reply.ModelList.FirstOrDefault
        Else
            ' Copies the list call's error context into this single-item reply.
            toRet.SetError(reply.ErrorContext, "")
        End If

        Return toRet
    End Function

    ''' <summary>
    ''' Returns a list of LKModels that belong to a given AcademicYear.
    ''' </summary>
    Public Async Function NonWorkingTimeLookupByAcademicYearAsync(AcademicYear As Guid) As Task(Of ServerLKModelListReplyContext(Of LKNonWorkingTimeModel))
        Dim tblName As String = If(UseMasterDatabase, "tblNonWorkingTimeMaster", "tblNonWorkingTime")
        ' Formatting the Guid with {1} gives the same hyphenated text the sync methods store, so
        ' the quoted comparison matches.
        Return Await NonWorkingTimeLookupAsync(String.Format("{0}.AcademicYear = '{1}'", tblName, AcademicYear))
    End Function

    ''' <summary>
    ''' Returns a list of LKModels that belong to a given ContactID.
    ''' </summary>
    Public Async Function NonWorkingTimeLookupByContactIDAsync(ContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKNonWorkingTimeModel))
        Dim tblName As String = If(UseMasterDatabase, "tblNonWorkingTimeMaster", "tblNonWorkingTime")
        ' Matches only rows whose ContactID is set; rows with a NULL ContactID never equal the
        ' quoted Guid.
        Return Await NonWorkingTimeLookupAsync(String.Format("{0}.ContactID = '{1}'", tblName, ContactID))
    End Function

    ''' <summary>
    ''' Returns a list of LKModels that belong to a given LeaveType.
    ''' </summary>
    Public Async Function NonWorkingTimeLookupByLeaveTypeAsync(LeaveType As Guid) As Task(Of ServerLKModelListReplyContext(Of LKNonWorkingTimeModel))
        Dim tblName As String = If(UseMasterDatabase, "tblNonWorkingTimeMaster", "tblNonWorkingTime")
        ' Compares the LeaveType text column with the Guid's hyphenated form; rows with a NULL
        ' LeaveType are not returned.
        Return Await NonWorkingTimeLookupAsync(String.Format("{0}.LeaveType = '{1}'", tblName, LeaveType))
    End Function

    ''' <summary>
    ''' Returns a list of LKModels that belong to a given ServiceType.
    ''' </summary>
    Public Async Function NonWorkingTimeLookupByServiceTypeAsync(ServiceType As Guid) As Task(Of ServerLKModelListReplyContext(Of LKNonWorkingTimeModel))
        Dim tblName As String = If(UseMasterDatabase, "tblNonWorkingTimeMaster", "tblNonWorkingTime")
        ' Compares the ServiceType text column with the Guid's hyphenated form; rows with a NULL
        ' ServiceType are not returned.
        Return Await NonWorkingTimeLookupAsync(String.Format("{0}.ServiceType = '{1}'", tblName, ServiceType))
    End Function

    Public Async Function NonWorkingTimeLookupByAcademicYearContactIDAsync(AcademicYear As Guid, ContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKNonWorkingTimeModel))
        Dim tblName As String = If(UseMasterDatabase, "tblNonWorkingTimeMaster", "tblNonWorkingTime")
        ' Both conditions are joined with And inside the predicate, and NonWorkingTimeLookupAsync
        ' then adds its parentheses and the RecordDeleted filter.
        Return Await NonWorkingTimeLookupAsync(String.Format(tblName & ".AcademicYear = '{0}' And " & tblName & ".ContactID = '{1}'", AcademicYear, ContactID))
    End Function

    Public Async Function NonWorkingTimeLookupByAcademicYearServiceTypeAsync(AcademicYear As Guid, ServiceType As Guid) As Task(Of ServerLKModelListReplyContext(Of LKNonWorkingTimeModel))
        Dim tblName As String = If(UseMasterDatabase, "tblNonWorkingTimeMaster", "tblNonWorkingTime")
        ' Builds the same two-column And predicate as the contact variant, using ServiceType in
        ' place of ContactID.
        Return Await NonWorkingTimeLookupAsync(String.Format(tblName & ".AcademicYear = '{0}' And " & tblName & ".ServiceType = '{1}'", AcademicYear, ServiceType))
    End Function

    Public Async Function GetNonWorkingTimeModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of NonWorkingTimeModel))
        ' With the defaults, the request asks for the first page of up to 10000 rows with archived
        ' records excluded, as "IncludeArchive=False&Offset=0&Take=10000".
        Dim paras As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of NonWorkingTimeModel)("NonWorkingTime/GetNonWorkingTimeModelList", paras).ConfigureAwait(False)
    End Function
    Public Async Function GetNonWorkingTimeModelAsync(NonWorkingTime As Guid) As Task(Of ServerModelReplyContext(Of NonWorkingTimeModel))
        Dim paras As String = String.Format("NonWorkingTime={0}", NonWorkingTime)
        ' Sends the key as a single query parameter to the base "NonWorkingTime" route and returns
        ' one model rather than a list.
        Return Await GetModelAsync(Of NonWorkingTimeModel)("NonWorkingTime", paras).ConfigureAwait(False)
    End Function
    Public Async Function GetNonWorkingTimeModelListByAcademicYearAsync(AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of NonWorkingTimeModel))
        Dim paras As String = String.Format("AcademicYear={0}", AcademicYear)
        ' Passes the year Guid as the only query parameter; filtering happens on the server, not
        ' in the local table.
        Return Await GetModelListAsync(Of NonWorkingTimeModel)("NonWorkingTime/GetNonWorkingTimeModelListByAcademicYear", paras).ConfigureAwait(False)
    End Function
    Public Async Function GetNonWorkingTimeModelListByContactIDAsync(ContactID As Guid) As Task(Of ServerModelListReplyContext(Of NonWorkingTimeModel))
        Dim paras As String = String.Format("ContactID={0}", ContactID)
        ' Sends only the ContactID filter; the server route named in the call returns the matching
        ' list.
        Return Await GetModelListAsync(Of NonWorkingTimeModel)("NonWorkingTime/GetNonWorkingTimeModelListByContactID", paras).ConfigureAwait(False)
    End Function
    Public Async Function GetNonWorkingTimeModelListByLeaveTypeAsync(LeaveType As Guid) As Task(Of ServerModelListReplyContext(Of NonWorkingTimeModel))
        Dim paras As String = String.Format("LeaveType={0}", LeaveType)
        ' Sends only the LeaveType filter to its own server route and returns the list the server
        ' replies with.
        Return Await GetModelListAsync(Of NonWorkingTimeModel)("NonWorkingTime/GetNonWorkingTimeModelListByLeaveType", paras).ConfigureAwait(False)
    End Function
    Public Async Function GetNonWorkingTimeModelListByServiceTypeAsync(ServiceType As Guid) As Task(Of ServerModelListReplyContext(Of NonWorkingTimeModel))
        Dim paras As String = String.Format("ServiceType={0}", ServiceType)
        ' Sends only the ServiceType filter to its own server route; unlike the local lookup, no
        ' RecordDeleted filtering happens here.
        Return Await GetModelListAsync(Of NonWorkingTimeModel)("NonWorkingTime/GetNonWorkingTimeModelListByServiceType", paras).ConfigureAwait(False)
    End Function

    Public Async Function GetNonWorkingTimeModelListByAcademicYearContactIDAsync(AcademicYear As Guid, ContactID As Nullable(Of Guid)) As Task(Of ServerModelListReplyContext(Of NonWorkingTimeModel))
        ' When ContactID has no value, it is formatted as an empty string, giving
        ' "AcademicYear=<guid>&ContactID=".
        Dim paras As String = String.Format("AcademicYear={0}&ContactID={1}", AcademicYear, ContactID)
        Return Await GetModelListAsync(Of NonWorkingTimeModel)("NonWorkingTime/GetNonWorkingTimeModelListByAcademicYearContactID", paras).ConfigureAwait(False)
    End Function

End Class
