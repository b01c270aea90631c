' Keeps a local SQLite copy of vision observation section records and passes remote calls for the
' same records through the base proxy. ValidateLocalTable guards each local operation. It rebuilds
' the table and its index when the version stored in tblSyncTables is not 2, records the checked
' name in the shared LocalDatabase.ValidatedObjectList, and reports False only on the call that
' built the table. Remote list, get and update calls hand a route and query string to the
' inherited GetListAsync, GetAsync and UpdateAsync. Sync writes upsert rows by primary key and
' stamp times, deletes either remove rows or flag RecordDeleted, and lookups read non-deleted rows
' through ReadLookup.
Imports System.Text
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

''' <summary>
''' Every local SQL statement here runs on the shared LocalDatabase.LocalDatabaseConnection, which
''' none of these methods open or close, and each method can switch to a parallel table whose name
''' ends in Master.
''' </summary>
Public Class VisionObservationSectionProxy
    Inherits TortenixBaseProxy

    Sub New()

    End Sub

    ''' <summary>
    ''' Stores the key in the inherited APIKey property; the parameterless constructor above does
    ''' not assign it.
    ''' </summary>
    Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

#Region "Local Database Code"

    ''' <summary>
    ''' On any failed step this returns Success False with that step's error. Otherwise ReplyObject
    ''' is True when the table was already at version 2 and False when this call created or rebuilt
    ''' it. GetVisionObservationSectionToSyncAsync passes this flag on, while the other callers only
    ''' check Success.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim result As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        Dim ObjectName As String = "tblVisionObservationSection"
        ' The Master variant is a separate object name, so it is versioned, rebuilt and cached
        ' independently of the plain table.
        If UseMasterDatabase Then ObjectName &= "Master"
        ' Once a name is cached, repeat calls make no database round trip at all.
        If LocalDatabase.ValidatedObjectList.Contains(ObjectName) = False Then
            ' Raising this number makes every existing local copy be dropped and rebuilt on its
            ' next validation; the literal 2 in both tblSyncTables statements below has to change
            ' with it.
            Dim LatestVersionNo As Integer = 2

            Dim ObjectVersionNoResult As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(ObjectName)
            ' A failed version read is turned into a Boolean reply carrying False together with
            ' the read's error.
            If ObjectVersionNoResult.Success = False Then Return ObjectVersionNoResult.AsServerObjectReplyContext(Of Boolean)(False)

            Dim TableExistsResult As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(ObjectName)
            If TableExistsResult.Success = False Then Return TableExistsResult

            ' Worked cases: version 2 with the table present skips this block; version 1 with the
            ' table present drops and rebuilds it; any version with no table just creates it.
            If ObjectVersionNoResult.ReplyObject <> LatestVersionNo OrElse TableExistsResult.ReplyObject = False Then
                'This means the table needs to be create or recreated
                If TableExistsResult.ReplyObject = True Then
                    'Drop the table as it is the wrong version
                    Dim DropTableResult As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & ObjectName)
                    ' Stopping here matters because CREATE TABLE below has no IF NOT EXISTS and
                    ' would fail on a table that was not dropped.
                    If DropTableResult.Success = False Then
                        result.Success = False
                        result.ErrorContext = DropTableResult.ErrorContext
                        Return result
                    End If
                End If

                'If the version number is 0 then the table has just been deleted or doesn't exist so we need to create it        
                Dim CreateScript As New System.Text.StringBuilder
                ' SQLite accepts these bracketed type names and derives column affinity from them;
                ' the GUID columns hold Guid.ToString text written by the sync methods and parsed
                ' back by ReadLookup.
                CreateScript.AppendLine("CREATE TABLE " & ObjectName & "(")
                ' The primary key means the upsert's existence check and the single-item lookup
                ' can each match at most one row.
                CreateScript.AppendLine("  [VisionObservationSection] [text]  Not NULL Primary Key, ")
                CreateScript.AppendLine("  [VisionObservationSectionDsc] [nvarchar]  Not NULL, ")
                CreateScript.AppendLine("  [VisionObservationSectionNo] [tinyint]  Not NULL, ")
                CreateScript.AppendLine("  [VisionObservation] [text]  Not NULL, ")
                CreateScript.AppendLine("  [SectionExplanation] [nvarchar]  Not NULL, ")
                CreateScript.AppendLine("  [ColourHex] [nvarchar]  Not NULL, ")
                CreateScript.AppendLine("  [Archive] [bit]  Not NULL, ")
                ' RecordDeleted is set only by the sync methods, 0 on insert and 1 on a soft
                ' delete. Every lookup filters on it, but ReadLookup does not read it.
                CreateScript.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                ' Both times are nullable because a record written as in sync gets no
                ' ModifiedDateTime.
                CreateScript.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                CreateScript.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim CreateTableResult = LocalDatabase.ExecuteLocalSQL(CreateScript.ToString)
                If CreateTableResult.Success = False Then
                    result.Success = False
                    result.ErrorContext = CreateTableResult.ErrorContext
                    Return result
                End If

                CreateScript = New System.Text.StringBuilder
                ' This index serves the VisionObservation filter in
                ' VisionObservationSectionLookupByVisionObservationAsync.
                CreateScript.AppendLine("CREATE INDEX " & ObjectName & "_VisionObservation On " & ObjectName & " (VisionObservation)")
                CreateTableResult = LocalDatabase.ExecuteLocalSQL(CreateScript.ToString)
                If CreateTableResult.Success = False Then
                    result.Success = False
                    result.ErrorContext = CreateTableResult.ErrorContext
                    Return result
                End If

                'Now add any initial data
                If ObjectVersionNoResult.ReplyObject = -1 Then
                    ' A version of -1 is treated as having no row in tblSyncTables yet, so one is
                    ' inserted with version 2.
                    CreateTableResult = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & ObjectName & "',2)")
                    If CreateTableResult.Success = False Then
                        result.Success = False
                        result.ErrorContext = CreateTableResult.ErrorContext
                        Return result
                    End If
                Else
                    ' Any other version means a row already exists, so only its number is raised
                    ' to 2.
                    CreateTableResult = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=2 where TableName = '" & ObjectName & "'")
                    If CreateTableResult.Success = False Then
                        result.Success = False
                        result.ErrorContext = CreateTableResult.ErrorContext
                        Return result
                    End If
                End If
                ' Signals that the table was just built and is therefore empty.
                result.ReplyObject = False
            End If

            ' This is reached only when no step above returned early, so a failed version read,
            ' existence check, drop or create leaves the name unlisted and the next call checks again.
            ' Once the name is listed, later calls skip every check.
            LocalDatabase.ValidatedObjectList.Add(ObjectName & "")

        End If

        ' A name that is already cached returns the initial True without touching the database.
        Return result
    End Function

    ''' <summary>
    ''' Maps the reader's current row to a lookup model. A null column or a malformed GUID text
    ''' throws here, and each caller's Catch turns that into a failed reply. The two time columns
    ''' and RecordDeleted are not read.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKVisionObservationSectionModel

        Dim result As New LKVisionObservationSectionModel With
            {
                .VisionObservationSection = Guid.Parse(CType(sdr.Item("VisionObservationSection"), String)),
                .VisionObservationSectionDsc = CType(sdr.Item("VisionObservationSectionDsc"), String),
                .VisionObservationSectionNo = CType(sdr.Item("VisionObservationSectionNo"), Byte),
                .VisionObservation = Guid.Parse(CType(sdr.Item("VisionObservation"), String)),
                .SectionExplanation = CType(sdr.Item("SectionExplanation"), String),
                .ColourHex = CType(sdr.Item("ColourHex"), String),
                .Archive = CType(sdr.Item("Archive"), Boolean)
            }
        Return result


    End Function

    ''' <summary>
    ''' Returns an unfiltered select of all columns. Callers append their own where and order by
    ''' clauses, which qualify columns with the table name chosen for the same flag.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim TableName As String = "tblVisionObservationSection"
        If UseMasterDatabase Then TableName &= "Master"
        Return "Select * from " & TableName & ""
    End Function

#Region "VisionObservationSection"

    ''' <summary>
    ''' Paging goes straight through. For example, excluding archived rows with Offset 40 and Take
    ''' 20 gives IncludeArchive=False&amp;Offset=40&amp;Take=20.
    ''' </summary>
    Public Async Function GetVisionObservationSectionListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer,
                                                Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionObservationSectionModel))

        Dim QueryString As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetListAsync(Of VisionObservationSectionModel)($"VisionObservationSection/GetVisionObservationSectionListAsync", QueryString, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The Guid is interpolated in its default hyphenated form.
    ''' </summary>
    Public Async Function GetVisionObservationSectionAsync(VisionObservationSection As Guid, Optional UseMaster As Boolean = False) _
                                        As Task(Of ServerModelReplyContext(Of VisionObservationSectionModel))

        Dim QueryString As String = $"VisionObservationSection={VisionObservationSection}"
        Return Await GetAsync(Of VisionObservationSectionModel)($"VisionObservationSection", QueryString, UseMaster).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Remote counterpart of VisionObservationSectionLookupByVisionObservationAsync, fetching every
    ''' section under one observation from the service.
    ''' </summary>
    Public Async Function GetVisionObservationSectionByVisionObservationAsync(VisionObservation As Guid,
                                                Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionObservationSectionModel))

        Dim QueryString As String = $"VisionObservation={VisionObservation}"
        Return Await GetListAsync(Of VisionObservationSectionModel)($"VisionObservationSection/GetVisionObservationSectionByVisionObservationAsync", QueryString, UseMaster).ConfigureAwait(False)

    End Function

    Public Async Function UpdateVisionObservationSectionAsync(VisionObservationSectionModel As VisionObservationSectionModel, Optional UseMaster As Boolean = False) _
                                                            As Task(Of ServerReplyContext)

        Dim res As ServerReplyContext = Await UpdateAsync("VisionObservationSection", VisionObservationSectionModel, UseMaster).ConfigureAwait(False)
        ' AcceptAllChanges runs only after the server reports success, so a failed update leaves
        ' the model untouched for another attempt.
        If res.Success Then VisionObservationSectionModel.AcceptAllChanges()
        Return res

    End Function


#End Region

    ''' <summary>
    ''' Validation runs first so the local table exists. Its ReplyObject is True for an existing
    ''' table and False for one just created, and it is handed to GetToSyncAsync with the last sync
    ''' time and paging.
    ''' </summary>
    Public Async Function GetVisionObservationSectionToSyncAsync(LastSyncDateTime As DateTime,
                                                                 Offset As Integer, Take As Integer,
                                                                 Optional UseMasterDatabase As Boolean = False) _
                                        As Task(Of ServerLKModelListReplyContext(Of syncVisionObservationSectionModel))

        Dim TableValidation As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If TableValidation.Success Then
            Return Await GetToSyncAsync(Of syncVisionObservationSectionModel)("VisionObservationSection",
                                                            TableValidation.ReplyObject, LastSyncDateTime, Offset, Take,
                                                            UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim result As New ServerLKModelListReplyContext(Of syncVisionObservationSectionModel)
            ' A failed validation comes back as an error reply of the sync list type, with an
            ' empty extra message.
            result.SetError(TableValidation.ErrorContext, "")
            Return result
        End If

    End Function

    ''' <summary>
    ''' Wraps the model in a one-item list so single and batch writes share the same upsert and
    ''' timestamp rules.
    ''' </summary>
    Public Async Function UpdateVisionObservationSectionToSyncAsync(RecordInSync As Boolean, syncVisionObservationSectionModel As syncVisionObservationSectionModel,
                                        Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Return Await UpdateVisionObservationSectionListToSyncAsync(RecordInSync,
                                        New List(Of syncVisionObservationSectionModel) From {syncVisionObservationSectionModel},
                                        UseMasterDatabase)

    End Function

    ''' <summary>
    ''' Upserts each model in list order. RecordInSync True marks the row as matching the server:
    ''' ModifiedDateTime is cleared and LastSyncDateTime is set to now. False marks a local edit:
    ''' ModifiedDateTime becomes now and the model's own LastSyncDateTime is kept. An empty list
    ''' runs no SQL.
    ''' </summary>
    Public Async Function UpdateVisionObservationSectionListToSyncAsync(RecordInSync As Boolean, syncVisionObservationSectionModels As List(Of syncVisionObservationSectionModel),
                                        Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim TableValidation As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If TableValidation.Success = False Then Return TableValidation.ToServerReplyContext

        Dim TableName As String = "tblVisionObservationSection"
        If UseMasterDatabase Then TableName &= "Master"

        ' The three commands are built once and reused for every item, with parameters cleared
        ' before each use. The Finally block disposes them on every exit, including the early
        ' returns inside the loop.
        Dim CheckCommand As New SqliteCommand("Select [VisionObservationSection] from " & TableName & " where VisionObservationSection = @VisionObservationSection", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
        Dim UpdateCommand As New SqliteCommand("Update " & TableName &
                                                " Set [VisionObservationSection] = @VisionObservationSection,[VisionObservationSectionDsc] = @VisionObservationSectionDsc,[VisionObservationSectionNo] = @VisionObservationSectionNo,[VisionObservation] = @VisionObservation,[SectionExplanation] = @SectionExplanation,[ColourHex] = @ColourHex,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime" &
                                                " Where  [VisionObservationSection]= @VisionObservationSection", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
        ' Insert writes RecordDeleted as 0, while the update above leaves it as it is, so a
        ' soft-deleted row stays hidden from lookups after a later update.
        Dim InsertCommand As New SqliteCommand("Insert into " & TableName & "([VisionObservationSection],[VisionObservationSectionDsc],[VisionObservationSectionNo],[VisionObservation],[SectionExplanation],[ColourHex],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]" &
                        ") values (@VisionObservationSection,@VisionObservationSectionDsc,@VisionObservationSectionNo,@VisionObservation,@SectionExplanation,@ColourHex,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}


        Dim result As New ServerReplyContext
        Try

            For Each syncVisionObservationSectionModel As syncVisionObservationSectionModel In syncVisionObservationSectionModels

                Dim IsUpdate As Boolean = False

                ' On a database flagged as new, the existence check is skipped and every item is
                ' inserted, which saves one query per item.
                If LocalDatabase.IsNewDatabase = False Then
                    CheckCommand.Parameters.Clear()
                    ' The key is bound as Guid.ToString text, the same form every write stores, so
                    ' the comparison matches existing rows.
                    CheckCommand.Parameters.AddWithValue("@VisionObservationSection", syncVisionObservationSectionModel.VisionObservationSection.ToString)

                    Try
                        Using sdr As SqliteDataReader = Await CheckCommand.ExecuteReaderAsync
                            ' Any returned row means the key exists; the primary key allows at
                            ' most one.
                            While sdr.Read
                                IsUpdate = True
                            End While
                        End Using
                    Catch ex As Exception
                        result.Success = False
                        result.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        result.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(CheckCommand)
                        ' A failed check ends the whole batch at once, and items processed before
                        ' it stay written.
                        Return result
                    End Try
                End If

                If IsUpdate Then

                    UpdateCommand.Parameters.Clear()
                    Try
                        UpdateCommand.Parameters.AddWithValue("@VisionObservationSection", syncVisionObservationSectionModel.VisionObservationSection.ToString)
                        UpdateCommand.Parameters.AddWithValue("@VisionObservationSectionDsc", syncVisionObservationSectionModel.VisionObservationSectionDsc)
                        UpdateCommand.Parameters.AddWithValue("@VisionObservationSectionNo", syncVisionObservationSectionModel.VisionObservationSectionNo)
                        UpdateCommand.Parameters.AddWithValue("@VisionObservation", syncVisionObservationSectionModel.VisionObservation.ToString)
                        UpdateCommand.Parameters.AddWithValue("@SectionExplanation", syncVisionObservationSectionModel.SectionExplanation)
                        UpdateCommand.Parameters.AddWithValue("@ColourHex", syncVisionObservationSectionModel.ColourHex)
                        UpdateCommand.Parameters.AddWithValue("@Archive", syncVisionObservationSectionModel.Archive)
                        ' Times are stored as local-time text to the minute with the pattern
                        ' yyyy-MM-dd HH:mm, so seconds are dropped and two writes in the same
                        ' minute carry the same value.
                        If RecordInSync Then
                            UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncVisionObservationSectionModel.LastSyncDateTime))
                        End If
                        Await UpdateCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        result.Success = False
                        result.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        result.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateCommand)
                        ' A failed update also ends the batch immediately, with the failing
                        ' command's details attached.
                        Return result
                    End Try
                Else
                    Try
                        InsertCommand.Parameters.Clear()
                        InsertCommand.Parameters.AddWithValue("@VisionObservationSection", syncVisionObservationSectionModel.VisionObservationSection.ToString)
                        InsertCommand.Parameters.AddWithValue("@VisionObservationSectionDsc", syncVisionObservationSectionModel.VisionObservationSectionDsc)
                        InsertCommand.Parameters.AddWithValue("@VisionObservationSectionNo", syncVisionObservationSectionModel.VisionObservationSectionNo)
                        InsertCommand.Parameters.AddWithValue("@VisionObservation", syncVisionObservationSectionModel.VisionObservation.ToString)
                        InsertCommand.Parameters.AddWithValue("@SectionExplanation", syncVisionObservationSectionModel.SectionExplanation)
                        InsertCommand.Parameters.AddWithValue("@ColourHex", syncVisionObservationSectionModel.ColourHex)
                        InsertCommand.Parameters.AddWithValue("@Archive", syncVisionObservationSectionModel.Archive)
                        ' Same timestamp rule as the update branch, so a row's times do not depend
                        ' on whether it was inserted or updated.
                        If RecordInSync Then
                            InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncVisionObservationSectionModel.LastSyncDateTime))
                        End If
                        Await InsertCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        result.Success = False
                        result.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        result.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(InsertCommand)
                        ' A failed insert leaves the loop rather than returning, so control passes
                        ' through Finally and this result is returned below.
                        Exit For
                    End Try
                End If

            Next

        Catch ex As Exception
            result.Success = False
            result.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            ' Failures outside the per-command handlers report the connection string instead of a
            ' command's details.
            result.ErrorContext.AdditionalInformation = $"Connection String : {LocalDatabase.LocalDatabaseConnection.ConnectionString}"
        Finally
            CheckCommand.Dispose()
            UpdateCommand.Dispose()
            InsertCommand.Dispose()
        End Try

        Return result

    End Function

    ''' <summary>
    ''' RecordInSync True deletes the row. False sets RecordDeleted to 1, which keeps the row but
    ''' hides it from every lookup. A key with no row changes nothing and raises no error.
    ''' </summary>
    Public Async Function DeleteVisionObservationSectionToSyncAsync(RecordInSync As Boolean, VisionObservationSection As Guid,
                                        Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim TableValidation As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If TableValidation.Success = False Then Return TableValidation.ToServerReplyContext

        Dim TableName As String = "tblVisionObservationSection"
        If UseMasterDatabase Then TableName &= "Master"

        Dim result As New ServerReplyContext
        If RecordInSync Then
            Using DeleteCommand As New SqliteCommand("Delete from " & TableName & " where [VisionObservationSection] = @VisionObservationSection", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
                Try
                    DeleteCommand.Parameters.AddWithValue("@VisionObservationSection", VisionObservationSection.ToString)
                    Await DeleteCommand.ExecuteNonQueryAsync
                Catch ex As Exception
                    result.Success = False
                    result.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    result.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteCommand)
                End Try
            End Using
        Else
            Using UpdateCommand As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [VisionObservationSection] = @VisionObservationSection", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
                Try
                    UpdateCommand.Parameters.AddWithValue("@VisionObservationSection", VisionObservationSection.ToString)
                    Await UpdateCommand.ExecuteNonQueryAsync
                Catch ex As Exception
                    result.Success = False
                    result.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    result.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateCommand)
                End Try
            End Using
        End If

        Return result
    End Function

    Public Async Function DeleteVisionObservationSectionListToSyncAsync(RecordInSync As Boolean, syncVisionObservationSectionGuids As List(Of Guid),
                                        Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim TableValidation As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If TableValidation.Success = False Then Return TableValidation.ToServerReplyContext

        Dim TableName As String = "tblVisionObservationSection"
        If UseMasterDatabase Then TableName &= "Master"

        ' Builds a quoted, comma-separated list; for example, two IDs give 'id1','id2'.
        ' Guid.ToString yields only hex digits and hyphens, so each value fits inside its quotes.
        Dim ObjectList As String = ""
        For Each ID As Guid In syncVisionObservationSectionGuids
            If ObjectList <> "" Then ObjectList &= ","
            ObjectList &= "'" & ID.ToString & "'"
        Next

        Dim result As New ServerReplyContext
        ' Same hard-or-soft choice as the single delete, applied to every listed key in one
        ' statement.
        If RecordInSync Then
            Using DeleteCommand As New SqliteCommand("Delete from " & TableName & " where [VisionObservationSection] In (" & ObjectList & ")", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
                Try
                    Await DeleteCommand.ExecuteNonQueryAsync
                Catch ex As Exception
                    result.Success = False
                    result.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    result.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteCommand)
                End Try
            End Using
        Else
            Using UpdateCommand As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [VisionObservationSection] In (" & ObjectList & ")", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
                Try
                    Await UpdateCommand.ExecuteNonQueryAsync
                Catch ex As Exception
                    result.Success = False
                    result.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    result.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateCommand)
                End Try
            End Using

        End If

        Return result
    End Function


    ''' <summary>
    ''' Returns all non-deleted rows, optionally narrowed by Predicate, which is SQL text appended
    ''' into the where clause. Validation failure is copied directly onto the lookup reply.
    ''' </summary>
    Public Async Function VisionObservationSectionLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKVisionObservationSectionModel))

        Dim result As New ServerLKModelListReplyContext(Of LKVisionObservationSectionModel)
        Dim TableValidation As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        Dim TableName As String = "tblVisionObservationSection"
        If UseMasterDatabase Then TableName &= "Master"

        If TableValidation.Success Then
            Dim SQL As String = ""
            ' A sort order supplied by the base class wins; without one, rows are ordered by
            ' description, qualified with the table name.
            Dim SortOrder As String = GetLookupListSortOrder()
            If SortOrder = "" Then SortOrder = "order by " & TableName & ".VisionObservationSectionDsc"
            SQL = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                SQL &= " where " & TableName & ".RecordDeleted = 0 " & SortOrder
            Else
                ' The parentheses stop an OR in the predicate from escaping the RecordDeleted
                ' filter. For example, A=1 or B=2 gives where (A=1 or B=2) and
                ' tblVisionObservationSection.RecordDeleted = 0 followed by the sort order.
                SQL &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
            End If

            Using cmd As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            ' Each row goes through ReadLookup, so one unreadable row fails the
                            ' whole lookup through the Catch below.
                            result.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    Return result
                Catch ex As Exception
                    result.Success = False
                    result.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    result.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                    Return result
                End Try
            End Using
        Else
            result.Success = False
            result.ErrorContext = TableValidation.ErrorContext
            Return result
        End If

    End Function


    ''' <summary>
    ''' Returns the non-deleted row with this key. If none matches, Model is never assigned, so
    ''' callers need to check Model as well as Success.
    ''' </summary>
    Public Async Function VisionObservationSectionLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKVisionObservationSectionModel))

        Dim TableValidation As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If TableValidation.Success = False Then Return New ServerLKModelReplyContext(Of LKVisionObservationSectionModel) With {.Success = False, .ErrorContext = TableValidation.ErrorContext}

        Dim TableName As String = "tblVisionObservationSection"
        If UseMasterDatabase Then TableName &= "Master"
        Dim result As New ServerLKModelReplyContext(Of LKVisionObservationSectionModel)

        ' The ID is placed into a quoted literal with String.Format; as Guid text it holds only
        ' hex digits and hyphens.
        Using cmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where VisionObservationSection = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                    While sdr.Read
                        ' The primary key allows at most one row, so Model is assigned at most
                        ' once.
                        result.Model = ReadLookup(sdr)
                    End While
                End Using
                Return result
            Catch ex As Exception
                result.Success = False
                result.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                result.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                Return result
            End Try
        End Using

    End Function


    ''' <summary>
    ''' Local counterpart of GetVisionObservationSectionByVisionObservationAsync, listing
    ''' non-deleted sections under one observation.
    ''' </summary>
    Public Async Function VisionObservationSectionLookupByVisionObservationAsync(VisionObservation As Guid, Optional UseMasterDatabase As Boolean = False) _
                                                As Task(Of ServerModelListReplyContext(Of LKVisionObservationSectionModel))

        Dim result As New ServerModelListReplyContext(Of LKVisionObservationSectionModel)
        Dim TableValidation As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If TableValidation.Success Then
            Dim TableName As String = "tblVisionObservationSection"
            If UseMasterDatabase Then TableName &= "Master"

            Dim SQL As String = ""
            Dim SortOrder As String = GetLookupListSortOrder()
            ' This default sort is not qualified with the table name, unlike the one in
            ' VisionObservationSectionLookupAsync; both queries read a single table.
            If SortOrder = "" Then SortOrder = "order by VisionObservationSectionDsc"
            SQL = LookupSQL(UseMasterDatabase)
            SQL &= " where VisionObservation = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder

            ' String.Format fills {0} with the Guid's default hyphenated text, the same form the
            ' sync methods store, so the equality matches stored rows.
            Using cmd As New SqliteCommand(String.Format(SQL, VisionObservation), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            result.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    Return result
                Catch ex As Exception
                    result.Success = False
                    result.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    result.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                    Return result
                End Try
            End Using
        Else
            result.Success = False
            result.ErrorContext = TableValidation.ErrorContext
            Return result
        End If

    End Function

#End Region

End Class
