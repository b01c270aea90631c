' Keeps a local SQLite copy of Subject records in step with a remote service, and serves lookup
' lists from that copy. Remote list, get, update and fetch-to-sync calls go through the
' GetListAsync, GetAsync, UpdateAsync and GetToSyncAsync helpers. The local sync, delete and
' lookup methods work on tblSubject, or on tblSubjectMaster when the master flag is set. Each
' local method first calls ValidateLocalTable, which creates or rebuilds the table at the expected
' schema version and records it in tblSyncTables and LocalDatabase.ValidatedObjectList. Failures
' come back inside reply context objects instead of being thrown, often with the failing command
' described in the error context.
Imports Tortenix.Core
Imports Tortenix.Models
Imports System.Text
Imports Microsoft.Data.Sqlite

Public Class SubjectProxy
    Inherits TortenixBaseProxy

#Region "Constructors"


    Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' VB calls the parameterless base constructor here implicitly before this line runs, so the
    ''' assigned APIKey replaces anything that constructor set.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

#End Region

#Region "Local Database"

    ''' <summary>
    ''' Makes sure the local table exists at the expected schema version. ReplyObject stays True
    ''' when the table was already valid or already checked. It becomes False when the table was
    ''' just created and is therefore empty. On failure, Success is False and the table name is not
    ''' cached, so the next call tries again.
    ''' </summary>
    Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim vSRC As New ServerObjectReplyContext(Of Boolean)
        vSRC.ReplyObject = True
        ' Every local method derives the name the same way, for example UseMasterDatabase=True
        ' gives "tblSubjectMaster", so the plain and master copies are validated and cached
        ' separately.
        Dim vTable As String = "tblSubject"

        If UseMasterDatabase = True Then
            vTable &= "Master"
        End If

        ' ValidatedObjectList acts as a cache, so the version query and any rebuild happen at most
        ' once per table name while the list is kept.
        If LocalDatabase.ValidatedObjectList.Contains(vTable) = False Then
            ' Raising this number makes every existing local table with an older stored version be
            ' dropped and recreated on its next validation, discarding its local rows.
            Dim vExpectedVersion As Integer = 2
            ' A version of -1 means tblSyncTables has no row for this table yet, which decides
            ' between the insert and the update further down.
            Dim vVersionSRC As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(vTable)
            If vVersionSRC.Success = False Then
                vSRC = vVersionSRC.asServerObjectReplyContext(False)
                Return vSRC
            End If

            Dim vExistsSRC As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(vTable)
            If vExistsSRC.Success = False Then
                Return vExistsSRC
            End If

            ' Rebuilds when the stored version differs or the table is missing. For example,
            ' stored version 1 with an existing table leads to a drop, a create and an update of
            ' the row to 2.
            If vVersionSRC.ReplyObject <> vExpectedVersion OrElse
                   vExistsSRC.ReplyObject = False Then
                If vExistsSRC.ReplyObject = True Then
                    ' The drop runs only when the table exists, so the following CREATE TABLE does
                    ' not collide with an old copy.
                    Dim vSRC2 As Tortenix.Xperios.Core.ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & vTable & "")
                    If vSRC2.Success = False Then
                        vSRC.Success = False
                        vSRC.ErrorContext = vSRC2.ErrorContext
                        Return vSRC
                    End If
                End If

                ' Subject is a text primary key holding the Guid's string form, which matches the
                ' Guid.Parse in ReadLookup and the ToString parameters used when writing.
                Dim vSQL As New System.Text.StringBuilder
                vSQL.AppendLine("CREATE TABLE " & vTable & "(")
                vSQL.AppendLine("  [Subject] [text]  Not NULL Primary Key, ")
                vSQL.AppendLine("  [SubjectDsc] [nvarchar]  Not NULL, ")
                vSQL.AppendLine("  [SubjectImage] [text]  NULL, ")
                vSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
                vSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                vSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                vSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim vSRC3 = LocalDatabase.ExecuteLocalSQL(vSQL.ToString)
                If vSRC3.Success = False Then
                    vSRC.Success = False
                    vSRC.ErrorContext = vSRC3.ErrorContext
                    Return vSRC
                End If

                ' The version row is inserted for a first-time table and updated otherwise, so
                ' tblSyncTables keeps a single row per table name.
                If vVersionSRC.ReplyObject = -1 Then
                    vSRC3 = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & vTable & "'," & vExpectedVersion & ")")
                    If vSRC3.Success = False Then
                        vSRC.Success = False
                        vSRC.ErrorContext = vSRC3.ErrorContext
                        Return vSRC
                    End If
                Else
                    vSRC3 = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & vExpectedVersion & " where TableName = '" & vTable & "'")
                    If vSRC3.Success = False Then
                        vSRC.Success = False
                        vSRC.ErrorContext = vSRC3.ErrorContext
                        Return vSRC
                    End If
                End If

                ' Tells callers the table is new and holds no local data yet.
                vSRC.ReplyObject = False
            End If

            ' This line is reached only when the version check and any rebuild succeeded, because
            ' each failure above returns first.
            LocalDatabase.ValidatedObjectList.Add(vTable)
        End If

        Return vSRC
    End Function


#End Region

#Region "Read Lookup"
    ''' <summary>
    ''' Maps the current reader row to a lookup model. The text Subject column is parsed back into a
    ''' Guid, and a NULL SubjectImage is handled by the nullable helper with the "Guid" type tag.
    ''' </summary>
    Shared Function ReadLookup(sdr As SqliteDataReader) As LKSubjectModel
        Dim vModel As New LKSubjectModel

        vModel.Subject = Guid.Parse(CStr(sdr("Subject")))
        vModel.SubjectDsc = CStr(sdr("SubjectDsc"))
        vModel.SubjectImage = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("SubjectImage"), "Guid")
        vModel.Archive = CBool(sdr("Archive"))

        Return vModel
    End Function
#End Region

#Region "Lookup SQL"

    ''' <summary>
    ''' Returns the bare select without any WHERE clause, so callers can append their own filters
    ''' and sort order.
    ''' </summary>
    Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim vTable As String = "tblSubject"
        If UseMasterDatabase = True Then
            vTable &= "Master"
        End If

        Return "Select * from " & vTable & ""
    End Function

#End Region

#Region "Get Subject List"
    ''' <summary>
    ''' Sends the arguments as a query string. For example, (False, 0, 50) gives
    ''' "IncludeArchive=False&amp;Offset=0&amp;Take=50", because a Boolean formats as True or False.
    ''' </summary>
    Public Async Function GetSubjectListAsync(ByVal IncludeArchive As Boolean,
                                            ByVal Offset As Integer, ByVal Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of SubjectModel))
        Dim vURI As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive,
                                           Offset, Take)

        Return Await GetListAsync(Of SubjectModel)("Subject/GetSubjectListAsync", vURI, UseMaster).ConfigureAwait(False)

    End Function
#End Region

#Region "Get Subject"
    Public Async Function GetSubjectAsync(ByVal Subject As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of SubjectModel))
        Dim vURI As String = String.Format("Subject={0}", Subject)

        ' Passes the key as "Subject={guid}" in the standard hyphenated Guid format.
        Return Await GetAsync(Of SubjectModel)("Subject", vURI, UseMaster).ConfigureAwait(False)

    End Function
#End Region

#Region "Update Subject"
    Public Async Function UpdateSubjectAsync(ByVal SubjectModel As SubjectModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim vSRC As ServerReplyContext
        vSRC = Await UpdateAsync(Of SubjectModel)("Subject", SubjectModel, UseMaster).ConfigureAwait(False)


        ' Changes are accepted on the model only after the server reports success, so a failed
        ' update leaves the model's pending changes untouched.
        If vSRC.Success = True Then
            SubjectModel.AcceptAllChanges()
        End If

        Return vSRC
    End Function
#End Region

#Region "SubjectToSync"
    ''' <summary>
    ''' Validates the local table before asking the server for records to sync. The flag from
    ''' validation, which shows whether the table already existed, is passed on to GetToSyncAsync.
    ''' </summary>
    Public Async Function GetSubjectToSyncAsync(ByVal LastSyncDateTime As DateTime,
                                              ByVal Offset As Integer, ByVal Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncSubjectModel))

        Dim vValidateSRC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If vValidateSRC.Success = True Then
            Dim vSRC As ServerLKModelListReplyContext(Of syncSubjectModel) = Await GetToSyncAsync(Of syncSubjectModel)("Subject", vValidateSRC.ReplyObject,
                                                       LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)

            Return vSRC
        Else
            ' When validation fails, the server is never called, and the validation error is
            ' copied into an empty list reply.
            Dim vSRC As New ServerLKModelListReplyContext(Of syncSubjectModel)
            vSRC.SetError(vValidateSRC.ErrorContext, "")
            Return vSRC
        End If
    End Function
    Public Async Function UpdateSubjectToSyncAsync(ByVal RecordInSync As Boolean,
                                            ByVal syncSubjectModel As syncSubjectModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list, so single and batch syncs share the same
        ' upsert path.
        Dim vList As New List(Of syncSubjectModel)
        vList.Add(syncSubjectModel)
        Return Await UpdateSubjectListToSyncAsync(RecordInSync, vList, UseMasterDatabase)
    End Function
    ''' <summary>
    ''' Upserts each model into the local table. It looks for an existing row by Subject, then runs
    ''' either the update or the insert command. The three commands are built once and reused for
    ''' each row by clearing and re-adding parameters.
    ''' </summary>
    Public Async Function UpdateSubjectListToSyncAsync(ByVal RecordInSync As Boolean,
                                            ByVal syncSubjectModels As List(Of syncSubjectModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)


        Dim vValidateSRC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If vValidateSRC.Success = False Then
            Return vValidateSRC.ToServerReplyContext
        End If

        Dim vTable As String = "tblSubject"
        If UseMasterDatabase = True Then
            vTable &= "Master"
        End If

        'Lets see if the record is already in the local database!
        Dim vGetRecordSQLCmd As SqliteCommand
        ' Only the presence of a row matters here, so just the key column is selected.
        vGetRecordSQLCmd = New SqliteCommand("Select [Subject] from " & vTable & " where Subject = @Subject", LocalDatabase.LocalDatabaseConnection)
        vGetRecordSQLCmd.CommandType = CommandType.Text

        Dim vUpdateSQLCmd As SqliteCommand
        vUpdateSQLCmd = New SqliteCommand("Update " & vTable & " Set [Subject] = @Subject,[SubjectDsc] = @SubjectDsc,[SubjectImage] = @SubjectImage,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [Subject]= @Subject", LocalDatabase.LocalDatabaseConnection)
        vUpdateSQLCmd.CommandType = CommandType.Text

        Dim vInssertSQLCmd As SqliteCommand
        vInssertSQLCmd = New SqliteCommand("Insert into " & vTable & "([Subject],[SubjectDsc],[SubjectImage],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@Subject,@SubjectDsc,@SubjectImage,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        vInssertSQLCmd.CommandType = CommandType.Text

        Dim vSRC As New ServerReplyContext
        Dim vException As Exception

        Try
            For Each syncSubjectModel In syncSubjectModels
                Dim vRecordFound As Boolean = False

                ' On a database flagged as new, the lookup is skipped and every model goes
                ' straight to the insert path.
                If LocalDatabase.IsNewDatabase = True Then
                    vRecordFound = False
                Else
                    vGetRecordSQLCmd.Parameters.Clear()
                    vGetRecordSQLCmd.Parameters.AddWithValue("@Subject", syncSubjectModel.Subject.ToString)
                    Try
                        Using vSDR As SqliteDataReader = Await vGetRecordSQLCmd.ExecuteReaderAsync
                            ' Any returned row marks the record as found; since Subject is the
                            ' primary key, there is at most one.
                            While vSDR.Read
                                vRecordFound = True
                            End While
                        End Using
                    Catch ex As Exception
                        vException = ex
                        vSRC.Success = False
                        vSRC.ErrorContext = ProxyHelper.GetErrorContext(vException, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        vSRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vGetRecordSQLCmd)
                        Return vSRC
                    End Try
                End If

                If vRecordFound = True Then
                    vUpdateSQLCmd.Parameters.Clear()
                    Try
                        vUpdateSQLCmd.Parameters.AddWithValue("@Subject", syncSubjectModel.Subject.ToString)
                        vUpdateSQLCmd.Parameters.AddWithValue("@SubjectDsc", syncSubjectModel.SubjectDsc)
                        vUpdateSQLCmd.Parameters.AddWithValue("@SubjectImage", ProxyHelper.SetSQLiteNullable(syncSubjectModel.SubjectImage, "Guid"))
                        vUpdateSQLCmd.Parameters.AddWithValue("@Archive", syncSubjectModel.Archive)

                        'Since we are keeping in sync then set our value same as the value returned from the server...
                        If RecordInSync = True Then
                            ' With RecordInSync, ModifiedDateTime is cleared and LastSyncDateTime
                            ' is set to now, which marks the local row as matching the server.
                            vUpdateSQLCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            ' Times are stored as minute-precision text, so a time of 14:05:59 is
                            ' written as 14:05 and the seconds are dropped.
                            vUpdateSQLCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            ' Without RecordInSync, the row is stamped as locally modified now and
                            ' keeps the model's own LastSyncDateTime.
                            vUpdateSQLCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            vUpdateSQLCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncSubjectModel.LastSyncDateTime))
                        End If

                        ' The update does not touch RecordDeleted, so a row already flagged as
                        ' deleted keeps that flag.
                        Await vUpdateSQLCmd.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        vException = ex
                        vSRC.Success = False
                        vSRC.ErrorContext = ProxyHelper.GetErrorContext(vException, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        vSRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vUpdateSQLCmd)
                        ' The first failed update ends the whole batch. Rows written earlier in
                        ' the loop stay written, and the returned error describes the command that
                        ' failed.
                        Return vSRC
                    End Try

                Else
                    'We did not find the record so lets insert it.
                    Try
                        vInssertSQLCmd.Parameters.Clear()
                        vInssertSQLCmd.Parameters.AddWithValue("@Subject", syncSubjectModel.Subject.ToString)
                        vInssertSQLCmd.Parameters.AddWithValue("@SubjectDsc", syncSubjectModel.SubjectDsc)
                        vInssertSQLCmd.Parameters.AddWithValue("@SubjectImage", ProxyHelper.SetSQLiteNullable(syncSubjectModel.SubjectImage, "Guid"))
                        vInssertSQLCmd.Parameters.AddWithValue("@Archive", syncSubjectModel.Archive)

                        'Since we are keeping in sync then set our value same as the value returned from the server...
                        If RecordInSync = True Then
                            ' Same timestamp rules as the update branch, so inserted and updated
                            ' rows end up in the same state.
                            vInssertSQLCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            vInssertSQLCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            vInssertSQLCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            vInssertSQLCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncSubjectModel.LastSyncDateTime))
                        End If

                        ' New rows always start with RecordDeleted 0, because that value is fixed
                        ' in the insert text.
                        Await vInssertSQLCmd.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        vException = ex
                        vSRC.Success = False
                        vSRC.ErrorContext = ProxyHelper.GetErrorContext(vException, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        vSRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vInssertSQLCmd)
                        ' Leaving the loop here also ends the batch, and vSRC, already marked as
                        ' failed, is returned after Finally runs.
                        Exit For
                    End Try
                End If

            Next
        Catch ex As Exception
            vException = ex
            vSRC.Success = False
            vSRC.ErrorContext = ProxyHelper.GetErrorContext(vException, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            ' This outer catch handles failures outside the per-command catches, such as
            ' enumerating the list, and it records the connection string instead of a command.
            vSRC.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Finally runs on every exit, including the Return statements inside the loop, so all
            ' three commands are disposed each time.
            vGetRecordSQLCmd.Dispose()
            vUpdateSQLCmd.Dispose()
            vInssertSQLCmd.Dispose()
        End Try

        Return vSRC


    End Function

    'SubjectToSyncAsync
    Public Async Function DeleteSubjectToSyncAsync(ByVal RecordInSync As Boolean,
                                           ByVal Subject As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)


        ' Validation runs first even for a delete, so the table exists before the DELETE or UPDATE
        ' is issued.
        Dim vValidateSRC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If vValidateSRC.Success = False Then
            Return vValidateSRC.ToServerReplyContext
        End If

        Dim vTable As String = "tblSubject"
        If UseMasterDatabase = True Then
            vTable &= "Master"
        End If

        Dim vSRC As New ServerReplyContext
        ' In sync, the row is removed outright. Otherwise it is only flagged with RecordDeleted =
        ' 1, which hides it from the lookups while the row stays in the table.
        If RecordInSync = True Then
            'Since we have set the sync date of the server record to the modified date of the local record and they should be the same
            'then we can just delete the record in the client database.
            Using vCommand As New SqliteCommand("Delete from " & vTable & " where [Subject] = @Subject", LocalDatabase.LocalDatabaseConnection)
                vCommand.CommandType = CommandType.Text
                Try
                    vCommand.Parameters.AddWithValue("@Subject", Subject.ToString)
                    Await vCommand.ExecuteNonQueryAsync()
                Catch ex As Exception
                    Dim vException As Exception = ex
                    vSRC.Success = False
                    vSRC.ErrorContext = ProxyHelper.GetErrorContext(vException, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    vSRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vCommand)
                End Try
            End Using
        Else
            'Since we have not set the last sync date of the server record to the modified date of the local record then the
            'local record has sync date of null and we need to mark as deleted do we do not send it back to the server.
            Using vCommand2 As New SqliteCommand("Update " & vTable & " Set RecordDeleted = 1 where [Subject] = @Subject", LocalDatabase.LocalDatabaseConnection)
                vCommand2.CommandType = CommandType.Text
                Try
                    vCommand2.Parameters.AddWithValue("@Subject", Subject.ToString)
                    Await vCommand2.ExecuteNonQueryAsync()
                Catch ex As Exception
                    Dim vException As Exception = ex
                    vSRC.Success = False
                    vSRC.ErrorContext = ProxyHelper.GetErrorContext(vException, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    vSRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vCommand2)
                End Try
            End Using
        End If

        Return vSRC

    End Function

    ''' <summary>
    ''' Batch form of the single delete. It applies the same delete-or-flag choice to every Guid in
    ''' one statement.
    ''' </summary>
    Public Async Function DeleteSubjectListToSyncAsync(ByVal RecordInSync As Boolean,
                                           ByVal syncSubjectGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)


        Dim vValidateSRC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If vValidateSRC.Success = False Then
            Return vValidateSRC.ToServerReplyContext
        End If

        Dim vTable As String = "tblSubject"
        If UseMasterDatabase = True Then
            vTable &= "Master"
        End If

        ' Builds a quoted, comma-separated list for the IN clause. For example, two Guids a and b
        ' give "'a','b'", and an empty input list leaves the string empty.
        Dim vGuidList As String = ""
        For Each syncSubjectGuid In syncSubjectGuids
            If vGuidList <> "" Then
                vGuidList &= ","
            End If
            vGuidList &= "'" & syncSubjectGuid.ToString & "'"
        Next

        Dim vSRC As New ServerReplyContext
        ' One statement covers all Guids, so any rows matching the list are removed or flagged
        ' together.
        If RecordInSync = True Then
            'Since we have set the sync date of the server record to the modified date of the local record and they should be the same
            'then we can just delete the record in the client database.
            Using vCommand As New SqliteCommand("Delete from " & vTable & " where [Subject] In (" & vGuidList & ")", LocalDatabase.LocalDatabaseConnection)
                vCommand.CommandType = CommandType.Text
                Try
                    Await vCommand.ExecuteNonQueryAsync()
                Catch ex As Exception
                    Dim vException As Exception = ex
                    vSRC.Success = False
                    vSRC.ErrorContext = ProxyHelper.GetErrorContext(vException, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    vSRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vCommand)
                End Try
            End Using
        Else
            'Since we have not set the last sync date of the server record to the modified date of the local record then the
            'local record has sync date of null and we need to mark as deleted do we do not send it back to the server.
            Using vCommand2 As New SqliteCommand("Update " & vTable & " Set RecordDeleted = 1 where [Subject] In (" & vGuidList & ")", LocalDatabase.LocalDatabaseConnection)
                vCommand2.CommandType = CommandType.Text
                Try
                    Await vCommand2.ExecuteNonQueryAsync()
                Catch ex As Exception
                    Dim vException As Exception = ex
                    vSRC.Success = False
                    vSRC.ErrorContext = ProxyHelper.GetErrorContext(vException, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    vSRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vCommand2)
                End Try
            End Using
        End If

        Return vSRC

    End Function

#End Region

#Region "Lookups"
    ''' <summary>
    ''' Reads non-deleted Subjects from the local table as lookup models. The caller's optional
    ''' predicate is combined with the RecordDeleted filter, and the results are sorted.
    ''' </summary>
    Public Async Function SubjectLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKSubjectModel))
        Dim vLKSRC As New ServerLKModelListReplyContext(Of LKSubjectModel)
        ' Validation runs before the SQL is built, and any failure is reported through the else
        ' branch below.
        Dim vValidateSRC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim vTable As String = "tblSubject"
        If UseMasterDatabase = True Then
            vTable &= "Master"
        End If
        If vValidateSRC.Success = True Then
            Dim vSQL As String = ""
            ' A sort clause from GetLookupListSortOrder wins. Only when it is empty does the list
            ' fall back to ordering by SubjectDsc.
            Dim vSortOrder As String = GetLookupListSortOrder()
            If vSortOrder = "" Then
                vSortOrder = "order by " & vTable & ".SubjectDsc"
            End If
            vSQL = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                ' RecordDeleted = 0 removes rows flagged by the delete methods when they were not
                ' in sync.
                vSQL &= " where " & vTable & ".RecordDeleted = 0 " & vSortOrder
            Else
                ' The predicate is wrapped in parentheses so an OR inside it cannot bypass the
                ' RecordDeleted filter.
                vSQL &= " where (" & Predicate & ") and " & vTable & ".RecordDeleted = 0 " & vSortOrder
            End If

            Using vCommand As New SqliteCommand(vSQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    vCommand.CommandType = CommandType.Text
                    Using vSDR As SqliteDataReader = Await vCommand.ExecuteReaderAsync
                        While vSDR.Read
                            ' Rows are added in reader order, which is the sort order chosen
                            ' above.
                            vLKSRC.ModelList.Add(ReadLookup(vSDR))
                        End While
                    End Using

                Catch ex As Exception
                    vLKSRC.Success = False
                    vLKSRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    vLKSRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vCommand)
                End Try
            End Using
        Else
            vLKSRC.Success = False
            vLKSRC.ErrorContext = vValidateSRC.ErrorContext
        End If

        Return vLKSRC

    End Function

    ''' <summary>
    ''' Fetches one non-deleted Subject by its key from the local table.
    ''' </summary>
    Public Async Function SubjectLookupItemAsync(ByVal ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKSubjectModel))
        Dim vValidateSRC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If vValidateSRC.Success = True Then
            Dim vTable As String = "tblSubject"
            If UseMasterDatabase = True Then
                vTable &= "Master"
            End If

            Dim vLKSRC As New ServerLKModelReplyContext(Of LKSubjectModel)
            ' The Guid is written into the SQL as quoted text, which matches the text form stored
            ' in the Subject column.
            Using vCommand As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where Subject = '{0}' and " & vTable & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
                Try
                    vCommand.CommandType = CommandType.Text
                    Using vSDR As SqliteDataReader = Await vCommand.ExecuteReaderAsync
                        While vSDR.Read
                            ' Subject is the primary key, so at most one row is read. If there is
                            ' none, Model is left as the new reply context created it.
                            vLKSRC.Model = ReadLookup(vSDR)
                        End While
                    End Using

                Catch ex As Exception
                    vLKSRC.Success = False
                    vLKSRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    vLKSRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vCommand)
                End Try
            End Using
            Return vLKSRC
        Else
            ' The validation error is passed back directly, and no query is run.
            Return New ServerLKModelReplyContext(Of LKSubjectModel) With {.Success = False, .ErrorContext = vValidateSRC.ErrorContext}
        End If
    End Function

#End Region

End Class
