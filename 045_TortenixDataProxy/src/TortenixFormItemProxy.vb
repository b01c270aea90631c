' Keeps a client-side SQLite copy of form item records and passes remote reads and writes to web
' API helpers inherited from TortenixBaseProxy. Every local operation first calls
' ValidateLocalTable. That call creates or rebuilds the plain or "Master" table when its version
' in tblSyncTables differs, and it records the table name in a shared validated list so the check
' runs once per name. The sync methods insert or update rows and set ModifiedDateTime or
' LastSyncDateTime depending on whether the record already matches the server. Deletes either
' remove rows or only flag them, and the lookups return non-deleted rows through LookupSQL and
' ReadLookup.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Microsoft.Data.Sqlite
Imports System.Text

''' <summary>
''' Each local method works on either tblTortenixFormItem or tblTortenixFormItemMaster, chosen per
''' call by the UseMaster flag; both tables share one schema and one version number.
''' </summary>
Public Class TortenixFormItemProxy
    Inherits TortenixBaseProxy

#Region "Construtors"
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' VB runs the base parameterless constructor implicitly before this assignment, so the key set
    ''' here is not overwritten by base initialisation.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        Me.APIKey = APIKey
    End Sub
#End Region

#Region "Local Database"

    ''' <summary>
    ''' Returns Success False with the failing step's ErrorContext if any database step fails.
    ''' Otherwise ReplyObject is True when the table already existed at the current version, and
    ''' False when it was just created or rebuilt and is therefore empty. For example, with no
    ''' tblSyncTables row and no table, the table and index are created, a version row is inserted
    ''' and the reply is False.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim rm As ServerObjectReplyContext(Of Boolean) = New ServerObjectReplyContext(Of Boolean)
        rm.ReplyObject = True

        Dim TableName As String
        TableName = "tblTortenixFormItem"
        If UseMasterDatabase Then TableName = TableName + "Master"

        ' Once a name is in ValidatedObjectList, later calls skip every database check for that
        ' name, so the version check costs one round of queries per table.
        If Not LocalDatabase.ValidatedObjectList.Contains(TableName) Then
            ' Raising this number makes every existing table with an older stored version be
            ' dropped and recreated, and its local rows are lost.
            Dim CurrentVersion As Integer = 1

            ' Later steps read -1 from this reply as "no row for this table in tblSyncTables".
            Dim tvn As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName)
            If Not tvn.Success Then
                ' Carries the failure details over into a Boolean reply whose value is False.
                rm = tvn.asServerObjectReplyContext(Of Boolean)(False)
                Return rm
            End If

            Dim te As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName)
            ' te already has the return type, so its failure can be returned unchanged.
            If Not te.Success Then Return te

            ' Rebuilds when the stored version differs or the table is missing. A stored 1 with
            ' the table present skips this block; a stored 1 with the table gone, or a stored -1,
            ' recreates the table.
            If tvn.ReplyObject <> CurrentVersion OrElse Not te.ReplyObject Then
                Dim sdr As ServerReplyContext
                ' The table is dropped only if it exists, because dropping a missing table would
                ' fail and abort the rebuild.
                If te.ReplyObject Then
                    sdr = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName)
                    If Not sdr.Success Then
                        rm.Success = False : rm.ErrorContext = sdr.ErrorContext
                        Return rm
                    End If
                End If
                ' GUID keys are stored as text, matching the Guid.ToString values that the write
                ' and lookup methods bind or embed. RecordDeleted is the soft-delete flag, and a
                ' null ModifiedDateTime is what the sync writes leave for rows that match the
                ' server.
                Dim sb As New StringBuilder
                sb.AppendLine("CREATE TABLE " & TableName & "(")
                sb.AppendLine("  [TortenixFormItem] [text]  Not NULL Primary Key, ")
                sb.AppendLine("  [TortenixForm] [text]  Not NULL, ")
                sb.AppendLine("  [TortenixFormItemType] [tinyint]  Not NULL, ")
                sb.AppendLine("  [SequenceNo] [tinyint]  Not NULL, ")
                sb.AppendLine("  [Label] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [SubLabel] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [MinValue] [int]  Not NULL, ")
                sb.AppendLine("  [MaxValue] [int]  Not NULL, ")
                sb.AppendLine("  [ValidRegex] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [ValidFormula] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [MaxChar] [smallint]  Not NULL, ")
                sb.AppendLine("  [MinChar] [smallint]  Not NULL, ")
                sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                ' A failure here returns before the index and version row exist, so the table is
                ' not added to the validated list and the next call tries again.
                sdr = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If Not sdr.Success Then
                    rm.Success = False : rm.ErrorContext = sdr.ErrorContext
                    Return rm
                End If

                sb = New System.Text.StringBuilder
                ' Supports the lookups that filter on TortenixForm.
                sb.AppendLine("CREATE INDEX " & TableName & "_TortenixForm On " & TableName & " (TortenixForm)")
                sdr = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If Not sdr.Success Then
                    rm.Success = False : rm.ErrorContext = sdr.ErrorContext
                    Return rm
                End If

                ' A -1 version means there is no row to update, so one is inserted; any other
                ' value means a row exists and only its number changes.
                If tvn.ReplyObject = -1 Then
                    sdr = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "'," & CurrentVersion & ")")
                    If Not sdr.Success Then
                        rm.Success = False : rm.ErrorContext = sdr.ErrorContext
                        Return rm
                    End If
                Else
                    sdr = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & CurrentVersion & " where TableName = '" & TableName & "'")
                    If Not sdr.Success Then
                        rm.Success = False : rm.ErrorContext = sdr.ErrorContext
                        Return rm
                    End If
                End If
                ' False tells callers such as GetTortenixFormItemToSyncAsync that the table is
                ' newly built and holds no rows.
                rm.ReplyObject = False 'Database upgraded
            End If
            ' The name is added only on the success path, because every failure above returns
            ' first and leaves the table unvalidated.
            LocalDatabase.ValidatedObjectList.Add(TableName)
        End If
        Return rm
    End Function

    ''' <summary>
    ''' Builds a lookup model from the current reader row, which must include every column named
    ''' here, as the Select * from LookupSQL does. Guid.Parse throws if a key column is not GUID
    ''' text; the other columns rely on VB's implicit conversion from the reader's Object values.
    ''' RecordDeleted and the timestamps are not read.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKTortenixFormItemModel
        Return New LKTortenixFormItemModel With {
            .TortenixFormItem = Guid.Parse(sdr("TortenixFormItem")),
            .TortenixForm = Guid.Parse(sdr("TortenixForm")),
            .TortenixFormItemType = sdr("TortenixFormItemType"),
            .SequenceNo = sdr("SequenceNo"),
            .Label = sdr("Label"),
            .SubLabel = sdr("SubLabel"),
            .MinValue = sdr("MinValue"),
            .MaxValue = sdr("MaxValue"),
            .ValidRegex = sdr("ValidRegex"),
            .ValidFormula = sdr("ValidFormula"),
            .MaxChar = sdr("MaxChar"),
            .MinChar = sdr("MinChar")
        }
    End Function

    ''' <summary>
    ''' Returns a select with no where or order clause, so callers append their own filters and
    ''' sorting to it.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim TableName As String
        TableName = "tblTortenixFormItem"
        If UseMasterDatabase Then TableName = TableName + "Master"
        Return "Select * from " & TableName & ""
    End Function
#End Region

#Region "Web API"
    ''' <summary>
    ''' String.Format writes the Boolean as True or False, and Offset and Take page through the
    ''' server list, for example Offset=40 and Take=20 for the third page of 20.
    ''' </summary>
    Public Async Function GetTortenixFormItemListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TortenixFormItemModel))
        Dim QueryParameters As String
        QueryParameters = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of TortenixFormItemModel)("TortenixFormItem/GetTortenixFormItemListAsync", QueryParameters, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The GUID is formatted in its default hyphenated form in the query string.
    ''' </summary>
    Public Async Function GetTortenixFormItemAsync(TortenixFormItem As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of TortenixFormItemModel))
        Dim QueryParameters As String
        QueryParameters = String.Format("TortenixFormItem={0}", TortenixFormItem)
        Return Await GetAsync(Of TortenixFormItemModel)("TortenixFormItem", QueryParameters, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetTortenixFormItemByTortenixFormAsync(TortenixForm As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TortenixFormItemModel))
        Dim QueryParameters As String
        QueryParameters = String.Format("TortenixForm={0}", TortenixForm)
        Return Await GetListAsync(Of TortenixFormItemModel)("TortenixFormItem/GetTortenixFormItemByTortenixFormAsync", QueryParameters, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetTortenixFormItemValidFormulaAsync(TortenixFormItem As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim QueryParameters As String = "TortenixFormItem=" & TortenixFormItem.ToString
        Return Await GetObjectAsync(Of String)("TortenixFormItem/GetTortenixFormItemValidFormulaAsync", QueryParameters, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' AcceptAllChanges runs only on success, so a failed update leaves the model's change state
    ''' pending for a retry.
    ''' </summary>
    Public Async Function UpdateTortenixFormItemAsync(TortenixFormItemModel As TortenixFormItemModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim rm As ServerReplyContext = Await UpdateAsync(Of TortenixFormItemModel)("TortenixFormItem", TortenixFormItemModel, UseMaster).ConfigureAwait(False)
        If rm.Success Then TortenixFormItemModel.AcceptAllChanges()
        Return rm
    End Function

    ''' <summary>
    ''' An empty input returns a fresh reply without calling the server. A non-empty input sends
    ''' only added, modified or deleted models, and only those sent have their changes accepted
    ''' after a successful reply.
    ''' </summary>
    Public Async Function UpdateTortenixFormItemListAsync(TortenixFormItemModels As List(Of TortenixFormItemModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        If TortenixFormItemModels.Count > 0 Then
            ' If no model has changes, this list is empty and is still passed to UpdateListAsync.
            Dim mr As List(Of TortenixFormItemModel) = TortenixFormItemModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted()).ToList
            Dim rm As ServerReplyContext = Await UpdateListAsync(Of TortenixFormItemModel)("TortenixFormItem", mr, UseMaster).ConfigureAwait(False)
            If rm.Success Then
                For Each mo As TortenixFormItemModel In mr
                    mo.AcceptAllChanges()
                Next
            End If
            Return rm
        Else
            Return New ServerReplyContext
        End If
    End Function

    ''' <summary>
    ''' Validation runs first so vr.ReplyObject can tell GetToSyncAsync whether the local table was
    ''' just rebuilt (False) or already held data (True).
    ''' </summary>
    Public Async Function GetTortenixFormItemToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncTortenixFormItemModel))
        Dim vr As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If vr.Success Then
            Return Await GetToSyncAsync(Of syncTortenixFormItemModel)("TortenixFormItem", vr.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim rm As ServerLKModelListReplyContext(Of syncTortenixFormItemModel) = New ServerLKModelListReplyContext(Of syncTortenixFormItemModel)
            ' A validation failure becomes an error reply without any server call.
            rm.SetError(vr.ErrorContext)
            Return rm
        End If
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list so both entry points share the same
    ''' insert-or-update logic.
    ''' </summary>
    Public Async Function UpdateTortenixFormItemToSyncAsync(RecordInSync As Boolean, syncTortenixFormItemModel As syncTortenixFormItemModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Return Await UpdateTortenixFormItemListToSyncAsync(RecordInSync, New List(Of syncTortenixFormItemModel) From {syncTortenixFormItemModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Writes each model into the local table, updating rows whose key exists and inserting the
    ''' rest. RecordInSync True stores a null ModifiedDateTime and the current time as
    ''' LastSyncDateTime. RecordInSync False stores the current time as ModifiedDateTime and keeps
    ''' the model's LastSyncDateTime. Rows written before a failure stay written.
    ''' </summary>
    Public Async Function UpdateTortenixFormItemListToSyncAsync(RecordInSync As Boolean, syncTortenixFormItemModels As List(Of syncTortenixFormItemModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim rm As ServerReplyContext = New ServerReplyContext
        Dim vr As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not vr.Success Then Return vr.ToServerReplyContext

        Dim TableName As String
        TableName = "tblTortenixFormItem"
        If UseMasterDatabase Then TableName += "Master"

        ' The three commands are built once and reused for every model, with their parameters
        ' cleared before each row is bound.
        Dim sqlSelect As SqliteCommand = New SqliteCommand("Select [TortenixFormItem] from " & TableName & " where TortenixFormItem = @TortenixFormItem", LocalDatabase.LocalDatabaseConnection)
        sqlSelect.CommandType = CommandType.Text
        ' The literal 0 makes every inserted row start as not deleted.
        Dim sqlInsert As SqliteCommand = New SqliteCommand("Insert into " & TableName & "([TortenixFormItem],[TortenixForm],[TortenixFormItemType],[SequenceNo],[Label],[SubLabel],[MinValue],[MaxValue],[ValidRegex],[ValidFormula],[MaxChar],[MinChar],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@TortenixFormItem,@TortenixForm,@TortenixFormItemType,@SequenceNo,@Label,@SubLabel,@MinValue,@MaxValue,@ValidRegex,@ValidFormula,@MaxChar,@MinChar,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        sqlInsert.CommandType = CommandType.Text
        ' The update sets every column except RecordDeleted, so a row that was flagged as deleted
        ' stays flagged when it is updated.
        Dim sqlUpdate As SqliteCommand = New SqliteCommand("Update " & TableName & " Set [TortenixFormItem] = @TortenixFormItem,[TortenixForm] = @TortenixForm,[TortenixFormItemType] = @TortenixFormItemType,[SequenceNo] = @SequenceNo,[Label] = @Label,[SubLabel] = @SubLabel,[MinValue] = @MinValue,[MaxValue] = @MaxValue,[ValidRegex] = @ValidRegex,[ValidFormula] = @ValidFormula,[MaxChar] = @MaxChar,[MinChar] = @MinChar,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [TortenixFormItem]= @TortenixFormItem", LocalDatabase.LocalDatabaseConnection)
        sqlUpdate.CommandType = CommandType.Text

        rm = New ServerReplyContext
        Try
            For Each m As syncTortenixFormItemModel In syncTortenixFormItemModels
                Dim itemExists As Boolean = False
                ' On a new database the existence check is skipped and itemExists stays False, so
                ' every model goes down the insert path.
                If Not LocalDatabase.IsNewDatabase Then
                    itemExists = False
                    sqlSelect.Parameters.Clear()
                    sqlSelect.Parameters.AddWithValue("@TortenixFormItem", m.TortenixFormItem.ToString)
                    Try
                        Using sdr As SqliteDataReader = Await sqlSelect.ExecuteReaderAsync()
                            ' Any returned row marks the key as present; the primary key allows at
                            ' most one.
                            While sdr.Read
                                itemExists = True
                            End While
                        End Using
                    Catch ex As Exception
                        rm.Success = False : rm.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        rm.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlSelect)
                        ' A failed existence check returns at once; the Finally block below still
                        ' disposes all three commands.
                        Return rm
                    End Try
                End If

                If itemExists Then
                    sqlUpdate.Parameters.Clear()
                    Try
                        sqlUpdate.Parameters.AddWithValue("@TortenixFormItem", m.TortenixFormItem.ToString)
                        sqlUpdate.Parameters.AddWithValue("@TortenixForm", m.TortenixForm.ToString)
                        sqlUpdate.Parameters.AddWithValue("@TortenixFormItemType", m.TortenixFormItemType)
                        sqlUpdate.Parameters.AddWithValue("@SequenceNo", m.SequenceNo)
                        sqlUpdate.Parameters.AddWithValue("@Label", m.Label)
                        sqlUpdate.Parameters.AddWithValue("@SubLabel", m.SubLabel)
                        sqlUpdate.Parameters.AddWithValue("@MinValue", m.MinValue)
                        sqlUpdate.Parameters.AddWithValue("@MaxValue", m.MaxValue)
                        sqlUpdate.Parameters.AddWithValue("@ValidRegex", m.ValidRegex)
                        sqlUpdate.Parameters.AddWithValue("@ValidFormula", m.ValidFormula)
                        sqlUpdate.Parameters.AddWithValue("@MaxChar", m.MaxChar)
                        sqlUpdate.Parameters.AddWithValue("@MinChar", m.MinChar)
                        ' Timestamps are written as text to the minute, so seconds and fractions
                        ' are dropped.
                        If RecordInSync Then
                            sqlUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            sqlUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            sqlUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            sqlUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.LastSyncDateTime))
                        End If
                        Await sqlUpdate.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        rm.Success = False : rm.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        rm.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlUpdate)
                        Return rm
                    End Try

                Else
                    Try
                        sqlInsert.Parameters.Clear()
                        sqlInsert.Parameters.AddWithValue("@TortenixFormItem", m.TortenixFormItem.ToString)
                        sqlInsert.Parameters.AddWithValue("@TortenixForm", m.TortenixForm.ToString)
                        sqlInsert.Parameters.AddWithValue("@TortenixFormItemType", m.TortenixFormItemType)
                        sqlInsert.Parameters.AddWithValue("@SequenceNo", m.SequenceNo)
                        sqlInsert.Parameters.AddWithValue("@Label", m.Label)
                        sqlInsert.Parameters.AddWithValue("@SubLabel", m.SubLabel)
                        sqlInsert.Parameters.AddWithValue("@MinValue", m.MinValue)
                        sqlInsert.Parameters.AddWithValue("@MaxValue", m.MaxValue)
                        sqlInsert.Parameters.AddWithValue("@ValidRegex", m.ValidRegex)
                        sqlInsert.Parameters.AddWithValue("@ValidFormula", m.ValidFormula)
                        sqlInsert.Parameters.AddWithValue("@MaxChar", m.MaxChar)
                        sqlInsert.Parameters.AddWithValue("@MinChar", m.MinChar)
                        If RecordInSync Then
                            sqlInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            sqlInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            sqlInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            sqlInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.LastSyncDateTime))
                        End If
                        Await sqlInsert.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        rm.Success = False : rm.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        rm.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlInsert)
                        ' Unlike the select and update failures, an insert failure leaves the loop
                        ' rather than returning; the reply is then returned after the Finally
                        ' block runs.
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            ' The outer handler covers failures outside the inner handlers and records the
            ' connection string in the error details.
            rm.Success = False : rm.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            rm.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            sqlSelect.Dispose()
            sqlInsert.Dispose()
            sqlUpdate.Dispose()
        End Try
        Return rm
    End Function

    ''' <summary>
    ''' RecordInSync True removes the row outright. False only sets RecordDeleted to 1, so the
    ''' lookups stop returning the row while it stays in the table. A key that matches no row
    ''' changes nothing and still reports success.
    ''' </summary>
    Public Async Function DeleteTortenixFormItemToSyncAsync(RecordInSync As Boolean, TortenixFormItem As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim rm As ServerReplyContext = New ServerReplyContext
        Dim vr As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not vr.Success Then Return vr.ToServerReplyContext

        Dim TableName As String
        TableName = "tblTortenixFormItem"
        If UseMasterDatabase Then TableName += "Master"

        rm = New ServerReplyContext
        If RecordInSync Then
            Dim sqlDelete As SqliteCommand = New SqliteCommand("Delete from " + TableName + " where [TortenixFormItem] = @TortenixFormItem", LocalDatabase.LocalDatabaseConnection)
            Using sqlDelete
                sqlDelete.CommandType = CommandType.Text
                Try
                    sqlDelete.Parameters.AddWithValue("@TortenixFormItem", TortenixFormItem.ToString)
                    Await sqlDelete.ExecuteNonQueryAsync()
                Catch ex As Exception
                    rm.Success = False : rm.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    rm.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlDelete)
                End Try
            End Using
        Else
            Dim sqlUpdate As SqliteCommand = New SqliteCommand("Update " + TableName + " Set RecordDeleted = 1 where [TortenixFormItem] = @TortenixFormItem", LocalDatabase.LocalDatabaseConnection)
            Using sqlUpdate
                sqlUpdate.CommandType = CommandType.Text
                Try
                    sqlUpdate.Parameters.AddWithValue("@TortenixFormItem", TortenixFormItem.ToString)
                    Await sqlUpdate.ExecuteNonQueryAsync()
                Catch ex As Exception
                    rm.Success = False : rm.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    rm.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlUpdate)
                End Try
            End Using
        End If

        Return rm
    End Function

    ''' <summary>
    ''' Works like the single delete but acts on all the listed keys with one statement.
    ''' </summary>
    Public Async Function DeleteTortenixFormItemListToSyncAsync(RecordInSync As Boolean, syncTortenixFormItemGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim rm As ServerReplyContext = New ServerReplyContext
        Dim vr As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not vr.Success Then Return vr.ToServerReplyContext

        Dim TableName As String
        TableName = "tblTortenixFormItem"
        If UseMasterDatabase Then TableName += "Master"

        ' Builds the list for the In clause; two GUIDs become two quoted GUID strings joined by a
        ' comma.
        Dim udids As String = ""
        For Each u As Guid In syncTortenixFormItemGuids
            If udids <> "" Then udids += ","
            udids += "'" + u.ToString + "'"
        Next

        rm = New ServerReplyContext
        If RecordInSync Then
            Dim sqlDelete As SqliteCommand = New SqliteCommand("Delete from " + TableName + " where [TortenixFormItem] In (" + udids + ")", LocalDatabase.LocalDatabaseConnection)
            Using sqlDelete
                sqlDelete.CommandType = CommandType.Text
                Try
                    Await sqlDelete.ExecuteNonQueryAsync()
                Catch ex As Exception
                    rm.Success = False : rm.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    rm.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlDelete)
                End Try
            End Using
        Else
            Dim sqlUpdate As SqliteCommand = New SqliteCommand("Update " + TableName + " Set RecordDeleted = 1 where [TortenixFormItem] In (" + udids + ")", LocalDatabase.LocalDatabaseConnection)
            Using sqlUpdate
                sqlUpdate.CommandType = CommandType.Text
                Try
                    Await sqlUpdate.ExecuteNonQueryAsync()
                Catch ex As Exception
                    rm.Success = False : rm.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    rm.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlUpdate)
                End Try
            End Using
        End If

        Return rm
    End Function

    ''' <summary>
    ''' Returns non-deleted rows, optionally narrowed by a raw SQL Predicate, sorted by
    ''' GetLookupListSortOrder or else by TortenixForm. For example, Predicate "SequenceNo &gt; 2"
    ''' gives "Select * from tblTortenixFormItem where (SequenceNo &gt; 2) and
    ''' tblTortenixFormItem.RecordDeleted = 0 order by tblTortenixFormItem.TortenixForm".
    ''' </summary>
    Public Async Function TortenixFormItemLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKTortenixFormItemModel))
        Dim rm As ServerLKModelListReplyContext(Of LKTortenixFormItemModel) = New ServerLKModelListReplyContext(Of LKTortenixFormItemModel)
        Dim vr As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String
        TableName = "tblTortenixFormItem"
        If UseMasterDatabase Then TableName += "Master"

        If vr.Success Then
            Dim sqlCMD As String = ""
            Dim sortOrder As String = GetLookupListSortOrder()
            ' An empty sort order from the base class falls back to ordering by the table's
            ' TortenixForm column.
            If sortOrder = "" Then
                sortOrder = "order by " & TableName & ".TortenixForm"
            End If
            sqlCMD = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                sqlCMD += " where " & TableName & ".RecordDeleted = 0 " + sortOrder
            Else
                ' The parentheses keep an OR inside the predicate from bypassing the RecordDeleted
                ' filter.
                sqlCMD += " where (" + Predicate + ") and " & TableName & ".RecordDeleted = 0 " + sortOrder
            End If
            Using sqlSelect As SqliteCommand = New SqliteCommand(sqlCMD, LocalDatabase.LocalDatabaseConnection)
                Try
                    sqlSelect.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await sqlSelect.ExecuteReaderAsync()
                        While sdr.Read
                            rm.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    rm.Success = False : rm.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    rm.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlSelect)
                End Try
            End Using
        Else
            ' A failed table validation returns an empty model list together with the validation
            ' error.
            rm.Success = False : rm.ErrorContext = vr.ErrorContext
        End If
        Return rm
    End Function

    ''' <summary>
    ''' Reads one non-deleted row by key. If no row matches, rm.Model keeps whatever value the reply
    ''' type starts with and the reply is not marked as failed, so callers must check the model
    ''' itself.
    ''' </summary>
    Public Async Function TortenixFormItemLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKTortenixFormItemModel))
        Dim vr As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not vr.Success Then Return New ServerLKModelReplyContext(Of LKTortenixFormItemModel) With {.Success = False, .ErrorContext = vr.ErrorContext}
        Dim TableName As String = "tblTortenixFormItem"
        If UseMasterDatabase Then TableName += "Master"

        Dim rm As ServerLKModelReplyContext(Of LKTortenixFormItemModel) = New ServerLKModelReplyContext(Of LKTortenixFormItemModel)

        ' The GUID is placed into the SQL text in its default format, which matches the ToString
        ' text stored by the sync writes.
        Dim sqlSelect As SqliteCommand = New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) + " where TortenixFormItem = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
        Using sqlSelect
            Try
                sqlSelect.CommandType = CommandType.Text
                Using sdr As SqliteDataReader = Await sqlSelect.ExecuteReaderAsync
                    ' The key is the primary key, so this loop runs at most once.
                    While sdr.Read
                        rm.Model = ReadLookup(sdr)
                    End While
                End Using
            Catch ex As Exception
                rm.Success = False : rm.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                rm.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlSelect)
            End Try
        End Using
        Return rm

    End Function

    ''' <summary>
    ''' Returns the non-deleted items of one form, using the TortenixForm index created by
    ''' ValidateLocalTable. A validation failure returns an empty list with the validation error.
    ''' </summary>
    Public Async Function TortenixFormItemLookupByTortenixFormAsync(TortenixForm As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKTortenixFormItemModel))
        Dim rm As ServerModelListReplyContext(Of LKTortenixFormItemModel) = New ServerModelListReplyContext(Of LKTortenixFormItemModel)
        Dim vr As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not vr.Success Then
            rm.Success = False : rm.ErrorContext = vr.ErrorContext
            Return rm
        End If
        Dim TableName As String = "tblTortenixFormItem"
        If UseMasterDatabase Then TableName += "Master"
        Dim sqlCMD As String = ""
        Dim sortOrder As String = GetLookupListSortOrder()
        If sortOrder = "" Then
            ' The default sort is unqualified here, while TortenixFormItemLookupAsync qualifies
            ' its default with the table name; both sort by the same column.
            sortOrder = "order by TortenixForm"
        End If
        sqlCMD = LookupSQL(UseMasterDatabase)
        ' The {0} placeholder is filled below by String.Format with the form GUID in its default
        ' format.
        sqlCMD += " where TortenixForm = '{0}' and " & TableName & ".RecordDeleted=0 " + sortOrder

        Using sqlSelect As SqliteCommand = New SqliteCommand(String.Format(sqlCMD, TortenixForm), LocalDatabase.LocalDatabaseConnection)
            Try
                sqlSelect.CommandType = CommandType.Text
                Using sdr As SqliteDataReader = Await sqlSelect.ExecuteReaderAsync
                    While sdr.Read
                        rm.ModelList.Add(ReadLookup(sdr))
                    End While
                End Using
            Catch ex As Exception
                rm.Success = False : rm.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                rm.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlSelect)
            End Try
        End Using
        Return rm
    End Function

#End Region
End Class
