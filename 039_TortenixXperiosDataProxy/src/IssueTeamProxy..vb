' Keeps a local SQLite table of issue teams, named tblIssueTeam or tblIssueTeamMaster depending on
' UseMasterDatabase, and passes model reads and writes to inherited service helpers.
' ValidateLocalTable comes first: it drops and rebuilds the table when it is missing or its stored
' version differs. The sync methods then upsert or delete rows inside a transaction, stamping
' ModifiedDateTime and LastSyncDateTime according to RecordInSync. The lookup methods read rows
' not flagged RecordDeleted into LKIssueTeamModel objects through LookupSQL and ReadLookup. The
' remaining methods build an endpoint name and a query-style parameter string and hand them to
' base-class calls.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Microsoft.Data.Sqlite
Imports System.Data.Common
Public Class IssueTeamProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Sets none of UseMasterDatabase, UseUnauthorisedAPIService or APIKey, so all three keep
    ''' whatever values the base class gives them.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True here but to False in the overload without a key,
    ''' so switching overloads changes which service setting applies.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub
    ''' <summary>
    ''' Returns ReplyObject True when the existing table was kept and False when it was just
    ''' created, which tells the caller the table is empty and every row must be fetched again; any
    ''' SQL failure gives Success False instead.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim bln As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim TableName As String = "tblIssueTeam"
        If Me.UseMasterDatabase = True Then TableName = TableName & "Master"
        Using conn As New DatabaseConnection
            ' Compared with the version number stored for the table; changing this value makes
            ' every existing table fail the check below and be dropped and rebuilt, which loses
            ' its rows.
            Dim DBVersionNo As Integer = 1
            'TEST VERSION NUMBER OF EXISTING TABLE
            Dim vrc As ServerObjectReplyContext(Of Integer) = GetLocalObjectVersionNo(TableName, conn.Connection)
            If vrc.Success = False Then
                ' Carries the version lookup's error into a Boolean reply whose ReplyObject is
                ' False.
                Return vrc.AsServerObjectReplyContext(False)
            End If

            'TEST IF THE TABLE EXISTS
            Dim rc As ServerObjectReplyContext(Of Boolean) = TableExists(TableName, conn.Connection)
            If rc.Success = False Then
                Return rc
            End If

            'the table was not create
            If vrc.ReplyObject <> DBVersionNo OrElse rc.ReplyObject = False Then
                'Need to delete previous definition
                If rc.ReplyObject = True Then
                    ' The drop runs only when the table exists, so creating a table for the first
                    ' time never fails on a missing-table error.
                    Dim rs As ServerReplyContext = ExecuteLocalSQL("Drop table " & TableName & "", conn.Connection)
                    If rs.Success = False Then
                        bln.Success = False
                        bln.ErrorContext = rs.ErrorContext
                        Return bln
                    End If
                End If
                'create the new definitions and exit
                Dim sql As List(Of String) = IssueTeamModel.GetCreateSQLite(Me.UseMasterDatabase)
                For Each line As String In sql
                    Dim rsCreate As ServerReplyContext = ExecuteLocalSQL(line, conn.Connection)
                    If rsCreate.Success = False Then
                        bln.Success = False
                        bln.ErrorContext = rsCreate.ErrorContext
                        Return bln
                    End If
                Next

                'since we created the table we can get all from the new baseDate
                bln.ReplyObject = False
            End If
        End Using 'closes the connection
        Return bln
    End Function
    ''' <summary>
    ''' Maps one row by column name; IssueTeam is stored as text and parsed back with Guid.Parse,
    ''' which throws on text that is not a valid GUID.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKIssueTeamModel
        Dim lkm As New LKIssueTeamModel
        lkm.IssueTeam = Guid.Parse(sdr("IssueTeam"))
        lkm.IssueTeamDsc = sdr("IssueTeamDsc")
        lkm.TriageTeam = sdr("TriageTeam")
        lkm.CRMTeam = sdr("CRMTeam")
        lkm.Archive = sdr("Archive")
        Return lkm
    End Function
    ''' <summary>
    ''' Returns an unfiltered select; IssueTeamLookupAsync appends the where clause and the sort
    ''' order to it.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim TableName As String = "tblIssueTeam"
        If Me.UseMasterDatabase = True Then TableName = TableName & "Master"
        Return "Select * from " & TableName & ""
    End Function
    ''' <summary>
    ''' Overrides the base-class hook to return True for this table.
    ''' </summary>
    Protected Overrides Function IsSharedTable() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Upserts each model in list order inside one transaction, so the whole list is written or
    ''' none of it is. The three commands are built once and reused, with their parameters cleared
    ''' for each item.
    ''' </summary>
    Public Async Function UpdateIssueTeamListToSyncAsync(RecordInSync As Boolean, IssueTeamModels As List(Of IssueTeamModel)) As Task(Of ServerReplyContext)
        Dim rc As New ServerReplyContext
        Dim TableName As String = "tblIssueTeam"
        If Me.UseMasterDatabase = True Then TableName = TableName & "Master"
        Using conn As New DatabaseConnection
            ' With deferred set to True, SQLite takes its lock at the first read or write rather
            ' than when the transaction begins.
            Using trans As SqliteTransaction = conn.Connection.BeginTransaction(True)
                ' Used only to test whether a row with this key already exists.
                Dim cmdSelect As New SqliteCommand("Select [IssueTeam] from " & TableName & " where IssueTeam = @IssueTeam", conn.Connection, trans)
                cmdSelect.CommandType = CommandType.Text
                Dim cmdUpdate As New SqliteCommand("Update " & TableName & " Set [IssueTeam] = @IssueTeam,[IssueTeamDsc] = @IssueTeamDsc,[TriageTeam] = @TriageTeam,[CRMTeam] = @CRMTeam,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [IssueTeam]= @IssueTeam", conn.Connection, trans)
                cmdUpdate.CommandType = CommandType.Text
                ' New rows always start with RecordDeleted 0; the update above leaves
                ' RecordDeleted unchanged, so a row flagged earlier stays hidden from lookups
                ' after an update.
                Dim cmdInsert As New SqliteCommand("Insert into " & TableName & "([IssueTeam],[IssueTeamDsc],[TriageTeam],[CRMTeam],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@IssueTeam,@IssueTeamDsc,@TriageTeam,@CRMTeam,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", conn.Connection, trans)
                cmdInsert.CommandType = CommandType.Text
                Try
                    For Each itm As IssueTeamModel In IssueTeamModels
                        Dim RecordExists As Boolean = False
                        ' The select command is reused for every item, so last item's parameter
                        ' has to be removed before the new one is added.
                        cmdSelect.Parameters.Clear()
                        cmdSelect.Parameters.AddWithValue("@IssueTeam", itm.IssueTeam.ToString())
                        Try
                            Using sdr As SqliteDataReader = Await cmdSelect.ExecuteReaderAsync()
                                ' Any returned row marks the record as existing; the loop just
                                ' drains the reader so it closes before the next command runs on
                                ' the same connection.
                                While sdr.Read()
                                    RecordExists = True
                                End While
                            End Using
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString())
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdSelect)
                            Return rc
                        End Try
                        If RecordExists Then
                            cmdUpdate.Parameters.Clear()
                            Try
                                cmdUpdate.Parameters.AddWithValue("@IssueTeam", itm.IssueTeam.ToString())
                                cmdUpdate.Parameters.AddWithValue("@IssueTeamDsc", itm.IssueTeamDsc)
                                cmdUpdate.Parameters.AddWithValue("@TriageTeam", itm.TriageTeam)
                                cmdUpdate.Parameters.AddWithValue("@CRMTeam", itm.CRMTeam)
                                cmdUpdate.Parameters.AddWithValue("@Archive", itm.Archive)
                                ' RecordInSync True means the data already matches the sync
                                ' source: ModifiedDateTime becomes NULL and LastSyncDateTime
                                ' becomes now. False marks a local change: a save at 10:15 on a
                                ' model last synced at 09:00 stores ModifiedDateTime
                                ' "…10:15:00.000" and keeps LastSyncDateTime "…09:00:00.000".
                                If RecordInSync Then
                                    cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    ' Timestamps are stored as local-time text in yyyy-MM-dd
                                    ' HH:mm:ss.fff form, which sorts in time order when compared
                                    ' as strings.
                                    cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", itm.LastSyncDateTime))
                                End If
                                Await cmdUpdate.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                rc.Success = False
                                rc.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString())
                                rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                                Return rc
                            End Try
                        Else
                            Try
                                cmdInsert.Parameters.Clear()
                                ' The key is written with Guid.ToString, the same text form the
                                ' select and delete methods match against.
                                cmdInsert.Parameters.AddWithValue("@IssueTeam", itm.IssueTeam.ToString())
                                cmdInsert.Parameters.AddWithValue("@IssueTeamDsc", itm.IssueTeamDsc)
                                cmdInsert.Parameters.AddWithValue("@TriageTeam", itm.TriageTeam)
                                cmdInsert.Parameters.AddWithValue("@CRMTeam", itm.CRMTeam)
                                cmdInsert.Parameters.AddWithValue("@Archive", itm.Archive)
                                If RecordInSync Then
                                    cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", itm.LastSyncDateTime))
                                End If
                                Await cmdInsert.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                rc.Success = False
                                rc.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString())
                                rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdInsert)
                                Return rc
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    ' Catches failures that the inner handlers do not cover, such as adding the
                    ' select parameter, and reports the connection string instead of a command.
                    rc.Success = False
                    rc.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString())
                    rc.ErrorContext.AdditionalInformation = "Connection String : " & conn.Connection.ConnectionString
                    Return rc
                End Try
                ' Every failure path returns earlier, and the transaction is disposed without
                ' this commit.
                trans.Commit()
            End Using
        End Using
        Return rc
    End Function

    ''' <summary>
    ''' RecordInSync True removes the row outright. False sets only RecordDeleted to 1, which keeps
    ''' the row in the table while lookups filter it out. A key with no row affects nothing and
    ''' still returns success.
    ''' </summary>
    Public Async Function DeleteIssueTeamToSyncAsync(RecordInSync As Boolean, IssueTeam As Guid) As Task(Of ServerReplyContext)
        Dim rc As New ServerReplyContext
        Dim TableName As String = "tblIssueTeam"
        If Me.UseMasterDatabase = True Then TableName = TableName & "Master"
        Using conn As New DatabaseConnection
            Using trans As SqliteTransaction = conn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using cmd As New SqliteCommand("Delete from " & TableName & " where [IssueTeam] = @IssueTeam", conn.Connection, trans)
                        cmd.CommandType = CommandType.Text
                        Try
                            cmd.Parameters.AddWithValue("@IssueTeam", IssueTeam.ToString())
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString())
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                Else
                    Using cmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [IssueTeam] = @IssueTeam", conn.Connection, trans)
                        cmd.CommandType = CommandType.Text
                        Try
                            cmd.Parameters.AddWithValue("@IssueTeam", IssueTeam.ToString())
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString())
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                End If
                ' This line runs on both paths, so rc, not the commit, carries any failure from
                ' the command.
                trans.Commit()
            End Using
        End Using
        Return rc
    End Function

    ''' <summary>
    ''' The same as the single-key delete, but it acts on many keys in one statement. The keys are
    ''' joined into a quoted IN list; two GUIDs give "'guid1','guid2'".
    ''' </summary>
    Public Async Function DeleteIssueTeamListToSyncAsync(RecordInSync As Boolean, syncIssueTeamGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim rc As New ServerReplyContext
        Dim TableName As String = "tblIssueTeam"
        If Me.UseMasterDatabase = True Then TableName = TableName & "Master"
        Dim GuidList As String = ""
        For Each g As Guid In syncIssueTeamGuids
            If GuidList <> "" Then GuidList = GuidList & ","
            ' Guid.ToString gives the hyphenated form the insert stored, so the text comparison
            ' inside IN matches the stored keys.
            GuidList = GuidList & "'" & g.ToString() & "'"
        Next
        Using conn As New DatabaseConnection
            Using trans As SqliteTransaction = conn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using cmd As New SqliteCommand("Delete from " & TableName & " where [IssueTeam] In (" & GuidList & ")", conn.Connection, trans)
                        cmd.CommandType = CommandType.Text
                        Try
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString())
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                Else
                    Using cmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [IssueTeam] In (" & GuidList & ")", conn.Connection, trans)
                        cmd.CommandType = CommandType.Text
                        Try
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString())
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                End If
                trans.Commit()
            End Using
        End Using
        Return rc
    End Function

    ''' <summary>
    ''' Predicate is a raw SQL fragment. It is wrapped in parentheses before being joined with AND,
    ''' so an OR inside it cannot bypass the RecordDeleted = 0 filter.
    ''' </summary>
    Public Async Function IssueTeamLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKIssueTeamModel))
        Dim rc As New ServerLKModelListReplyContext(Of LKIssueTeamModel)
        Dim lst As New List(Of LKIssueTeamModel)
        Dim TableName As String = "tblIssueTeam"
        If Me.UseMasterDatabase = True Then TableName = TableName & "Master"
        Dim SQL As String = ""
        ' Uses a sort clause from the base class when it gives one; an empty string falls back to
        ' ordering by description.
        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then SortOrder = "order by " & TableName & ".IssueTeamDsc"
        SQL = LookupSQL()
        If Predicate = "" Then
            SQL = SQL & " where " & TableName & ".RecordDeleted = 0 " & SortOrder
        Else
            ' Example: Predicate "tblIssueTeam.Archive = 0" gives "Select * from tblIssueTeam
            ' where (tblIssueTeam.Archive = 0) and tblIssueTeam.RecordDeleted = 0 order by
            ' tblIssueTeam.IssueTeamDsc".
            SQL = SQL & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
        End If
        Using conn As New DatabaseConnection
            Using cmd As New SqliteCommand(SQL, conn.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync()
                        While sdr.Read()
                            lst.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' A query with no matching rows leaves an empty list, and Success keeps its
                    ' default.
                    rc.ModelList = lst
                    Return rc
                Catch ex As Exception
                    rc.Success = False
                    rc.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString())
                    rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return rc
                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Builds a key predicate and reuses the list lookup, so rows flagged RecordDeleted are
    ''' excluded here too. Model is Nothing when no row matches.
    ''' </summary>
    Public Async Function IssueTeamLookupItemAsync(IssueTeam As Guid) As Task(Of ServerLKModelReplyContext(Of LKIssueTeamModel))
        Dim rc As New ServerLKModelReplyContext(Of LKIssueTeamModel)
        Dim TableName As String = If(Me.UseMasterDatabase, "tblIssueTeamMaster", "tblIssueTeam")
        ' String.Format writes the Guid in the same hyphenated text form that the rows were stored
        ' with.
        Dim lrc As ServerLKModelListReplyContext(Of LKIssueTeamModel) = Await IssueTeamLookupAsync(String.Format(TableName & ".IssueTeam = '{0}'", IssueTeam))
        If lrc.Success Then
            rc.Model = lrc.ModelList.FirstOrDefault()
        Else
            ' Copies the list lookup's error into the single-item reply.
            rc.SetError(lrc.ErrorContext, "")
        End If
        Return rc
    End Function

    Public Async Function GetIssueTeamModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of IssueTeamModel))
        ' Boolean formats as "True" or "False", so the default call sends
        ' "IncludeArchive=False&Offset=0&Take=10000".
        Dim Parameters As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of IssueTeamModel)("IssueTeam/GetIssueTeamModelList", Parameters).ConfigureAwait(False)
    End Function

    Public Async Function GetIssueTeamModelAsync(IssueTeam As Guid, IssueTeamDependantsMask As Integer) As Task(Of ServerModelReplyContext(Of IssueTeamModel))
        ' The mask is passed through as a plain integer; it is not interpreted here.
        Dim Parameters As String = String.Format("IssueTeam={0}&IssueTeamDependantsMask={1}", IssueTeam, IssueTeamDependantsMask)
        Return Await GetModelAsync(Of IssueTeamModel)("IssueTeam", Parameters).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' AcceptAllChanges runs only after a successful update, so a failed save keeps the model's
    ''' change state and the same call can be retried.
    ''' </summary>
    Public Async Function UpdateIssueTeamModelAsync(IssueTeamModel As IssueTeamModel) As Task(Of ServerReplyContext)
        Dim rc As ServerReplyContext = Await UpdateModelAsync(Of IssueTeamModel)("IssueTeam", IssueTeamModel).ConfigureAwait(False)
        If rc.Success Then
            IssueTeamModel.AcceptAllChanges()
        End If
        Return rc
    End Function

    ''' <summary>
    ''' Only added, modified or deleted models are sent, and only they have their changes accepted
    ''' on success. An empty input list returns a fresh reply without any call; a non-empty list
    ''' with no changes still sends an empty list.
    ''' </summary>
    Public Async Function UpdateIssueTeamModelListAsync(IssueTeamModels As List(Of IssueTeamModel)) As Task(Of ServerReplyContext)
        If IssueTeamModels.Count > 0 Then
            Dim ChangedModels As List(Of IssueTeamModel) = IssueTeamModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList()
            Dim rc As ServerReplyContext = Await UpdateModelListAsync(Of IssueTeamModel)("IssueTeam", ChangedModels).ConfigureAwait(False)
            If rc.Success Then
                For Each itm As IssueTeamModel In ChangedModels
                    itm.AcceptAllChanges()
                Next
            End If
            Return rc
        End If
        Return New ServerReplyContext
    End Function

    Public Async Function GetIssueTeamToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of IssueTeamModel))
        ' Passes every filter through unchanged; the "IssueTeam" name selects the sync endpoint.
        Return Await GetToSyncAsync(Of IssueTeamModel)("IssueTeam", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Wraps the single model in a list, so it goes through the same transactional upsert and
    ''' timestamp rules as the list version.
    ''' </summary>
    Public Async Function UpdateIssueTeamToSyncAsync(RecordInSync As Boolean, IssueTeamModel As IssueTeamModel) As Task(Of ServerReplyContext)
        Return Await UpdateIssueTeamListToSyncAsync(RecordInSync, New List(Of IssueTeamModel) From {IssueTeamModel})
    End Function

End Class
