' Keeps a local SQLite table of ProspectusItemSubject rows, each linking a ProspectusItem Guid to
' a Subject Guid, and passes model reads and writes for the same entity to a remote service
' through the base proxy. ValidateLocalTable builds the table on demand. The sync update and
' delete methods write rows inside one transaction and set ModifiedDateTime, LastSyncDateTime or
' RecordDeleted depending on RecordInSync. The lookup methods all go through one query builder
' that hides rows with RecordDeleted set. Every local method picks its table from
' UseMasterDatabase, so that flag must be set through a constructor before any call.
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core

''' <summary>
''' UseMasterDatabase, UseUnauthorisedAPIService, APIKey, GetLookupListSortOrder and the generic
''' Get/Update/ToSync helpers are used through Me but not declared here, so they come from
''' TortenixBaseProxy.
''' </summary>
Public Class ProspectusItemSubjectProxy
    Inherits TortenixBaseProxy

#Region "Constructors"

    ''' <summary>
    ''' Sets no flags, so UseMasterDatabase, UseUnauthorisedAPIService and APIKey keep whatever
    ''' values the base class gives them.
    ''' </summary>
    Sub New()

    End Sub

    ''' <summary>
    ''' Here UseUnauthorisedAPIService defaults to True. The UseMaster-only overload below defaults
    ''' it to False, so the overload chosen changes which service is used when the flag is omitted.
    ''' </summary>
    Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets no APIKey, unlike the overload above.
    ''' </summary>
    Sub New(ByVal UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub
#End Region

#Region "Validate Local"

    ''' <summary>
    ''' ReplyObject True means the table already existed at the expected version and was left alone.
    ''' False means it was just created, or dropped and recreated, so it holds no rows. Success
    ''' False means a version check, drop or create step failed, and ErrorContext says which.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        Dim rc As ServerObjectReplyContext(Of Boolean) = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        ' The same naming rule appears in every local method: the base name is used, with "Master"
        ' appended when UseMasterDatabase is set.
        Dim TableName As String = "tblProspectusItemSubject"

        If Me.UseMasterDatabase Then
            TableName &= "Master"
        End If

        Using dbc As New DatabaseConnection
            ' The stored version is compared against this number. Any stored value other than 1
            ' causes the table to be dropped and rebuilt from the model's create script.
            Dim expectedVersionNo As Integer = 1

            'Check the version
            Dim LocalVersionRC As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, dbc.Connection)
            If Not LocalVersionRC.Success Then
                ' Turns the failed Integer reply into a Boolean reply carrying the same error,
                ' with False as the value.
                Return LocalVersionRC.AsServerObjectReplyContext(Of Boolean)(False)
            End If

            Dim TableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, dbc.Connection)
            If Not TableExists.Success Then
                Return TableExists
            End If

            ' Cases: version 1 and table present leaves the table alone and returns True. Version
            ' 2 and table present drops and recreates it. Table absent creates it whatever the
            ' version reads. The last two cases both return False.
            If LocalVersionRC.ReplyObject <> expectedVersionNo OrElse Not TableExists.ReplyObject Then
                If TableExists.ReplyObject Then
                    ' Dropping discards every local row in the table, which is why ReplyObject is
                    ' set to False afterwards.
                    Dim DropRC As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", dbc.Connection)
                    If Not DropRC.Success Then
                        rc.Success = False
                        rc.ErrorContext = DropRC.ErrorContext
                        Return rc
                    End If
                End If
                ' GetCreateSQLite returns several statements, run in list order on the same
                ' connection. The first one that fails stops the loop and its error is returned.
                Dim CreateSQL As List(Of String) = Tortenix.Xperios.Models.ProspectusItemSubjectModel.GetCreateSQLite(Me.UseMasterDatabase)
                For Each SQL As String In CreateSQL
                    Dim CreateRC As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(SQL, dbc.Connection)
                    If Not CreateRC.Success Then
                        rc.Success = False
                        rc.ErrorContext = CreateRC.ErrorContext
                        Return rc
                    End If
                Next
                rc.ReplyObject = False
            End If
        End Using
        Return rc
    End Function

#End Region

#Region "Lookups"

    ''' <summary>
    ''' The columns are read as text and parsed into Guids. A null or malformed value makes
    ''' Guid.Parse throw. In ProspectusItemSubjectLookupAsync that exception is caught by the
    ''' surrounding Try and reported as a failed reply.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As Microsoft.Data.Sqlite.SqliteDataReader) As Tortenix.Xperios.Models.LKProspectusItemSubjectModel
        Dim m As Tortenix.Xperios.Models.LKProspectusItemSubjectModel = New Tortenix.Xperios.Models.LKProspectusItemSubjectModel
        m.ProspectusItemSubject = Guid.Parse(CStr(sdr.Item("ProspectusItemSubject")))
        m.ProspectusItem = Guid.Parse(CStr(sdr.Item("ProspectusItem")))
        m.Subject = Guid.Parse(CStr(sdr.Item("Subject")))
        Return m
    End Function

    ''' <summary>
    ''' Returns the bare select with no where or order clause. ProspectusItemSubjectLookupAsync
    ''' appends both, so a caller using this alone also gets soft-deleted rows.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim TableName As String = "tblProspectusItemSubject"

        If Me.UseMasterDatabase Then
            TableName &= "Master"
        End If
        Return ("Select * from " & TableName & "")
    End Function

#End Region

#Region "Sync Update Methods"

#Region "UpdateProspectusItemSubjectToSyncAsync"

    ''' <summary>
    ''' Wraps the single model in a one-item list so that both paths share the same upsert and
    ''' transaction logic.
    ''' </summary>
    Public Async Function UpdateProspectusItemSubjectToSyncAsync(ByVal RecordInSync As Boolean, ByVal ProspectusItemSubjectModel As Tortenix.Xperios.Models.ProspectusItemSubjectModel) As Task(Of ServerReplyContext)

        Return Await Me.UpdateProspectusItemSubjectListToSyncAsync(RecordInSync, New List(Of Tortenix.Xperios.Models.ProspectusItemSubjectModel) From {ProspectusItemSubjectModel})

    End Function

#End Region

    ''' <summary>
    ''' Upserts each model by its ProspectusItemSubject key within one transaction, so either all
    ''' models are written or none are. With RecordInSync True, ModifiedDateTime is cleared and
    ''' LastSyncDateTime is set to now. With False, ModifiedDateTime is set to now and the model's
    ''' own LastSyncDateTime is kept. Times are stored as local-time text, so 14:05:09.123 is
    ''' written as "… 14:05:09.123" after the date part.
    ''' </summary>
    Public Async Function UpdateProspectusItemSubjectListToSyncAsync(ByVal RecordInSync As Boolean, ByVal ProspectusItemSubjectModels As List(Of Tortenix.Xperios.Models.ProspectusItemSubjectModel)) As Task(Of ServerReplyContext)
        Dim rc As New ServerReplyContext
        Dim TableName As String = "tblProspectusItemSubject"

        If Me.UseMasterDatabase Then
            TableName &= "Master"
        End If


        Using dbc As New DatabaseConnection
                ' In Microsoft.Data.Sqlite the True argument asks for a deferred transaction, so
                ' SQLite takes its locks only when the first read or write runs, not at begin.
                Using tr = dbc.Connection.BeginTransaction(True)
                ' Returns one row when the key is already present. Reading any row sets Exists,
                ' and that decides between Update and Insert.
                Dim CheckCmd As SqliteCommand = New SqliteCommand("Select [ProspectusItemSubject] from " & TableName & " where " & _
                            "ProspectusItemSubject = @ProspectusItemSubject", dbc.Connection, tr)
                CheckCmd.CommandType = CommandType.Text

                    ' The three commands are built once and reused for every model. Only their
                    ' parameters change on each pass of the loop.
                    Dim UpdateCmd As SqliteCommand = New SqliteCommand("Update " & TableName & " Set [ProspectusItemSubject] = @ProspectusItemSubject,[ProspectusItem] = @ProspectusItem,[Subject] = @Subject,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where " & _
                            " [ProspectusItemSubject]= @ProspectusItemSubject", dbc.Connection, tr)
                    UpdateCmd.CommandType = CommandType.Text

                    ' Insert writes RecordDeleted as 0. Update leaves RecordDeleted untouched, so
                    ' a soft-deleted row that is updated stays hidden from lookups.
                    Dim InsertCmd As SqliteCommand = New SqliteCommand("Insert into " & TableName & "([ProspectusItemSubject],[ProspectusItem],[Subject],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values " & _
                        "(@ProspectusItemSubject,@ProspectusItem,@Subject,@ModifiedDateTime,@LastSyncDateTime,0)", dbc.Connection, tr)
                    InsertCmd.CommandType = CommandType.Text

                    Try
                        For Each pism In ProspectusItemSubjectModels
                            Dim Exists As Boolean = False
                            ' AddWithValue appends to the collection, so clearing first stops the
                            ' previous model's parameters from being sent again with duplicate
                            ' names.
                            CheckCmd.Parameters.Clear()
                            CheckCmd.Parameters.AddWithValue("@ProspectusItemSubject", pism.ProspectusItemSubject.ToString())

                            Try
                                Using sdr = Await CheckCmd.ExecuteReaderAsync()
                                    While sdr.Read
                                    Exists = True
                                    End While
                                End Using
                            Catch ex As Exception
                                ' Returning here skips tr.Commit. Disposing the uncommitted
                                ' SqliteTransaction rolls back every row already written by this
                                ' call.
                                rc.Success = False
                                rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CheckCmd)
                                Return rc
                            End Try

                            If Exists Then
                                UpdateCmd.Parameters.Clear()
                                Try
                                    UpdateCmd.Parameters.AddWithValue("@ProspectusItemSubject", pism.ProspectusItemSubject.ToString())
                                    UpdateCmd.Parameters.AddWithValue("@ProspectusItem", pism.ProspectusItem.ToString())
                                    UpdateCmd.Parameters.AddWithValue("@Subject", pism.Subject.ToString())
                                    ' The in-sync branch records the row as matching the server,
                                    ' with no local modification time. The other branch stamps a
                                    ' local modification time and keeps the last sync time
                                    ' supplied by the model.
                                    If RecordInSync Then
                                        UpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                        UpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    Else
                                        UpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                        UpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", pism.LastSyncDateTime))
                                    End If
                                    Await UpdateCmd.ExecuteNonQueryAsync
                                Catch ex As Exception
                                    rc.Success = False
                                    rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                    rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCmd)
                                    Return rc
                                End Try

                            Else
                                Try
                                    InsertCmd.Parameters.Clear()
                                    InsertCmd.Parameters.AddWithValue("@ProspectusItemSubject", pism.ProspectusItemSubject.ToString())
                                    InsertCmd.Parameters.AddWithValue("@ProspectusItem", pism.ProspectusItem.ToString())
                                    InsertCmd.Parameters.AddWithValue("@Subject", pism.Subject.ToString())
                                    If RecordInSync Then
                                        InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                        InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    Else
                                        InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                        InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", pism.LastSyncDateTime))
                                    End If
                                    Await InsertCmd.ExecuteNonQueryAsync
                                Catch ex As Exception
                                    rc.Success = False
                                    rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                    rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCmd)
                                    Return rc
                                End Try
                            End If
                        Next
                    Catch ex As Exception
                        ' Catches errors raised outside the per-command handlers, such as
                        ' enumerating the list. It reports the connection string, because no
                        ' single command is to blame.
                        rc.Success = False
                        rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        rc.ErrorContext.AdditionalInformation = "Connection String : " & dbc.Connection.ConnectionString
                        Return rc
                    End Try
                    ' Reached only when every model was checked and written without an error
                    ' return, so the whole batch is committed at once.
                    tr.Commit()
                End Using
            End Using

        Return rc
    End Function

#End Region

#Region "Delete Sync Methods"

#Region "DeleteProspectusItemSubjectToSyncAsync"

    ''' <summary>
    ''' With RecordInSync True the row is physically deleted. Otherwise RecordDeleted is set to 1,
    ''' which keeps the row but hides it from every lookup here. A key that matches no row affects
    ''' zero rows and raises no error, so rc stays successful.
    ''' </summary>
    Public Async Function DeleteProspectusItemSubjectToSyncAsync(ByVal RecordInSync As Boolean, ByVal ProspectusItemSubject As Guid) As Task(Of ServerReplyContext)
        Dim rc As New ServerReplyContext
        Dim TableName As String = "tblProspectusItemSubject"

        If Me.UseMasterDatabase Then
            TableName &= "Master"
        End If

        Using dbc As New DatabaseConnection
            Using tr = dbc.Connection.BeginTransaction(True)
                ' Chooses between a hard delete and the soft-delete flag. Both branches run in the
                ' same transaction and reach the same Commit.
                If RecordInSync Then
                    Using cmd = New SqliteCommand("Delete from " & TableName & " where [ProspectusItemSubject] = @ProspectusItemSubject", dbc.Connection, tr)
                        cmd.CommandType = CommandType.Text
                        Try
                            cmd.Parameters.AddWithValue("@ProspectusItemSubject", ProspectusItemSubject.ToString())
                            Await cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                Else
                    ' Only RecordDeleted changes in this branch. ModifiedDateTime and
                    ' LastSyncDateTime keep their earlier values.
                    Using cmd = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ProspectusItemSubject] = @ProspectusItemSubject", dbc.Connection, tr)
                        cmd.CommandType = CommandType.Text
                        Try
                            cmd.Parameters.AddWithValue("@ProspectusItemSubject", ProspectusItemSubject.ToString())
                            Await cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                End If
                tr.Commit()
            End Using
        End Using
        Return rc
    End Function

#End Region

    ''' <summary>
    ''' Same hard or soft delete as the single-key method, but done for every Guid in one statement
    ''' with an IN list. The keys are written into the SQL text as quoted strings rather than bound
    ''' as parameters.
    ''' </summary>
    Public Async Function DeleteProspectusItemSubjectListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncProspectusItemSubjectGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim rc As New ServerReplyContext
        Dim TableName As String = "tblProspectusItemSubject"

        If Me.UseMasterDatabase Then
            TableName &= "Master"
        End If

            ' Builds the IN list text. For two Guids g1 and g2 it becomes 'g1','g2', which is used
            ' as In ('g1','g2').
            Dim deleteGuids As String = ""
        For Each it In syncProspectusItemSubjectGuids
            ' Adds a comma before every element except the first, so the list has no leading or
            ' trailing comma.
            If deleteGuids <> "" Then deleteGuids &= ","
                deleteGuids &= "'" & it.ToString & "'"
        Next

        Using dbc As New DatabaseConnection
            Using tr = dbc.Connection.BeginTransaction(True)
                If RecordInSync Then
                    ' One statement removes every listed row, and the error handling below covers
                    ' the whole batch.
                    Using cmd = New SqliteCommand("Delete from " & TableName & " where [ProspectusItemSubject] In (" & deleteGuids & ")", dbc.Connection, tr)
                        cmd.CommandType = CommandType.Text
                        Try
                            Await cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                                rc.Success = False
                                rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                Else
                        ' Soft-deletes every listed row in one statement, setting RecordDeleted to
                        ' 1 so lookups no longer return them.
                        Using cmd = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ProspectusItemSubject] In (" & deleteGuids & ")", dbc.Connection, tr)
                            cmd.CommandType = CommandType.Text
                            Try
                                Await cmd.ExecuteNonQueryAsync
                            Catch ex As Exception
                                rc.Success = False
                                rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                            End Try
                        End Using
                    End If
                tr.Commit()
            End Using
        End Using
        Return rc
    End Function

#End Region

#Region "Lookup Methods"

#Region "ProspectusItemSubjectLookup"

    ''' <summary>
    ''' Predicate is a raw SQL condition that the caller must qualify with the table name. It is
    ''' combined with RecordDeleted = 0 and a sort clause. With the predicate
    ''' "tblProspectusItemSubject.Subject = 'x'" and no custom sort, the query becomes Select * from
    ''' tblProspectusItemSubject where (tblProspectusItemSubject.Subject = 'x') and
    ''' tblProspectusItemSubject.RecordDeleted = 0 order by tblProspectusItemSubject.ProspectusItem.
    ''' </summary>
    Public Async Function ProspectusItemSubjectLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of Tortenix.Xperios.Models.LKProspectusItemSubjectModel))
        Dim rc As New ServerLKModelListReplyContext(Of Tortenix.Xperios.Models.LKProspectusItemSubjectModel)
        Dim ProspectusItemSubjectList As List(Of Tortenix.Xperios.Models.LKProspectusItemSubjectModel) = New List(Of Tortenix.Xperios.Models.LKProspectusItemSubjectModel)

        Dim TableName As String = "tblProspectusItemSubject"

        If Me.UseMasterDatabase Then
            TableName &= "Master"
        End If

		Dim sqlStr As String = ""

		' GetLookupListSortOrder must return a complete clause that includes "order by". An empty
		' result falls back to sorting by ProspectusItem.
		Dim ObjectLookupSQL As String = Me.GetLookupListSortOrder
		If ObjectLookupSQL = "" Then
			ObjectLookupSQL = "order by " & TableName & ".ProspectusItem"
		End If


		sqlStr = Me.LookupSQL()

		If Predicate = "" Then
			' The predicate is wrapped in parentheses so that an OR inside it cannot escape the
			' RecordDeleted filter.
			sqlStr += " where " & TableName & ".RecordDeleted = 0 " & ObjectLookupSQL
		Else
			sqlStr += " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & ObjectLookupSQL
		End If

		Using dbc As New DatabaseConnection
            Using cmd As New SqliteCommand(sqlStr, dbc.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            ProspectusItemSubjectList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' ModelList is set only when the whole read succeeds. It is an empty list, not
                    ' Nothing, when no rows match.
                    rc.ModelList = ProspectusItemSubjectList
                Catch ex As Exception
                    rc.Success = False
                    rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return rc
                End Try
            End Using
        End Using

        Return rc
    End Function

#End Region

#Region "ProspectusItemSubjectLookupItem"

    ''' <summary>
    ''' Reuses the list lookup with an equality predicate on the key. Model is Nothing when the key
    ''' is absent or the row is soft-deleted.
    ''' </summary>
    Public Async Function ProspectusItemSubjectLookupItemAsync(ByVal ProspectusItemSubject As Guid) As Task(Of ServerLKModelReplyContext(Of Tortenix.Xperios.Models.LKProspectusItemSubjectModel))
        Dim rc As New ServerLKModelReplyContext(Of Tortenix.Xperios.Models.LKProspectusItemSubjectModel)

        Dim TableName As String = If(Me.UseMasterDatabase, "tblProspectusItemSubjectMaster", "tblProspectusItemSubject")
        Dim lkRC As ServerLKModelListReplyContext(Of Tortenix.Xperios.Models.LKProspectusItemSubjectModel) = Await Me.ProspectusItemSubjectLookupAsync(String.Format("" & TableName & ".ProspectusItemSubject = '{0}'", ProspectusItemSubject))
        If lkRC.Success Then
            rc.Model = lkRC.ModelList.FirstOrDefault
        Else
            ' Copies the list lookup's error into this single-model reply, so callers check
            ' Success here in the same way.
            rc.SetError(lkRC.ErrorContext, "")
        End If
        Return rc
    End Function

#End Region

#Region "ProspectusItemSubjectLookupByProspectusItem"

    ''' <summary>
    ''' Returns every non-deleted row for one ProspectusItem, in the default or configured lookup
    ''' order.
    ''' </summary>
    Public Async Function ProspectusItemSubjectLookupByProspectusItemAsync(ByVal ProspectusItem As Guid) As Task(Of ServerLKModelListReplyContext(Of Tortenix.Xperios.Models.LKProspectusItemSubjectModel))
        Dim TableName As String = If(Me.UseMasterDatabase, "tblProspectusItemSubjectMaster", "tblProspectusItemSubject")
        Return Await Me.ProspectusItemSubjectLookupAsync(String.Format("{0}.ProspectusItem = '{1}'", TableName, ProspectusItem))
    End Function

#End Region

#Region "ProspectusItemSubjectLookupBySubject"

    ''' <summary>
    ''' Returns every non-deleted row for one Subject. The Guid is formatted into a quoted
    ''' predicate, as in the other lookups.
    ''' </summary>
    Public Async Function ProspectusItemSubjectLookupBySubjectAsync(ByVal Subject As Guid) As Task(Of ServerLKModelListReplyContext(Of Tortenix.Xperios.Models.LKProspectusItemSubjectModel))
        Dim TableName As String = If(Me.UseMasterDatabase, "tblProspectusItemSubjectMaster", "tblProspectusItemSubject")
        Return Await Me.ProspectusItemSubjectLookupAsync(String.Format("{0}.Subject = '{1}'", TableName, Subject))
    End Function

#End Region

#End Region

#Region "Get Model Calls"

#Region "GetProspectusItemSubjectModelList"

    ''' <summary>
    ''' Calls the remote list endpoint with paging values in a form-style body. The defaults give
    ''' "IncludeArchive=False&amp;Offset=0&amp;Take=10000". The Boolean is formatted as True or
    ''' False text.
    ''' </summary>
    Public Async Function GetProspectusItemSubjectModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.ProspectusItemSubjectModel))
        Dim postString As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await Me.GetModelListAsync(Of Tortenix.Xperios.Models.ProspectusItemSubjectModel)("ProspectusItemSubject/GetProspectusItemSubjectModelList", postString).ConfigureAwait(False)
    End Function

#End Region

#Region "GetProspectusItemSubjectModel"

    ''' <summary>
    ''' Passes only the entity name and the key pair to GetModelAsync, so the base helper decides
    ''' the full endpoint path for a single-model read.
    ''' </summary>
    Public Async Function GetProspectusItemSubjectModelAsync(ByVal ProspectusItemSubject As Guid) As Task(Of ServerModelReplyContext(Of Tortenix.Xperios.Models.ProspectusItemSubjectModel))
        Dim postString As String = String.Format("ProspectusItemSubject={0}", ProspectusItemSubject)
        Return Await Me.GetModelAsync(Of Tortenix.Xperios.Models.ProspectusItemSubjectModel)("ProspectusItemSubject", postString).ConfigureAwait(False)
    End Function

#End Region

#Region "GetProspectusItemSubjectModelListByProspectusItem"

    Public Async Function GetProspectusItemSubjectModelListByProspectusItemAsync(ByVal ProspectusItem As Guid) As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.ProspectusItemSubjectModel))
        Dim postString As String = String.Format("ProspectusItem={0}", ProspectusItem)
        Return Await Me.GetModelListAsync(Of Tortenix.Xperios.Models.ProspectusItemSubjectModel)("ProspectusItemSubject/GetProspectusItemSubjectModelListByProspectusItem", postString).ConfigureAwait(False)
    End Function

#End Region

#Region "GetProspectusItemSubjectModelListBySubject"

    Public Async Function GetProspectusItemSubjectModelListBySubjectAsync(ByVal Subject As Guid) As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.ProspectusItemSubjectModel))
        Dim postString As String = String.Format("Subject={0}", Subject)
        Return Await Me.GetModelListAsync(Of Tortenix.Xperios.Models.ProspectusItemSubjectModel)("ProspectusItemSubject/GetProspectusItemSubjectModelListBySubject", postString).ConfigureAwait(False)
    End Function

#End Region

#End Region

#Region "Update Model Calls"

#Region "UpdateProspectusItemSubjectModel"

    ''' <summary>
    ''' AcceptAllChanges runs only after a successful remote update. On failure the model keeps its
    ''' change tracking, so it can be sent again.
    ''' </summary>
    Public Async Function UpdateProspectusItemSubjectModelAsync(ByVal ProspectusItemSubjectModel As Tortenix.Xperios.Models.ProspectusItemSubjectModel) As Task(Of ServerReplyContext)
        Dim rc As ServerReplyContext = Await Me.UpdateModelAsync(Of Tortenix.Xperios.Models.ProspectusItemSubjectModel)("ProspectusItemSubject", ProspectusItemSubjectModel).ConfigureAwait(False)
        If rc.Success Then
            ProspectusItemSubjectModel.AcceptAllChanges()
        End If
        Return rc
    End Function

#End Region

#Region "UpdateProspectusItemSubjectModelList"

    ''' <summary>
    ''' Sends only models that are added, modified or deleted, and clears their tracking after
    ''' success. An empty input list returns a new, default reply without contacting the service. A
    ''' non-empty list whose models are all unchanged still makes the call with an empty
    ''' UpdateModels list.
    ''' </summary>
    Public Async Function UpdateProspectusItemSubjectModelListAsync(ByVal ProspectusItemSubjectModels As List(Of Tortenix.Xperios.Models.ProspectusItemSubjectModel)) As Task(Of ServerReplyContext)
        Dim rc As ServerReplyContext

        If ProspectusItemSubjectModels.Count > 0 Then

            ' VB's Or evaluates both IsAddedOrModified and IsDeleted for every model, and a model
            ' is kept when either is True.
            Dim UpdateModels As List(Of Tortenix.Xperios.Models.ProspectusItemSubjectModel) = ProspectusItemSubjectModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList

            rc = Await Me.UpdateModelListAsync(Of Tortenix.Xperios.Models.ProspectusItemSubjectModel)("ProspectusItemSubject", UpdateModels).ConfigureAwait(False)
            If rc.Success Then
                For Each m In UpdateModels
                    m.AcceptAllChanges()
                Next
            End If
        Else
            rc = New ServerReplyContext
        End If

        Return rc
    End Function

#End Region
#End Region

#Region "GetToSyncAsync"

    ' Returns all records that have been modified since the LastSyncDateTime.
    Public Async Function GetProspectusItemSubjectToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, ByVal Owner As Guid, ByVal SyncSplitMode As Tortenix.Xperios.Core.DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of Tortenix.Xperios.Models.ProspectusItemSubjectModel))

        ' Passes every sync filter straight to the base GetToSyncAsync under the entity name.
        ' Offset and Take page the results, and CustomerID, Owner and SyncSplitMode go unchanged
        ' to the base helper.
        Return Await Me.GetToSyncAsync(Of Tortenix.Xperios.Models.ProspectusItemSubjectModel)("ProspectusItemSubject", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

    End Function

#End Region

End Class
