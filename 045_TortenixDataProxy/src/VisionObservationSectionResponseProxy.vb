' Keeps a local SQLite copy of vision observation section responses in step with a web service,
' and reads that copy back as lookup models. The web methods build query strings and hand them to
' inherited helpers (GetListAsync, GetAsync, UpdateAsync, UpdateListAsync, GetToSyncAsync). The
' sync and local methods run SQL on LocalDatabase.LocalDatabaseConnection, and each one first
' calls ValidateLocalTable so the table exists with the expected schema. A master flag chooses
' between the plain table and its "Master" twin. The sync and local methods report failures by
' returning reply contexts with Success set to False and an ErrorContext, not by letting
' exceptions escape.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models
Imports System.Text

''' <summary>
''' Proxy for one entity type. Connection, API key handling and the generic web helpers come from
''' TortenixBaseProxy; this class adds only the table schema, the SQL and the field mapping for this
''' entity.
''' </summary>
Public Class VisionObservationSectionResponseProxy
    Inherits TortenixBaseProxy

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Stores the key in the inherited APIKey property after base construction, so the inherited
    ''' web helpers can use it.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        MyBase.New()
        Me.APIKey = APIKey
    End Sub

#End Region

#Region "Validate Local Table"

    ''' <summary>
    ''' Returns Success plus a flag. ReplyObject True means the table was already at version 1.
    ''' False means the table was just created or rebuilt and is therefore empty. The check runs
    ''' once per table name: after it succeeds, the name is added to
    ''' LocalDatabase.ValidatedObjectList and later calls return True at once.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim srv As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        ' The name is computed the same way in every method below. With UseMasterDatabase True it
        ' becomes tblVisionObservationSectionResponseMaster, a separate table with its own version
        ' row and its own validated-list entry.
        Dim LocalDatabaseTable As String = "tblVisionObservationSectionResponse"
        If UseMasterDatabase Then
            LocalDatabaseTable += "Master"
        End If
        If LocalDatabase.ValidatedObjectList.Contains(LocalDatabaseTable) = False Then
            ' The schema version this code expects. Raise it whenever the CREATE TABLE text below
            ' changes, so existing local tables get dropped and rebuilt.
            Dim cVersionNo As Integer = 1
            ' Reads this table's row in tblSyncTables. A value of -1 is handled further down as
            ' "no row yet", which decides between insert and update.
            Dim VersionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(LocalDatabaseTable)
            If VersionNo.Success = False Then
                srv = VersionNo.asServerObjectReplyContext(False)
                Return srv
            End If
            Dim TableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(LocalDatabaseTable)
            If TableExists.Success = False Then
                Return TableExists
            End If
            ' Rebuild when the table is missing or its stored version differs from 1. For example,
            ' a stored version of 0 with the table present leads to drop, create, index, then an
            ' update of VersionNo to 1.
            If VersionNo.ReplyObject <> cVersionNo OrElse TableExists.ReplyObject = False Then
                If TableExists.ReplyObject = True Then
                    ' Dropping discards every local row, including unsynced changes. The rebuilt
                    ' table starts empty, which is why ReplyObject is set to False below.
                    Dim SR As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & LocalDatabaseTable & "")
                    If SR.Success = False Then
                        srv.Success = False
                        srv.ErrorContext = SR.ErrorContext
                        Return srv
                    End If
                End If
                Dim txt As StringBuilder
                txt = New StringBuilder
                txt.AppendLine("CREATE TABLE " & LocalDatabaseTable & "(")
                ' GUID keys are stored as text. The sync methods write them with Guid.ToString,
                ' and the lookups compare against the same text form, so both sides must keep the
                ' default hyphenated format.
                txt.AppendLine("  [VisionObservationSectionResponse] [text]  Not NULL Primary Key, ")
                txt.AppendLine("  [VisionAssignmentItem] [text]  Not NULL, ")
                txt.AppendLine("  [VisionObservationSection] [text]  Not NULL, ")
                txt.AppendLine("  [Target] [nvarchar]  Not NULL, ")
                txt.AppendLine("  [CPD] [nvarchar]  Not NULL, ")
                ' Soft-delete flag. Inserts in the sync code set it to 0, the local delete path
                ' sets it to 1, and every lookup filters on RecordDeleted = 0.
                txt.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                ' ModifiedDateTime marks a pending local change and LastSyncDateTime records the
                ' last sync. The sync update code sets one or the other depending on RecordInSync.
                txt.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                txt.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim CR = LocalDatabase.ExecuteLocalSQL(txt.ToString)
                If CR.Success = False Then
                    srv.Success = False
                    srv.ErrorContext = CR.ErrorContext
                    Return srv
                End If
                txt = New StringBuilder
                ' These two indexes match the two foreign-key lookups near the end of the class,
                ' which filter on VisionAssignmentItem and VisionObservationSection.
                txt.AppendLine("CREATE INDEX " & LocalDatabaseTable & "_VisionAssignmentItem On " & LocalDatabaseTable & " (VisionAssignmentItem)")
                CR = LocalDatabase.ExecuteLocalSQL(txt.ToString)
                If CR.Success = False Then
                    srv.Success = False
                    srv.ErrorContext = CR.ErrorContext
                    Return srv
                End If
                txt = New StringBuilder
                txt.AppendLine("CREATE INDEX " & LocalDatabaseTable & "_VisionObservationSection On " & LocalDatabaseTable & " (VisionObservationSection)")
                CR = LocalDatabase.ExecuteLocalSQL(txt.ToString)
                If CR.Success = False Then
                    srv.Success = False
                    srv.ErrorContext = CR.ErrorContext
                    Return srv
                End If
                ' -1 means tblSyncTables has no row for this table yet, so one is inserted with
                ' version 1. Otherwise the existing row's version is updated to 1.
                If VersionNo.ReplyObject = -1 Then
                    CR = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & LocalDatabaseTable & "',1)")
                    If CR.Success = False Then
                        srv.Success = False
                        srv.ErrorContext = CR.ErrorContext
                        Return srv
                    End If
                Else
                    CR = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & LocalDatabaseTable & "'")
                    If CR.Success = False Then
                        srv.Success = False
                        srv.ErrorContext = CR.ErrorContext
                        Return srv
                    End If
                End If
                ' Tells callers the table is freshly built.
                ' GetVisionObservationSectionResponseToSyncAsync passes this value on to
                ' GetToSyncAsync.
                srv.ReplyObject = False
            End If
            ' Runs only when every step above succeeded, because each failure returns early. A
            ' failed validation is therefore retried on the next call.
            LocalDatabase.ValidatedObjectList.Add(If(LocalDatabaseTable, ""))
        End If
        Return srv
    End Function

#End Region

#Region "Reader"

    ''' <summary>
    ''' Maps the current reader row to a lookup model. Guid.Parse throws if a key column does not
    ''' hold GUID text; inside the lookup methods that exception is caught and returned as an error.
    ''' Target and CPD go through Visual Basic's late-bound conversion from the reader's Object
    ''' value. RecordDeleted and the two date columns are not read.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKVisionObservationSectionResponseModel
        Dim m As New LKVisionObservationSectionResponseModel
        m.VisionObservationSectionResponse = Guid.Parse(sdr.Item("VisionObservationSectionResponse"))
        m.VisionAssignmentItem = Guid.Parse(sdr.Item("VisionAssignmentItem"))
        m.VisionObservationSection = Guid.Parse(sdr.Item("VisionObservationSection"))
        m.Target = sdr.Item("Target")
        m.CPD = sdr.Item("CPD")
        Return m
    End Function

    ''' <summary>
    ''' Unfiltered base query. Callers append their own where and order by clauses, so the returned
    ''' text must end without a trailing clause.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim LocalDatabaseTable As String = "tblVisionObservationSectionResponse"
        If UseMasterDatabase Then
            LocalDatabaseTable += "Master"
        End If
        Return "Select * from " & LocalDatabaseTable & ""
    End Function

#End Region

#Region "Web"

#Region "Get Methods"

    Public Async Function GetVisionObservationSectionResponseListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionObservationSectionResponseModel))
        ' String.Format renders the Boolean as True or False, e.g.
        ' IncludeArchive=True&Offset=0&Take=50. Offset and Take page through the server list.
        Dim args As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of VisionObservationSectionResponseModel)("VisionObservationSectionResponse/GetVisionObservationSectionResponseListAsync", args, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetVisionObservationSectionResponseAsync(ByVal VisionObservationSectionResponse As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of VisionObservationSectionResponseModel))
        Dim args As String = String.Format("VisionObservationSectionResponse={0}", VisionObservationSectionResponse)
        ' Unlike the list calls, only the controller name is passed as the path, with the key as
        ' the single argument.
        Return Await GetAsync(Of VisionObservationSectionResponseModel)("VisionObservationSectionResponse", args, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetVisionObservationSectionResponseByVisionAssignmentItemAsync(ByVal VisionAssignmentItem As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionObservationSectionResponseModel))
        Dim args As String = String.Format("VisionAssignmentItem={0}", VisionAssignmentItem)
        Return Await GetListAsync(Of VisionObservationSectionResponseModel)("VisionObservationSectionResponse/GetVisionObservationSectionResponseByVisionAssignmentItemAsync", args, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetVisionObservationSectionResponseByVisionObservationSectionAsync(ByVal VisionObservationSection As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionObservationSectionResponseModel))
        Dim args As String = String.Format("VisionObservationSection={0}", VisionObservationSection)
        Return Await GetListAsync(Of VisionObservationSectionResponseModel)("VisionObservationSectionResponse/GetVisionObservationSectionResponseByVisionObservationSectionAsync", args, UseMaster).ConfigureAwait(False)
    End Function

#End Region

#Region "Update Methods"

    ''' <summary>
    ''' AcceptAllChanges runs only after the server reports success. A failed call leaves the
    ''' model's change flags set, so a later call sends it again.
    ''' </summary>
    Public Async Function UpdateVisionObservationSectionResponseAsync(ByVal VisionObservationSectionResponseModel As VisionObservationSectionResponseModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim cmd As ServerReplyContext = Await UpdateAsync(Of VisionObservationSectionResponseModel)("VisionObservationSectionResponse", VisionObservationSectionResponseModel, UseMaster).ConfigureAwait(False)
        If cmd.Success = True Then
            VisionObservationSectionResponseModel.AcceptAllChanges()
        End If
        Return cmd
    End Function

    ''' <summary>
    ''' Sends only the models flagged as added, modified or deleted, then clears the flags on just
    ''' those models. For example, with 5 models of which 2 are modified, the server receives 2 and
    ''' only those 2 are accepted.
    ''' </summary>
    Public Async Function UpdateVisionObservationSectionResponseListAsync(ByVal VisionObservationSectionResponseModels As List(Of VisionObservationSectionResponseModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        If VisionObservationSectionResponseModels.Count > 0 Then
            ' If the list has items but none of them is flagged, m is empty and UpdateListAsync is
            ' still called with that empty list.
            Dim m As List(Of VisionObservationSectionResponseModel) = VisionObservationSectionResponseModels.Where(Function(x) x.IsAddedOrModified = True Or x.IsDeleted = True).ToList
            Dim cmd As ServerReplyContext = Await UpdateListAsync(Of VisionObservationSectionResponseModel)("VisionObservationSectionResponse", m, UseMaster).ConfigureAwait(False)
            If cmd.Success = True Then
                For Each Model As VisionObservationSectionResponseModel In m
                    Model.AcceptAllChanges()
                Next
            End If
            Return cmd
        End If
        ' For an empty input list, a new reply context is returned without contacting the server.
        Return New ServerReplyContext
    End Function

#End Region

#Region "Sync Methods"

    ''' <summary>
    ''' Pulls server changes since LastSyncDateTime in pages of Take rows starting at Offset.
    ''' Validation runs first so the local table exists before the inherited helper works with it,
    ''' and the validation flag is passed through as the second argument.
    ''' </summary>
    Public Async Function GetVisionObservationSectionResponseToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncVisionObservationSectionResponseModel))
        Dim Validate As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Validate.Success = True Then
            Return Await GetToSyncAsync(Of syncVisionObservationSectionResponseModel)("VisionObservationSectionResponse", Validate.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        End If
        Dim s As New ServerLKModelListReplyContext(Of syncVisionObservationSectionResponseModel)
        ' Turns a validation failure into the list-shaped reply this method's callers expect.
        s.SetError(Validate.ErrorContext, "")
        Return s
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list so it goes through the same upsert logic as the
    ''' list version.
    ''' </summary>
    Public Async Function UpdateVisionObservationSectionResponseToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncVisionObservationSectionResponseModel As syncVisionObservationSectionResponseModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Return Await UpdateVisionObservationSectionResponseListToSyncAsync(RecordInSync, New List(Of syncVisionObservationSectionResponseModel) From {syncVisionObservationSectionResponseModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Upserts server rows into the local table. The three commands are built once, and for each
    ''' model the parameters are cleared and refilled. No transaction wraps the loop, so rows
    ''' written before a failure stay written.
    ''' </summary>
    Public Async Function UpdateVisionObservationSectionResponseListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncVisionObservationSectionResponseModels As List(Of syncVisionObservationSectionResponseModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim Validate As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Validate.Success = True Then
            Dim LocalDatabaseTable As String = "tblVisionObservationSectionResponse"
            If UseMasterDatabase Then
                LocalDatabaseTable += "Master"
            End If
            Dim SelectSQL As New SqliteCommand("Select [VisionObservationSectionResponse] from " & LocalDatabaseTable & " where VisionObservationSectionResponse = @VisionObservationSectionResponse", LocalDatabase.LocalDatabaseConnection)
            SelectSQL.CommandType = System.Data.CommandType.Text
            Dim UpdateSQL As New SqliteCommand("Update " & LocalDatabaseTable & " " &
                                                "Set [VisionObservationSectionResponse] = @VisionObservationSectionResponse,[VisionAssignmentItem] = @VisionAssignmentItem,[VisionObservationSection] = @VisionObservationSection,[Target] = @Target,[CPD] = @CPD,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [VisionObservationSectionResponse]= @VisionObservationSectionResponse", LocalDatabase.LocalDatabaseConnection)
            UpdateSQL.CommandType = System.Data.CommandType.Text
            Dim InsertSQL As New SqliteCommand("Insert into " & LocalDatabaseTable & "(" &
                                            "[VisionObservationSectionResponse]," &
                                                "[VisionAssignmentItem]," &
                                                "[VisionObservationSection]," &
                                                "[Target]," &
                                                "[CPD]," &
                                                "[ModifiedDateTime]," &
                                                "[LastSyncDateTime]," &
                                                "[RecordDeleted]" &
                                               ") values (" &
                                                    "@VisionObservationSectionResponse," &
                                                    "@VisionAssignmentItem," &
                                                   "@VisionObservationSection," &
                                                   "@Target," &
                                                   "@CPD," &
                                                   "@ModifiedDateTime," &
                                                   "@LastSyncDateTime," &
                                                   "0)", LocalDatabase.LocalDatabaseConnection)
            InsertSQL.CommandType = System.Data.CommandType.Text
            Dim sr As New ServerReplyContext
            Try
                For Each Model As syncVisionObservationSectionResponseModel In syncVisionObservationSectionResponseModels
                    Dim ValidateInsert As Boolean = False
                    ' A new database is treated as empty, so the existence query is skipped and
                    ' every model is inserted directly.
                    If LocalDatabase.IsNewDatabase = True Then
                        ValidateInsert = False
                    Else
                        SelectSQL.Parameters.Clear()
                        SelectSQL.Parameters.AddWithValue("@VisionObservationSectionResponse", Model.VisionObservationSectionResponse.ToString)
                        Try
                            ' Any returned row means the key already exists, which selects the
                            ' update path. No row selects the insert path.
                            Using sdr As SqliteDataReader = Await SelectSQL.ExecuteReaderAsync
                                Do While sdr.Read
                                    ValidateInsert = True
                                Loop
                            End Using
                        Catch ex As Exception
                            sr.Success = False
                            sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SelectSQL)
                            Return sr
                        End Try
                    End If
                    If ValidateInsert = True Then
                        UpdateSQL.Parameters.Clear()
                        Try
                            UpdateSQL.Parameters.AddWithValue("@VisionObservationSectionResponse", Model.VisionObservationSectionResponse.ToString)
                            UpdateSQL.Parameters.AddWithValue("@VisionAssignmentItem", Model.VisionAssignmentItem.ToString)
                            UpdateSQL.Parameters.AddWithValue("@VisionObservationSection", Model.VisionObservationSection.ToString)
                            UpdateSQL.Parameters.AddWithValue("@Target", Model.Target)
                            UpdateSQL.Parameters.AddWithValue("@CPD", Model.CPD)
                            ' RecordInSync True clears ModifiedDateTime and stamps
                            ' LastSyncDateTime with now, marking the row as matching the server.
                            ' False stamps ModifiedDateTime with now and keeps the model's
                            ' LastSyncDateTime, marking a local change. Times are stored as
                            ' yyyy-MM-dd HH:mm, so 14:05:37 is saved as 14:05 with its date.
                            If RecordInSync = True Then
                                UpdateSQL.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                UpdateSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            Else
                                UpdateSQL.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                                UpdateSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Model.LastSyncDateTime))
                            End If
                            ' The update statement does not touch RecordDeleted, so a row already
                            ' flagged as deleted stays flagged after this update.
                            Await UpdateSQL.ExecuteNonQueryAsync
                        Catch ex As Exception
                            sr.Success = False
                            sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateSQL)
                            ' Returning inside the Try still runs the outer Finally, so all three
                            ' commands are disposed on this path too.
                            Return sr
                        End Try
                    Else
                        Try
                            InsertSQL.Parameters.Clear()
                            InsertSQL.Parameters.AddWithValue("@VisionObservationSectionResponse", Model.VisionObservationSectionResponse.ToString)
                            InsertSQL.Parameters.AddWithValue("@VisionAssignmentItem", Model.VisionAssignmentItem.ToString)
                            InsertSQL.Parameters.AddWithValue("@VisionObservationSection", Model.VisionObservationSection.ToString)
                            InsertSQL.Parameters.AddWithValue("@Target", Model.Target)
                            InsertSQL.Parameters.AddWithValue("@CPD", Model.CPD)
                            If RecordInSync = True Then
                                InsertSQL.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                InsertSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            Else
                                InsertSQL.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                                InsertSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Model.LastSyncDateTime))
                            End If
                            Await InsertSQL.ExecuteNonQueryAsync
                        Catch ex As Exception
                            sr.Success = False
                            sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertSQL)
                            ' On an insert failure the loop stops and sr, already holding the
                            ' error, is returned after the Finally block.
                            Exit For
                        End Try
                    End If
                Next
            Catch ex As Exception
                sr.Success = False
                sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                ' Outer catch for anything the per-command handlers miss. It records the
                ' connection string instead of a command text.
                sr.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
            Finally
                SelectSQL.Dispose()
                UpdateSQL.Dispose()
                InsertSQL.Dispose()
            End Try
            Return sr
        End If
        Return Validate.ToServerReplyContext
    End Function

    ''' <summary>
    ''' With RecordInSync True the row is removed outright. Otherwise it is only flagged with
    ''' RecordDeleted = 1, which hides it from every lookup while keeping it in the table. Errors
    ''' are returned in sr, not rethrown.
    ''' </summary>
    Public Async Function DeleteVisionObservationSectionResponseToSyncAsync(ByVal RecordInSync As Boolean, ByVal VisionObservationSectionResponse As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim Validate As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Validate.Success = True Then
            Dim LocalDatabaseTable As String = "tblVisionObservationSectionResponse"
            If UseMasterDatabase Then
                LocalDatabaseTable += "Master"
            End If
            Dim sr As New ServerReplyContext
            If RecordInSync Then
                Using DeleteSQL As New SqliteCommand("Delete from " & LocalDatabaseTable & " where [VisionObservationSectionResponse] = @VisionObservationSectionResponse", LocalDatabase.LocalDatabaseConnection)
                    DeleteSQL.CommandType = System.Data.CommandType.Text
                    Try
                        DeleteSQL.Parameters.AddWithValue("@VisionObservationSectionResponse", VisionObservationSectionResponse.ToString)
                        Await DeleteSQL.ExecuteNonQueryAsync
                    Catch ex As Exception
                        sr.Success = False
                        sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                        sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteSQL)
                    End Try
                End Using
            Else
                Using UpdateSQL As New SqliteCommand("Update " & LocalDatabaseTable & " Set RecordDeleted = 1 where [VisionObservationSectionResponse] = @VisionObservationSectionResponse", LocalDatabase.LocalDatabaseConnection)
                    UpdateSQL.CommandType = System.Data.CommandType.Text
                    Try
                        UpdateSQL.Parameters.AddWithValue("@VisionObservationSectionResponse", VisionObservationSectionResponse.ToString)
                        Await UpdateSQL.ExecuteNonQueryAsync
                    Catch ex As Exception
                        sr.Success = False
                        sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                        sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateSQL)
                    End Try
                End Using
            End If
            Return sr
        End If
        Return Validate.ToServerReplyContext
    End Function

    ''' <summary>
    ''' Same choice between hard and soft delete as the single-key version, applied to many keys in
    ''' one statement.
    ''' </summary>
    Public Async Function DeleteVisionObservationSectionResponseListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncVisionObservationSectionResponseGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim Validate As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Validate.Success = True Then
            Dim LocalDatabaseTable As String = "tblVisionObservationSectionResponse"
            If UseMasterDatabase Then
                LocalDatabaseTable += "Master"
            End If
            ' Builds a quoted, comma-separated key list. For two GUIDs a and b it yields 'a','b',
            ' giving In ('a','b'). GUID text contains only hex digits and hyphens. An empty list
            ' yields In (), which SQLite accepts and which matches no rows.
            Dim KeyList As String = ""
            For Each Guid As Guid In syncVisionObservationSectionResponseGuids
                If KeyList <> "" Then
                    KeyList = KeyList + ","
                End If
                KeyList = KeyList + "'" + Guid.ToString + "'"
            Next

            Dim sr As New ServerReplyContext
            If RecordInSync Then
                Using DeleteSQL As New SqliteCommand("Delete from " & LocalDatabaseTable & " where [VisionObservationSectionResponse] In (" & KeyList & ")", LocalDatabase.LocalDatabaseConnection)
                    DeleteSQL.CommandType = System.Data.CommandType.Text
                    Try
                        Await DeleteSQL.ExecuteNonQueryAsync
                    Catch ex As Exception
                        sr.Success = False
                        sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                        sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteSQL)
                    End Try
                End Using
            Else
                Using UpdateSQL As New SqliteCommand("Update " & LocalDatabaseTable & " Set RecordDeleted = 1 where [VisionObservationSectionResponse] In (" & KeyList & ")", LocalDatabase.LocalDatabaseConnection)
                    UpdateSQL.CommandType = System.Data.CommandType.Text
                    Try
                        Await UpdateSQL.ExecuteNonQueryAsync
                    Catch ex As Exception
                        sr.Success = False
                        sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                        sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateSQL)
                    End Try
                End Using
            End If
            Return sr
        End If
        Return Validate.ToServerReplyContext
    End Function

#End Region

#End Region

#Region "Local"

    ''' <summary>
    ''' Reads all rows that are not soft-deleted, optionally narrowed by Predicate, which is raw SQL
    ''' spliced into the where clause. The sort comes from GetLookupListSortOrder and falls back to
    ''' VisionAssignmentItem.
    ''' </summary>
    Public Async Function VisionObservationSectionResponseLookupAsync(Optional ByVal Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKVisionObservationSectionResponseModel))
        Dim srv As New ServerLKModelListReplyContext(Of LKVisionObservationSectionResponseModel)
        Dim vos As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim LocalDatabaseTable As String = "tblVisionObservationSectionResponse"
        If UseMasterDatabase = True Then
            LocalDatabaseTable += "Master"
        End If
        If vos.Success = True Then
            Dim PredicateSQL As String = ""
            ' An empty result from the inherited sort setting selects the default ordering. The
            ' default is qualified with the table name, and a custom value must be a complete
            ' order by clause.
            Dim SortBy As String = GetLookupListSortOrder()
            If SortBy = "" Then
                SortBy = "order by " & LocalDatabaseTable & ".VisionAssignmentItem"
            End If
            PredicateSQL = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                PredicateSQL += " where " & LocalDatabaseTable & ".RecordDeleted = 0 " + SortBy
            Else
                ' The parentheses keep an OR inside Predicate from escaping the deleted filter.
                ' For example, Target = 'x' or CPD = 'y' becomes where (Target = 'x' or CPD = 'y')
                ' and tbl….RecordDeleted = 0 order by ….
                PredicateSQL += " where (" & Predicate & ") and " & LocalDatabaseTable & ".RecordDeleted = 0 " + SortBy
            End If
            Using cmd As New SqliteCommand(PredicateSQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        Do While sdr.Read
                            ' If reading fails partway, rows added before the failure stay in
                            ' ModelList alongside the error.
                            srv.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                Catch ex As Exception
                    srv.Success = False
                    srv.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    srv.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
            Return srv
        Else
            srv.Success = False
            srv.ErrorContext = vos.ErrorContext
            Return srv
        End If
    End Function

    ''' <summary>
    ''' Fetches one row by primary key, excluding soft-deleted rows. The key makes at most one row
    ''' match. If none matches, srv.Model is not assigned here and Success is left as the reply
    ''' context sets it.
    ''' </summary>
    Public Async Function VisionObservationSectionResponseLookupItemAsync(ByVal ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKVisionObservationSectionResponseModel))
        Dim vos As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If vos.Success = True Then
            Dim LocalDatabaseTable As String = "tblVisionObservationSectionResponse"
            If UseMasterDatabase Then
                LocalDatabaseTable += "Master"
            End If
            Dim srv As New ServerLKModelReplyContext(Of LKVisionObservationSectionResponseModel)
            ' The GUID is formatted into the SQL text in the same hyphenated form the sync methods
            ' store.
            Using cmd As New SqliteCommand(String.Format(Me.LookupSQL(UseMasterDatabase) & " where " &
                                                       "VisionObservationSectionResponse = '{0}' and " & LocalDatabaseTable & ".RecordDeleted=0 ",
                                                       ID.ToString), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        Do While sdr.Read
                            srv.Model = ReadLookup(sdr)
                        Loop
                    End Using
                Catch ex As Exception
                    srv.Success = False
                    srv.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    srv.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
            Return srv
        Else
            Return New ServerLKModelReplyContext(Of LKVisionObservationSectionResponseModel) With {.Success = False, .ErrorContext = vos.ErrorContext}
        End If
    End Function

    ''' <summary>
    ''' Returns the non-deleted rows for one assignment item, using the index on
    ''' VisionAssignmentItem. The reply type is ServerModelListReplyContext, unlike the general
    ''' lookup's ServerLKModelListReplyContext.
    ''' </summary>
    Public Async Function VisionObservationSectionResponseLookupByVisionAssignmentItemAsync(ByVal VisionAssignmentItem As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKVisionObservationSectionResponseModel))
        Dim srv As New ServerModelListReplyContext(Of LKVisionObservationSectionResponseModel)
        Dim vos As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If vos.Success = True Then
            Dim LocalDatabaseTable As String = "tblVisionObservationSectionResponse"
            If UseMasterDatabase Then
                LocalDatabaseTable += "Master"
            End If
            Dim PredicateSQL As String = ""
            Dim SortBy As String = GetLookupListSortOrder()
            If SortBy = "" Then
                SortBy = "order by VisionAssignmentItem"
            End If
            PredicateSQL = LookupSQL(UseMasterDatabase)
            PredicateSQL += " where VisionAssignmentItem = '{0}' and " & LocalDatabaseTable & ".RecordDeleted=0 " + SortBy
            ' String.Format fills {0} with the GUID's default text, matching how the sync methods
            ' store it.
            Using cmd As New SqliteCommand(String.Format(PredicateSQL, VisionAssignmentItem), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        Do While sdr.Read
                            srv.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                Catch ex As Exception
                    srv.Success = False
                    srv.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    srv.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
            Return srv
        Else
            srv.Success = False
            srv.ErrorContext = vos.ErrorContext
            Return srv
        End If
    End Function

    ''' <summary>
    ''' Returns the non-deleted rows for one observation section, using the section index. The
    ''' default sort is still VisionAssignmentItem, not the section.
    ''' </summary>
    Public Async Function VisionObservationSectionResponseLookupByVisionObservationSectionAsync(ByVal VisionObservationSection As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKVisionObservationSectionResponseModel))
        Dim srv As New ServerModelListReplyContext(Of LKVisionObservationSectionResponseModel)
        Dim vos As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If vos.Success = True Then
            Dim LocalDatabaseTable As String = "tblVisionObservationSectionResponse"
            If UseMasterDatabase Then
                LocalDatabaseTable += "Master"
            End If
            Dim PredicateSQL As String = ""
            Dim SortBy As String = GetLookupListSortOrder()
            If SortBy = "" Then
                SortBy = "order by VisionAssignmentItem"
            End If
            PredicateSQL = LookupSQL(UseMasterDatabase)
            PredicateSQL += " where VisionObservationSection = '{0}' and " & LocalDatabaseTable & ".RecordDeleted=0 " + SortBy
            ' As in the assignment-item lookup, the GUID is substituted into the quoted {0}
            ' placeholder in its default text form.
            Using cmd As New SqliteCommand(String.Format(PredicateSQL, VisionObservationSection), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        Do While sdr.Read
                            srv.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                Catch ex As Exception
                    srv.Success = False
                    srv.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    srv.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
            Return srv
        Else
            srv.Success = False
            srv.ErrorContext = vos.ErrorContext
            Return srv
        End If
    End Function

#End Region

End Class
