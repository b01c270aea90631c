Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Local-cache and web API access for SLA request change events. Every local query uses
''' tblSLARequestChangeEvent, or tblSLARequestChangeEventMaster when UseMasterDatabase
''' is set, so both tables must keep the same columns.
''' </summary>
Public Class SLARequestChangeEventProxy
    Inherits TortenixBaseProxy

#Region "Constructors"
    Sub New()
    End Sub

    Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub
#End Region

#Region "Generic"

    ''' <summary>
    ''' Makes sure the local table exists at the current layout version. Returns True when
    ''' nothing had to change and False when the table was created or rebuilt.
    ''' </summary>
    Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim reply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim tableName = "tblSLARequestChangeEvent"
        If Me.UseMasterDatabase Then tableName &= "Master"

        Using dbconn As New DatabaseConnection
            ' Raise this when the layout from GetCreateSQLite changes.
            Dim latestVersionNo = 1
            Dim versionNoReply = LocalDatabase.GetLocalObjectVersionNo(tableName, dbconn.Connection)
            If versionNoReply.Success = False Then Return versionNoReply.AsServerObjectReplyContext(False)
            Dim tableExistReply = LocalDatabase.TableExists(tableName, dbconn.Connection)
            If tableExistReply.Success = False Then Return tableExistReply
            If versionNoReply.ReplyObject <> latestVersionNo OrElse tableExistReply.ReplyObject = False Then
                If tableExistReply.ReplyObject Then
                    Dim dropReply = LocalDatabase.ExecuteLocalSQL("Drop table " & tableName, dbconn.Connection)
                    If dropReply.Success = False Then
                        reply.Success = dropReply.Success
                        reply.ErrorContext = dropReply.ErrorContext
                        Return reply
                    End If
                End If

                For Each q In SLARequestChangeEventModel.GetCreateSQLite(Me.UseMasterDatabase)
                    Dim createReply = LocalDatabase.ExecuteLocalSQL(q, dbconn.Connection)
                    If createReply.Success = False Then
                        reply.Success = createReply.Success
                        reply.ErrorContext = createReply.ErrorContext
                        Return reply
                    End If
                Next
                reply.ReplyObject = False
            End If
        End Using
        Return reply
    End Function

    ''' <summary>
    ''' Builds a lookup item from the current reader row.
    ''' </summary>
    Shared Function ReadLookup(sdr As SqliteDataReader) As LKSLARequestChangeEventModel
        Return New LKSLARequestChangeEventModel With {
            .SLARequestEvent = Guid.Parse(sdr("SLARequestEvent")),
            .SLARequestChange = Guid.Parse(sdr("SLARequestChange")),
            .ContactID = Guid.Parse(sdr("ContactID")),
            .EventType = CStr(sdr("EventType")),
            .EventDateTime = CDate(sdr("EventDateTime")),
            .EventDetail = CStr(sdr("EventDetail"))
        }
    End Function

    Function LookupSQL() As String
        Dim tableName = "tblSLARequestChangeEvent"
        If Me.UseMasterDatabase Then tableName &= "Master"
        Return "Select * from " & tableName
    End Function

#End Region

#Region "SLARequestChangeEvent Specific"
    Async Function SelectByRequestChangeAsync(SLARequestChange As Guid) As Task(Of ServerModelListReplyContext(Of SLARequestChangeEvent_SelectByRequestChangeModel))
        Dim urlParams = $"SLARequestChange={SLARequestChange}"
        Return Await Me.GetModelListAsync(Of SLARequestChangeEvent_SelectByRequestChangeModel)("SLARequestChangeEvent/SelectByRequestChange", urlParams).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The model is marked unchanged only when the server accepts the update.
    ''' </summary>
    Async Function UpdateSLARequestChangeEventModelAsync(SLARequestChangeEventModel As SLARequestChangeEventModel) As Task(Of ServerReplyContext)
        Dim reply = Await Me.UpdateModelAsync("SLARequestChangeEvent", SLARequestChangeEventModel).ConfigureAwait(False)
        If reply.Success Then SLARequestChangeEventModel.AcceptAllChanges()
        Return reply
    End Function

    Async Function UpdateSLARequestChangeEventModelListAsync(SLARequestChangeEventModels As List(Of SLARequestChangeEventModel)) As Task(Of ServerReplyContext)
        If SLARequestChangeEventModels.Count <= 0 Then Return New ServerReplyContext

        Dim changedModels = (From m In SLARequestChangeEventModels
                             Where m.IsAddedOrModified Or m.IsDeleted).ToList
        Dim reply = Await Me.UpdateModelListAsync("SLARequestChangeEvent", changedModels).ConfigureAwait(False)
        If reply.Success Then
            For Each _model In changedModels
                _model.AcceptAllChanges()
            Next
        End If
        Return reply
    End Function

#End Region

#Region "LocalDatabase IO"

    Async Function GetSLARequestChangeEventToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of SLARequestChangeEventModel))
        Return Await Me.GetToSyncAsync(Of SLARequestChangeEventModel)("SLARequestChangeEvent", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    Async Function UpdateSLARequestChangeEventToSyncAsync(RecordInSync As Boolean, SLARequestChangeEventModel As SLARequestChangeEventModel) As Task(Of ServerReplyContext)
        Return Await Me.UpdateSLARequestChangeEventListToSyncAsync(RecordInSync, New List(Of SLARequestChangeEventModel) From {SLARequestChangeEventModel})
    End Function

    ''' <summary>
    ''' Upserts each model into the local table inside one transaction. RecordInSync True means
    ''' the data came from the server, so ModifiedDateTime is cleared and LastSyncDateTime is
    ''' set to now; False means a local edit, so ModifiedDateTime is set to now.
    ''' </summary>
    Async Function UpdateSLARequestChangeEventListToSyncAsync(RecordInSync As Boolean, SLARequestChangeEventModels As List(Of SLARequestChangeEventModel)) As Task(Of ServerReplyContext)
        Dim _sr As New ServerReplyContext

        Dim tableName As String = "tblSLARequestChangeEvent"
        If Me.UseMasterDatabase Then tableName += "Master"
        Using dbconn As New DatabaseConnection
            Using dbTransaction = dbconn.Connection.BeginTransaction(True)

                Dim selectSQL As New SqliteCommand("Select [SLARequestEvent] from " & tableName & " where SLARequestEvent = @SLARequestEvent", dbconn.Connection, dbTransaction)
                selectSQL.CommandType = Data.CommandType.Text

                Dim updateSQL As New SqliteCommand("Update " & tableName & " Set [SLARequestEvent] = @SLARequestEvent,[SLARequestChange] = @SLARequestChange,[ContactID] = @ContactID,[EventType] = @EventType,[EventDateTime] = @EventDateTime,[EventDetail] = @EventDetail,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [SLARequestEvent]= @SLARequestEvent", dbconn.Connection, dbTransaction)
                updateSQL.CommandType = Data.CommandType.Text

                Dim insertSQL As New SqliteCommand("Insert into " & tableName & "([SLARequestEvent],[SLARequestChange],[ContactID],[EventType],[EventDateTime],[EventDetail],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@SLARequestEvent,@SLARequestChange,@ContactID,@EventType,@EventDateTime,@EventDetail,@ModifiedDateTime,@LastSyncDateTime,0)", dbconn.Connection, dbTransaction)
                insertSQL.CommandType = Data.CommandType.Text

                Try
                    For Each itemModel In SLARequestChangeEventModels
                        Dim recordExists As Boolean = False
                        selectSQL.Parameters.Clear()
                        selectSQL.Parameters.AddWithValue("@SLARequestEvent", itemModel.SLARequestEvent.ToString())
                        Try
                            Using sdr = Await selectSQL.ExecuteReaderAsync()
                                While sdr.Read
                                    recordExists = True
                                End While
                            End Using
                        Catch ex As Exception
                            _sr.Success = False
                            _sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            _sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(selectSQL)
                            ' Returning before the commit rolls back the rows written in this call.
                            Return _sr
                        End Try

                        Dim cmd = If(recordExists, updateSQL, insertSQL)
                        Try
                            cmd.Parameters.Clear()
                            cmd.Parameters.AddWithValue("@SLARequestEvent", itemModel.SLARequestEvent.ToString())
                            cmd.Parameters.AddWithValue("@SLARequestChange", itemModel.SLARequestChange.ToString())
                            cmd.Parameters.AddWithValue("@ContactID", itemModel.ContactID.ToString())
                            cmd.Parameters.AddWithValue("@EventType", itemModel.EventType)
                            cmd.Parameters.AddWithValue("@EventDateTime", $"{itemModel.EventDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                            cmd.Parameters.AddWithValue("@EventDetail", itemModel.EventDetail)
                            If RecordInSync Then
                                cmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                cmd.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                            Else
                                cmd.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                cmd.Parameters.AddWithValue("@LastSyncDateTime", $"{itemModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                            End If
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            _sr.Success = False
                            _sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            _sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                            Return _sr
                        End Try
                    Next
                Catch ex As Exception
                    _sr.Success = False
                    _sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    _sr.ErrorContext.AdditionalInformation = "Connection String : " & dbconn.Connection.ConnectionString
                    Return _sr
                End Try

                dbTransaction.Commit()
            End Using
        End Using
        Return _sr
    End Function

    ''' <summary>
    ''' With RecordInSync True the row is removed from the cache. Otherwise it is only flagged
    ''' RecordDeleted = 1, so the lookups no longer return it.
    ''' </summary>
    Async Function DeleteSLARequestChangeEventToSyncAsync(RecordInSync As Boolean, SLARequestEvent As Guid) As Task(Of ServerReplyContext)
        Return Await Me.DeleteSLARequestChangeEventListToSyncAsync(RecordInSync, New List(Of Guid) From {SLARequestEvent})
    End Function

    Async Function DeleteSLARequestChangeEventListToSyncAsync(RecordInSync As Boolean, syncSLARequestChangeEventGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim _sr As New ServerReplyContext

        Dim tableName As String = "tblSLARequestChangeEvent"
        If Me.UseMasterDatabase Then tableName += "Master"
        ' One parameter per Guid for the IN clause (@SLARequestEvent0,@SLARequestEvent1 ...); an empty list matches nothing.
        Dim parameters As New List(Of SqliteParameter)
        For Each itemGuid In syncSLARequestChangeEventGuids
            parameters.Add(New SqliteParameter("@SLARequestEvent" & parameters.Count, itemGuid.ToString))
        Next
        Dim sql = If(RecordInSync, "Delete from " & tableName, "Update " & tableName & " Set RecordDeleted = 1") & " where [SLARequestEvent] In (" & String.Join(",", parameters.Select(Function(p) p.ParameterName)) & ")"
        Using dbconn As New DatabaseConnection
            Using dbTransaction = dbconn.Connection.BeginTransaction(True)
                Using cmd As New SqliteCommand(sql, dbconn.Connection, dbTransaction)
                    cmd.CommandType = Data.CommandType.Text
                    cmd.Parameters.AddRange(parameters)
                    Try
                        Await cmd.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        _sr.Success = False
                        _sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        _sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    End Try
                End Using
                dbTransaction.Commit()
            End Using
        End Using
        Return _sr
    End Function
#End Region

#Region "LocalDatabaseLookups"
    ''' <summary>
    ''' Reads non-deleted rows from the local table. Predicate is placed into the where clause
    ''' as raw SQL, so it must name columns with the table name in use; its values go in Parameters.
    ''' </summary>
    Async Function SLARequestChangeEventLookupAsync(Optional Predicate As String = "", Optional Parameters As IEnumerable(Of SqliteParameter) = Nothing) As Task(Of ServerLKModelListReplyContext(Of LKSLARequestChangeEventModel))
        Dim reply As New ServerLKModelListReplyContext(Of LKSLARequestChangeEventModel)
        Dim result As New List(Of LKSLARequestChangeEventModel)

        Dim tablename = "tblSLARequestChangeEvent"
        If Me.UseMasterDatabase Then tablename &= "Master"
        Dim orderBy = Me.GetLookupListSortOrder
        If orderBy = "" Then orderBy = "order by " & tablename & ".EventDateTime"

        Dim SQL = Me.LookupSQL()
        If Predicate = "" Then
            SQL &= " where " & tablename & ".RecordDeleted = 0 " & orderBy
        Else
            SQL &= " where (" & Predicate & ") and " & tablename & ".RecordDeleted = 0 " & orderBy
        End If

        Using dbconn As New DatabaseConnection
            Using cmd As New SqliteCommand(SQL, dbconn.Connection)
                Try
                    cmd.CommandType = Data.CommandType.Text
                    If Parameters IsNot Nothing Then cmd.Parameters.AddRange(Parameters)
                    Using sdr = Await cmd.ExecuteReaderAsync()
                        While sdr.Read
                            result.Add(SLARequestChangeEventProxy.ReadLookup(sdr))
                        End While
                    End Using
                    reply.ModelList = result
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End Using
        Return reply
    End Function

    ''' <summary>
    ''' Model is Nothing when no row matches or the only match is soft-deleted.
    ''' </summary>
    Async Function SLARequestChangeEventLookupItemAsync(SLARequestEvent As Guid) As Task(Of ServerLKModelReplyContext(Of LKSLARequestChangeEventModel))
        Dim reply As New ServerLKModelReplyContext(Of LKSLARequestChangeEventModel)
        Dim tableName = If(Me.UseMasterDatabase, "tblSLARequestChangeEventMaster", "tblSLARequestChangeEvent")
        Dim listReply = Await Me.SLARequestChangeEventLookupAsync($"{tableName}.SLARequestEvent = @SLARequestEvent", {New SqliteParameter("@SLARequestEvent", SLARequestEvent.ToString)})
        If listReply.Success Then
            reply.Model = listReply.ModelList.FirstOrDefault
        Else
            reply.SetError(listReply.ErrorContext, "")
        End If
        Return reply
    End Function
    Async Function SLARequestChangeEventLookupByContactIDAsync(ContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKSLARequestChangeEventModel))
        Dim tableName = If(Me.UseMasterDatabase, "tblSLARequestChangeEventMaster", "tblSLARequestChangeEvent")
        Return Await Me.SLARequestChangeEventLookupAsync($"{tableName}.ContactID = @ContactID", {New SqliteParameter("@ContactID", ContactID.ToString)})
    End Function
    Async Function SLARequestChangeEventLookupBySLARequestChangeAsync(SLARequestChange As Guid) As Task(Of ServerLKModelListReplyContext(Of LKSLARequestChangeEventModel))
        Dim tableName = If(Me.UseMasterDatabase, "tblSLARequestChangeEventMaster", "tblSLARequestChangeEvent")
        Return Await Me.SLARequestChangeEventLookupAsync($"{tableName}.SLARequestChange = @SLARequestChange", {New SqliteParameter("@SLARequestChange", SLARequestChange.ToString)})
    End Function

#End Region

#Region "Server Contact"

    Async Function GetSLARequestChangeEventModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of SLARequestChangeEventModel))
        Dim urlParams = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await Me.GetModelListAsync(Of SLARequestChangeEventModel)("SLARequestChangeEvent/GetSLARequestChangeEventModelList", urlParams).ConfigureAwait(False)
    End Function
    Async Function GetSLARequestChangeEventModelAsync(SLARequestEvent As Guid) As Task(Of ServerModelReplyContext(Of SLARequestChangeEventModel))
        Dim urlParams = $"SLARequestEvent={SLARequestEvent}"
        Return Await Me.GetModelAsync(Of SLARequestChangeEventModel)("SLARequestChangeEvent", urlParams).ConfigureAwait(False)
    End Function
    Async Function GetSLARequestChangeEventModelListByContactIDAsync(ContactID As Guid) As Task(Of ServerModelListReplyContext(Of SLARequestChangeEventModel))
        Dim urlParameters = $"ContactID={ContactID}"
        Return Await Me.GetModelListAsync(Of SLARequestChangeEventModel)("SLARequestChangeEvent/GetSLARequestChangeEventModelListByContactID", urlParameters).ConfigureAwait(False)
    End Function
    Async Function GetSLARequestChangeEventModelListBySLARequestChangeAsync(SLARequestChange As Guid) As Task(Of ServerModelListReplyContext(Of SLARequestChangeEventModel))
        Dim urlParameters = $"SLARequestChange={SLARequestChange}"
        Return Await Me.GetModelListAsync(Of SLARequestChangeEventModel)("SLARequestChangeEvent/GetSLARequestChangeEventModelListBySLARequestChange", urlParameters).ConfigureAwait(False)
    End Function

#End Region

End Class
