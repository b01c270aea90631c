' Keeps vision observation question response records in two places: a remote service, reached
' through generic get and update helpers with a route and a query string, and a local SQLite table
' named tblVisionObservationQuestionResponse, or tblVisionObservationQuestionResponseMaster when
' the master flag is set. Each local sync, delete and lookup method first calls
' ValidateLocalTable, which creates or rebuilds the table when its version in tblSyncTables is not
' 1. The table name is then cached in LocalDatabase.ValidatedObjectList so later calls skip that
' check. Sync methods upsert server rows and mark deletions, and lookup methods read rows whose
' RecordDeleted is 0 into LK models through ReadLookup.
Imports Tortenix.Core
Imports Tortenix.Models
Imports System.Text
Imports Microsoft.Data.Sqlite

''' <summary>
''' The remote methods pass a model type and a route to the generic helpers, while the local methods
''' build SQLite commands on LocalDatabase.LocalDatabaseConnection. The table name is rebuilt in
''' each method from the same literal plus an optional "Master" suffix, so a rename must change
''' every copy.
''' </summary>
Public Class VisionObservationQuestionResponseProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Runs the parameterless base construction first and then stores the given key in APIKey.
    ''' </summary>
    Public Sub New(APIKey As String)
        MyBase.New()
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Gets its result from the version and existence checks below. ReplyObject stays True when the
    ''' table was already cached as valid, or when it exists at version 1. It becomes False only
    ''' when the table was just created or rebuilt. On failure it returns the failing call's error
    ''' context. This value is what GetVisionObservationQuestionResponseToSyncAsync forwards to
    ''' GetToSyncAsync.
    ''' </summary>
    Public Overloads Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim rc As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim tn As String = "tblVisionObservationQuestionResponse"
        If UseMasterDatabase Then tn &= "Master"

        ' The cache check means the database queries below run at most once per table name for as
        ' long as ValidatedObjectList keeps that name.
        If LocalDatabase.ValidatedObjectList.Contains(tn) = False Then
            ' VersionNo is the schema version. The literal 1 written into tblSyncTables further
            ' down must match it. Otherwise the stored version never equals VersionNo, and the
            ' table is dropped and recreated each time it is validated afresh.
            Dim VersionNo As Integer = 1
            ' rc1.ReplyObject is the stored version. The value -1 is handled further down by
            ' inserting a new tblSyncTables row instead of updating an existing one.
            Dim rc1 = LocalDatabase.GetLocalObjectVersionNo(tn)
            If rc1.Success = False Then
                rc = rc1.asServerObjectReplyContext(False)
                Return rc
            End If
            Dim trc = LocalDatabase.TableExists(tn)
            ' The TableExists reply is returned as it stands, so on failure the caller receives
            ' that call's error context directly.
            If trc.Success = False Then Return trc
            Dim TableExists As Boolean = trc.ReplyObject
            ' Example: a stored version of 1 with the table present skips the whole block and
            ' keeps ReplyObject True. A stored 0 with the table present drops and recreates it. A
            ' stored -1 with no table creates it and inserts the version row.
            If rc1.ReplyObject <> VersionNo OrElse TableExists = False Then
                If TableExists = True Then
                    ' Dropping the table discards every local row, including rows with local edits
                    ' or RecordDeleted flags that have not yet been sent.
                    Dim src = LocalDatabase.ExecuteLocalSQL("Drop table " & tn & "")
                    If src.Success = False Then
                        rc.Success = False
                        rc.ErrorContext = src.ErrorContext
                        Return rc
                    End If
                End If
                Dim sql As New StringBuilder
                ' The key and both foreign columns are text holding Guid strings. RecordDeleted
                ' marks soft deletions. ModifiedDateTime is left NULL for rows written from the
                ' server and set for local changes.
                sql.AppendLine("CREATE TABLE " & tn & "(")
                sql.AppendLine("  [VisionObservationQuestionResponse] [text]  Not NULL Primary Key, ")
                sql.AppendLine("  [VisionObservationCategoryResponse] [text]  Not NULL, ")
                sql.AppendLine("  [VisionObservationQuestion] [text]  Not NULL, ")
                sql.AppendLine("  [SelectedAnswer] [tinyint]  Not NULL, ")
                sql.AppendLine("  [Notes] [nvarchar]  Not NULL, ")
                sql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim csrc = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If csrc.Success = False Then
                    rc.Success = False
                    rc.ErrorContext = csrc.ErrorContext
                    Return rc
                End If
                sql = New StringBuilder
                ' This index and the two after it match the column filters used by the three
                ' LookupBy methods at the end of the class.
                sql.AppendLine("CREATE INDEX " & tn & "_VisionObservationCategoryResponse On " & tn & " (VisionObservationCategoryResponse)")
                csrc = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If csrc.Success = False Then
                    rc.Success = False
                    rc.ErrorContext = csrc.ErrorContext
                    Return rc
                End If
                sql = New StringBuilder
                sql.AppendLine("CREATE INDEX " & tn & "_VisionObservationQuestion On " & tn & " (VisionObservationQuestion)")
                csrc = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If csrc.Success = False Then
                    rc.Success = False
                    rc.ErrorContext = csrc.ErrorContext
                    Return rc
                End If

                sql = New StringBuilder
                sql.AppendLine("CREATE INDEX " & tn & "_VisionObservationCategoryResponseVisionObservationQuestion On " & tn & " (VisionObservationCategoryResponse,VisionObservationQuestion)")
                csrc = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If csrc.Success = False Then
                    rc.Success = False
                    rc.ErrorContext = csrc.ErrorContext
                    Return rc
                End If

                ' A stored version of -1 means tblSyncTables has no row for this table yet, so one
                ' is inserted. Any other mismatch updates the existing row to version 1.
                If rc1.ReplyObject = -1 Then
                    csrc = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & tn & "',1)")
                    If csrc.Success = False Then
                        rc.Success = False
                        rc.ErrorContext = csrc.ErrorContext
                        Return rc
                    End If
                Else
                    csrc = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & tn & "'")
                    If csrc.Success = False Then
                        rc.Success = False
                        rc.ErrorContext = csrc.ErrorContext
                        Return rc
                    End If
                End If
                ' False tells callers that the table was just built and is empty.
                rc.ReplyObject = False
            End If
            ' The name is added only on the success path, because every failure above returns
            ' first, so a failed validation is retried on the next call.
            LocalDatabase.ValidatedObjectList.Add(tn & "")
        End If
        Return rc
    End Function

    ''' <summary>
    ''' Maps one reader row to a lookup model. Guid.Parse throws FormatException if a key column
    ''' holds text that is not a Guid. The Byte conversion throws OverflowException for a
    ''' SelectedAnswer outside 0 to 255. The lookup methods that call this catch such exceptions
    ''' into the reply's ErrorContext.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKVisionObservationQuestionResponseModel
        Return New LKVisionObservationQuestionResponseModel With {.VisionObservationQuestionResponse = Guid.Parse(sdr("VisionObservationQuestionResponse")), .VisionObservationCategoryResponse = Guid.Parse(sdr("VisionObservationCategoryResponse")), .VisionObservationQuestion = Guid.Parse(sdr("VisionObservationQuestion")), .SelectedAnswer = CType(sdr("SelectedAnswer"), Byte), .Notes = CType(sdr("Notes"), String)}

    End Function

    ''' <summary>
    ''' Returns only the bare select. Callers append the where clause, the RecordDeleted filter and
    ''' the sort order themselves.
    ''' </summary>
    Public Overloads Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim tn As String = "tblVisionObservationQuestionResponse"
        If UseMasterDatabase Then tn &= "Master"
        Return "Select * from " & tn & ""
    End Function

#Region " VisionObservationQuestionResponse "
    ''' <summary>
    ''' Builds a paged query string for the remote list. Example: IncludeArchive False, Offset 0 and
    ''' Take 50 give "IncludeArchive=False&amp;Offset=0&amp;Take=50".
    ''' </summary>
    Public Async Function GetVisionObservationQuestionResponseListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionObservationQuestionResponseModel))
        Dim Parms As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of VisionObservationQuestionResponseModel)("VisionObservationQuestionResponse/GetVisionObservationQuestionResponseListAsync", Parms, UseMaster).ConfigureAwait(False)

    End Function
    ''' <summary>
    ''' The single-record get uses the bare "VisionObservationQuestionResponse" route, while the
    ''' list calls add a method segment. The Guid is formatted with its default hyphenated form.
    ''' </summary>
    Public Async Function GetVisionObservationQuestionResponseAsync(VisionObservationQuestionResponse As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of VisionObservationQuestionResponseModel))
        Dim Parms As String = String.Format("VisionObservationQuestionResponse={0}", VisionObservationQuestionResponse)
        Return Await GetAsync(Of VisionObservationQuestionResponseModel)("VisionObservationQuestionResponse", Parms, UseMaster).ConfigureAwait(False)

    End Function
    Public Async Function GetVisionObservationQuestionResponseByVisionObservationCategoryResponseAsync(VisionObservationCategoryResponse As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionObservationQuestionResponseModel))
        Dim Parms As String = String.Format("VisionObservationCategoryResponse={0}", VisionObservationCategoryResponse)
        Return Await GetListAsync(Of VisionObservationQuestionResponseModel)("VisionObservationQuestionResponse/GetVisionObservationQuestionResponseByVisionObservationCategoryResponseAsync", Parms, UseMaster).ConfigureAwait(False)

    End Function
    Public Async Function GetVisionObservationQuestionResponseByVisionObservationQuestionAsync(VisionObservationQuestion As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionObservationQuestionResponseModel))
        Dim Parms As String = String.Format("VisionObservationQuestion={0}", VisionObservationQuestion)
        Return Await GetListAsync(Of VisionObservationQuestionResponseModel)("VisionObservationQuestionResponse/GetVisionObservationQuestionResponseByVisionObservationQuestionAsync", Parms, UseMaster).ConfigureAwait(False)

    End Function
    ''' <summary>
    ''' Both keys go into one query string joined by "&amp;", in the same order as the parameters.
    ''' </summary>
    Public Async Function GetVisionObservationQuestionResponseByVisionObservationCategoryResponseVisionObservationQuestionAsync(VisionObservationCategoryResponse As Guid, VisionObservationQuestion As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionObservationQuestionResponseModel))
        Dim Parms As String = String.Format("VisionObservationCategoryResponse={0}&VisionObservationQuestion={1}", VisionObservationCategoryResponse, VisionObservationQuestion)
        Return Await GetListAsync(Of VisionObservationQuestionResponseModel)("VisionObservationQuestionResponse/GetVisionObservationQuestionResponseByVisionObservationCategoryResponseVisionObservationQuestionAsync", Parms, UseMaster).ConfigureAwait(False)

    End Function


    ''' <summary>
    ''' AcceptAllChanges runs only after a successful update, so a failed call leaves the model's
    ''' change state intact for a retry.
    ''' </summary>
    Public Async Function UpdateVisionObservationQuestionResponseAsync(VisionObservationQuestionResponseModel As VisionObservationQuestionResponseModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim cmd = Await UpdateAsync("VisionObservationQuestionResponse", VisionObservationQuestionResponseModel, UseMaster).ConfigureAwait(False)
        If cmd.Success Then VisionObservationQuestionResponseModel.AcceptAllChanges()

        Return cmd
    End Function
    ''' <summary>
    ''' An empty input list returns a new ServerReplyContext without calling the service. A
    ''' non-empty list that has no added, modified or deleted models still passes an empty _List to
    ''' UpdateListAsync.
    ''' </summary>
    Public Async Function UpdateVisionObservationQuestionResponseListAsync(VisionObservationQuestionResponseModels As List(Of VisionObservationQuestionResponseModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        If VisionObservationQuestionResponseModels.Count > 0 Then

            Dim _List = VisionObservationQuestionResponseModels.Where(Function(m) (m.IsAddedOrModified Or m.IsDeleted)).ToList
            Dim cmd = Await UpdateListAsync("VisionObservationQuestionResponse", _List, UseMaster).ConfigureAwait(False)

            If cmd.Success Then
                ' Only the models that were actually sent have their changes accepted. Unchanged
                ' models in the input are not touched.
                For Each VisionObservationQuestionResponse In _List
                    VisionObservationQuestionResponse.AcceptAllChanges()
                Next
            End If
            Return cmd
        Else
            Return New ServerReplyContext
        End If

    End Function

    ''' <summary>
    ''' Validates or rebuilds the local table first, then passes its ReplyObject, which is False
    ''' right after a rebuild, along with the paging values to GetToSyncAsync. A validation failure
    ''' is copied into a new list reply via SetError.
    ''' </summary>
    Public Async Function GetVisionObservationQuestionResponseToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncVisionObservationQuestionResponseModel))
        Dim rc = ValidateLocalTable(UseMasterDatabase)
        If rc.Success Then
            Return Await GetToSyncAsync(Of syncVisionObservationQuestionResponseModel)("VisionObservationQuestionResponse", rc.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim lrc As New ServerLKModelListReplyContext(Of syncVisionObservationQuestionResponseModel)
            lrc.SetError(rc.ErrorContext, "")
            Return lrc
        End If

    End Function
    Public Async Function UpdateVisionObservationQuestionResponseToSyncAsync(RecordInSync As Boolean, syncVisionObservationQuestionResponseModel As syncVisionObservationQuestionResponseModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list so that the list method's upsert logic handles
        ' both cases.
        Return Await UpdateVisionObservationQuestionResponseListToSyncAsync(RecordInSync, New List(Of syncVisionObservationQuestionResponseModel) From {syncVisionObservationQuestionResponseModel}, UseMasterDatabase)

    End Function
    ''' <summary>
    ''' Upserts each sync model into the local table. The three commands are built once and reused,
    ''' with parameters cleared for every item. RecordInSync True means the data came from the
    ''' server, so ModifiedDateTime is NULL and LastSyncDateTime is set to now. False stamps
    ''' ModifiedDateTime with now and keeps the model's LastSyncDateTime. Rows written before a
    ''' failing item are not rolled back here.
    ''' </summary>
    Public Async Function UpdateVisionObservationQuestionResponseListToSyncAsync(RecordInSync As Boolean, syncVisionObservationQuestionResponseModels As List(Of syncVisionObservationQuestionResponseModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim rc1 = ValidateLocalTable(UseMasterDatabase)
        If rc1.Success = False Then Return rc1.ToServerReplyContext

        Dim tn As String = "tblVisionObservationQuestionResponse"
        If UseMasterDatabase Then tn &= "Master"
        Dim SelectCmd As New SqliteCommand(String.Format("Select [VisionObservationQuestionResponse] from {0} where VisionObservationQuestionResponse = @VisionObservationQuestionResponse", tn), LocalDatabase.LocalDatabaseConnection)
        SelectCmd.CommandType = CommandType.Text

        Dim UpdateCmd As New SqliteCommand(String.Format("Update {0} Set [VisionObservationQuestionResponse] = @VisionObservationQuestionResponse,[VisionObservationCategoryResponse] = @VisionObservationCategoryResponse,[VisionObservationQuestion] = @VisionObservationQuestion,[SelectedAnswer] = @SelectedAnswer,[Notes] = @Notes,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [VisionObservationQuestionResponse]= @VisionObservationQuestionResponse", tn), LocalDatabase.LocalDatabaseConnection)
        UpdateCmd.CommandType = CommandType.Text
        Dim InsertCmd As New SqliteCommand(String.Format("Insert into {0}([VisionObservationQuestionResponse],[VisionObservationCategoryResponse],[VisionObservationQuestion],[SelectedAnswer],[Notes],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@VisionObservationQuestionResponse,@VisionObservationCategoryResponse,@VisionObservationQuestion,@SelectedAnswer,@Notes,@ModifiedDateTime,@LastSyncDateTime,0)", tn), LocalDatabase.LocalDatabaseConnection)
        InsertCmd.CommandType = CommandType.Text
        Dim rc As New ServerReplyContext

        Try


            Dim IsAdd As Boolean
            For Each syncVisionObservationQuestionResponseModel In syncVisionObservationQuestionResponseModels

                IsAdd = False
                ' For a new database the existence query is skipped, so every item goes to the
                ' insert branch.
                If LocalDatabase.IsNewDatabase Then
                    IsAdd = False
                Else

                    SelectCmd.Parameters.Clear()
                    ' The key is bound as its Guid string, which is the same form the insert
                    ' stores, so the text comparison matches.
                    SelectCmd.Parameters.AddWithValue("@VisionObservationQuestionResponse", syncVisionObservationQuestionResponseModel.VisionObservationQuestionResponse.ToString)

                    Try
                        ' Any returned row sets IsAdd True, and IsAdd True sends the item to the
                        ' update branch. No row leaves it False, which leads to an insert.
                        Using sdr = Await SelectCmd.ExecuteReaderAsync
                            Do While sdr.Read
                                IsAdd = True
                            Loop
                        End Using
                    Catch ex As Exception
                        rc.Success = False
                        rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SelectCmd)
                        Return rc
                    End Try
                End If
                If IsAdd Then

                    UpdateCmd.Parameters.Clear()

                    Try
                        UpdateCmd.Parameters.AddWithValue("@VisionObservationQuestionResponse", syncVisionObservationQuestionResponseModel.VisionObservationQuestionResponse.ToString)

                        UpdateCmd.Parameters.AddWithValue("@VisionObservationCategoryResponse", syncVisionObservationQuestionResponseModel.VisionObservationCategoryResponse.ToString)

                        UpdateCmd.Parameters.AddWithValue("@VisionObservationQuestion", syncVisionObservationQuestionResponseModel.VisionObservationQuestion.ToString)

                        UpdateCmd.Parameters.AddWithValue("@SelectedAnswer", syncVisionObservationQuestionResponseModel.SelectedAnswer)

                        UpdateCmd.Parameters.AddWithValue("@Notes", syncVisionObservationQuestionResponseModel.Notes)

                        ' This branch decides which timestamp marks the row. A NULL
                        ' ModifiedDateTime identifies server-sourced data, and a non-NULL value
                        ' marks a local change.
                        If RecordInSync Then
                            '/// From Server
                            UpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            ' Times are stored as text to the minute in local time. Example:
                            ' 14:05:59 is written with "14:05" as its time part, so two writes
                            ' within the same minute get equal stamps.
                            UpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))

                        Else
                            UpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            UpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncVisionObservationQuestionResponseModel.LastSyncDateTime))

                        End If

                        ' The update does not set RecordDeleted, so a row already flagged as
                        ' deleted stays flagged after its fields are refreshed.
                        Await UpdateCmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        rc.Success = False
                        rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateCmd)
                        Return rc
                    End Try

                Else

                    Try
                        InsertCmd.Parameters.Clear()

                        InsertCmd.Parameters.AddWithValue("@VisionObservationQuestionResponse", syncVisionObservationQuestionResponseModel.VisionObservationQuestionResponse.ToString)

                        InsertCmd.Parameters.AddWithValue("@VisionObservationCategoryResponse", syncVisionObservationQuestionResponseModel.VisionObservationCategoryResponse.ToString)

                        InsertCmd.Parameters.AddWithValue("@VisionObservationQuestion", syncVisionObservationQuestionResponseModel.VisionObservationQuestion.ToString)

                        InsertCmd.Parameters.AddWithValue("@SelectedAnswer", syncVisionObservationQuestionResponseModel.SelectedAnswer)

                        InsertCmd.Parameters.AddWithValue("@Notes", syncVisionObservationQuestionResponseModel.Notes)

                        If RecordInSync Then
                            '/// From Server
                            InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))

                        Else
                            InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncVisionObservationQuestionResponseModel.LastSyncDateTime))

                        End If

                        ' The insert hard-codes RecordDeleted to 0, so new rows are visible to the
                        ' lookups at once.
                        Await InsertCmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        rc.Success = False
                        rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(InsertCmd)
                        ' Unlike the select and update failures, which return at once, an insert
                        ' failure leaves the loop. The Finally block then disposes the commands
                        ' and rc is returned with Success False.
                        Exit For
                    End Try

                End If
            Next
        Catch ex As Exception
            ' Catches failures outside the per-command handlers and records the connection string
            ' instead of a command text.
            rc.Success = False
            rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            rc.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Disposal runs on every exit path, including the early returns inside the loop.
            SelectCmd.Dispose()
            UpdateCmd.Dispose()
            InsertCmd.Dispose()
        End Try
        Return rc
    End Function
    ''' <summary>
    ''' RecordInSync True physically deletes the row. False only sets RecordDeleted to 1, which
    ''' hides the row from the lookups but keeps it in the table. A key that matches no row affects
    ''' nothing and still reports success.
    ''' </summary>
    Public Async Function DeleteVisionObservationQuestionResponseToSyncAsync(RecordInSync As Boolean, VisionObservationQuestionResponse As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim rc1 = ValidateLocalTable(UseMasterDatabase)
        If rc1.Success = False Then Return rc1.ToServerReplyContext

        Dim tn As String = "tblVisionObservationQuestionResponse"
        If UseMasterDatabase Then tn &= "Master"

        Dim rc As New ServerReplyContext
        If RecordInSync Then

            Dim DeleteCmd As New SqliteCommand("Delete from " & tn & " where [VisionObservationQuestionResponse] = @VisionObservationQuestionResponse", LocalDatabase.LocalDatabaseConnection)
            Try
                DeleteCmd.CommandType = CommandType.Text
                DeleteCmd.Parameters.AddWithValue("@VisionObservationQuestionResponse", VisionObservationQuestionResponse.ToString)
                Await DeleteCmd.ExecuteNonQueryAsync
            Catch ex As Exception
                rc.Success = False
                rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteCmd)
            Finally
                DeleteCmd.Dispose()
            End Try

        Else
            Dim DeleteCmd As New SqliteCommand("Update " & tn & " Set RecordDeleted = 1 where [VisionObservationQuestionResponse] = @VisionObservationQuestionResponse", LocalDatabase.LocalDatabaseConnection)

            Try
                DeleteCmd.CommandType = CommandType.Text
                DeleteCmd.Parameters.AddWithValue("@VisionObservationQuestionResponse", VisionObservationQuestionResponse.ToString)
                Await DeleteCmd.ExecuteNonQueryAsync
            Catch ex As Exception
                rc.Success = False
                rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteCmd)
            Finally
                DeleteCmd.Dispose()
            End Try

        End If

        Return rc
    End Function

    ''' <summary>
    ''' Builds a quoted, comma-separated list of keys for an IN clause. Example: two Guids a and b
    ''' give "'a','b'". RecordInSync picks either physical deletion or the RecordDeleted flag, as in
    ''' the single-key version.
    ''' </summary>
    Public Async Function DeleteVisionObservationQuestionResponseListToSyncAsync(RecordInSync As Boolean, syncVisionObservationQuestionResponseGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim rc1 = ValidateLocalTable(UseMasterDatabase)
        If rc1.Success = False Then Return rc1.ToServerReplyContext

        Dim tn As String = "tblVisionObservationQuestionResponse"
        If UseMasterDatabase Then tn &= "Master"

        Dim _List As String = ""
        For Each syncVisionObservationQuestionResponseGuid In syncVisionObservationQuestionResponseGuids
            ' The comma is added before every key except the first, so the list never starts or
            ' ends with a separator.
            If _List <> "" Then _List &= ","
            _List &= "'" & syncVisionObservationQuestionResponseGuid.ToString & "'"
        Next

        Dim rc As New ServerReplyContext
        If RecordInSync Then

            Dim DeleteCmd As New SqliteCommand("Delete from " & tn & " where [VisionObservationQuestionResponse] In (" & _List & ")", LocalDatabase.LocalDatabaseConnection)
            Try
                DeleteCmd.CommandType = CommandType.Text
                Await DeleteCmd.ExecuteNonQueryAsync
            Catch ex As Exception
                rc.Success = False
                rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteCmd)
            Finally
                DeleteCmd.Dispose()
            End Try

        Else
            Dim DeleteCmd As New SqliteCommand("Update " & tn & " Set RecordDeleted = 1 where [VisionObservationQuestionResponse] In (" & _List & ")", LocalDatabase.LocalDatabaseConnection)

            Try
                DeleteCmd.CommandType = CommandType.Text
                Await DeleteCmd.ExecuteNonQueryAsync
            Catch ex As Exception
                rc.Success = False
                rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteCmd)
            Finally
                DeleteCmd.Dispose()
            End Try

        End If

        Return rc
    End Function



#End Region

    ''' <summary>
    ''' Returns every row with RecordDeleted 0, optionally narrowed by a caller-supplied SQL
    ''' predicate. The predicate is placed in parentheses so that an OR inside it cannot bypass the
    ''' RecordDeleted filter. The sort comes from GetLookupListSortOrder, and when that is empty it
    ''' falls back to the category response column qualified by the table name.
    ''' </summary>
    Public Async Function VisionObservationQuestionResponseLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKVisionObservationQuestionResponseModel))
        Dim rc As New ServerLKModelListReplyContext(Of LKVisionObservationQuestionResponseModel)
        Dim vrc = ValidateLocalTable(UseMasterDatabase)

        Dim tn As String = "tblVisionObservationQuestionResponse"
        If UseMasterDatabase Then tn &= "Master"
        If vrc.Success Then
            Dim sql As String = ""
            Dim SortOrder As String = GetLookupListSortOrder()
            If SortOrder = "" Then SortOrder = "order by " & tn & ".VisionObservationCategoryResponse"
            sql = LookupSQL(UseMasterDatabase)
            ' An empty Predicate is treated as having no filter beyond RecordDeleted.
            If Predicate = "" Then
                sql &= (" where " & tn & ".RecordDeleted = 0 " & SortOrder)
            Else
                sql &= (" where (" & Predicate & ") and " & tn & ".RecordDeleted = 0 " & SortOrder)
            End If

            Dim cmd As New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text

                Using sdr = Await cmd.ExecuteReaderAsync
                    Do While sdr.Read

                        rc.ModelList.Add(ReadLookup(sdr))
                    Loop
                End Using
                ' Returning inside Try still runs the Finally block, so the command is disposed on
                ' both the success and the error path.
                Return rc
            Catch ex As Exception
                rc.Success = False
                rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                Return rc
            Finally
                cmd.Dispose()
            End Try
        Else
            ' A validation failure returns without querying, carrying the validation error
            ' context.
            rc.Success = False
            rc.ErrorContext = vrc.ErrorContext
            Return rc
        End If

    End Function
    ''' <summary>
    ''' Reads one row by primary key, skipping rows with RecordDeleted set. Because the key is
    ''' unique, the loop assigns at most once. When no row matches, rc.Model keeps the value the new
    ''' reply context was created with, and Success is not changed.
    ''' </summary>
    Public Async Function VisionObservationQuestionResponseLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKVisionObservationQuestionResponseModel))
        Dim rc As New ServerLKModelReplyContext(Of LKVisionObservationQuestionResponseModel)
        Dim vrc = ValidateLocalTable(UseMasterDatabase)
        Dim tn As String = "tblVisionObservationQuestionResponse"
        If UseMasterDatabase Then tn &= "Master"
        If vrc.Success Then
            ' The Guid is formatted into the literal with its default hyphenated form, matching
            ' the strings that the sync methods store.
            Dim cmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & (" where " & "VisionObservationQuestionResponse" & " = '{0}' and " & tn & ".RecordDeleted=0 "), ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                Using sdr = Await cmd.ExecuteReaderAsync
                    Do While sdr.Read
                        rc.Model = ReadLookup(sdr)
                    Loop
                End Using
                Return rc
            Catch ex As Exception
                rc.Success = False
                rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                Return rc
            Finally
                cmd.Dispose()
            End Try
        Else
            rc.Success = False
            rc.ErrorContext = vrc.ErrorContext
            Return rc
        End If

    End Function


    ''' <summary>
    ''' Returns the non-LK list reply type, unlike VisionObservationQuestionResponseLookupAsync. On
    ''' success the Try block falls through to the final Return rc. The default sort is by the
    ''' unqualified category response column.
    ''' </summary>
    Public Async Function VisionObservationQuestionResponseLookupByVisionObservationCategoryResponseAsync(VisionObservationCategoryResponse As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKVisionObservationQuestionResponseModel))
        Dim rc As New ServerModelListReplyContext(Of LKVisionObservationQuestionResponseModel)
        Dim vrc = ValidateLocalTable(UseMasterDatabase)
        Dim tn As String = "tblVisionObservationQuestionResponse"

        If UseMasterDatabase Then tn &= "Master"
        If vrc.Success Then
            Dim sql As String = ""
            Dim SortOrder As String = GetLookupListSortOrder()
            If SortOrder = "" Then SortOrder = "order by VisionObservationCategoryResponse"

            sql = LookupSQL(UseMasterDatabase)
            ' The {0} placeholder is filled by the String.Format below, and it is quoted because
            ' the column holds Guid text.
            sql &= " where VisionObservationCategoryResponse = '{0}' and " & tn & ".RecordDeleted=0 " & SortOrder
            Dim cmd As New SqliteCommand(String.Format(sql, VisionObservationCategoryResponse), LocalDatabase.LocalDatabaseConnection)
            Try

                cmd.CommandType = CommandType.Text

                Using sdr = Await cmd.ExecuteReaderAsync
                    Do While sdr.Read
                        rc.ModelList.Add(ReadLookup(sdr))
                    Loop
                End Using
            Catch ex As Exception
                rc.Success = False
                rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                Return rc
            Finally
                cmd.Dispose()
            End Try
        Else
            rc.Success = False
            rc.ErrorContext = vrc.ErrorContext
            Return rc
        End If
        Return rc
    End Function

    ''' <summary>
    ''' Same pattern as the category lookup, but it filters on VisionObservationQuestion while
    ''' keeping the category response default sort.
    ''' </summary>
    Public Async Function VisionObservationQuestionResponseLookupByVisionObservationQuestionAsync(VisionObservationQuestion As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKVisionObservationQuestionResponseModel))
        Dim rc As New ServerModelListReplyContext(Of LKVisionObservationQuestionResponseModel)
        Dim vrc = ValidateLocalTable(UseMasterDatabase)
        Dim tn As String = "tblVisionObservationQuestionResponse"

        If UseMasterDatabase Then tn &= "Master"
        If vrc.Success Then
            Dim sql As String = ""
            Dim SortOrder As String = GetLookupListSortOrder()
            If SortOrder = "" Then SortOrder = "order by VisionObservationCategoryResponse"

            sql = LookupSQL(UseMasterDatabase)
            sql &= " where VisionObservationQuestion = '{0}' and " & tn & ".RecordDeleted=0 " & SortOrder
            Dim cmd As New SqliteCommand(String.Format(sql, VisionObservationQuestion), LocalDatabase.LocalDatabaseConnection)
            Try

                cmd.CommandType = CommandType.Text

                Using sdr = Await cmd.ExecuteReaderAsync
                    Do While sdr.Read
                        rc.ModelList.Add(ReadLookup(sdr))
                    Loop
                End Using
            Catch ex As Exception
                rc.Success = False
                rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                Return rc
            Finally
                cmd.Dispose()
            End Try
        Else
            rc.Success = False
            rc.ErrorContext = vrc.ErrorContext
            Return rc
        End If
        Return rc
    End Function

    ''' <summary>
    ''' Filters on both foreign keys at once, the pair covered by the composite index created in
    ''' ValidateLocalTable. It returns an empty list when no non-deleted row matches both values.
    ''' </summary>
    Public Async Function VisionObservationQuestionResponseLookupByVisionObservationCategoryResponseVisionObservationQuestionAsync(VisionObservationCategoryResponse As Guid, VisionObservationQuestion As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKVisionObservationQuestionResponseModel))
        Dim rc As New ServerModelListReplyContext(Of LKVisionObservationQuestionResponseModel)
        Dim vrc = ValidateLocalTable(UseMasterDatabase)
        Dim tn As String = "tblVisionObservationQuestionResponse"

        If UseMasterDatabase Then tn &= "Master"
        If vrc.Success Then
            Dim sql As String = ""
            Dim SortOrder As String = GetLookupListSortOrder()
            If SortOrder = "" Then SortOrder = "order by VisionObservationCategoryResponse"

            sql = LookupSQL(UseMasterDatabase)
            sql &= " where (VisionObservationCategoryResponse = '{0}'and VisionObservationQuestion = '{1}') and " & tn & ".RecordDeleted=0 " & SortOrder
            ' The two Guids fill {0} and {1} in that order, so swapping the arguments would search
            ' each column for the other's key.
            Dim cmd As New SqliteCommand(String.Format(sql, VisionObservationCategoryResponse, VisionObservationQuestion), LocalDatabase.LocalDatabaseConnection)
            Try

                cmd.CommandType = CommandType.Text

                Using sdr = Await cmd.ExecuteReaderAsync
                    Do While sdr.Read
                        rc.ModelList.Add(ReadLookup(sdr))
                    Loop
                End Using
            Catch ex As Exception
                rc.Success = False
                rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                Return rc
            Finally
                cmd.Dispose()
            End Try
        Else
            rc.Success = False
            rc.ErrorContext = vrc.ErrorContext
            Return rc
        End If
        Return rc
    End Function

End Class
