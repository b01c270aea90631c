' Keeps a local SQLite table of academic year terms in step with a server, and reads lookup rows
' from that table. Server reads and writes go through inherited generic helpers, which take a
' controller path and a query string or model. Local reads and writes run SQL directly on
' LocalDatabase.LocalDatabaseConnection. Every local method first calls ValidateLocalTable, which
' creates or rebuilds the table when its recorded schema version is not 2 and then caches the
' table name, so the check runs once per name. The UseMasterDatabase flag points every local
' statement at the same table name with "Master" appended. Results come back as reply-context
' objects carrying Success and ErrorContext; local failures are caught and reported there rather
' than thrown.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
Imports System.Reflection
''' <summary>
''' One proxy exposes two kinds of calls: server calls, which need the inherited APIKey, and local
''' table operations, which use the LocalDatabase members. The normal and master tables each keep
''' their own validation state, keyed by table name.
''' </summary>
Public Class AcademicYearTermProxy
Inherits TortenixBaseProxy

#Region " Local Database "
    ''' <summary>
    ''' Leaves APIKey unset, which suits callers that only use the local table methods.
    ''' </summary>
    Public Sub New()
       End Sub
    ''' <summary>
    ''' Stores the key on the inherited APIKey property, which the server helpers used below run
    ''' under.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
            Me.APIKey = APIKey
       End Sub
    ''' <summary>
    ''' ReplyObject True means the table was already present at the current version. False means it
    ''' was just created or rebuilt, so it holds no rows. Example: on a first run with no
    ''' tblSyncTables row and no table, the method creates the table and index, inserts the version
    ''' row and returns False; a later call finds the name cached and returns True without touching
    ''' the database.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
            Dim rp As New ServerObjectReplyContext(Of Boolean)
            rp.ReplyObject = True
            Dim cTable As String = "tblAcademicYearTerm"
            ' The master variant is a separate table, with its own version row in tblSyncTables
            ' and its own entry in ValidatedObjectList.
            If UseMasterDatabase Then cTable += "Master"
            ' The name is only added to the list once validation has fully succeeded. Any failure
            ' above returns early, so the next call tries again.
            If LocalDatabase.ValidatedObjectList.Contains(cTable) = False Then
                ' Current schema version. The inserted and updated tblSyncTables rows below also
                ' hardcode 2, so a schema change must update all three places together.
                Dim cLatestVersionNo As Integer = 2
                ' The code treats a version of -1 as "no row in tblSyncTables" and takes the
                ' insert branch further down.
                Dim TableRP = LocalDatabase.GetLocalObjectVersionNo(cTable)
                If TableRP.Success = False Then
                    rp = TableRP.asServerObjectReplyContext(Of Boolean)(False)
                    Return rp
                End If
                Dim TableExistsRP As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(cTable)
                If TableExistsRP.Success = False Then Return TableExistsRP
                ' Rebuilds when the version differs or the table is missing. Example: recorded
                ' version 1 with the table present drops and recreates it; version 2 with the
                ' table missing just creates it and rewrites the version row.
                If TableRP.ReplyObject <> cLatestVersionNo OrElse TableExistsRP.ReplyObject = False Then
                    If TableExistsRP.ReplyObject = True Then
                        ' Dropping discards every local row. The False reply that follows tells
                        ' callers the table is empty and needs a full resync.
                        Dim DropRP As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & cTable & "")
                        If DropRP.Success = False Then
                            rp.Success = False
                            rp.ErrorContext = DropRP.ErrorContext
                            Return rp
                        End If
                    End If
                    ' GUID keys are stored as text and parsed back in ReadLookup. RecordDeleted is
                    ' the soft-delete flag that every lookup filters on. ModifiedDateTime and
                    ' LastSyncDateTime hold the sync timestamps written by the upsert method.
                    Dim sb As New Text.StringBuilder
                    sb.AppendLine("CREATE TABLE " & cTable & "(")
                    sb.AppendLine("  [AcademicYearTerm] [text]  Not NULL Primary Key, ")
                    sb.AppendLine("  [AcademicYearTermDsc] [nvarchar]  Not NULL, ")
                    sb.AppendLine("  [AcademicYear] [text]  Not NULL, ")
                    sb.AppendLine("  [TermNo] [tinyint]  Not NULL, ")
                    sb.AppendLine("  [FromDate] [datetime]  Not NULL, ")
                    sb.AppendLine("  [ToDate] [datetime]  Not NULL, ")
                    sb.AppendLine("  [BreakFromDate] [datetime]  NULL, ")
                    sb.AppendLine("  [BreakToDate] [datetime]  NULL, ")
                    sb.AppendLine("  [DefaultFirstSession] [datetime]  Not NULL, ")
                    sb.AppendLine("  [DefaultSessions] [tinyint]  Not NULL, ")
                    sb.AppendLine("  [OpenReporting] [bit]  Not NULL, ")
                    sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                    sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                    sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                    Dim CreateRP As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                    If CreateRP.Success = False Then
                        rp.Success = False
                        rp.ErrorContext = CreateRP.ErrorContext
                        Return rp
                    End If
                    sb = New Text.StringBuilder
                    ' The index on AcademicYear serves AcademicYearTermLookupByAcademicYearAsync,
                    ' which filters on that column.
                    sb.AppendLine("CREATE INDEX " & cTable & "_AcademicYear On " & cTable & " (AcademicYear)")
                    CreateRP = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                    If CreateRP.Success = False Then
                        rp.Success = False
                        rp.ErrorContext = CreateRP.ErrorContext
                        Return rp
                    End If
                    ' No version row yet (-1) means insert one; any other value means the row
                    ' exists and only its VersionNo changes.
                    If TableRP.ReplyObject = -1 Then
                        CreateRP = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & cTable & "',2)")
                        If CreateRP.Success = False Then
                            rp.Success = False
                            rp.ErrorContext = CreateRP.ErrorContext
                            Return rp
                        End If
                    Else
                        CreateRP = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=2 where TableName = '" & cTable & "'")
                        If CreateRP.Success = False Then
                            rp.Success = False
                            rp.ErrorContext = CreateRP.ErrorContext
                            Return rp
                        End If
                    End If
                    ' Reached only after a create or rebuild, and marks the table as fresh for
                    ' callers.
                    rp.ReplyObject = False
                End If
                LocalDatabase.ValidatedObjectList.Add(cTable & "")
            End If
            Return rp
        End Function
    ''' <summary>
    ''' Maps the current reader row to a lookup model. The text GUID columns are parsed with
    ''' Guid.Parse, so a malformed stored value throws here. Callers catch that exception and return
    ''' it as an error reply. RecordDeleted and the two sync timestamp columns are not read.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKAcademicYearTermModel
            Dim m As New LKAcademicYearTermModel
            m.AcademicYearTerm = Guid.Parse(sdr("AcademicYearTerm"))
            m.AcademicYearTermDsc = sdr("AcademicYearTermDsc")
            m.AcademicYear = Guid.Parse(sdr("AcademicYear"))
            m.TermNo = sdr("TermNo")
            m.FromDate = sdr("FromDate")
            m.ToDate = sdr("ToDate")
            ' The break dates are the only nullable columns read. They go through the helper so
            ' that a database NULL becomes an empty Date? rather than failing a cast.
            m.BreakFromDate = ProxyHelper.ReadSQLiteNullable(Of Date)(sdr("BreakFromDate"), "DateTime")
            m.BreakToDate = ProxyHelper.ReadSQLiteNullable(Of Date)(sdr("BreakToDate"), "DateTime")
            m.DefaultFirstSession = sdr("DefaultFirstSession")
            m.DefaultSessions = sdr("DefaultSessions")
            m.OpenReporting = sdr("OpenReporting")
            Return m
        End Function
    ''' <summary>
    ''' Returns an unfiltered select. Callers append WHERE clauses that name the same table, so both
    ''' must use the same UseMasterDatabase value.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
            Dim cTable As String = "tblAcademicYearTerm"
            If UseMasterDatabase Then cTable += "Master"
            Return "Select * from " & cTable & ""
        End Function
#End Region
#Region " AcademicYearTerm CRUD Functions "
#Region "Read AcademicYearTerm Functions"
''' <summary>
''' Server call only; nothing is cached locally. Example: IncludeArchive True, Offset 0, Take 50
''' builds the query "IncludeArchive=True&amp;Offset=0&amp;Take=50".
''' </summary>
Public Async Function GetAcademicYearTermListAsync(ByVal IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AcademicYearTermModel))
    Dim queryParam As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
    Return Await GetListAsync(Of AcademicYearTermModel)("AcademicYearTerm/GetAcademicYearTermListAsync", queryParam, UseMaster).ConfigureAwait(False)
    End Function
''' <summary>
''' Fetches one term by key from the server, which passes the GUID in its default string form.
''' </summary>
Public Async Function GetAcademicYearTermAsync(ByVal AcademicYearTerm As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of AcademicYearTermModel))
    Dim queryParam As String = String.Format("AcademicYearTerm={0}", AcademicYearTerm)
    Return Await GetAsync(Of AcademicYearTermModel)("AcademicYearTerm", queryParam, UseMaster).ConfigureAwait(False)
    End Function
''' <summary>
''' Server-side counterpart of AcademicYearTermLookupByAcademicYearAsync; it returns full models
''' rather than lookup models.
''' </summary>
Public Async Function GetAcademicYearTermByAcademicYearAsync(ByVal AcademicYear As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AcademicYearTermModel))
    Dim queryParam As String = String.Format("AcademicYear={0}", AcademicYear)
    Return Await GetListAsync(Of AcademicYearTermModel)("AcademicYearTerm/GetAcademicYearTermByAcademicYearAsync", queryParam, UseMaster).ConfigureAwait(False)
    End Function
#End Region
#Region "Update AcademicYearTerm Functions"
''' <summary>
''' Changes are accepted only after the server reports success, so a failed model keeps its pending
''' state and can be sent again.
''' </summary>
Public Async Function UpdateAcademicYearTermAsync(ByVal AcademicYearTermModel As AcademicYearTermModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
    Dim rp As ServerReplyContext = Await UpdateAsync(Of AcademicYearTermModel)("AcademicYearTerm", AcademicYearTermModel, UseMaster).ConfigureAwait(False)
        If rp.Success Then AcademicYearTermModel.AcceptAllChanges()
    Return rp
    End Function
''' <summary>
''' An empty input list returns a default ServerReplyContext without contacting the server. A
''' non-empty list with no added, modified or deleted models still calls UpdateListAsync, with an
''' empty list.
''' </summary>
Public Async Function UpdateAcademicYearTermListAsync(ByVal AcademicYearTermModels As List(Of AcademicYearTermModel), Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
    If AcademicYearTermModels.Count > 0 Then
        Dim Models As List(Of AcademicYearTermModel) = (From m As AcademicYearTermModel In AcademicYearTermModels
                                     Where m.IsAddedOrModified = True Or m.IsDeleted = True).ToList
        ' Only the filtered models are sent, and only they are reset afterwards. Unchanged models
        ' in the input list are left as they are.
        Dim rp As ServerReplyContext = Await UpdateListAsync(Of AcademicYearTermModel)("AcademicYearTerm", Models, UseMaster).ConfigureAwait(False)
    If rp.Success Then
        For Each m As AcademicYearTermModel In Models
            m.AcceptAllChanges()
            Next
        End If
        Return rp
    End If
    Return New ServerReplyContext
    End Function
#End Region
#End Region
#Region " Synchronization "

#Region " Maintain Synchronisation "
''' <summary>
''' Validates the local table first. Its ReplyObject, whether the table already existed at the
''' current version, is passed through to GetToSyncAsync.
''' </summary>
Public Async Function GetAcademicYearTermToSyncAsync(ByVal LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncAcademicYearTermModel))
    Dim rp As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If rp.Success = True Then
        Return Await GetToSyncAsync(Of syncAcademicYearTermModel)("AcademicYearTerm", rp.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
    Else
        Dim rpm As New ServerLKModelListReplyContext(Of syncAcademicYearTermModel)
        ' Converts the validation failure into the list reply type, copying its ErrorContext.
        rpm.SetError(rp.ErrorContext, "")
        Return rpm
    End If
    End Function
Public Async Function UpdateAcademicYearTermToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncAcademicYearTermModel As syncAcademicYearTermModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    ' Wraps the single model in a one-item list, so single and bulk writes share the same upsert
    ' path.
    Return Await UpdateAcademicYearTermListToSyncAsync(RecordInSync, New List(Of syncAcademicYearTermModel) From {syncAcademicYearTermModel}, UseMasterDatabase)
    End Function
''' <summary>
''' Upserts each model: a SELECT on the key decides between UPDATE and INSERT. The three commands
''' are built once and reused, with parameters cleared per model. No transaction wraps the loop, so
''' models written before a failure stay written.
''' </summary>
Public Async Function UpdateAcademicYearTermListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncAcademicYearTermModels As List(Of syncAcademicYearTermModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim ValidateRP As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If ValidateRP.Success = False Then Return ValidateRP.ToServerReplyContext

    Dim cTable As String = "tblAcademicYearTerm"
    If UseMasterDatabase Then cTable += "Master"
    Dim SelectCmd As SqliteCommand = New SqliteCommand("Select [AcademicYearTerm] from " & cTable & " where AcademicYearTerm = @AcademicYearTerm", LocalDatabase.LocalDatabaseConnection)
    SelectCmd.CommandType = CommandType.Text
    Dim UpdateCmd As SqliteCommand = New SqliteCommand("Update " & cTable & " Set [AcademicYearTerm] = @AcademicYearTerm,[AcademicYearTermDsc] = @AcademicYearTermDsc,[AcademicYear] = @AcademicYear,[TermNo] = @TermNo,[FromDate] = @FromDate,[ToDate] = @ToDate,[BreakFromDate] = @BreakFromDate,[BreakToDate] = @BreakToDate,[DefaultFirstSession] = @DefaultFirstSession,[DefaultSessions] = @DefaultSessions,[OpenReporting] = @OpenReporting,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [AcademicYearTerm]= @AcademicYearTerm", LocalDatabase.LocalDatabaseConnection)
    UpdateCmd.CommandType = CommandType.Text
    Dim InsertCmd As SqliteCommand = New SqliteCommand("Insert into " & cTable & "([AcademicYearTerm],[AcademicYearTermDsc],[AcademicYear],[TermNo],[FromDate],[ToDate],[BreakFromDate],[BreakToDate],[DefaultFirstSession],[DefaultSessions],[OpenReporting],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@AcademicYearTerm,@AcademicYearTermDsc,@AcademicYear,@TermNo,@FromDate,@ToDate,@BreakFromDate,@BreakToDate,@DefaultFirstSession,@DefaultSessions,@OpenReporting,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
    InsertCmd.CommandType = CommandType.Text

    Dim rp As New ServerReplyContext
    Try
        For Each m In syncAcademicYearTermModels
            Dim RecordExists As Boolean = False
            ' On a new database the existence query is skipped and every model goes down the
            ' insert path.
            If LocalDatabase.IsNewDatabase = True Then
                RecordExists = False
            Else
                SelectCmd.Parameters.Clear()
                SelectCmd.Parameters.AddWithValue("@AcademicYearTerm", m.AcademicYearTerm.ToString)
                Try
                    ' The key is the primary key, so at most one row can match; any row read sets
                    ' RecordExists.
                    Using sdr As SqliteDataReader = Await SelectCmd.ExecuteReaderAsync
                        Do While sdr.Read
                            RecordExists = True
                        Loop
                    End Using
                Catch ex As Exception
                    rp.Success = False
                    rp.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                    rp.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SelectCmd)
                    Return rp
                End Try
            End If
            If RecordExists = True Then
                UpdateCmd.Parameters.Clear()
                Try
                    UpdateCmd.Parameters.AddWithValue("@AcademicYearTerm", m.AcademicYearTerm.ToString)
                    UpdateCmd.Parameters.AddWithValue("@AcademicYearTermDsc", m.AcademicYearTermDsc)
                    UpdateCmd.Parameters.AddWithValue("@AcademicYear", m.AcademicYear.ToString)
                    UpdateCmd.Parameters.AddWithValue("@TermNo", m.TermNo)
                    ' Dates are stored as "yyyy-MM-dd HH:mm" text, so seconds are dropped: a time
                    ' of 09:05:30 is stored as 09:05.
                    UpdateCmd.Parameters.AddWithValue("@FromDate", String.Format("{0:yyyy-MM-dd HH:mm}", m.FromDate))
                    UpdateCmd.Parameters.AddWithValue("@ToDate", String.Format("{0:yyyy-MM-dd HH:mm}", m.ToDate))
                    UpdateCmd.Parameters.AddWithValue("@BreakFromDate", ProxyHelper.SetSQLiteNullable(m.BreakFromDate, "DateTime"))
                    UpdateCmd.Parameters.AddWithValue("@BreakToDate", ProxyHelper.SetSQLiteNullable(m.BreakToDate, "DateTime"))
                    UpdateCmd.Parameters.AddWithValue("@DefaultFirstSession", String.Format("{0:yyyy-MM-dd HH:mm}", m.DefaultFirstSession))
                    UpdateCmd.Parameters.AddWithValue("@DefaultSessions", m.DefaultSessions)
                    UpdateCmd.Parameters.AddWithValue("@OpenReporting", m.OpenReporting)
                    ' RecordInSync True means the values came from the server, so ModifiedDateTime
                    ' is cleared and LastSyncDateTime is stamped now. False marks a local edit:
                    ' ModifiedDateTime is stamped now and the model's own LastSyncDateTime is
                    ' kept.
                    If RecordInSync Then
                        UpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        UpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                    Else
                        UpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        UpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.LastSyncDateTime))
                    End If
                    ' The UPDATE does not touch RecordDeleted, so a soft-deleted row stays flagged
                    ' even when its other values are refreshed.
                    Await UpdateCmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    rp.Success = False
                    rp.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                    rp.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCmd)
                    Return rp
                End Try
            Else
                Try
                    InsertCmd.Parameters.Clear()
                    InsertCmd.Parameters.AddWithValue("@AcademicYearTerm", m.AcademicYearTerm.ToString)
                    InsertCmd.Parameters.AddWithValue("@AcademicYearTermDsc", m.AcademicYearTermDsc)
                    InsertCmd.Parameters.AddWithValue("@AcademicYear", m.AcademicYear.ToString)
                    InsertCmd.Parameters.AddWithValue("@TermNo", m.TermNo)
                    InsertCmd.Parameters.AddWithValue("@FromDate", String.Format("{0:yyyy-MM-dd HH:mm}", m.FromDate))
                    InsertCmd.Parameters.AddWithValue("@ToDate", String.Format("{0:yyyy-MM-dd HH:mm}", m.ToDate))
                    InsertCmd.Parameters.AddWithValue("@BreakFromDate", ProxyHelper.SetSQLiteNullable(m.BreakFromDate, "DateTime"))
                    InsertCmd.Parameters.AddWithValue("@BreakToDate", ProxyHelper.SetSQLiteNullable(m.BreakToDate, "DateTime"))
                    InsertCmd.Parameters.AddWithValue("@DefaultFirstSession", String.Format("{0:yyyy-MM-dd HH:mm}", m.DefaultFirstSession))
                    InsertCmd.Parameters.AddWithValue("@DefaultSessions", m.DefaultSessions)
                    InsertCmd.Parameters.AddWithValue("@OpenReporting", m.OpenReporting)
                    If RecordInSync Then
                        InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                    Else
                        InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.LastSyncDateTime))
                    End If
                    Await InsertCmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    rp.Success = False
                    rp.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                    rp.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCmd)
                    ' Leaves the loop, so later models are not written. The Finally block still
                    ' disposes the commands, and rp is returned with the error.
                    Exit For
                End Try
            End If
        Next
    Catch ex As Exception
        rp.Success = False
        rp.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
        rp.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
    Finally
        SelectCmd.Dispose()
        UpdateCmd.Dispose()
        InsertCmd.Dispose()
    End Try
    Return rp
    End Function
''' <summary>
''' RecordInSync True removes the row physically. False sets RecordDeleted = 1, which hides the row
''' from the lookups but keeps it in the table. A key with no row affects nothing and still returns
''' success.
''' </summary>
Public Async Function DeleteAcademicYearTermToSyncAsync(ByVal RecordInSync As Boolean, ByVal AcademicYearTerm As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim rp As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If rp.Success = False Then Return rp.ToServerReplyContext
    Dim cTable As String = "tblAcademicYearTerm"
    If UseMasterDatabase Then cTable += "Master"
    Dim DeleteRP As New ServerReplyContext
    If RecordInSync Then
        Using DeleteCmd As SqliteCommand = New SqliteCommand("Delete from " & cTable & " where [AcademicYearTerm] = @AcademicYearTerm", LocalDatabase.LocalDatabaseConnection)
            DeleteCmd.CommandType = CommandType.Text
            Try
                DeleteCmd.Parameters.AddWithValue("@AcademicYearTerm", AcademicYearTerm.ToString)
                Await DeleteCmd.ExecuteNonQueryAsync
            Catch ex As Exception
                DeleteRP.Success = False
                DeleteRP.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                DeleteRP.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCmd)
            End Try
        End Using
    Else
        Using DeleteCmd As SqliteCommand = New SqliteCommand("Update " & cTable & " Set RecordDeleted = 1 where [AcademicYearTerm] = @AcademicYearTerm", LocalDatabase.LocalDatabaseConnection)
            DeleteCmd.CommandType = CommandType.Text
            Try
                DeleteCmd.Parameters.AddWithValue("@AcademicYearTerm", AcademicYearTerm.ToString)
                Await DeleteCmd.ExecuteNonQueryAsync
            Catch ex As Exception
                DeleteRP.Success = False
                DeleteRP.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                DeleteRP.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCmd)
            End Try
        End Using
    End If
    Return DeleteRP
    End Function
Public Async Function DeleteAcademicYearTermListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncAcademicYearTermGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim rp As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If rp.Success = False Then Return rp.ToServerReplyContext
    Dim cTable As String = "tblAcademicYearTerm"
    If UseMasterDatabase Then cTable += "Master"
    ' Builds a quoted, comma-separated key list for the IN clause. Example: two GUIDs a and b give
    ' "'a','b'".
    Dim AcademicYearTerms As String = ""
    For Each g As Guid In syncAcademicYearTermGuids
        If AcademicYearTerms <> "" Then AcademicYearTerms += ","
        AcademicYearTerms += "'" & g.ToString & "'"
    Next
    Dim DeleteRP As New ServerReplyContext
    If RecordInSync Then
        Using DeleteListCmd As SqliteCommand = New SqliteCommand("Delete from " & cTable & " where [AcademicYearTerm] In (" & AcademicYearTerms & ")", LocalDatabase.LocalDatabaseConnection)
            DeleteListCmd.CommandType = CommandType.Text
            Try
                Await DeleteListCmd.ExecuteNonQueryAsync
            Catch ex As Exception
                DeleteRP.Success = False
                DeleteRP.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                DeleteRP.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteListCmd)
            End Try
        End Using
    Else
        Using DeleteListCmd As SqliteCommand = New SqliteCommand("Update " & cTable & " Set RecordDeleted = 1 where [AcademicYearTerm] In (" & AcademicYearTerms & ")", LocalDatabase.LocalDatabaseConnection)
            DeleteListCmd.CommandType = CommandType.Text
            Try
                Await DeleteListCmd.ExecuteNonQueryAsync
            Catch ex As Exception
                DeleteRP.Success = False
                DeleteRP.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                DeleteRP.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteListCmd)
            End Try
        End Using
    End If
    Return DeleteRP
    End Function
#End Region
#End Region
#Region " Lookup "
''' <summary>
''' Returns non-deleted rows, sorted by description unless GetLookupListSortOrder returns a
''' non-empty order clause. The caller's predicate is wrapped in parentheses before the AND, so an
''' OR inside it cannot skip the RecordDeleted filter. Example: "TermNo = 1" gives "... where
''' (TermNo = 1) and tblAcademicYearTerm.RecordDeleted = 0 order by
''' tblAcademicYearTerm.AcademicYearTermDsc".
''' </summary>
Public Async Function AcademicYearTermLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKAcademicYearTermModel))
    Dim rp As New ServerLKModelListReplyContext(Of LKAcademicYearTermModel)
    Dim rpo As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    Dim cTable As String = "tblAcademicYearTerm"
    If UseMasterDatabase Then cTable += "Master"
    If rpo.Success Then
        Dim sqlStr As String = ""
        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then SortOrder = "order by " & cTable & ".AcademicYearTermDsc"
        sqlStr = LookupSQL(UseMasterDatabase)
        If Predicate = "" Then
            sqlStr += " where " & cTable & ".RecordDeleted = 0 " & SortOrder
        Else
            sqlStr += " where (" & Predicate & ") and " & cTable & ".RecordDeleted = 0 " & SortOrder
        End If
        Using sqlCmd As New SqliteCommand(sqlStr, LocalDatabase.LocalDatabaseConnection)
            Try
                sqlCmd.CommandType = CommandType.Text
                Using sdr As SqliteDataReader = Await sqlCmd.ExecuteReaderAsync
                    Do While sdr.Read
                        rp.ModelList.Add(ReadLookup(sdr))
                    Loop
                End Using
                ' Success returns from inside the Using. Only a validation failure reaches the
                ' lines after the If, which copy its ErrorContext.
                Return rp
            Catch ex As Exception
                rp.Success = False
                rp.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                rp.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmd)
                Return rp
            End Try
        End Using
    End If
    rp.Success = False
    rp.ErrorContext = rpo.ErrorContext
    Return rp
    End Function
''' <summary>
''' Model stays at its default when no live row matches the key. The reply still counts as
''' successful.
''' </summary>
Public Async Function AcademicYearTermLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKAcademicYearTermModel))
    Dim rpo As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If rpo.Success = False Then Return New ServerLKModelReplyContext(Of LKAcademicYearTermModel) With {.Success = False, .ErrorContext = rpo.ErrorContext}
    Dim cTable As String = "tblAcademicYearTerm"
    If UseMasterDatabase Then cTable += "Master"
    Dim rp As New ServerLKModelReplyContext(Of LKAcademicYearTermModel)
    Using sqlCmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where AcademicYearTerm = '{0}' and " & cTable & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
        Try
            sqlCmd.CommandType = CommandType.Text
            Using sdr As SqliteDataReader = Await sqlCmd.ExecuteReaderAsync
                Do While sdr.Read
                    rp.Model = ReadLookup(sdr)
                Loop
            End Using
            Return rp
        Catch ex As Exception
            rp.Success = False
            rp.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
            rp.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmd)
            Return rp
        End Try
    End Using
    End Function
''' <summary>
''' The {0} placeholder is filled by String.Format with the GUID text. The default sort names the
''' column without a table prefix, and the reply type is the plain list context rather than the
''' lookup variant.
''' </summary>
Public Async Function AcademicYearTermLookupByAcademicYearAsync(ByVal AcademicYear As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKAcademicYearTermModel))
    Dim rp As New ServerModelListReplyContext(Of LKAcademicYearTermModel)
    Dim rpo As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    Dim cTable As String = "tblAcademicYearTerm"
    If UseMasterDatabase Then cTable += "Master"
    If rpo.Success Then
        Dim sqlStr As String = ""
        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then SortOrder = "order by AcademicYearTermDsc"
        sqlStr = LookupSQL(UseMasterDatabase)
        sqlStr += " where AcademicYear = '{0}' and " & cTable & ".RecordDeleted=0 " & SortOrder
        Using sqlCmd As New SqliteCommand(String.Format(sqlStr, AcademicYear), LocalDatabase.LocalDatabaseConnection)
            Try
                sqlCmd.CommandType = CommandType.Text
                Using sdr As SqliteDataReader = Await sqlCmd.ExecuteReaderAsync
                    Do While sdr.Read
                        rp.ModelList.Add(ReadLookup(sdr))
                    Loop
                End Using
                Return rp
            Catch ex As Exception
                rp.Success = False
                rp.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                rp.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmd)
                Return rp
            End Try
        End Using
    End If
    ' Reached only when validation failed; successful queries and caught exceptions return earlier
    ' from inside the Using.
    rp.Success = False
    rp.ErrorContext = rpo.ErrorContext
    Return rp
    End Function
#End Region
End Class
