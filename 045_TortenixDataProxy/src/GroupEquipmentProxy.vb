' Keeps a local SQLite copy of group equipment records in step with a remote server and serves
' lookup lists from that copy. Every local-table method first calls ValidateLocalTable, which
' drops and rebuilds the table when its version row in tblSyncTables differs from the expected
' version. ValidateLocalTable then caches the table name in LocalDatabase.ValidatedObjectList so
' the check is skipped while the name stays there. The remote methods build query strings and hand
' off to the inherited GetListAsync, GetAsync, UpdateAsync, UpdateListAsync and GetToSyncAsync
' helpers. The sync methods write server rows into the local table, upserting or deleting them by
' the GroupEquipment key. The lookup methods read rows not flagged RecordDeleted back through
' ReadLookup.
Imports Tortenix.Core
Imports Tortenix.Models
Imports System.Data.Common
Imports System.Runtime.CompilerServices
Imports Microsoft.Data.Sqlite
Imports System.Reflection
Imports Newtonsoft.Json
Imports System.Text

Public Class GroupEquipmentProxy
    Inherits TortenixBaseProxy
#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Same as the parameterless constructor, but also sets the inherited APIKey property used by
    ''' the remote calls.
    ''' </summary>
    Public Sub New(APIKey As String)
        MyBase.New()
        Me.APIKey = APIKey
    End Sub
#End Region

#Region "Local Database Actions"
    ''' <summary>
    ''' Returns ReplyObject True when the table was already current (or already validated in this
    ''' process) and False when it had to be created or rebuilt; on any failure Success is False and
    ''' the error context of the failing step is copied.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim sr As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim TableName As String = "tblGroupEquipment"
        ' The master variant is a separate table with the same schema, named with a "Master"
        ' suffix, so every statement below targets whichever name is chosen here.
        If UseMasterDatabase = True Then TableName = TableName + "Master"
        ' The name is added to this list only after a successful check, so a failed validation is
        ' retried on the next call.
        If Not LocalDatabase.ValidatedObjectList.Contains(TableName) Then
            ' The literal 2 in the tblSyncTables insert and update below must match this value, or
            ' the table would be rebuilt on every process start.
            Dim NewDBVersion As Integer = 2
            Dim VersioNoReply As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName)
            If Not VersioNoReply.Success Then Return VersioNoReply.AsServerObjectReplyContext(Of Boolean)(False)
            Dim DoesTableExistReply As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName)
            If Not DoesTableExistReply.Success Then Return DoesTableExistReply

            ' Example: stored version 1 with the table present drops and recreates it; version -1
            ' with no table just creates it; version 2 with the table present skips the whole
            ' block and keeps ReplyObject True.
            If VersioNoReply.ReplyObject <> NewDBVersion OrElse Not DoesTableExistReply.ReplyObject Then
                ' Dropping discards every local row, including unsynced local edits, because the
                ' old schema cannot be assumed to fit the new one.
                If DoesTableExistReply.ReplyObject Then
                    Dim DeleteReply = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
                    If Not DeleteReply.Success Then
                        sr.Success = False
                        sr.ErrorContext = DeleteReply.ErrorContext
                        Return sr
                    End If
                End If

                Dim sb As New System.Text.StringBuilder
                sb.AppendLine("CREATE TABLE " & TableName & "(")
                ' GUID keys are kept as text, so every parameter and literal that compares against
                ' GroupEquipment or GroupID must pass the GUID's string form.
                sb.AppendLine("  [GroupEquipment] [text]  Not NULL Primary Key, ")
                sb.AppendLine("  [GroupEquipmentDsc] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [GroupID] [text]  Not NULL, ")
                sb.AppendLine("  [SizeRequired] [bit]  Not NULL, ")
                sb.AppendLine("  [SizeExample] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [Mandatory] [bit]  Not NULL, ")
                sb.AppendLine("  [Cost] [money]  Not NULL, ")
                sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim CreateReply = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If Not CreateReply.Success Then
                    sr.Success = False
                    sr.ErrorContext = CreateReply.ErrorContext
                    Return sr
                End If
                sb = New System.Text.StringBuilder
                ' Indexes GroupID because GroupEquipmentLookupByGroupIDAsync filters on it.
                sb.AppendLine("CREATE INDEX " & TableName & "_GroupID On " & TableName & " (GroupID)")
                CreateReply = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If Not CreateReply.Success Then
                    sr.Success = False
                    sr.ErrorContext = CreateReply.ErrorContext
                    Return sr
                End If
                ' A version of -1 is taken to mean the table has no row in tblSyncTables yet, so
                ' one is inserted; any other value means the row exists and is updated.
                If VersioNoReply.ReplyObject = -1 Then
                    CreateReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values (" & "'" & TableName & "',2)")
                    If Not CreateReply.Success Then
                        sr.Success = False
                        sr.ErrorContext = CreateReply.ErrorContext
                        Return sr
                    End If
                Else
                    CreateReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=2 where TableName = '" & TableName & "'")
                    If Not CreateReply.Success Then
                        sr.Success = False
                        sr.ErrorContext = CreateReply.ErrorContext
                        Return sr
                    End If
                End If

                ' Signals to callers that the table is freshly built and therefore empty.
                sr.ReplyObject = False
            End If
            LocalDatabase.ValidatedObjectList.Add(TableName & "")
        End If
        Return sr
    End Function

    ''' <summary>
    ''' Maps only the lookup columns of the current reader row into a model; the text keys are
    ''' turned back into GUIDs with Guid.Parse, which throws on malformed text, and the other
    ''' columns rely on Visual Basic's late-bound conversion to the model's property types.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKGroupEquipmentModel
        Dim m As New LKGroupEquipmentModel With {
      .GroupEquipment = System.Guid.Parse(sdr("GroupEquipment")),
      .GroupEquipmentDsc = sdr("GroupEquipmentDsc"),
      .GroupID = System.Guid.Parse(sdr("GroupID")),
      .SizeRequired = sdr("SizeRequired"),
      .SizeExample = sdr("SizeExample"),
      .Mandatory = sdr("Mandatory"),
      .Cost = sdr("Cost")
      }
        Return m
    End Function
    ''' <summary>
    ''' Returns the bare select with no where clause so callers can append their own filter and sort
    ''' order.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim TableName As String = "tblGroupEquipment"
        If UseMasterDatabase = True Then TableName = TableName + "Master"

        Return "Select * from " & TableName & ""
    End Function


#End Region

#Region "Postgres and Web Server Actions"
    ''' <summary>
    ''' Boolean values format as "True" or "False", so IncludeArchive=True, Offset=0, Take=50 yields
    ''' "IncludeArchive=True&amp;Offset=0&amp;Take=50".
    ''' </summary>
    Public Async Function GetGroupEquipmentListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupEquipmentModel))
        Dim ParamString As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of GroupEquipmentModel)("GroupEquipment/GetGroupEquipmentListAsync", ParamString, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetGroupEquipmentAsync(ByVal GroupEquipment As System.Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of GroupEquipmentModel))
        Dim ParamString As String = String.Format("GroupEquipment={0}", GroupEquipment)
        Return Await GetAsync(Of GroupEquipmentModel)("GroupEquipment", ParamString, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetGroupEquipmentByGroupIDAsync(ByVal GroupID As System.Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupEquipmentModel))
        Dim ParamString As String = String.Format("GroupID={0}", GroupID)
        Return Await GetListAsync(Of GroupEquipmentModel)("GroupEquipment/GetGroupEquipmentByGroupIDAsync", ParamString, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' AcceptAllChanges runs only after a successful save, so a failed save leaves the model's
    ''' change state intact for a retry.
    ''' </summary>
    Public Async Function UpdateGroupEquipmentAsync(ByVal GroupEquipmentModel As GroupEquipmentModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim sr As ServerReplyContext = Await UpdateAsync(Of GroupEquipmentModel)("GroupEquipment", GroupEquipmentModel, UseMaster).ConfigureAwait(False)
        If sr.Success Then GroupEquipmentModel.AcceptAllChanges()
        Return sr
    End Function
    ''' <summary>
    ''' An empty input list returns a new ServerReplyContext without contacting the server.
    ''' </summary>
    Public Async Function UpdateGroupEquipmentListAsync(ByVal GroupEquipmentModels As List(Of GroupEquipmentModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        If GroupEquipmentModels.Count > 0 Then
            ' Only added, modified or deleted models are sent, and only those have their changes
            ' accepted after a successful save.
            Dim ModelsToSave = GroupEquipmentModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim sr As ServerReplyContext = Await UpdateListAsync(Of GroupEquipmentModel)("GroupEquipment", ModelsToSave, UseMaster).ConfigureAwait(False)
            If sr.Success Then
                For Each item In ModelsToSave
                    item.AcceptAllChanges()
                Next
            End If
            Return sr
        Else
            Return New ServerReplyContext
        End If
    End Function

#End Region

#Region "Sync Actions"
    ''' <summary>
    ''' Validates the local table first and passes its ReplyObject, which is False right after a
    ''' rebuild, on to the inherited GetToSyncAsync; a validation failure is returned as an error
    ''' reply without a server call.
    ''' </summary>
    Public Async Function GetGroupEquipmentToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncGroupEquipmentModel))
        Dim ValidateLocaltableSR = ValidateLocalTable(UseMasterDatabase)
        If ValidateLocaltableSR.Success Then
            Return Await GetToSyncAsync(Of syncGroupEquipmentModel)("GroupEquipment", ValidateLocaltableSR.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim sr As New ServerLKModelListReplyContext(Of syncGroupEquipmentModel)
            sr.SetError(ValidateLocaltableSR.ErrorContext, "")
            Return sr
        End If
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list so the upsert logic exists in one place.
    ''' </summary>
    Public Async Function UpdateGroupEquipmentToSyncAsync(RecordInSync As Boolean, ByVal syncGroupEquipmentModel As syncGroupEquipmentModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Return Await UpdateGroupEquipmentListToSyncAsync(RecordInSync, New List(Of syncGroupEquipmentModel) From {syncGroupEquipmentModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Upserts each model into the local table by key, processing items in list order; there is no
    ''' transaction, so rows written before a failure stay written.
    ''' </summary>
    Public Async Function UpdateGroupEquipmentListToSyncAsync(RecordInSync As Boolean, ByVal syncGroupEquipmentModels As List(Of syncGroupEquipmentModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValidateTableSR As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateTableSR.Success Then Return ValidateTableSR.ToServerReplyContext

        Dim TableName = "tblGroupEquipment"
        If UseMasterDatabase Then
            TableName += "Master"
        End If

        Dim sr As New ServerReplyContext
        ' The three commands are built once and reused for every item, with parameters cleared
        ' before each use so values from the previous item never carry over.
        Dim cmdExists As New SqliteCommand("Select [GroupEquipment] from " & TableName & " where GroupEquipment = @GroupEquipment", LocalDatabase.LocalDatabaseConnection)
        cmdExists.CommandType = System.Data.CommandType.Text

        ' The update statement does not set RecordDeleted, so a row already flagged deleted stays
        ' flagged after an update.
        Dim cmdUpdate As New SqliteCommand("Update " & TableName & " Set [GroupEquipment] = @GroupEquipment,[GroupEquipmentDsc] = @GroupEquipmentDsc,[GroupID] = @GroupID,[SizeRequired] = @SizeRequired,[SizeExample] = @SizeExample,[Mandatory] = @Mandatory,[Cost] = @Cost,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [GroupEquipment]= @GroupEquipment", LocalDatabase.LocalDatabaseConnection)
        cmdUpdate.CommandType = System.Data.CommandType.Text

        ' New rows are always written with RecordDeleted 0 so the lookup queries return them.
        Dim cmdInsert As New SqliteCommand("Insert into " & TableName & "([GroupEquipment],[GroupEquipmentDsc],[GroupID],[SizeRequired],[SizeExample],[Mandatory],[Cost],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@GroupEquipment,@GroupEquipmentDsc,@GroupID,@SizeRequired,@SizeExample,@Mandatory,@Cost,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        cmdInsert.CommandType = System.Data.CommandType.Text

        Try
            For Each item In syncGroupEquipmentModels
                Dim Exists As Boolean = False

                ' In a newly created database the table is known to be empty, so the existence
                ' query is skipped and every item is inserted.
                If LocalDatabase.IsNewDatabase Then
                    Exists = False
                Else
                    cmdExists.Parameters.Clear()
                    cmdExists.Parameters.AddWithValue("@GroupEquipment", item.GroupEquipment.ToString)

                    Try
                        Using sdr As SqliteDataReader = Await cmdExists.ExecuteReaderAsync
                            ' Any returned row means the key is present; the column value itself
                            ' is not read.
                            While sdr.Read
                                Exists = True
                            End While
                        End Using
                    Catch ex As Exception
                        sr.Success = False
                        sr.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdExists)
                        Return sr
                    End Try
                End If

                If Exists Then
                    cmdUpdate.Parameters.Clear()
                    cmdUpdate.Parameters.AddWithValue("@GroupEquipment", item.GroupEquipment.ToString)
                    cmdUpdate.Parameters.AddWithValue("@GroupEquipmentDsc", item.GroupEquipmentDsc)
                    cmdUpdate.Parameters.AddWithValue("@GroupID", item.GroupID.ToString)
                    cmdUpdate.Parameters.AddWithValue("@SizeRequired", item.SizeRequired)
                    cmdUpdate.Parameters.AddWithValue("@SizeExample", item.SizeExample)
                    cmdUpdate.Parameters.AddWithValue("@Mandatory", item.Mandatory)
                    cmdUpdate.Parameters.AddWithValue("@Cost", item.Cost)
                    ' When the record came from the server it is marked in sync by clearing
                    ' ModifiedDateTime and stamping LastSyncDateTime with the current time;
                    ' otherwise ModifiedDateTime records a local change and the item's own
                    ' LastSyncDateTime is kept.
                    If RecordInSync Then
                        cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        ' Timestamps are stored as text to the minute, so a time of 14:05:59 is
                        ' written as "14:05" after the date and seconds are lost.
                        cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                    Else
                        cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", item.LastSyncDateTime))
                    End If
                    Try
                        Await cmdUpdate.ExecuteNonQueryAsync
                    Catch ex As Exception
                        sr.Success = False
                        sr.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                        Return sr
                    End Try
                Else

                    cmdInsert.Parameters.Clear()
                    cmdInsert.Parameters.AddWithValue("@GroupEquipment", item.GroupEquipment.ToString)
                    cmdInsert.Parameters.AddWithValue("@GroupEquipmentDsc", item.GroupEquipmentDsc)
                    cmdInsert.Parameters.AddWithValue("@GroupID", item.GroupID.ToString)
                    cmdInsert.Parameters.AddWithValue("@SizeRequired", item.SizeRequired)
                    cmdInsert.Parameters.AddWithValue("@SizeExample", item.SizeExample)
                    cmdInsert.Parameters.AddWithValue("@Mandatory", item.Mandatory)
                    cmdInsert.Parameters.AddWithValue("@Cost", item.Cost)
                    If RecordInSync Then
                        cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                    Else
                        cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", item.LastSyncDateTime))
                    End If
                    Try
                        Await cmdInsert.ExecuteNonQueryAsync
                    Catch ex As Exception
                        sr.Success = False
                        sr.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdInsert)
                        ' An insert failure leaves the loop rather than returning at once, so the
                        ' error reply is returned after the Finally block runs; remaining items
                        ' are not processed.
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            ' Catches anything raised outside the per-command handlers and records the
            ' connection's connection string as additional information.
            sr.Success = False
            sr.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
            sr.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            cmdExists.Dispose()
            cmdUpdate.Dispose()
            cmdInsert.Dispose()
        End Try
        Return sr
    End Function

    ''' <summary>
    ''' With RecordInSync the row is removed outright; otherwise it is only flagged RecordDeleted =
    ''' 1, which hides it from the lookups while keeping the row in the table.
    ''' </summary>
    Public Async Function DeleteGroupEquipmentToSyncAsync(RecordInSync As Boolean, GroupEquipment As System.Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValidateTableSR As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateTableSR.Success Then Return ValidateTableSR.ToServerReplyContext

        Dim TableName = "tblGroupEquipment"
        If UseMasterDatabase Then
            TableName += "Master"
        End If

        Dim sr As New ServerReplyContext

        If RecordInSync Then
            Using cmd As New SqliteCommand("Delete from " & TableName & " where [GroupEquipment] = @GroupEquipment", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = System.Data.CommandType.Text
                Try
                    cmd.Parameters.AddWithValue("@GroupEquipment", GroupEquipment.ToString)
                    ' A key that is not in the table affects no rows and still reports success.
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    sr.Success = False
                    sr.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            Using cmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [GroupEquipment] = @GroupEquipment", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = System.Data.CommandType.Text

                Try
                    cmd.Parameters.AddWithValue("@GroupEquipment", GroupEquipment.ToString)
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    sr.Success = False
                    sr.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End If

        Return sr
    End Function


    ''' <summary>
    ''' Applies the same hard-delete or soft-delete choice as DeleteGroupEquipmentToSyncAsync to
    ''' many keys in one statement.
    ''' </summary>
    Public Async Function DeleteGroupEquipmentListToSyncAsync(RecordInSync As Boolean, syncGroupEquipmentGuids As List(Of System.Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValidateTableSR As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateTableSR.Success Then Return ValidateTableSR.ToServerReplyContext

        Dim TableName = "tblGroupEquipment"
        If UseMasterDatabase Then
            TableName += "Master"
        End If
        Dim Ids As String = ""
        ' Builds a quoted, comma-separated list for the In clause; for two GUIDs a and b it
        ' produces 'a','b'.
        For Each Id As System.Guid In syncGroupEquipmentGuids
            If Ids <> "" Then Ids += ","
            Ids += "'" & Id.ToString & "'"
        Next

        Dim sr As New ServerReplyContext

        If RecordInSync Then
            Using cmd As New SqliteCommand("Delete from " & TableName & " where [GroupEquipment] In (" & Ids & ")", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = System.Data.CommandType.Text
                Try
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    sr.Success = False
                    sr.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            Using cmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [GroupEquipment] In (" & Ids & ")", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = System.Data.CommandType.Text

                Try
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    sr.Success = False
                    sr.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End If

        Return sr
    End Function
#End Region
#Region "Lookup List Actions"
    ''' <summary>
    ''' Predicate is raw SQL appended to the where clause, so it must refer to this table's columns
    ''' and follow SQLite syntax; an empty Predicate returns all rows not flagged deleted.
    ''' </summary>
    Public Async Function GroupEquipmentLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKGroupEquipmentModel))
        Dim sr As New ServerLKModelListReplyContext(Of LKGroupEquipmentModel)

        Dim ValidateTableSR As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName = "tblGroupEquipment"
        If UseMasterDatabase Then TableName += "Master"
        If ValidateTableSR.Success Then
            Dim strSQL As String = ""
            ' A sort order from GetLookupListSortOrder replaces the default order by description,
            ' and it must include its own "order by" keyword.
            Dim SortOrder As String = GetLookupListSortOrder()
            If SortOrder = "" Then SortOrder = "order by " & TableName & ".GroupEquipmentDsc"

            strSQL = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                strSQL += " where " & TableName & ".RecordDeleted = 0 " & SortOrder
            Else
                ' Wrapping the predicate in parentheses keeps an OR inside it from escaping the
                ' deleted filter; "GroupID='x' or Mandatory=1" becomes "where (GroupID='x' or
                ' Mandatory=1) and tblGroupEquipment.RecordDeleted = 0 order by ...".
                strSQL += " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
            End If
            Using cmd As New SqliteCommand(strSQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = System.Data.CommandType.Text
                    Using rdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        While rdr.Read
                            ' Each row goes through ReadLookup, so a malformed GUID text raises
                            ' inside the Try and turns the whole reply into an error.
                            sr.ModelList.Add(ReadLookup(rdr))
                        End While
                    End Using
                Catch ex As Exception
                    sr.Success = False
                    sr.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            sr.Success = False
            sr.ErrorContext = ValidateTableSR.ErrorContext
        End If

        Return sr
    End Function
    ''' <summary>
    ''' Returns the single row with this key that is not flagged deleted; when none matches, Success
    ''' stays as constructed and Model is left unset.
    ''' </summary>
    Public Async Function GroupEquipmentLookupItemAsync(ByVal ID As System.Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKGroupEquipmentModel))
        Dim ValidateTableSR As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateTableSR.Success Then Return New ServerLKModelReplyContext(Of LKGroupEquipmentModel) With {.Success = False, .ErrorContext = ValidateTableSR.ErrorContext}

        Dim TableName = "tblGroupEquipment"
        If UseMasterDatabase Then
            TableName += "Master"
        End If
        Dim sr As New ServerLKModelReplyContext(Of LKGroupEquipmentModel)
        ' LookupSQL must not contain braces, because the combined text is passed to String.Format
        ' to insert the ID.
        Using cmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where GroupEquipment = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = System.Data.CommandType.Text
                Using rdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                    ' GroupEquipment is the primary key, so at most one row is read; with more
                    ' rows the last would win.
                    While rdr.Read
                        sr.Model = ReadLookup(rdr)
                    End While
                End Using
                Return sr
            Catch ex As Exception
                sr.Success = False
                sr.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                Return sr
            End Try
        End Using

    End Function

    ''' <summary>
    ''' Unlike GroupEquipmentLookupAsync this method returns early on a validation failure, and its
    ''' default sort uses the unqualified column name.
    ''' </summary>
    Public Async Function GroupEquipmentLookupByGroupIDAsync(ByVal GroupID As System.Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKGroupEquipmentModel))
        Dim sr As New ServerModelListReplyContext(Of LKGroupEquipmentModel)

        Dim ValidateTableSR As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateTableSR.Success Then
            sr.Success = False
            sr.ErrorContext = ValidateTableSR.ErrorContext
            Return sr
        End If

        Dim TableName = "tblGroupEquipment"
        If UseMasterDatabase Then TableName += "Master"
        Dim strSQL As String = ""

        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then SortOrder = "order by GroupEquipmentDsc"
        strSQL = LookupSQL(UseMasterDatabase)
        ' The {0} placeholder is filled by String.Format with the GUID's default string form,
        ' which matches the GroupID text written by the sync methods.
        strSQL = strSQL & " where GroupID = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder

        Using cmd As New SqliteCommand(String.Format(strSQL, GroupID), LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = System.Data.CommandType.Text
                Using rdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                    While rdr.Read
                        sr.ModelList.Add(ReadLookup(rdr))
                    End While
                End Using
            Catch ex As Exception
                sr.Success = False
                sr.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try
        End Using

        Return sr
    End Function


#End Region
End Class
