' Handles issue event attachment records in two places: the remote service, through the base
' proxy's list, get, update and sync helpers, and a local SQLite table kept for sync and lookups.
' Every local method first calls ValidateLocalTable, which builds or rebuilds the table when it is
' missing or its recorded version differs from the expected one. It then remembers the table name
' in LocalDatabase.ValidatedObjectList, so later calls skip the checks. Local writes upsert by
' AttachmentID, deletes either remove rows or set RecordDeleted, and lookups return only rows with
' RecordDeleted = 0, mapped by ReadLookup. The UseMaster flags pick the table name with the
' "Master" suffix, and each method repeats that naming rule.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models
Public Class IssueEventAttachmentProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Stores the key on the base proxy only after the base constructor has run, so any value set
    ''' there is overwritten.
    ''' </summary>
    Public Sub New(APIKey As String)
        MyBase.New
        MyBase.APIKey = APIKey
    End Sub

#Region " Local Table Routines "
    ''' <summary>
    ''' Returns True when the table was already valid, and False when it was just created. Success
    ''' is false only if a check, the drop or the rebuild failed.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        ' ReplyObject starts as True and changes to False only after the table has been created or
        ' rebuilt in this call.
        Dim rc As New ServerObjectReplyContext(Of Boolean)
        rc.ReplyObject = True
        Dim tableName As String = "tblIssueEventAttachment"
        ' Passing True gives tblIssueEventAttachmentMaster; every other method in this class
        ' derives the name the same way, so they must stay in step.
        If (UseMasterDatabase) Then tableName += "Master"
        ' Once a name is in ValidatedObjectList, no version lookup, existence check or rebuild
        ' runs for it again while that list is kept.
        If Not LocalDatabase.ValidatedObjectList.Contains(tableName) Then
            ' The schema version this code expects; a schema change below needs a new number here
            ' so that existing tables are dropped and rebuilt.
            Dim versionNo As Integer = 1
            ' The code treats a reply of -1 as "no row for this table in tblSyncTables", which
            ' decides between insert and update further down.
            Dim vRC = LocalDatabase.GetLocalObjectVersionNo(tableName)
            If (Not vRC.Success) Then
                rc = vRC.AsServerObjectReplyContext(False)
                Return rc
            End If
            Dim tableRc = LocalDatabase.TableExists(tableName)
            If (Not tableRc.Success) Then Return tableRc
            ' A rebuild happens when the stored version differs or the table is missing: stored 1
            ' with table present skips it; stored -1 with no table creates and inserts; stored 0
            ' with table present drops, creates and updates.
            If ((vRC.ReplyObject <> versionNo) OrElse ((Not tableRc.ReplyObject))) Then
                If (tableRc.ReplyObject) Then
                    ' Dropping discards every local row for this table, so the data has to be
                    ' loaded again through the sync methods.
                    Dim dropRc = LocalDatabase.ExecuteLocalSQL("Drop table " & tableName & "")
                    If (Not dropRc.Success) Then
                        rc.Success = False
                        rc.ErrorContext = dropRc.ErrorContext
                        Return rc
                    End If
                End If
                Dim sql As New System.Text.StringBuilder
                ' AttachmentID and IssueEventID are stored as text, so every write and query in
                ' this class uses Guid.ToString to match them.
                sql.AppendLine("CREATE TABLE " & tableName & "(")
                sql.AppendLine("  [AttachmentID] [text]  Not NULL Primary Key, ")
                sql.AppendLine("  [IssueEventID] [text]  Not NULL, ")
                sql.AppendLine("  [AttachmentName] [nvarchar]  Not NULL, ")
                sql.AppendLine("  [MediaType] [nvarchar]  Not NULL, ")
                sql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                ' ModifiedDateTime is set to NULL when a row is written as in sync, and set to the
                ' current time when it is written as a local change.
                sql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim createRc = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If (Not createRc.Success) Then
                    rc.Success = False
                    rc.ErrorContext = createRc.ErrorContext
                    Return rc
                End If
                sql = New System.Text.StringBuilder
                ' The index serves IssueEventAttachmentLookupByIssueEventIDAsync and the default
                ' sort by IssueEventID.
                sql.AppendLine("CREATE INDEX " & tableName & "_IssueEventID On " & tableName & " (IssueEventID)")
                createRc = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If (Not createRc.Success) Then
                    rc.Success = False
                    rc.ErrorContext = createRc.ErrorContext
                    Return rc
                End If
                ' -1 means no version row exists yet, so one is inserted; any other value means a
                ' row exists and its VersionNo is overwritten.
                If (vRC.ReplyObject = -1) Then
                    createRc = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & tableName & "'," & versionNo & ")")
                    If (Not createRc.Success) Then
                        rc.Success = False
                        rc.ErrorContext = createRc.ErrorContext
                        Return rc
                    End If
                Else
                    createRc = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & versionNo & " where TableName = '" & tableName & "'")
                    If (Not createRc.Success) Then
                        rc.Success = False
                        rc.ErrorContext = createRc.ErrorContext
                        Return rc
                    End If
                End If

                ' False tells the caller the table is new and empty;
                ' GetIssueEventAttachmentToSyncAsync passes this flag on to GetToSyncAsync.
                rc.ReplyObject = False
            End If
            ' The name is added only when every step succeeded, because each failure returns
            ' earlier, so the next call tries the checks again.
            LocalDatabase.ValidatedObjectList.Add("" & tableName & "")
        End If
        Return rc
    End Function

    ''' <summary>
    ''' Reads only the four lookup columns and ignores RecordDeleted and the timestamps. Guid.Parse
    ''' throws if a stored ID is not valid Guid text, and the callers' catch blocks turn that into
    ''' an error reply.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKIssueEventAttachmentModel
        Dim model As New LKIssueEventAttachmentModel()
        model.AttachmentID = Guid.Parse(CStr(sdr("AttachmentID")))
        model.IssueEventID = Guid.Parse(CStr(sdr("IssueEventID")))
        model.AttachmentName = CStr(sdr("AttachmentName"))
        model.MediaType = CStr(sdr("MediaType"))
        Return model
    End Function

    ''' <summary>
    ''' Returns a bare select with no filter or order; the lookup methods append their own where and
    ''' order by clauses.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim tableName As String = "tblIssueEventAttachment"
        If (UseMasterDatabase) Then tableName += "Master"
        Return "Select * from " & tableName & ""
    End Function
#End Region

    Protected Overrides Function IsSharedTable() As Boolean
        Return True
    End Function


    Public Async Function GetIssueEventAttachmentListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As _
        Task(Of ServerModelListReplyContext(Of IssueEventAttachmentModel))
        ' Interpolation formats the values with their default ToString, for example
        ' IncludeArchive=True&Offset=0&Take=50.
        Dim parameterList As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetListAsync(Of IssueEventAttachmentModel)("IssueEventAttachment/GetIssueEventAttachmentListAsync", parameterList, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetIssueEventAttachmentAsync(AttachmentID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of IssueEventAttachmentModel))
       ' Unlike the list calls, this route is only the controller name, and the ID goes in the
       ' query string.
       Dim parameterList As String = $"AttachmentID={AttachmentID}"
       Return Await GetAsync(Of IssueEventAttachmentModel)("IssueEventAttachment", parameterList, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetIssueEventAttachmentByIssueEventIDAsync(IssueEventID As Guid, Optional UseMaster As Boolean = False) As Task(Of  _
                        ServerModelListReplyContext(Of IssueEventAttachmentModel))
       ' The Guid is written in its default hyphenated form.
       Dim parameterList As String = $"IssueEventID={IssueEventID}"
       Return Await GetListAsync(Of IssueEventAttachmentModel)("IssueEventAttachment/GetIssueEventAttachmentByIssueEventIDAsync", parameterList, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function UpdateIssueEventAttachmentAsync(IssueEventAttachmentModel As IssueEventAttachmentModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim rc = Await UpdateAsync("IssueEventAttachment", IssueEventAttachmentModel, UseMaster).ConfigureAwait(False)
        ' Changes are accepted only on success, so after a failure the model still reports its
        ' pending changes and can be sent again.
        If (rc.Success) Then IssueEventAttachmentModel.AcceptAllChanges()
        Return rc
    End Function

    Public Async Function UpdateIssueEventAttachmentListAsync(IssueEventAttachmentModels As List(Of IssueEventAttachmentModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        ' An empty list returns a new reply without any server call. A non-empty list whose items
        ' are all unchanged still calls UpdateListAsync with an empty list.
        If (IssueEventAttachmentModels.Count > 0) Then
            ' Deleted items are kept with added and modified ones, so server-side deletes go
            ' through the same batch call.
            Dim ModifiedItems = IssueEventAttachmentModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList
            Dim rc = Await UpdateListAsync("IssueEventAttachment", ModifiedItems, UseMaster).ConfigureAwait(False)
            If (rc.Success) Then
                For Each m In ModifiedItems
                    ' Only the items that were sent are accepted; unchanged items are left as they
                    ' were.
                    m.AcceptAllChanges()
                Next
            End If
            Return rc
        End If
        Return New ServerReplyContext
    End Function

    Public Async Function GetIssueEventAttachmentToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Optional UseMasterDatabase As Boolean = False) As _
                                Task(Of ServerLKModelListReplyContext(Of syncIssueEventAttachmentModel))
        ' The local table is validated before the server is asked, and its ReplyObject (False when
        ' just created) is passed to GetToSyncAsync.
        Dim rc = ValidateLocalTable(UseMasterDatabase)
        If (rc.Success) Then Return Await GetToSyncAsync(Of syncIssueEventAttachmentModel)("IssueEventAttachment", rc.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase, CustomerID).ConfigureAwait(False)
        Dim errorRc As New ServerLKModelListReplyContext(Of syncIssueEventAttachmentModel)
        ' A validation failure is copied into a reply of the list type this method returns, with
        ' no server call.
        errorRc.SetError(rc.ErrorContext, "")
        Return errorRc
    End Function

    Public Async Function UpdateIssueEventAttachmentToSyncAsync(RecordInSync As Boolean, syncIssueEventAttachmentModel As syncIssueEventAttachmentModel, Optional UseMasterDatabase As Boolean = False) As _
        Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list so single and batch writes share one code
        ' path.
        Return Await UpdateIssueEventAttachmentListToSyncAsync(RecordInSync, New List(Of syncIssueEventAttachmentModel) From {syncIssueEventAttachmentModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Upserts each model into the local table. The three commands are created once and reused,
    ''' with their parameters cleared for each item, and they are disposed in the Finally block on
    ''' every exit path, including the early returns.
    ''' </summary>
    Public Async Function UpdateIssueEventAttachmentListToSyncAsync(RecordInSync As Boolean, syncIssueEventAttachmentModels As List(Of syncIssueEventAttachmentModel), Optional UseMasterDatabase As Boolean = False) As _
        Task(Of ServerReplyContext)
        Dim vrc = ValidateLocalTable(UseMasterDatabase)
        If (Not vrc.Success) Then Return vrc.ToServerReplyContext()
        Dim tableName As String = "tblIssueEventAttachment"
        If (UseMasterDatabase) Then tableName += "Master"
        Dim ChkCmd As New SqliteCommand("Select [AttachmentID] from " & tableName & " where AttachmentID = @AttachmentID", LocalDatabase.LocalDatabaseConnection)
        ChkCmd.CommandType = CommandType.Text
        Dim UpdCmd As New SqliteCommand("Update " & tableName & " Set [AttachmentID] = @AttachmentID,[IssueEventID] = @IssueEventID,[AttachmentName] = @AttachmentName,[MediaType] = @MediaType,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [AttachmentID]= @AttachmentID", LocalDatabase.LocalDatabaseConnection)
        UpdCmd.CommandType = CommandType.Text
        Dim InsCmd As New SqliteCommand("Insert into " & tableName & "([AttachmentID],[IssueEventID],[AttachmentName],[MediaType],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@AttachmentID,@IssueEventID,@AttachmentName,@MediaType,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        InsCmd.CommandType = CommandType.Text
        Dim rc As New ServerReplyContext
        Try
            For Each m In syncIssueEventAttachmentModels
                Dim existsFlag As Boolean = False
                ' For a new database the existence query is skipped, existsFlag stays False, and
                ' every model is inserted.
                If (Not LocalDatabase.IsNewDatabase) Then
                    ChkCmd.Parameters.Clear()
                    ChkCmd.Parameters.AddWithValue("@AttachmentID", m.AttachmentID.ToString)
                    Try
                        Using sdr As SqliteDataReader = Await ChkCmd.ExecuteReaderAsync()
                            ' Any returned row marks the record as existing; AttachmentID is the
                            ' primary key, so there is at most one.
                            While sdr.Read()
                                existsFlag = True
                            End While
                        End Using
                    Catch ex As Exception
                        rc.Success = False
                        rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(ChkCmd)
                        Return rc
                    End Try
                End If
                If (existsFlag) Then
                    UpdCmd.Parameters.Clear()
                    Try
                        UpdCmd.Parameters.AddWithValue("@AttachmentID", m.AttachmentID.ToString)
                        UpdCmd.Parameters.AddWithValue("@IssueEventID", m.IssueEventID.ToString)
                        UpdCmd.Parameters.AddWithValue("@AttachmentName", m.AttachmentName)
                        UpdCmd.Parameters.AddWithValue("@MediaType", m.MediaType)
                        ' In-sync writes clear ModifiedDateTime and stamp LastSyncDateTime with
                        ' the current time; otherwise ModifiedDateTime gets the current time and
                        ' the model's own LastSyncDateTime is kept. Times are stored to the
                        ' minute, so 14:05:59 is stored as 14:05.
                        If (RecordInSync) Then
                            UpdCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            UpdCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            UpdCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            UpdCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.LastSyncDateTime))
                        End If
                        ' The update does not set RecordDeleted, so a row already marked deleted
                        ' stays marked after this update.
                        Await UpdCmd.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        ' A failed check or update returns at once, and the models after it in the
                        ' list are not processed.
                        rc.Success = False
                        rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdCmd)
                        Return rc
                    End Try
                Else
                    Try
                        InsCmd.Parameters.Clear()
                        InsCmd.Parameters.AddWithValue("@AttachmentID", m.AttachmentID.ToString)
                        InsCmd.Parameters.AddWithValue("@IssueEventID", m.IssueEventID.ToString)
                        InsCmd.Parameters.AddWithValue("@AttachmentName", m.AttachmentName)
                        InsCmd.Parameters.AddWithValue("@MediaType", m.MediaType)
                        If (RecordInSync) Then
                            ' New rows always get RecordDeleted = 0 from the insert statement
                            ' itself.
                            InsCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            InsCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            InsCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            InsCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.LastSyncDateTime))
                        End If
                        Await InsCmd.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        rc.Success = False
                        rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsCmd)
                        ' A failed insert leaves the loop instead of returning, so the Finally
                        ' block still runs and the error reply is returned at the end; later
                        ' models are not processed.
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            rc.Success = False
            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
            ' Only errors not caught by the inner blocks reach here, and they report the
            ' connection string instead of the command text.
            rc.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ChkCmd.Dispose()
            UpdCmd.Dispose()
            InsCmd.Dispose()
        End Try
        Return rc
    End Function


    ''' <summary>
    ''' In-sync deletes remove the row; otherwise the row is only marked RecordDeleted = 1, which
    ''' hides it from the lookup methods. An ID with no matching row changes nothing and still
    ''' returns the default reply.
    ''' </summary>
    Public Async Function DeleteIssueEventAttachmentToSyncAsync(RecordInSync As Boolean, AttachmentID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim vrc = ValidateLocalTable(UseMasterDatabase)
        If (Not vrc.Success) Then Return vrc.ToServerReplyContext()
        Dim tableName As String = "tblIssueEventAttachment"
        If (UseMasterDatabase) Then tableName += "Master"
        Dim rc As New ServerReplyContext
        If (RecordInSync) Then
            Using DelCmd As New SqliteCommand("Delete from " & tableName & " where [AttachmentID] = @AttachmentID", LocalDatabase.LocalDatabaseConnection)
                DelCmd.CommandType = CommandType.Text
                Try
                    DelCmd.Parameters.AddWithValue("@AttachmentID", AttachmentID.ToString)
                    Await DelCmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    rc.Success = False
                    rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DelCmd)
                End Try
            End Using
        Else
            Using DelCmd As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [AttachmentID] = @AttachmentID", LocalDatabase.LocalDatabaseConnection)
                DelCmd.CommandType = CommandType.Text
                Try
                    DelCmd.Parameters.AddWithValue("@AttachmentID", AttachmentID.ToString)
                    Await DelCmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    rc.Success = False
                    rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DelCmd)
                End Try
            End Using
        End If
        Return rc

    End Function

    Public Async Function DeleteIssueEventAttachmentListToSyncAsync(RecordInSync As Boolean, syncAttachmentIDGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim vrc = ValidateLocalTable(UseMasterDatabase)
        If (Not vrc.Success) Then Return vrc.ToServerReplyContext()
        Dim tableName As String = "tblIssueEventAttachment"
        If (UseMasterDatabase) Then tableName += "Master"
        ' Builds a quoted, comma-separated list for the In clause; two IDs give 'id1','id2' in
        ' Guid.ToString form.
        Dim guidList As String = ""
        For Each g In syncAttachmentIDGuids
            If (guidList <> "") Then
                guidList += ","
            End If
            guidList += "'" & g.ToString & "'"
        Next
        Dim rc As New ServerReplyContext
        ' Same choice as the single delete: remove the rows when in sync, otherwise set
        ' RecordDeleted on every listed row in one statement.
        If (RecordInSync) Then
            Using DelCmd As New SqliteCommand("Delete from " & tableName & " where [AttachmentID] In (" & guidList & ")", LocalDatabase.LocalDatabaseConnection)
                DelCmd.CommandType = CommandType.Text
                Try
                    Await DelCmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    rc.Success = False
                    rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DelCmd)
                End Try
            End Using
        Else
            Using DelCmd As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [AttachmentID] In (" & guidList & ")", LocalDatabase.LocalDatabaseConnection)
                DelCmd.CommandType = CommandType.Text
                Try
                    Await DelCmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    rc.Success = False
                    rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DelCmd)
                End Try
            End Using
        End If
        Return rc
    End Function

    ''' <summary>
    ''' Predicate is a raw SQL condition that is put in parentheses before the RecordDeleted filter,
    ''' so an OR inside it cannot bring back deleted rows. With the predicate MediaType='x', the
    ''' query becomes "... where (MediaType='x') and tblIssueEventAttachment.RecordDeleted = 0 order
    ''' by tblIssueEventAttachment.IssueEventID".
    ''' </summary>
    Public Async Function IssueEventAttachmentLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKIssueEventAttachmentModel))
        Dim rc As New ServerLKModelListReplyContext(Of LKIssueEventAttachmentModel)
        Dim vrc = ValidateLocalTable(UseMasterDatabase)
        Dim tableName As String = "tblIssueEventAttachment"
        If (UseMasterDatabase) Then tableName += "Master"
        If (vrc.Success) Then
            Dim sql As String = ""
            ' GetLookupListSortOrder must return a full "order by ..." clause, because it is
            ' appended as it is; an empty result falls back to sorting by IssueEventID.
            Dim additionalSort As String = GetLookupListSortOrder()
            If (additionalSort = "") Then additionalSort = "order by " & tableName & ".IssueEventID"
            sql = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                sql += " where " & tableName & ".RecordDeleted = 0 " & additionalSort
            Else
                sql += " where (" & Predicate & ")" & " and " & tableName & ".RecordDeleted = 0 " & additionalSort
            End If
            Using cmd As New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using rdr As SqliteDataReader = Await cmd.ExecuteReaderAsync()
                        While rdr.Read()
                            rc.ModelList.Add(ReadLookup(rdr))
                        End While
                    End Using
                    ' Rows are added in query order; no rows gives an empty ModelList with the
                    ' reply left as it was constructed.
                    Return rc
                Catch ex As Exception
                    rc.Success = False
                    rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return rc
                End Try
            End Using
        Else
            rc.Success = False
            rc.ErrorContext = vrc.ErrorContext
        End If
        Return rc
    End Function

    ''' <summary>
    ''' Returns the single non-deleted row for the ID. The loop keeps the last row read, which is at
    ''' most one because of the primary key. When nothing matches, including a soft-deleted row,
    ''' rc.Model is never assigned.
    ''' </summary>
    Public Async Function IssueEventAttachmentLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKIssueEventAttachmentModel))
        Dim vrc = ValidateLocalTable(UseMasterDatabase)
        ' Returns the validation failure as a lookup reply before any query runs.
        If (Not vrc.Success) Then Return New ServerLKModelReplyContext(Of LKIssueEventAttachmentModel) With {.Success = False, .ErrorContext = vrc.ErrorContext}
        Dim tableName As String = "tblIssueEventAttachment"
        If (UseMasterDatabase) Then tableName += "Master"
        Dim rc As New ServerLKModelReplyContext(Of LKIssueEventAttachmentModel)
        ' The ID is put inside a quoted literal in Guid.ToString form, the same text the sync
        ' methods store.
        Using cmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where AttachmentID = '{0}' and " & tableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                Using rdr As SqliteDataReader = Await cmd.ExecuteReaderAsync()
                    While rdr.Read()
                        rc.Model = ReadLookup(rdr)
                    End While
                End Using
                Return rc
            Catch ex As Exception
                rc.Success = False
                rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                Return rc
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Returns ServerModelListReplyContext, not the ServerLKModelListReplyContext returned by
    ''' IssueEventAttachmentLookupAsync, even though both hold LKIssueEventAttachmentModel items.
    ''' </summary>
    Public Async Function IssueEventAttachmentLookupByIssueEventIDAsync(IssueEventID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKIssueEventAttachmentModel))
        Dim rc As New ServerModelListReplyContext(Of LKIssueEventAttachmentModel)
        Dim vrc = ValidateLocalTable(UseMasterDatabase)
        If (Not vrc.Success) Then
            rc.Success = False
            rc.ErrorContext = vrc.ErrorContext
            Return rc
        End If
        Dim tableName As String = "tblIssueEventAttachment"
        If (UseMasterDatabase) Then tableName += "Master"
        Dim sql As String = ""
        Dim additionalSort As String = GetLookupListSortOrder()
        If (additionalSort = "") Then additionalSort = "order by IssueEventID"
        sql = LookupSQL(UseMasterDatabase)
        ' The {0} placeholder is filled by String.Format below with the Guid in its default form,
        ' matching the stored text.
        sql += " where IssueEventID = '{0}' and " & tableName & ".RecordDeleted=0 " & additionalSort
        Using cmd As New SqliteCommand(String.Format(sql, IssueEventID), LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                Using rdr As SqliteDataReader = Await cmd.ExecuteReaderAsync()
                    While rdr.Read()
                        ' Rows come back in the chosen sort order, and only rows whose
                        ' RecordDeleted is 0 are included.
                        rc.ModelList.Add(ReadLookup(rdr))
                    End While
                End Using
                Return rc
            Catch ex As Exception
                rc.Success = False
                rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                Return rc
            End Try
        End Using
    End Function

End Class
