' Keeps a local SQLite copy of resource group records and passes remote reads and updates to the
' base proxy's helpers (GetListAsync, GetAsync, UpdateAsync, GetToSyncAsync). Every method that
' touches the local table calls ValidateLocalTable first. That call creates or rebuilds
' tblResourceGroup, or its Master variant, when the version stored in tblSyncTables is not 8, and
' it caches the table name in LocalDatabase.ValidatedObjectList. The sync methods write server
' records into that table by update-or-insert and by hard or soft delete, stamping the timestamps
' according to RecordInSync. The lookup methods read rows whose RecordDeleted is 0 through
' LookupSQL and ReadLookup, and database errors they catch come back as reply contexts with
' Success false.
Imports System.Text
Imports Newtonsoft.Json
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite

Public Class ResourceGroupProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Chains to the parameterless constructor first, so base setup has run before APIKey is
    ''' stored.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        MyClass.New()
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Makes sure the local table exists at schema version 8. ReplyObject is True when the table
    ''' was already current or already validated, and False when it has just been created empty. If
    ''' any step fails, Success is false and the first error is returned.
    ''' </summary>
    Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim scReturn As New Xperios.Core.ServerObjectReplyContext(Of Boolean) With {
            .ReplyObject = True
        }

        Dim scResult As Xperios.Core.ServerObjectReplyContext(Of Integer)
        Dim scTableResult As Xperios.Core.ServerObjectReplyContext(Of Boolean)
        Dim scSQL As Xperios.Core.ServerReplyContext

        ' The "Master" suffix selects a separate table. The same name is used for the index names
        ' and as the key in tblSyncTables.
        Dim sTablename As String = "tblResourceGroup"
        If UseMasterDatabase Then sTablename += "Master"

        ' A name in this list was validated earlier, so the version check and the table check are
        ' both skipped and True comes back without touching the database.
        If LocalDatabase.ValidatedObjectList.Contains(sTablename) Then
            Return scReturn
        End If

        ' If this is raised, the literal 8 in the tblSyncTables insert and update further down
        ' must be raised to match, or every call would rebuild the table.
        Dim iVersionNo As Integer = 8
        scResult = LocalDatabase.GetLocalObjectVersionNo(sTablename)

        If Not scResult.Success Then
            ' A failed version lookup is converted into a Boolean reply carrying False along with
            ' its error.
            scReturn = scResult.asServerObjectReplyContext(False)
            Return scReturn
        End If

        scTableResult = LocalDatabase.TableExists(sTablename)
        If Not scTableResult.Success Then
            ' The TableExists reply goes back unchanged, and the name is not cached, so the next
            ' call tries validation again.
            Return scTableResult
        End If

        ' A rebuild happens when the stored version differs or the table is missing. For example,
        ' stored version 7 with the table present leads to drop, create and an update of the
        ' stored version to 8. Stored version 8 with the table present skips this block.
        If ((scResult.ReplyObject <> iVersionNo) Or Not scTableResult.ReplyObject) Then
            If scTableResult.ReplyObject Then
                ' Dropping discards every local row. Callers learn that a full resync is needed
                ' from the False ReplyObject set at the end of this block.
                scSQL = LocalDatabase.ExecuteLocalSQL("Drop table " & sTablename & "")
                If Not scSQL.Success Then
                    scReturn.Success = False
                    scReturn.ErrorContext = scSQL.ErrorContext
                    Return scReturn
                End If
            End If

            ' GUID columns are stored as text. This matches the writes, which use Guid.ToString,
            ' and ReadLookup, which uses Guid.Parse.
            Dim sbNew As New Text.StringBuilder
            'Build the Create Table SQL Statement
            sbNew.AppendLine("CREATE TABLE " & sTablename & "(")
            sbNew.AppendLine("  [ResourceGroup] [text]  Not NULL Primary Key, ")
            sbNew.AppendLine("  [ResourceGroupDsc] [nvarchar]  Not NULL, ")
            sbNew.AppendLine("  [ResourceCategory] [text]  Not NULL, ")
            sbNew.AppendLine("  [VATCode] [text]  Not NULL, ")
            sbNew.AppendLine("  [LedgerCode] [text]  Not NULL, ")
            sbNew.AppendLine("  [ActivityRate] [text]  NULL, ")
            sbNew.AppendLine("  [AdditionalInformationForm] [text]  NULL, ")
            sbNew.AppendLine("  [Archive] [bit]  Not NULL, ")
            sbNew.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
            sbNew.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
            sbNew.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

            scSQL = LocalDatabase.ExecuteLocalSQL(sbNew.ToString)
            If Not scSQL.Success Then
                scReturn.Success = False
                scReturn.ErrorContext = scSQL.ErrorContext
                Return scReturn
            End If

            sbNew = New Text.StringBuilder
            ' Index names carry the table name because SQLite index names must be unique across
            ' the database. Without it, the Master table and the normal table would clash.
            sbNew.AppendLine("CREATE INDEX " & sTablename & "_VATCode On " & sTablename & " (VATCode)")
            scSQL = LocalDatabase.ExecuteLocalSQL(sbNew.ToString)
            If Not scSQL.Success Then
                scReturn.Success = False
                scReturn.ErrorContext = scSQL.ErrorContext
                Return scReturn
            End If

            sbNew = New Text.StringBuilder
            sbNew.AppendLine("CREATE INDEX " & sTablename & "_LedgerCode On " & sTablename & " (LedgerCode)")
            scSQL = LocalDatabase.ExecuteLocalSQL(sbNew.ToString)
            If Not scSQL.Success Then
                scReturn.Success = False
                scReturn.ErrorContext = scSQL.ErrorContext
                Return scReturn
            End If

            sbNew = New Text.StringBuilder
            sbNew.AppendLine("CREATE INDEX " & sTablename & "_ActivityRate On " & sTablename & " (ActivityRate)")
            scSQL = LocalDatabase.ExecuteLocalSQL(sbNew.ToString)
            If Not scSQL.Success Then
                scReturn.Success = False
                scReturn.ErrorContext = scSQL.ErrorContext
                Return scReturn
            End If

            sbNew = New Text.StringBuilder
            sbNew.AppendLine("CREATE INDEX " & sTablename & "_ResourceCategory On " & sTablename & " (ResourceCategory)")
            scSQL = LocalDatabase.ExecuteLocalSQL(sbNew.ToString)
            If Not scSQL.Success Then
                scReturn.Success = False
                scReturn.ErrorContext = scSQL.ErrorContext
                Return scReturn
            End If

            ' A version of -1 from the lookup leads to inserting a new tblSyncTables row. Any
            ' other value updates the existing row.
            If scResult.ReplyObject = -1 Then
                scSQL = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & sTablename & "',8)")
                If Not scSQL.Success Then
                    scReturn.Success = False
                    scReturn.ErrorContext = scSQL.ErrorContext
                    Return scReturn
                End If
            Else
                scSQL = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=8 where TableName = '" & sTablename & "'")
                If Not scSQL.Success Then
                    scReturn.Success = False
                    scReturn.ErrorContext = scSQL.ErrorContext
                    Return scReturn
                End If
            End If

            ' False tells callers the table was just built and holds no synced rows.
            scReturn.ReplyObject = False

        End If

        ' This is reached only when every step above succeeded, because each failure returns
        ' early.
        LocalDatabase.ValidatedObjectList.Add(sTablename)

        Return scReturn

    End Function

    ''' <summary>
    ''' Builds a lookup model from the current reader row. The audit and RecordDeleted columns are
    ''' not read.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKResourceGroupModel
        Dim olk As New LKResourceGroupModel
        ' Guid.Parse throws on text that is not a GUID. The lookup methods catch that and return
        ' it as an ErrorContext.
        olk.ResourceGroup = Guid.Parse(sdr("ResourceGroup"))
        olk.ResourceGroupDsc = sdr("ResourceGroupDsc")
        olk.ResourceCategory = Guid.Parse(sdr("ResourceCategory"))
        olk.VATCode = Guid.Parse(sdr("VATCode"))
        olk.LedgerCode = Guid.Parse(sdr("LedgerCode"))
        ' ActivityRate and AdditionalInformationForm are nullable columns, so they go through
        ' ReadSQLiteNullable instead of Guid.Parse.
        olk.ActivityRate = ReadSQLiteNullable(Of System.Guid)(sdr("ActivityRate"), "Guid")
        olk.AdditionalInformationForm = ReadSQLiteNullable(Of System.Guid)(sdr("AdditionalInformationForm"), "Guid")
        olk.Archive = sdr("Archive")
        Return olk
    End Function

    ''' <summary>
    ''' Returns an unfiltered select. Callers append their own " where ..." clause, so the text must
    ''' end without a clause of its own.
    ''' </summary>
    Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
        Dim sTablename As String = "tblResourceGroup"
        If UseMasterDatabase Then sTablename += "Master"
        Return ("Select * from " & sTablename & "")
    End Function

    ''' <summary>
    ''' Booleans and integers are formatted by String.Format. For example, IncludeArchive False,
    ''' Offset 0 and Take 50 give "IncludeArchive=False&amp;Offset=0&amp;Take=50".
    ''' </summary>
    Public Async Function GetResourceGroupListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ResourceGroupModel))
        Dim sURLSegment As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of ResourceGroupModel)("ResourceGroup/GetResourceGroupListAsync", sURLSegment, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Fetches a single record from the "ResourceGroup" path. The GUID is written in its default
    ''' hyphenated form.
    ''' </summary>
    Public Async Function GetResourceGroupAsync(ByVal ResourceGroup As Guid, ByVal ResourceGroupDependantsMask As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ResourceGroupModel))
        Dim sURLSegment As String = String.Format("ResourceGroup={0}&ResourceGroupDependantsMask={1}", ResourceGroup, ResourceGroupDependantsMask)
        Return Await GetAsync(Of ResourceGroupModel)("ResourceGroup", sURLSegment, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The by-VATCode, by-LedgerCode, by-ActivityRate and by-ResourceCategory methods differ only
    ''' in the query key and the method path.
    ''' </summary>
    Public Async Function GetResourceGroupByVATCodeAsync(ByVal VATCode As Guid, ByVal ResourceGroupDependantsMask As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ResourceGroupModel))
        Dim sURLSegment As String = String.Format("VATCode={0}&ResourceGroupDependantsMask={1}", VATCode, ResourceGroupDependantsMask)
        Return Await GetListAsync(Of ResourceGroupModel)("ResourceGroup/GetResourceGroupByVATCodeAsync", sURLSegment, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetResourceGroupByLedgerCodeAsync(ByVal LedgerCode As Guid, ByVal ResourceGroupDependantsMask As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ResourceGroupModel))
        Dim sURLSegment As String = String.Format("LedgerCode={0}&ResourceGroupDependantsMask={1}", LedgerCode, ResourceGroupDependantsMask)
        Return Await GetListAsync(Of ResourceGroupModel)("ResourceGroup/GetResourceGroupByLedgerCodeAsync", sURLSegment, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetResourceGroupByActivityRateAsync(ByVal ActivityRate As Guid, ByVal ResourceGroupDependantsMask As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ResourceGroupModel))
        Dim sURLSegment As String = String.Format("ActivityRate={0}&ResourceGroupDependantsMask={1}", ActivityRate, ResourceGroupDependantsMask)
        Return Await GetListAsync(Of ResourceGroupModel)("ResourceGroup/GetResourceGroupByActivityRateAsync", sURLSegment, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetResourceGroupByResourceCategoryAsync(ByVal ResourceCategory As Guid, ByVal ResourceGroupDependantsMask As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ResourceGroupModel))
        Dim sURLSegment As String = String.Format("ResourceCategory={0}&ResourceGroupDependantsMask={1}", ResourceCategory, ResourceGroupDependantsMask)
        Return Await GetListAsync(Of ResourceGroupModel)("ResourceGroup/GetResourceGroupByResourceCategoryAsync", sURLSegment, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' AcceptAllChanges runs only when the update succeeded, so a failed update leaves the model's
    ''' pending changes in place for a retry.
    ''' </summary>
    Public Async Function UpdateResourceGroupAsync(ByVal ResourceGroupModel As ResourceGroupModel, Optional ByVal UseMaster As Boolean = False) As Task(Of Xperios.Core.ServerReplyContext)
        Dim cmd As Xperios.Core.ServerReplyContext = Await UpdateAsync(Of ResourceGroupModel)("ResourceGroup", ResourceGroupModel, UseMaster).ConfigureAwait(False)
        If cmd.Success Then
            ResourceGroupModel.AcceptAllChanges()
        End If
        Return cmd
    End Function

    ''' <summary>
    ''' Validates or rebuilds the local table before asking for records changed since
    ''' LastSyncDateTime.
    ''' </summary>
    Public Async Function GetResourceGroupToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncResourceGroupModel))
        Dim scResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If scResult.Success Then
            ' The validation ReplyObject is passed through. False here means the local table has
            ' just been created empty.
            Return Await GetToSyncAsync(Of syncResourceGroupModel)("ResourceGroup", scResult.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            ' A validation failure is wrapped in the list reply type so the caller gets one return
            ' shape.
            Dim scReturn As New ServerLKModelListReplyContext(Of syncResourceGroupModel)
            scReturn.SetError(scResult.ErrorContext, "")
            Return scReturn
        End If

    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list so both entry points share one upsert path.
    ''' </summary>
    Public Async Function UpdateResourceGroupToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncResourceGroupModel As syncResourceGroupModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of Xperios.Core.ServerReplyContext)
        Return Await UpdateResourceGroupListToSyncAsync(RecordInSync, New List(Of syncResourceGroupModel) From {syncResourceGroupModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Upserts each model into the local table. The first failing row stops the loop, and the reply
    ''' carries that row's error and the command text.
    ''' </summary>
    Public Async Function UpdateResourceGroupListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncResourceGroupModels As List(Of syncResourceGroupModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of Xperios.Core.ServerReplyContext)
        Dim scReturn As New Xperios.Core.ServerReplyContext


        Dim scResult As Xperios.Core.ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If Not scResult.Success Then
            scReturn = scResult.ToServerReplyContext
            Return scReturn
        End If

        Dim sTableName As String = "tblResourceGroup"
        If UseMasterDatabase Then sTableName += "Master"

        ' The three commands are built once and reused for each item. Their parameters are cleared
        ' before every use.
        Dim SqliteCommandGet As New SqliteCommand("Select [ResourceGroup] from " & sTableName & " where ResourceGroup = @ResourceGroup", LocalDatabase.LocalDatabaseConnection)
        SqliteCommandGet.CommandType = CommandType.Text
        Dim SqliteCommandUpdate As New SqliteCommand("Update " & sTableName & " Set [ResourceGroup] = @ResourceGroup,[ResourceGroupDsc] = @ResourceGroupDsc,[ResourceCategory] = @ResourceCategory,[VATCode] = @VATCode,[LedgerCode] = @LedgerCode,[ActivityRate] = @ActivityRate,[AdditionalInformationForm] = @AdditionalInformationForm,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ResourceGroup]= @ResourceGroup", LocalDatabase.LocalDatabaseConnection)
        SqliteCommandUpdate.CommandType = CommandType.Text
        ' New rows always start with RecordDeleted 0. The update statement does not touch
        ' RecordDeleted, so a row soft-deleted earlier keeps its flag.
        Dim SqliteCommandInsert As New SqliteCommand("Insert into " & sTableName & "([ResourceGroup],[ResourceGroupDsc],[ResourceCategory],[VATCode],[LedgerCode],[ActivityRate],[AdditionalInformationForm],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ResourceGroup,@ResourceGroupDsc,@ResourceCategory,@VATCode,@LedgerCode,@ActivityRate,@AdditionalInformationForm,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)

        SqliteCommandInsert.CommandType = CommandType.Text

        ' A fresh reply is created here so that Success stays at its initial value unless a catch
        ' below clears it.
        scReturn = New Xperios.Core.ServerReplyContext

        Try
            For Each syncResourceGroupModel In syncResourceGroupModels

                Dim RecordExists As Boolean = False

                ' In a new database no row can exist yet, so the existence query is skipped and
                ' every item is inserted.
                If LocalDatabase.IsNewDatabase Then
                    RecordExists = False
                Else

                    SqliteCommandGet.Parameters.Clear()
                    SqliteCommandGet.Parameters.AddWithValue("@ResourceGroup", syncResourceGroupModel.ResourceGroup.ToString)

                    Try
                        Using SqliteReaderGet As SqliteDataReader = Await SqliteCommandGet.ExecuteReaderAsync()
                            ' ResourceGroup is the primary key, so at most one row matches. Any
                            ' row read marks the record as existing.
                            While SqliteReaderGet.Read()
                                RecordExists = True
                            End While
                        End Using
                    Catch ex As Exception
                        scReturn.Success = False
                        scReturn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        scReturn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SqliteCommandGet)
                        ' This Return still runs the Finally below, so all three commands are
                        ' disposed.
                        Return scReturn
                    End Try

                End If

                If RecordExists Then
                    SqliteCommandUpdate.Parameters.Clear()
                    Try
                        ' The key is also written in the SET list. It gets the same value, so the
                        ' row keeps its identity.
                        SqliteCommandUpdate.Parameters.AddWithValue("@ResourceGroup", syncResourceGroupModel.ResourceGroup.ToString)
                        SqliteCommandUpdate.Parameters.AddWithValue("@ResourceGroupDsc", syncResourceGroupModel.ResourceGroupDsc)
                        SqliteCommandUpdate.Parameters.AddWithValue("@ResourceCategory", syncResourceGroupModel.ResourceCategory.ToString)
                        SqliteCommandUpdate.Parameters.AddWithValue("@VATCode", syncResourceGroupModel.VATCode.ToString)
                        SqliteCommandUpdate.Parameters.AddWithValue("@LedgerCode", syncResourceGroupModel.LedgerCode.ToString)
                        ' SetSQLiteNullable turns an empty GUID into the value stored for NULL.
                        ' The plain GUIDs above are sent as their text form.
                        SqliteCommandUpdate.Parameters.AddWithValue("@ActivityRate", SetSQLiteNullable(syncResourceGroupModel.ActivityRate, "Guid"))
                        SqliteCommandUpdate.Parameters.AddWithValue("@AdditionalInformationForm", SetSQLiteNullable(syncResourceGroupModel.AdditionalInformationForm, "Guid"))
                        SqliteCommandUpdate.Parameters.AddWithValue("@Archive", syncResourceGroupModel.Archive)

                        ' RecordInSync True means the row matches the server, so ModifiedDateTime
                        ' is cleared and LastSyncDateTime is set to now. False marks a local
                        ' change: ModifiedDateTime is now and the model's own LastSyncDateTime is
                        ' kept.
                        If RecordInSync Then
                            SqliteCommandUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            ' Times are stored as text to the minute, with seconds dropped. Two
                            ' changes within the same minute therefore get equal stamps.
                            SqliteCommandUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            SqliteCommandUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            SqliteCommandUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncResourceGroupModel.LastSyncDateTime))
                        End If

                        Await SqliteCommandUpdate.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        scReturn.Success = False
                        scReturn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        scReturn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SqliteCommandUpdate)
                        Return scReturn
                    End Try
                Else

                    Try
                        ' Insert uses the same timestamp rules as the update branch.
                        SqliteCommandInsert.Parameters.Clear()
                        SqliteCommandInsert.Parameters.AddWithValue("@ResourceGroup", syncResourceGroupModel.ResourceGroup.ToString)
                        SqliteCommandInsert.Parameters.AddWithValue("@ResourceGroupDsc", syncResourceGroupModel.ResourceGroupDsc)
                        SqliteCommandInsert.Parameters.AddWithValue("@ResourceCategory", syncResourceGroupModel.ResourceCategory.ToString)
                        SqliteCommandInsert.Parameters.AddWithValue("@VATCode", syncResourceGroupModel.VATCode.ToString)
                        SqliteCommandInsert.Parameters.AddWithValue("@LedgerCode", syncResourceGroupModel.LedgerCode.ToString)
                        SqliteCommandInsert.Parameters.AddWithValue("@ActivityRate", SetSQLiteNullable(syncResourceGroupModel.ActivityRate, "Guid"))
                        SqliteCommandInsert.Parameters.AddWithValue("@AdditionalInformationForm", SetSQLiteNullable(syncResourceGroupModel.AdditionalInformationForm, "Guid"))
                        SqliteCommandInsert.Parameters.AddWithValue("@Archive", syncResourceGroupModel.Archive)
                        If RecordInSync Then
                            SqliteCommandInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            SqliteCommandInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            SqliteCommandInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            SqliteCommandInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncResourceGroupModel.LastSyncDateTime))
                        End If

                        Await SqliteCommandInsert.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        scReturn.Success = False
                        scReturn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        scReturn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SqliteCommandInsert)
                        ' Exit For ends the loop instead of returning. Items written before the
                        ' failure stay written, and the ones after it are not attempted.
                        Exit For
                    End Try

                End If

            Next
        Catch ex As Exception
            ' This catches failures outside the per-row handlers. The connection string is
            ' recorded to help trace which local database was in use.
            scReturn.Success = False
            scReturn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            scReturn.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Runs on every exit from the Try, including the early Returns, so the reused commands
            ' are released.
            SqliteCommandGet.Dispose()
            SqliteCommandUpdate.Dispose()
            SqliteCommandInsert.Dispose()
        End Try

        Return scReturn

    End Function

    ''' <summary>
    ''' Removes one record locally. With RecordInSync True the row is deleted outright. Otherwise it
    ''' is only flagged, so it stays until the deletion has been synced.
    ''' </summary>
    Public Async Function DeleteResourceGroupToSyncAsync(ByVal RecordInSync As Boolean, ByVal ResourceGroup As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of Xperios.Core.ServerReplyContext)
        Dim scResult As Xperios.Core.ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not scResult.Success Then Return scResult.ToServerReplyContext

        Dim sTableName As String = "tblResourceGroup"
        If UseMasterDatabase Then sTableName += "Master"

        Dim scReturn As New ServerReplyContext

        ' A hard delete is used when the server already knows about the deletion.
        If RecordInSync Then
            Using sqlcmdDelete As New SqliteCommand("Delete from " & sTableName & " where [ResourceGroup] = @ResourceGroup", LocalDatabase.LocalDatabaseConnection)
                sqlcmdDelete.CommandType = CommandType.Text
                Try
                    sqlcmdDelete.Parameters.AddWithValue("@ResourceGroup", ResourceGroup.ToString)
                    Await sqlcmdDelete.ExecuteNonQueryAsync
                Catch ex As Exception
                    scReturn.Success = False
                    scReturn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    scReturn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlcmdDelete)
                End Try
            End Using

        Else
            ' A soft delete sets RecordDeleted to 1. Every lookup filters on RecordDeleted = 0, so
            ' the row disappears from lookups while it is still kept.
            Using sqlcmdUpdate As New SqliteCommand("Update " & sTableName & " Set RecordDeleted = 1 where [ResourceGroup] = @ResourceGroup", LocalDatabase.LocalDatabaseConnection)
                sqlcmdUpdate.CommandType = CommandType.Text
                Try
                    sqlcmdUpdate.Parameters.AddWithValue("@ResourceGroup", ResourceGroup.ToString)
                    Await sqlcmdUpdate.ExecuteNonQueryAsync
                Catch ex As Exception
                    scReturn.Success = False
                    scReturn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    scReturn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlcmdUpdate)
                End Try
            End Using
        End If


        ' An ID that matches no row still returns the default reply, because affected-row counts
        ' are not checked.
        Return scReturn
    End Function

    ''' <summary>
    ''' Same as the single delete, but for many IDs in one statement built with an IN list.
    ''' </summary>
    Public Async Function DeleteResourceGroupListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncResourceGroupGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of Xperios.Core.ServerReplyContext)
        Dim scResult As Xperios.Core.ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not scResult.Success Then Return scResult.ToServerReplyContext

        Dim sTableName As String = "tblResourceGroup"
        If UseMasterDatabase Then sTableName += "Master"

        Dim sBuilder As String = ""

        ' Builds a quoted, comma-separated list. Two GUIDs a and b give "'a','b'". An empty list
        ' gives "In ()", which SQLite accepts and which matches no rows.
        For Each syncResourceGroupGuid In syncResourceGroupGuids
            If Not (sBuilder = "") Then
                sBuilder += ","
            End If
            sBuilder += "'" & syncResourceGroupGuid.ToString & "'"
        Next

        Dim scReturn As New ServerReplyContext

        If RecordInSync Then
            ' The GUIDs are embedded in the SQL text, not bound as parameters, so the statement
            ' text grows with the size of the list.
            Using sqlcmdDelete As New SqliteCommand("Delete from " & sTableName & " where [ResourceGroup] In (" & sBuilder & ")", LocalDatabase.LocalDatabaseConnection)
                sqlcmdDelete.CommandType = CommandType.Text
                Try
                    Await sqlcmdDelete.ExecuteNonQueryAsync
                Catch ex As Exception
                    scReturn.Success = False
                    scReturn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    scReturn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlcmdDelete)
                End Try
            End Using
        Else
            ' The bulk soft delete sets the flag on every listed row in one statement.
            Using sqlcmdUpdate As New SqliteCommand("Update " & sTableName & " Set RecordDeleted = 1 where [ResourceGroup] In (" & sBuilder & ")", LocalDatabase.LocalDatabaseConnection)
                sqlcmdUpdate.CommandType = CommandType.Text
                Try
                    Await sqlcmdUpdate.ExecuteNonQueryAsync
                Catch ex As Exception
                    scReturn.Success = False
                    scReturn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    scReturn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlcmdUpdate)
                End Try
            End Using
        End If

        Return scReturn
    End Function


    ''' <summary>
    ''' Returns all non-deleted rows, optionally narrowed by a raw SQL Predicate. The Predicate text
    ''' is inserted into the statement as written.
    ''' </summary>
    Public Async Function ResourceGroupLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKResourceGroupModel))
        Dim scReturn As New ServerLKModelListReplyContext(Of LKResourceGroupModel)
        Dim scResult As Xperios.Core.ServerObjectReplyContext(Of Boolean)
        Dim sTableName As String = "tblResourceGroup"
        If UseMasterDatabase Then sTableName += "Master"

        Dim sSQL As String
        Dim sSortOrder As String

        scResult = ValidateLocalTable(UseMasterDatabase)
        If scResult.Success Then

            sSQL = ""
            ' GetLookupListSortOrder can supply an ORDER BY clause. When it returns empty, rows
            ' are sorted by description, qualified with the table name.
            sSortOrder = GetLookupListSortOrder()

            If sSortOrder = "" Then
                sSortOrder = "order by " & sTableName & ".ResourceGroupDsc"
            End If
            sSQL = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                ' With no predicate on the normal table, the text becomes "Select * from
                ' tblResourceGroup where tblResourceGroup.RecordDeleted = 0 order by
                ' tblResourceGroup.ResourceGroupDsc".
                sSQL += " where " & sTableName & ".RecordDeleted = 0 " & sSortOrder
            Else
                ' The predicate is wrapped in parentheses so that an OR inside it cannot bypass
                ' the RecordDeleted filter. For example, "A=1 or B=2" becomes "(A=1 or B=2) and
                ' ...".
                sSQL += " where (" & Predicate & ") and " & sTableName & ".RecordDeleted = 0 " & sSortOrder
            End If

            Using cmdSelect As New SqliteCommand(sSQL, LocalDatabase.LocalDatabaseConnection)

                Try
                    cmdSelect.CommandType = CommandType.Text
                    ' The reader is disposed in the Finally even when ReadLookup throws midway.
                    ' The outer catch then reports the error, and any rows already added stay in
                    ' ModelList.
                    Dim rdr As SqliteDataReader = Await cmdSelect.ExecuteReaderAsync()
                    Try
                        While rdr.Read()
                            scReturn.ModelList.Add(ReadLookup(rdr))
                        End While
                    Finally
                        'Always close the reader
                        If rdr IsNot Nothing Then rdr.Dispose()
                    End Try

                    ' After successful validation, both the success path and the catch return from
                    ' inside this block.
                    Return scReturn
                Catch ex As Exception
                    scReturn.Success = False
                    scReturn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    scReturn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdSelect)
                    Return scReturn
                End Try

            End Using

        End If
        ' This is reached only when ValidateLocalTable failed, and its error is copied across.
        scReturn.Success = False
        scReturn.ErrorContext = scResult.ErrorContext

        Return scReturn

    End Function

    ''' <summary>
    ''' Reads one non-deleted record by ID. No match leaves Model as the new reply created it,
    ''' without an error.
    ''' </summary>
    Public Async Function ResourceGroupLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKResourceGroupModel))
        Dim scResult As Xperios.Core.ServerObjectReplyContext(Of Boolean)
        Dim sTableName As String

        scResult = ValidateLocalTable(UseMasterDatabase)
        If Not scResult.Success Then Return New ServerLKModelReplyContext(Of LKResourceGroupModel) With {.Success = False, .ErrorContext = scResult.ErrorContext}

        sTableName = "tblResourceGroup"
        If UseMasterDatabase Then sTableName += "Master"

        Dim scReturn As New ServerLKModelReplyContext(Of LKResourceGroupModel)

        ' The ID is formatted into the SQL as a quoted hyphenated GUID, which matches how the sync
        ' methods store ResourceGroup.
        Using cmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where ResourceGroup = '{0}' and " & sTableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)

            Try
                cmd.CommandType = CommandType.Text
                Dim rdr As SqliteDataReader = Await cmd.ExecuteReaderAsync()
                Try
                    ' The key is unique, so at most one row is read. If there were more, the last
                    ' one would win.
                    While rdr.Read()
                        scReturn.Model = ReadLookup(rdr)
                    End While
                Finally
                    'Always close the reader
                    If Not rdr Is Nothing Then rdr.Dispose()
                End Try
            Catch ex As Exception
                scReturn.Success = False
                scReturn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                scReturn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
            End Try

        End Using
        ' Errors from the query or from parsing are returned in the reply, not thrown.
        Return scReturn

    End Function

    ''' <summary>
    ''' Lists non-deleted records that have the given VATCode. It uses the VATCode index created
    ''' during validation.
    ''' </summary>
    Public Async Function ResourceGroupLookupByVATCodeAsync(ByVal VATCode As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKResourceGroupModel))
        Dim scReturn As New ServerModelListReplyContext(Of LKResourceGroupModel)
        Dim scResult As Xperios.Core.ServerObjectReplyContext(Of Boolean)
        Dim sTableName As String

        scResult = ValidateLocalTable(UseMasterDatabase)
        If Not scResult.Success Then
            scReturn.Success = False
            scReturn.ErrorContext = scResult.ErrorContext
            Return scReturn
        End If

        sTableName = "tblResourceGroup"
        If UseMasterDatabase Then sTableName += "Master"

        Dim sSQL As String
        Dim sSortOrder As String
        sSQL = ""
        ' When no sort order is supplied, the default is by description. Unlike the general
        ' lookup, the column name is not qualified with the table name.
        sSortOrder = GetLookupListSortOrder()
        If sSortOrder = "" Then
            sSortOrder = "order by ResourceGroupDsc"
        End If
        sSQL = LookupSQL(UseMasterDatabase)
        ' {0} stays in the text as a placeholder and is filled by String.Format when the command
        ' is created.
        sSQL += " where VATCode = '{0}' and " & sTableName & ".RecordDeleted=0 " & sSortOrder

        ' The GUID's default format fills the placeholder, giving for example "where VATCode =
        ' '<hyphenated guid>'", which matches the stored text.
        Using cmd As New SqliteCommand(String.Format(sSQL, VATCode), LocalDatabase.LocalDatabaseConnection)

            Try
                cmd.CommandType = CommandType.Text
                Dim rdr As SqliteDataReader = Await cmd.ExecuteReaderAsync()
                Try
                    While rdr.Read()
                        scReturn.ModelList.Add(ReadLookup(rdr))
                    End While
                Finally
                    'Always close the reader
                    If Not rdr Is Nothing Then rdr.Dispose()
                End Try
            Catch ex As Exception
                scReturn.Success = False
                scReturn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                scReturn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
            End Try

        End Using
        Return scReturn

    End Function

    ''' <summary>
    ''' Same query shape as the VATCode lookup, filtered on LedgerCode and served by its index.
    ''' </summary>
    Public Async Function ResourceGroupLookupByLedgerCodeAsync(ByVal LedgerCode As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKResourceGroupModel))
        Dim scReturn As New ServerModelListReplyContext(Of LKResourceGroupModel)
        Dim scResult As Xperios.Core.ServerObjectReplyContext(Of Boolean)
        Dim sTableName As String

        scResult = ValidateLocalTable(UseMasterDatabase)
        If Not scResult.Success Then
            scReturn.Success = False
            scReturn.ErrorContext = scResult.ErrorContext
            Return scReturn
        End If

        sTableName = "tblResourceGroup"
        If UseMasterDatabase Then sTableName += "Master"

        Dim sSQL As String
        Dim sSortOrder As String
        sSQL = ""
        sSortOrder = GetLookupListSortOrder()
        If sSortOrder = "" Then
            sSortOrder = "order by ResourceGroupDsc"
        End If
        sSQL = LookupSQL(UseMasterDatabase)
        ' The placeholder is filled with LedgerCode's hyphenated text, which matches how the sync
        ' upsert writes that column.
        sSQL += " where LedgerCode = '{0}' and " & sTableName & ".RecordDeleted=0 " & sSortOrder

        Using cmd As New SqliteCommand(String.Format(sSQL, LedgerCode), LocalDatabase.LocalDatabaseConnection)

            Try
                cmd.CommandType = CommandType.Text
                Dim rdr As SqliteDataReader = Await cmd.ExecuteReaderAsync()
                Try
                    While rdr.Read()
                        scReturn.ModelList.Add(ReadLookup(rdr))
                    End While
                Finally
                    'Always close the reader
                    If Not rdr Is Nothing Then rdr.Dispose()
                End Try
            Catch ex As Exception
                scReturn.Success = False
                scReturn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                scReturn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
            End Try

        End Using
        Return scReturn

    End Function

    ''' <summary>
    ''' Filters on ActivityRate. Rows whose ActivityRate is NULL never equal a GUID, so they are
    ''' never returned here.
    ''' </summary>
    Public Async Function ResourceGroupLookupByActivityRateAsync(ByVal ActivityRate As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKResourceGroupModel))
        Dim scReturn As New ServerModelListReplyContext(Of LKResourceGroupModel)
        Dim scResult As Xperios.Core.ServerObjectReplyContext(Of Boolean)
        Dim sTableName As String

        scResult = ValidateLocalTable(UseMasterDatabase)
        If Not scResult.Success Then
            scReturn.Success = False
            scReturn.ErrorContext = scResult.ErrorContext
            Return scReturn
        End If

        sTableName = "tblResourceGroup"
        If UseMasterDatabase Then sTableName += "Master"

        Dim sSQL As String
        Dim sSortOrder As String
        sSQL = ""
        sSortOrder = GetLookupListSortOrder()
        If sSortOrder = "" Then
            sSortOrder = "order by ResourceGroupDsc"
        End If
        sSQL = LookupSQL(UseMasterDatabase)
        ' The comparison is on text, so it matches only values written in the same GUID format.
        sSQL += " where ActivityRate = '{0}' and " & sTableName & ".RecordDeleted=0 " & sSortOrder

        Using cmd As New SqliteCommand(String.Format(sSQL, ActivityRate), LocalDatabase.LocalDatabaseConnection)

            Try
                cmd.CommandType = CommandType.Text
                Dim rdr As SqliteDataReader = Await cmd.ExecuteReaderAsync()
                Try
                    While rdr.Read()
                        scReturn.ModelList.Add(ReadLookup(rdr))
                    End While
                Finally
                    'Always close the reader
                    If Not rdr Is Nothing Then rdr.Dispose()
                End Try
            Catch ex As Exception
                scReturn.Success = False
                scReturn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                scReturn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
            End Try

        End Using
        Return scReturn

    End Function

    ''' <summary>
    ''' Same query shape again, filtered on ResourceCategory and using its index.
    ''' </summary>
    Public Async Function ResourceGroupLookupByResourceCategoryAsync(ByVal ResourceCategory As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKResourceGroupModel))
        Dim scReturn As New ServerModelListReplyContext(Of LKResourceGroupModel)
        Dim scResult As Xperios.Core.ServerObjectReplyContext(Of Boolean)
        Dim sTableName As String

        scResult = ValidateLocalTable(UseMasterDatabase)
        If Not scResult.Success Then
            scReturn.Success = False
            scReturn.ErrorContext = scResult.ErrorContext
            Return scReturn
        End If

        sTableName = "tblResourceGroup"
        If UseMasterDatabase Then sTableName += "Master"

        Dim sSQL As String
        Dim sSortOrder As String
        sSQL = ""
        sSortOrder = GetLookupListSortOrder()
        If sSortOrder = "" Then
            sSortOrder = "order by ResourceGroupDsc"
        End If
        sSQL = LookupSQL(UseMasterDatabase)
        ' The placeholder receives ResourceCategory's hyphenated text. Rows flagged RecordDeleted
        ' are excluded as in the other lookups.
        sSQL += " where ResourceCategory = '{0}' and " & sTableName & ".RecordDeleted=0 " & sSortOrder

        Using cmd As New SqliteCommand(String.Format(sSQL, ResourceCategory), LocalDatabase.LocalDatabaseConnection)

            Try
                cmd.CommandType = CommandType.Text
                Dim rdr As SqliteDataReader = Await cmd.ExecuteReaderAsync()
                Try
                    While rdr.Read()
                        scReturn.ModelList.Add(ReadLookup(rdr))
                    End While
                Finally
                    'Always close the reader
                    If Not rdr Is Nothing Then rdr.Dispose()
                End Try
            Catch ex As Exception
                scReturn.Success = False
                scReturn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                scReturn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
            End Try

        End Using
        ' Any failure is reported through Success and ErrorContext. Rows read before the failure
        ' stay in ModelList.
        Return scReturn

    End Function

End Class
