' Keeps a local SQLite table of contact activity events in step with a remote service, and passes
' list, get and update requests on to that service. Every local read or write first calls
' ValidateLocalTable, which creates or rebuilds tblContactActivityEvent (or
' tblContactActivityEventMaster when the master flag is set) whenever the stored version is not 3
' or the table is missing. It then caches the table name so the check runs once per name. The sync
' methods upsert rows, and they remove rows either by deleting them or by flagging RecordDeleted,
' depending on RecordInSync. The lookup methods read rows that are not flagged through LookupSQL
' and ReadLookup.
Imports System.Data
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

''' <summary>
''' Each method that touches the local table builds its name the same way: the base name, plus the
''' suffix Master when the master flag is true, so both tables share one schema and one set of
''' queries.
''' </summary>
Public Class ContactActivityEventProxy
    Inherits TortenixBaseProxy

    Public Sub New()

    End Sub

    Public Sub New(APIKey As String)
        MyBase.New()
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Gives ReplyObject True when the table was already current and False when it had to be
    ''' created or rebuilt, so a caller can tell that any local rows were thrown away. Success False
    ''' means a step failed, and ErrorContext holds the reason.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim sr As New ServerObjectReplyContext(Of Boolean)
        sr.ReplyObject = True
        Dim TableName = "tblContactActivityEvent"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        ' Names that have already passed this check are skipped, along with the version lookup. A
        ' name is added only after a full successful pass, so a failed check is retried on the
        ' next call.
        If Not LocalDatabase.ValidatedObjectList.Contains(TableName) Then
            ' This is the schema version of the definition below. Changing it makes every existing
            ' local copy be dropped and rebuilt on its next check, because any stored value that
            ' differs triggers a rebuild.
            Dim CurrentVersionNo As Integer = 3
            ' When this lookup returns -1, the code inserts a new tblSyncTables row further down.
            ' Any other value is updated in place.
            Dim rslt = LocalDatabase.GetLocalObjectVersionNo(TableName)
            If rslt.Success = False Then
                Return rslt.asServerObjectReplyContext(False)
            End If
            Dim rslt1 = LocalDatabase.TableExists(TableName)
            If rslt1.Success = False Then
                Return rslt1
            End If
            ' For example, a stored version of 2 with the table present drops and recreates it. A
            ' stored version of 3 with the table missing creates it without a drop. A stored
            ' version of 3 with the table present does nothing.
            If rslt.ReplyObject <> CurrentVersionNo OrElse rslt1.ReplyObject = False Then



                If rslt1.ReplyObject = True Then
                    ' Dropping the table discards every locally held event, including its
                    ' ModifiedDateTime and LastSyncDateTime, so the rows can only come back
                    ' through a later sync.
                    Dim rs = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
                    If rs.Success = False Then
                        sr.Success = False
                        sr.ErrorContext = rs.ErrorContext
                        Return sr
                    End If

                End If

                Dim SQLString As System.Text.StringBuilder
                'create new table
                SQLString = New Text.StringBuilder
                SQLString.AppendLine("CREATE TABLE " & TableName & "(")
                ' IDs are stored as GUID text, which is why every query here binds or inlines
                ' Guid.ToString, and ReadLookup parses the text back with Guid.Parse.
                SQLString.AppendLine("  [ContactActivityEvent] [text]  Not NULL Primary Key, ")
                SQLString.AppendLine("  [EventType] [nvarchar]  Not NULL, ")
                SQLString.AppendLine("  [EventDateTime] [datetime]  Not NULL, ")
                SQLString.AppendLine("  [Email] [nvarchar]  Not NULL, ")
                SQLString.AppendLine("  [AdditionalInfo] [nvarchar]  Not NULL, ")
                SQLString.AppendLine("  [IPAddress] [nvarchar]  Not NULL, ")
                SQLString.AppendLine("  [DeviceType] [nvarchar]  Not NULL, ")
                SQLString.AppendLine("  [ContactActivityItem] [text]  Not NULL, ")
                ' RecordDeleted holds soft deletions. The lookups only return rows where it is 0,
                ' inserts always write 0, and the delete methods set it to 1 when the record is
                ' not in sync.
                SQLString.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                ' The two timestamps may be null. The sync upsert writes a null ModifiedDateTime
                ' for rows it stores as in sync, and the local time for rows it stores as changed.
                SQLString.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                SQLString.AppendLine("  [LastSyncDateTime] [datetime] NULL" & ")")
                Dim rsCreate = LocalDatabase.ExecuteLocalSQL(SQLString.ToString)
                If rsCreate.Success = False Then
                    sr.Success = False
                    sr.ErrorContext = rsCreate.ErrorContext
                    Return sr
                End If

                SQLString = New Text.StringBuilder
                ' This index on ContactActivityItem supports
                ' ContactActivityEventLookupByContactActivityItemAsync, which filters on that
                ' column.
                SQLString.AppendLine("CREATE INDEX " & TableName & "_ContactActivityItem On " & TableName & " (ContactActivityItem)")
                rsCreate = LocalDatabase.ExecuteLocalSQL(SQLString.ToString)
                If rsCreate.Success = False Then
                    sr.Success = False
                    sr.ErrorContext = rsCreate.ErrorContext
                    Return sr
                End If

                If rslt.ReplyObject = -1 Then
                    rsCreate = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "'," & CurrentVersionNo & ")")
                    If rsCreate.Success = False Then
                        sr.Success = False
                        sr.ErrorContext = rsCreate.ErrorContext
                        Return sr
                    End If
                Else
                    'update versionNo
                    rsCreate = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & CurrentVersionNo & " where TableName = '" & TableName & "'")
                    If rsCreate.Success = False Then
                        sr.Success = False
                        sr.ErrorContext = rsCreate.ErrorContext
                        Return sr
                    End If
                End If

                ' Reports a rebuild while Success stays True, so callers treat it as success but
                ' know the table started empty.
                sr.ReplyObject = False
            End If

            ' Reached both when the table was already current and after a rebuild. Every failed
            ' step returns earlier, so a failing name is never cached.
            LocalDatabase.ValidatedObjectList.Add(TableName & "")
        End If

        Return sr
    End Function

    ''' <summary>
    ''' Maps one row of a LookupSQL result to a lookup model. Both ID columns must hold parseable
    ''' GUID text, or Guid.Parse throws. RecordDeleted, ModifiedDateTime and LastSyncDateTime are
    ''' not copied.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKContactActivityEventModel
        Dim m As New LKContactActivityEventModel

        m.ContactActivityEvent = System.Guid.Parse(sdr("ContactActivityEvent"))
        m.EventType = sdr("EventType")
        m.EventDateTime = sdr("EventDateTime")
        m.Email = sdr("Email")
        m.AdditionalInfo = sdr("AdditionalInfo")
        m.IPAddress = sdr("IPAddress")
        m.DeviceType = sdr("DeviceType")
        m.ContactActivityItem = System.Guid.Parse(sdr("ContactActivityItem"))
        Return m
    End Function

    ''' <summary>
    ''' Returns an unfiltered select. Callers append their own where and order by clauses, so this
    ''' text must stay free of both, and free of braces, because one caller passes it through
    ''' String.Format.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim TableName = "tblContactActivityEvent"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Return "Select * from " & TableName & ""
    End Function

    ''' <summary>
    ''' Builds a query string such as IncludeArchive=True&amp;Offset=0&amp;Take=50, since a Boolean
    ''' formats as True or False, and sends it with the endpoint path to GetListAsync.
    ''' </summary>
    Public Async Function GetContactActivityEventListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of Models.ContactActivityEventModel))
        Dim sURL As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of Models.ContactActivityEventModel)("ContactActivityEvent/GetContactActivityEventListAsync", sURL, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' String.Format writes the Guid in its default hyphenated 36-character form, the same text
    ''' form that is stored in the local table.
    ''' </summary>
    Public Async Function GetContactActivityEventAsync(ContactActivityEvent As System.Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of Models.ContactActivityEventModel))
        Dim sURL As String = String.Format("ContactActivityEvent={0}", ContactActivityEvent)
        Return Await GetAsync(Of Models.ContactActivityEventModel)("ContactActivityEvent", sURL, UseMaster).ConfigureAwait(False)
    End Function


    Public Async Function GetContactActivityEventByContactActivityItemAsync(
                             ContactActivityItem As Guid,
                             Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of Models.ContactActivityEventModel))
        Dim sURL As String = String.Format("ContactActivityItem={0}", ContactActivityItem)
        Return Await GetListAsync(Of Models.ContactActivityEventModel)("ContactActivityEvent/GetContactActivityEventByContactActivityItemAsync", sURL, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetContactActivityEventAdditionalInfoAsync(ContactActivityEvent As System.Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim sURL As String = "ContactActivityEvent=" & ContactActivityEvent.ToString
        Return Await GetObjectAsync(Of String)("ContactActivityEvent/GetContactActivityEventAdditionalInfoAsync", sURL, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' AcceptAllChanges runs only after a successful update, so after a failure the model keeps its
    ''' pending changes and can be sent again.
    ''' </summary>
    Public Async Function UpdateContactActivityEventAsync(ContactActivityEventModel As Models.ContactActivityEventModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim sr As ServerReplyContext
        sr = Await UpdateAsync("ContactActivityEvent", ContactActivityEventModel, UseMaster).ConfigureAwait(False)
        If sr.Success Then
            ContactActivityEventModel.AcceptAllChanges()
        End If
        Return sr
    End Function

    ''' <summary>
    ''' Sends only the models that are added, modified or deleted. An empty input list returns a new
    ''' ServerReplyContext without making a call, but a non-empty list whose items are all unchanged
    ''' still makes the call with an empty dirty list.
    ''' </summary>
    Public Async Function UpdateContactActivityEventListAsync(ContactActivityEventModels As List(Of Models.ContactActivityEventModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        If ContactActivityEventModels.Count > 0 Then
            ' This uses Or rather than OrElse, so both flags are read on every model.
            Dim dirtyList = (From m In ContactActivityEventModels Where m.IsAddedOrModified = True Or m.IsDeleted = True).ToList
            Dim sr = Await UpdateListAsync("ContactActivityEvent", dirtyList, UseMaster).ConfigureAwait(False)
            If sr.Success Then
                For Each bm In dirtyList
                    bm.AcceptAllChanges()
                Next
            End If
            Return sr
        Else
            Return New ServerReplyContext
        End If
    End Function

    Public Async Function GetContactActivityEventToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncContactActivityEventModel))
        ' Validates the local table before fetching and passes its ReplyObject on to
        ' GetToSyncAsync, so a rebuild (False) reaches that call. A failed validation is copied
        ' into an error reply without any fetch.
        Dim lr = ValidateLocalTable(UseMasterDatabase)
        If lr.Success Then
            Return Await GetToSyncAsync(Of syncContactActivityEventModel)("ContactActivityEvent", lr.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim sr As New ServerLKModelListReplyContext(Of syncContactActivityEventModel)
            sr.SetError(lr.ErrorContext)
            Return sr
        End If

    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list, so single and bulk writes follow the same upsert,
    ''' timestamp and error rules.
    ''' </summary>
    Public Async Function UpdateContactActivityEventToSyncAsync(RecordInSync As Boolean, syncContactActivityEventModel As syncContactActivityEventModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim rs = Await UpdateContactActivityEventListToSyncAsync(RecordInSync, New List(Of syncContactActivityEventModel) From {syncContactActivityEventModel}, UseMasterDatabase)

        Return rs
    End Function

    ''' <summary>
    ''' Upserts each model into the local table: it checks whether the ID exists, then updates or
    ''' inserts. RecordInSync True clears ModifiedDateTime and stamps LastSyncDateTime with the
    ''' current local time. False stamps ModifiedDateTime with the current time and keeps the
    ''' model's own LastSyncDateTime.
    ''' </summary>
    Public Async Function UpdateContactActivityEventListToSyncAsync(RecordInSync As Boolean, syncContactActivityEventModels As List(Of syncContactActivityEventModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim lr = ValidateLocalTable(UseMasterDatabase)
        If lr.Success = False Then Return lr.ToServerReplyContext

        Dim TableName As String = "tblContactActivityEvent"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        ' The three commands are built once and reused for every item. Each use clears the
        ' parameters before binding new ones, and the Finally block disposes all three.
        Dim checkSQLCmd As New SqliteCommand("Select [ContactActivityEvent] from " & TableName & " where ContactActivityEvent = @ContactActivityEvent", LocalDatabase.LocalDatabaseConnection)
        checkSQLCmd.CommandType = CommandType.Text

        Dim updateSQLCmd As New SqliteCommand("Update " & TableName & " Set [ContactActivityEvent] = @ContactActivityEvent,[EventType] = @EventType,[EventDateTime] = @EventDateTime,[Email] = @Email,[AdditionalInfo] = @AdditionalInfo,[IPAddress] = @IPAddress,[DeviceType] = @DeviceType,[ContactActivityItem] = @ContactActivityItem,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ContactActivityEvent]= @ContactActivityEvent", LocalDatabase.LocalDatabaseConnection)
        updateSQLCmd.CommandType = CommandType.Text

        Dim newSQLCmd As New SqliteCommand("Insert into " & TableName & "(" &
                                        "[ContactActivityEvent]," &
                                        "[EventType]," &
                                        "[EventDateTime]," &
                                        "[Email]," &
                                        "[AdditionalInfo]," &
                                        "[IPAddress]," &
                                        "[DeviceType]," &
                                        "[ContactActivityItem]," &
                                        "[ModifiedDateTime]," &
                                        "[LastSyncDateTime]," &
                                        "[RecordDeleted]" &
                                        ") values (" &
                                        "@ContactActivityEvent," &
                                        "@EventType," &
                                        "@EventDateTime," &
                                        "@Email," &
                                        "@AdditionalInfo," &
                                        "@IPAddress," &
                                        "@DeviceType," &
                                        "@ContactActivityItem," &
                                        "@ModifiedDateTime," &
                                        "@LastSyncDateTime," &
                                        "0" &
                                        ")", LocalDatabase.LocalDatabaseConnection)
        newSQLCmd.CommandType = CommandType.Text

        Dim sr As New ServerReplyContext
        Try

            For Each syncContactActivityEventModel In syncContactActivityEventModels
                Dim RecordExists As Boolean = False

                ' When the database is flagged as new, the existence query is skipped and every
                ' item goes straight to the insert branch.
                If LocalDatabase.IsNewDatabase = True Then
                    RecordExists = False
                    GoTo DoNewRecord
                End If


                checkSQLCmd.Parameters.Clear()
                checkSQLCmd.Parameters.AddWithValue("@ContactActivityEvent", syncContactActivityEventModel.ContactActivityEvent.ToString)
                Try
                    Using rdr = Await checkSQLCmd.ExecuteReaderAsync
                        ' Any returned row marks the record as existing; the column value itself
                        ' is never read.
                        Do While rdr.Read
                            RecordExists = True
                        Loop
                    End Using
                Catch ex As Exception
                    sr.Success = False
                    sr.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                    sr.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(checkSQLCmd)
                    ' A failed existence check returns at once. Items handled earlier in the loop
                    ' stay written, and the outer Finally still disposes the commands.
                    Return sr
                End Try

DoNewRecord:
                ' The update and insert branches bind the same parameters in the same formats. The
                ' insert also writes RecordDeleted as a literal 0, and the update leaves
                ' RecordDeleted unchanged.
                If RecordExists = True Then
                    updateSQLCmd.Parameters.Clear()

                    updateSQLCmd.Parameters.AddWithValue("@ContactActivityEvent", syncContactActivityEventModel.ContactActivityEvent.ToString)
                    updateSQLCmd.Parameters.AddWithValue("@EventType", syncContactActivityEventModel.EventType)
                    ' Dates are written as text in yyyy-MM-dd HH:mm form, so seconds and fractions
                    ' of a second are dropped from every stored timestamp.
                    updateSQLCmd.Parameters.AddWithValue("@EventDateTime", $"{syncContactActivityEventModel.EventDateTime:yyyy-MM-dd HH:mm}")
                    updateSQLCmd.Parameters.AddWithValue("@Email", syncContactActivityEventModel.Email)
                    updateSQLCmd.Parameters.AddWithValue("@AdditionalInfo", syncContactActivityEventModel.AdditionalInfo)
                    updateSQLCmd.Parameters.AddWithValue("@IPAddress", syncContactActivityEventModel.IPAddress)
                    updateSQLCmd.Parameters.AddWithValue("@DeviceType", syncContactActivityEventModel.DeviceType)
                    updateSQLCmd.Parameters.AddWithValue("@ContactActivityItem", syncContactActivityEventModel.ContactActivityItem.ToString)


                    ' These two parameters are the only part that depends on RecordInSync.
                    ' DBNull.Value stores SQL NULL in ModifiedDateTime, and DateTime.Now means
                    ' local time rather than UTC.
                    If RecordInSync Then
                        updateSQLCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        updateSQLCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                    Else
                        updateSQLCmd.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                        updateSQLCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{syncContactActivityEventModel.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                    End If


                    Try
                        Await updateSQLCmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        sr.Success = False
                        sr.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                        sr.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(updateSQLCmd)
                        ' A failed update returns immediately with the command text attached for
                        ' diagnosis. The remaining items are not processed.
                        Return sr
                    End Try

                Else

                    newSQLCmd.Parameters.Clear()

                    newSQLCmd.Parameters.AddWithValue("@ContactActivityEvent", syncContactActivityEventModel.ContactActivityEvent.ToString)
                    newSQLCmd.Parameters.AddWithValue("@EventType", syncContactActivityEventModel.EventType)
                    newSQLCmd.Parameters.AddWithValue("@EventDateTime", $"{syncContactActivityEventModel.EventDateTime:yyyy-MM-dd HH:mm}")
                    newSQLCmd.Parameters.AddWithValue("@Email", syncContactActivityEventModel.Email)
                    newSQLCmd.Parameters.AddWithValue("@AdditionalInfo", syncContactActivityEventModel.AdditionalInfo)
                    newSQLCmd.Parameters.AddWithValue("@IPAddress", syncContactActivityEventModel.IPAddress)
                    newSQLCmd.Parameters.AddWithValue("@DeviceType", syncContactActivityEventModel.DeviceType)
                    newSQLCmd.Parameters.AddWithValue("@ContactActivityItem", syncContactActivityEventModel.ContactActivityItem.ToString)


                    If RecordInSync Then
                        newSQLCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        newSQLCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                    Else
                        newSQLCmd.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                        newSQLCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{syncContactActivityEventModel.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                    End If


                    Try
                        Await newSQLCmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        sr.Success = False
                        sr.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                        sr.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(newSQLCmd)
                        ' A failed insert leaves the loop through Exit For instead of returning.
                        ' No later items are processed, and the method returns sr with Success
                        ' False after the Finally block.
                        Exit For
                    End Try

                End If
            Next
        Catch ex As Exception
            sr.Success = False
            sr.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
            ' Errors raised outside the per-command handlers land here, and the connection string
            ' is recorded instead of a command.
            sr.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Runs on every path, including the Return statements inside the Try, so the reused
            ' commands are always disposed.
            checkSQLCmd.Dispose()
            updateSQLCmd.Dispose()
            newSQLCmd.Dispose()
        End Try

        Return sr

    End Function

    ''' <summary>
    ''' When RecordInSync is True, the row is removed outright. When it is False, the row is kept
    ''' with RecordDeleted set to 1, so lookups hide it. An ID with no row affects nothing and still
    ''' reports success.
    ''' </summary>
    Public Async Function DeleteContactActivityEventToSyncAsync(RecordInSync As Boolean, ContactActivityEvent As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim lr = ValidateLocalTable(UseMasterDatabase)
        If lr.Success = False Then Return lr.ToServerReplyContext

        Dim TableName As String = "tblContactActivityEvent"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        Dim sr As New ServerReplyContext

        If RecordInSync Then

            Dim cmd As New SqliteCommand("Delete from " & TableName & " where [ContactActivityEvent] = @ContactActivityEvent", LocalDatabase.LocalDatabaseConnection)
            Using cmd
                cmd.CommandType = CommandType.Text
                Try
                    cmd.Parameters.AddWithValue("@ContactActivityEvent", ContactActivityEvent.ToString)
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    sr.Success = False
                    sr.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                    sr.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            Dim cmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ContactActivityEvent] = @ContactActivityEvent", LocalDatabase.LocalDatabaseConnection)
            Using cmd
                cmd.CommandType = CommandType.Text
                Try
                    cmd.Parameters.AddWithValue("@ContactActivityEvent", ContactActivityEvent.ToString)
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    sr.Success = False
                    sr.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                    sr.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using

        End If

        Return sr
    End Function

    ''' <summary>
    ''' Does the same as the single-item delete for a list of IDs, using one statement with an IN
    ''' clause instead of one statement per ID.
    ''' </summary>
    Public Async Function DeleteContactActivityEventListToSyncAsync(RecordInSync As Boolean, syncContactActivityEventGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim lr = ValidateLocalTable(UseMasterDatabase)
        If lr.Success = False Then Return lr.ToServerReplyContext

        Dim TableName As String = "tblContactActivityEvent"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        Dim WhereInList As String = ""

        For Each syncContactActivityEventid In syncContactActivityEventGuids
            If WhereInList <> "" Then
                WhereInList &= ","
            End If
            ' Each ID is inlined as a quoted text literal rather than bound as a parameter.
            ' Guid.ToString yields only hex digits and hyphens, so each item is a plain quoted
            ' GUID, joined by commas.
            WhereInList &= "'" & syncContactActivityEventid.ToString & "'"
        Next


        Dim sr As New ServerReplyContext

        If RecordInSync Then

            Dim cmd As New SqliteCommand("Delete from " & TableName & " where [ContactActivityEvent] In (" & WhereInList & ")", LocalDatabase.LocalDatabaseConnection)
            Using cmd
                Try
                    cmd.CommandType = CommandType.Text
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    sr.Success = False
                    sr.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                    sr.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            Dim cmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ContactActivityEvent] In (" & WhereInList & ")", LocalDatabase.LocalDatabaseConnection)
            Using cmd
                Try
                    cmd.CommandType = CommandType.Text
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    sr.Success = False
                    sr.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                    sr.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using

        End If

        Return sr
    End Function

    ''' <summary>
    ''' Predicate is inserted as written inside parentheses and ANDed with the RecordDeleted filter,
    ''' so it may use the table's column names directly. An empty Predicate adds no condition.
    ''' GetLookupListSortOrder supplies the order by clause, or sorting by EventType when it returns
    ''' an empty string.
    ''' </summary>
    Public Async Function ContactActivityEventLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKContactActivityEventModel))
        Dim lr As New ServerLKModelListReplyContext(Of LKContactActivityEventModel)

        Dim vr = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblContactActivityEvent"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If
        If vr.Success Then

            Dim sql As String = ""

            Dim sOrderBy = GetLookupListSortOrder()
            If sOrderBy = "" Then
                ' The default sort names the column through the table name, which keeps it
                ' unambiguous even if a predicate refers to other tables.
                sOrderBy = "order by " & TableName & ".EventType"
            End If

            sql = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                sql = sql & " where " & TableName & ".RecordDeleted = 0 " & sOrderBy
            Else
                sql = sql & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & sOrderBy
            End If
            Dim cmd As New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
            Using cmd
                Try
                    cmd.CommandType = CommandType.Text
                    Using rdr = Await cmd.ExecuteReaderAsync
                        Do While rdr.Read
                            lr.ModelList.Add(ReadLookup(rdr))
                        Loop
                    End Using

                    ' Returning inside the Using still disposes the command, and the reader is
                    ' already closed by its own Using.
                    Return lr
                Catch ex As Exception
                    lr.Success = False
                    lr.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                    lr.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                    Return lr
                End Try
            End Using
        Else
            lr.Success = False
            lr.ErrorContext = vr.ErrorContext
            Return lr
        End If

    End Function

    ''' <summary>
    ''' Reads the row whose ID matches and that is not flagged as deleted. If several rows match,
    ''' the last one read wins. If none match, Model is never assigned, and Success is not set to
    ''' False.
    ''' </summary>
    Public Async Function ContactActivityEventLookupItemAsync(ID As System.Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKContactActivityEventModel))
        Dim lr = ValidateLocalTable(UseMasterDatabase)
        If lr.Success = False Then Return New ServerLKModelReplyContext(Of LKContactActivityEventModel) With {.Success = False, .ErrorContext = lr.ErrorContext}

        Dim TableName = "tblContactActivityEvent"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Dim sr As New ServerLKModelReplyContext(Of LKContactActivityEventModel)
        ' String.Format puts the ID text into the single {0} placeholder. LookupSQL output
        ' contains no braces, so nothing else is substituted.
        Dim cmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where ContactActivityEvent = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
        Using cmd
            Try
                cmd.CommandType = CommandType.Text
                Using rdr = Await cmd.ExecuteReaderAsync
                    Do While rdr.Read
                        sr.Model = ReadLookup(rdr)
                    Loop
                End Using
            Catch ex As Exception
                sr.Success = False
                sr.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                sr.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
            End Try
        End Using

        Return sr

    End Function

    ''' <summary>
    ''' Returns every non-deleted event for one ContactActivityItem, using the index on that column.
    ''' Unlike the other lookups, it returns a ServerModelListReplyContext, and its default sort
    ''' uses the bare EventType column.
    ''' </summary>
    Public Async Function ContactActivityEventLookupByContactActivityItemAsync(ContactActivityItem As System.Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKContactActivityEventModel))
        Dim lr As New ServerModelListReplyContext(Of LKContactActivityEventModel)

        Dim vr = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblContactActivityEvent"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If
        If vr.Success Then

            Dim sql As String = ""

            Dim sOrderBy = GetLookupListSortOrder()
            If sOrderBy = "" Then
                sOrderBy = "order by EventType"
            End If

            sql = LookupSQL(UseMasterDatabase)
            ' The {0} placeholder is filled on the next line by String.Format, which writes the
            ' Guid in the same hyphenated form stored in the table.
            sql &= " where ContactActivityItem = '{0}' and " & TableName & ".RecordDeleted=0 " & sOrderBy

            Dim cmd As New SqliteCommand(String.Format(sql, ContactActivityItem), LocalDatabase.LocalDatabaseConnection)
            Using cmd
                Try
                    cmd.CommandType = CommandType.Text
                    Using rdr = Await cmd.ExecuteReaderAsync
                        Do While rdr.Read
                            lr.ModelList.Add(ReadLookup(rdr))
                        Loop
                    End Using
                Catch ex As Exception
                    lr.Success = False
                    lr.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                    lr.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            ' On a validation failure, no query runs, and the same empty list reply is returned
            ' with the validation error copied in.
            lr.Success = False
            lr.ErrorContext = vr.ErrorContext
        End If
        Return lr
    End Function

End Class
