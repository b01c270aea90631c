' Keeps a local SQLite table of per-language title, description and price text for prospectus
' items, and passes list, get and update calls for the same records to a server through the base
' proxy's helpers. Each local method first calls ValidateLocalTable, which creates or rebuilds the
' table, records its schema version in tblSyncTables and caches the table name so later calls skip
' the checks. Its False reply means the table was just rebuilt, and the sync reader passes that
' flag on. Sync writers insert or update rows by key and stamp the timestamps, deletes either
' remove rows or set RecordDeleted, and lookups read back rows with RecordDeleted = 0 through
' ReadLookup. Every local method can target either tblProspectusItemLanguage or
' tblProspectusItemLanguageMaster, chosen by the UseMasterDatabase flag.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Models

''' <summary>
''' Relies on the base class for APIKey, LocalDatabase, GetLookupListSortOrder and the remote
''' helpers GetListAsync, GetAsync, UpdateAsync, UpdateListAsync and GetToSyncAsync.
''' </summary>
Public Class ProspectusItemLanguageProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        ' Leaves all setup to the base constructor, so APIKey stays at whatever the base gives it.
        MyBase.New()
    End Sub

    Public Sub New(APIKey As String)
        ' With no explicit MyBase.New call, the language first runs the base parameterless
        ' constructor and then sets the key.
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Shadows hides the base method, so a call made through a base-typed reference runs the base
    ''' version instead. On success ReplyObject is True when the table was already valid, and False
    ''' when this call has just created or rebuilt it.
    ''' </summary>
    Public Shadows Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As Xperios.Core.ServerObjectReplyContext(Of Boolean)
        Dim RetVal As New Xperios.Core.ServerObjectReplyContext(Of Boolean)
        ' Stays True unless the table is built below, so a cached or already current table reports
        ' that nothing was rebuilt.
        RetVal.ReplyObject = True

        Dim TableName As String = "tblProspectusItemLanguage"
        ' The Master flag only appends a suffix, so both tables share the same schema, indexes and
        ' version handling.
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If

        ' ValidatedObjectList makes the version and existence checks run once per table name for
        ' as long as that list lives. Later calls go straight to the final Return with True.
        If LocalDatabase.ValidatedObjectList.Contains(TableName) = False Then
            ' The schema version this code builds. The literal 1 written to tblSyncTables further
            ' down must be kept equal to it, or every validation would rebuild the table.
            Dim lastRecordVersionNo = 1
            Dim versionno = LocalDatabase.GetLocalObjectVersionNo(TableName)
            If versionno.Success = False Then
                ' Converts the failed version lookup into a Boolean reply with False, keeping its
                ' error details.
                RetVal = versionno.asServerObjectReplyContext(False)
                Return RetVal
            End If
            Dim tableExists = LocalDatabase.TableExists(TableName)
            If tableExists.Success = False Then
                Return tableExists
            End If

            ' Rebuilds when the stored version differs from 1 or the table is missing. For
            ' example, a stored version of 0 with the table present drops it and recreates it, and
            ' a version of -1 with no table just creates it.
            If versionno.ReplyObject <> lastRecordVersionNo OrElse tableExists.ReplyObject = False Then
                If tableExists.ReplyObject = True Then
                    ' Dropping discards every local row. The caller then gets False, which tells
                    ' the sync path to reload from scratch.
                    Dim dropContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
                    If dropContext.Success = False Then
                        RetVal.Success = False
                        RetVal.ErrorContext = dropContext.ErrorContext
                        Return RetVal
                    End If
                End If

                Dim CreateQuery As New Text.StringBuilder
                ' Key and foreign-key columns are text holding Guid.ToString output. This matches
                ' the writers, which bind .ToString values, and ReadLookup, which parses them back
                ' with Guid.Parse.
                CreateQuery.AppendLine("CREATE TABLE " & TableName & "(")

                CreateQuery.AppendLine("  [ProspectusItemLanguage] [text]  Not NULL Primary Key, ")
                CreateQuery.AppendLine("  [ProspectusItem] [text]  Not NULL, ")
                CreateQuery.AppendLine("  [Language] [text]  Not NULL, ")
                CreateQuery.AppendLine("  [Title] [nvarchar]  Not NULL, ")
                CreateQuery.AppendLine("  [DescriptionDetail] [nvarchar]  Not NULL, ")
                CreateQuery.AppendLine("  [PriceDetail] [nvarchar]  Not NULL, ")
                ' Sync inserts write 0 here, and soft deletes set it to 1. Every lookup filters on
                ' RecordDeleted = 0.
                CreateQuery.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                ' A null ModifiedDateTime marks a row written while in sync. Local edits stamp it
                ' with the current time.
                CreateQuery.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                CreateQuery.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim createContext = LocalDatabase.ExecuteLocalSQL(CreateQuery.ToString)
                If createContext.Success = False Then
                    RetVal.Success = False
                    RetVal.ErrorContext = createContext.ErrorContext
                    Return RetVal
                End If

                CreateQuery = New Text.StringBuilder
                ' These two indexes back the lookups and predicates that filter by ProspectusItem
                ' or Language.
                CreateQuery.AppendLine("CREATE INDEX " & TableName & "_ProspectusItem On " & TableName & " (ProspectusItem)")
                createContext = LocalDatabase.ExecuteLocalSQL(CreateQuery.ToString)
                If createContext.Success = False Then
                    RetVal.Success = False
                    RetVal.ErrorContext = createContext.ErrorContext
                    Return RetVal
                End If

                CreateQuery = New Text.StringBuilder
                CreateQuery.AppendLine("CREATE INDEX " & TableName & "_Language On " & TableName & " (Language)")
                createContext = LocalDatabase.ExecuteLocalSQL(CreateQuery.ToString)
                If createContext.Success = False Then
                    RetVal.Success = False
                    RetVal.ErrorContext = createContext.ErrorContext
                    Return RetVal
                End If

                ' A version of -1 is handled as "tblSyncTables has no row for this table", so one
                ' is inserted. Any other value updates the existing row to 1.
                If versionno.ReplyObject = -1 Then
                    createContext = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "',1)")
                    If createContext.Success = False Then
                        RetVal.Success = False
                        RetVal.ErrorContext = createContext.ErrorContext
                        Return RetVal
                    End If
                Else
                    createContext = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & TableName & "'")
                    If createContext.Success = False Then
                        RetVal.Success = False
                        RetVal.ErrorContext = createContext.ErrorContext
                        Return RetVal
                    End If
                End If

                ' Reports that the table has just been built empty, even though every step
                ' succeeded.
                RetVal.ReplyObject = False
            End If
            ' The name is cached only on paths that reached here, so any failed step above is
            ' retried on the next call.
            LocalDatabase.ValidatedObjectList.Add(TableName & "")
        End If
        Return RetVal
    End Function

    ''' <summary>
    ''' Maps the current reader row to a lookup model. Guid.Parse throws on text that is not a GUID,
    ''' and every lookup caller turns that into a failed reply through its Catch. The text columns
    ''' are NOT NULL, so no DBNull reaches the string properties.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As Models.LKProspectusItemLanguageModel
        Dim RetVal As New LKProspectusItemLanguageModel With {
             .ProspectusItemLanguage = Guid.Parse(sdr("ProspectusItemLanguage")),
             .ProspectusItem = Guid.Parse(sdr("ProspectusItem")),
             .Language = Guid.Parse(sdr("Language")),
             .Title = sdr("Title"),
             .DescriptionDetail = sdr("DescriptionDetail"),
             .PriceDetail = sdr("PriceDetail")
        }

        Return RetVal
    End Function

    ''' <summary>
    ''' Selects every column without a filter. Callers append their own where clause and refer to
    ''' columns through the same table name.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim TableName As String = "tblProspectusItemLanguage"
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If
        Return "Select * from " & TableName & ""
    End Function

    Public Async Function GetProspectusItemLanguageListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of Xperios.Core.ServerModelListReplyContext(Of ProspectusItemLanguageModel))
        ' Arguments go into a query string, and the base helper pairs it with the controller path.
        ' Offset and Take page the result, for example Offset=20 and Take=10 asks for the third
        ' page of ten.
        Dim EndPoint As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await Me.GetListAsync(Of ProspectusItemLanguageModel)("ProspectusItemLanguage/GetProspectusItemLanguageListAsync", EndPoint, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetProspectusItemLanguageAsync(ProspectusItemLanguage As Guid, Optional UseMaster As Boolean = False) As Task(Of Xperios.Core.ServerModelReplyContext(Of ProspectusItemLanguageModel))
        ' A single record is fetched by key under the bare "ProspectusItemLanguage" path, unlike
        ' the list calls, which name an action.
        Dim EndPoint As String = $"ProspectusItemLanguage={ProspectusItemLanguage}"
        Return Await Me.GetAsync(Of ProspectusItemLanguageModel)("ProspectusItemLanguage", EndPoint, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetProspectusItemLanguageByProspectusItemAsync(ProspectusItem As Guid, Optional UseMaster As Boolean = False) As Task(Of Xperios.Core.ServerModelListReplyContext(Of ProspectusItemLanguageModel))
        ' Asks the server for every language row belonging to one prospectus item.
        Dim EndPoint As String = $"ProspectusItem={ProspectusItem}"
        Return Await Me.GetListAsync(Of ProspectusItemLanguageModel)("ProspectusItemLanguage/GetProspectusItemLanguageByProspectusItemAsync", EndPoint, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetProspectusItemLanguageByLanguageAsync(Language As Guid, Optional UseMaster As Boolean = False) As Task(Of Xperios.Core.ServerModelListReplyContext(Of ProspectusItemLanguageModel))
        ' Asks the server for every row written in one language.
        Dim EndPoint As String = $"Language={Language}"
        Return Await Me.GetListAsync(Of ProspectusItemLanguageModel)("ProspectusItemLanguage/GetProspectusItemLanguageByLanguageAsync", EndPoint, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function UpdateProspectusItemLanguageAsync(ProspectusItemLanguageModel As ProspectusItemLanguageModel, Optional UseMaster As Boolean = False) As Task(Of Xperios.Core.ServerReplyContext)

        ' The whole model goes to the server, which decides whether to insert, update or delete
        ' it.
        Dim retVal As Xperios.Core.ServerReplyContext = Await Me.UpdateAsync("ProspectusItemLanguage", ProspectusItemLanguageModel, UseMaster).ConfigureAwait(False)
        ' Change tracking is cleared only after the server accepts the model, so a failed call
        ' leaves it flagged as changed and a later retry sends it again.
        If retVal.Success = True Then
            ProspectusItemLanguageModel.AcceptAllChanges()
        End If
        Return retVal
    End Function

    Public Async Function UpdateProspectusItemLanguageListAsync(ProspectusItemLanguageModels As List(Of ProspectusItemLanguageModel), Optional UseMaster As Boolean = False) As Task(Of Xperios.Core.ServerReplyContext)
        ' Only added, modified or deleted models are sent. For example, 5 models with 2 edited and
        ' 1 deleted send 3.
        Dim UpdateList = ProspectusItemLanguageModels.Where(Function(m) m.IsAddedOrModified = True Or m.IsDeleted = True).ToList
        ' With nothing to send, no server call is made and a new default reply is returned.
        If UpdateList.Count > 0 Then
            Dim retVal As Xperios.Core.ServerReplyContext = Await Me.UpdateListAsync("ProspectusItemLanguage", UpdateList, UseMaster).ConfigureAwait(False)
            ' All sent models are accepted together, and only when the whole list call succeeded.
            If retVal.Success = True Then
                For Each pi In UpdateList
                    pi.AcceptAllChanges()
                Next
            End If
            Return retVal
        Else
            Return New Xperios.Core.ServerReplyContext
        End If
    End Function

#Region "Sync"

    Public Async Function GetProspectusItemLanguageToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of Models.ServerLKModelListReplyContext(Of Models.syncProspectusItemLanguageModel))
        ' The table is validated first, so a missing or outdated table is rebuilt before any sync
        ' rows are requested.
        Dim validateContext = Me.ValidateLocalTable(UseMasterDatabase)
        If validateContext.Success = True Then
            ' Passes ReplyObject on, so the base helper knows whether the table has just been
            ' rebuilt empty.
            Return Await Me.GetToSyncAsync(Of Models.syncProspectusItemLanguageModel)("ProspectusItemLanguage", validateContext.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim RetVal As New Models.ServerLKModelListReplyContext(Of Models.syncProspectusItemLanguageModel)
            ' The validation error is copied into the list reply type this method returns.
            RetVal.SetError(validateContext.ErrorContext)
            Return RetVal
        End If
    End Function

    Public Async Function UpdateProspectusItemLanguageToSyncAsync(RecordInSync As Boolean, syncProspectusItemLanguageModel As syncProspectusItemLanguageModel, Optional UseMasterDatabase As Boolean = False) As Task(Of Xperios.Core.ServerReplyContext)

        Dim syncProspectusItemLanguageModels As New List(Of syncProspectusItemLanguageModel)
        ' Wraps the single model in a one-item list, so single and bulk writes share one code path
        ' and one set of rules.
        syncProspectusItemLanguageModels.Add(syncProspectusItemLanguageModel)
        Return Await UpdateProspectusItemLanguageListToSyncAsync(RecordInSync, syncProspectusItemLanguageModels, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Inserts or updates each model by key in the local table. Each model is checked, then written
    ''' with the update or insert command. RecordInSync decides how the two timestamps are set.
    ''' </summary>
    Public Async Function UpdateProspectusItemLanguageListToSyncAsync(RecordInSync As Boolean, syncProspectusItemLanguageModels As List(Of syncProspectusItemLanguageModel), Optional UseMasterDatabase As Boolean = False) As Task(Of Xperios.Core.ServerReplyContext)

        Dim RetVal As Xperios.Core.ServerReplyContext

        'need to validate the Local Table
        Dim validateContext = Me.ValidateLocalTable(UseMasterDatabase)
        If validateContext.Success = False Then
            Return validateContext.ToServerReplyContext
        End If

        Dim TableName As String = "tblProspectusItemLanguage"
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If

        ' The three commands are built once and reused for every model, with their parameters
        ' cleared before each use.
        Dim updateRowCheckSql As New SqliteCommand("Select [ProspectusItemLanguage] from " & TableName & " where ProspectusItemLanguage = @ProspectusItemLanguage", LocalDatabase.LocalDatabaseConnection)
        updateRowCheckSql.CommandType = Data.CommandType.Text

        ' Setting the key to its own value is harmless. The Where clause on the same parameter
        ' picks the row to update. RecordDeleted is not touched, so a soft-deleted row stays
        ' deleted.
        Dim updateRowSql As New SqliteCommand("Update " & TableName & " Set [ProspectusItemLanguage] = @ProspectusItemLanguage,[ProspectusItem] = @ProspectusItem,[Language] = @Language,[Title] = @Title,[DescriptionDetail] = @DescriptionDetail,[PriceDetail] = @PriceDetail,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ProspectusItemLanguage]= @ProspectusItemLanguage", LocalDatabase.LocalDatabaseConnection)
        updateRowSql.CommandType = Data.CommandType.Text

        ' Inserted rows always start live, with RecordDeleted set to 0.
        Dim saveSQL As New SqliteCommand("Insert into " & TableName & "([ProspectusItemLanguage],[ProspectusItem],[Language],[Title],[DescriptionDetail],[PriceDetail],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ProspectusItemLanguage,@ProspectusItem,@Language,@Title,@DescriptionDetail,@PriceDetail,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        saveSQL.CommandType = Data.CommandType.Text

        RetVal = New Xperios.Core.ServerReplyContext
        Try

            For Each ProspectusItemLanguageModel In syncProspectusItemLanguageModels

                Dim RecordExists As Boolean = False
                ' On a new database the existence query is skipped, and every model goes down the
                ' insert path.
                If LocalDatabase.IsNewDatabase = True Then
                    RecordExists = False
                Else
                    updateRowCheckSql.Parameters.Clear()
                    updateRowCheckSql.Parameters.AddWithValue("@ProspectusItemLanguage", ProspectusItemLanguageModel.ProspectusItemLanguage.ToString)
                    Dim DT As SqliteDataReader
                    Try
                        DT = Await updateRowCheckSql.ExecuteReaderAsync
                        ' Any returned row marks the key as present. The key is the primary key,
                        ' so at most one row matches.
                        While DT.Read
                            RecordExists = True
                        End While
                        DT.Close()
                    Catch ex As Exception
                        RetVal.Success = False
                        ' A failed existence check ends the whole call. The outer Finally still
                        ' disposes all three commands, and earlier models stay written because no
                        ' transaction is used.
                        RetVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        RetVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateRowCheckSql)
                        Return RetVal
                    End Try
                End If

                If RecordExists = True Then
                    updateRowSql.Parameters.Clear()

                    Try
                        updateRowSql.Parameters.AddWithValue("@ProspectusItemLanguage", ProspectusItemLanguageModel.ProspectusItemLanguage.ToString) 'Note:  VB Null is DbNull.Value, VBNullstring is an empty string
                        updateRowSql.Parameters.AddWithValue("@ProspectusItem", ProspectusItemLanguageModel.ProspectusItem.ToString) 'Note:  VB Null is DbNull.Value, VBNullstring is an empty string
                        updateRowSql.Parameters.AddWithValue("@Language", ProspectusItemLanguageModel.Language.ToString) 'Note:  VB Null is DbNull.Value, VBNullstring is an empty string
                        updateRowSql.Parameters.AddWithValue("@Title", ProspectusItemLanguageModel.Title) 'Note:  VB Null is DbNull.Value, VBNullstring is an empty string
                        updateRowSql.Parameters.AddWithValue("@DescriptionDetail", ProspectusItemLanguageModel.DescriptionDetail) 'Note:  VB Null is DbNull.Value, VBNullstring is an empty string
                        updateRowSql.Parameters.AddWithValue("@PriceDetail", ProspectusItemLanguageModel.PriceDetail) 'Note:  VB Null is DbNull.Value, VBNullstring is an empty string
                        ' In sync means the row matches the server: ModifiedDateTime is cleared
                        ' and LastSyncDateTime is set to now. Otherwise the row counts as a local
                        ' edit: ModifiedDateTime is now and the model's own LastSyncDateTime is
                        ' kept. Both use local time at minute precision, so 14:05:59 is stored as
                        ' 14:05.
                        If RecordInSync = True Then
                            updateRowSql.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            updateRowSql.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            updateRowSql.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            updateRowSql.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", ProspectusItemLanguageModel.LastSyncDateTime))
                        End If
                        Await updateRowSql.ExecuteNonQueryAsync

                    Catch ex As Exception
                        RetVal.Success = False
                        RetVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        RetVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateRowSql)
                        ' A failed update returns at once with the command text attached. Models
                        ' written earlier in the loop are not rolled back.
                        Return RetVal
                    End Try

                Else

                    saveSQL.Parameters.Clear()
                    Try
                        saveSQL.Parameters.AddWithValue("@ProspectusItemLanguage", ProspectusItemLanguageModel.ProspectusItemLanguage.ToString) 'Note:  VB Null is DbNull.Value, VBNullstring is an empty string
                        saveSQL.Parameters.AddWithValue("@ProspectusItem", ProspectusItemLanguageModel.ProspectusItem.ToString) 'Note:  VB Null is DbNull.Value, VBNullstring is an empty string
                        saveSQL.Parameters.AddWithValue("@Language", ProspectusItemLanguageModel.Language.ToString) 'Note:  VB Null is DbNull.Value, VBNullstring is an empty string
                        saveSQL.Parameters.AddWithValue("@Title", ProspectusItemLanguageModel.Title) 'Note:  VB Null is DbNull.Value, VBNullstring is an empty string
                        saveSQL.Parameters.AddWithValue("@DescriptionDetail", ProspectusItemLanguageModel.DescriptionDetail) 'Note:  VB Null is DbNull.Value, VBNullstring is an empty string
                        saveSQL.Parameters.AddWithValue("@PriceDetail", ProspectusItemLanguageModel.PriceDetail) 'Note:  VB Null is DbNull.Value, VBNullstring is an empty string
                        ' Same timestamp rule as the update branch, so a row gets the same stamps
                        ' whether or not it already existed.
                        If RecordInSync = True Then
                            saveSQL.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            saveSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            saveSQL.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            saveSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", ProspectusItemLanguageModel.LastSyncDateTime))
                        End If
                        Await saveSQL.ExecuteNonQueryAsync
                    Catch ex As Exception
                        RetVal.Success = False
                        RetVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        RetVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(saveSQL)
                        ' A failed insert leaves the loop with the error set. The method then
                        ' falls through to the final Return after the Finally has run, and any
                        ' models already written remain.
                        Exit For
                    End Try
                End If

            Next

        Catch ex As Exception
            RetVal.Success = False
            RetVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            ' Errors outside the per-command handlers carry the connection string instead of a
            ' command description.
            RetVal.ErrorContext.AdditionalInformation = $"Connection String : {LocalDatabase.LocalDatabaseConnection.ConnectionString}"
        Finally
            ' Runs on every exit path, including the early Returns inside the loop.
            updateRowCheckSql.Dispose()
            updateRowSql.Dispose()
            saveSQL.Dispose()
        End Try

        Return RetVal

    End Function

    ''' <summary>
    ''' Removes one row by key. An in-sync delete removes the row physically, and a local delete
    ''' only sets RecordDeleted so the row is hidden from lookups. An unknown key affects no rows
    ''' and still returns the default reply.
    ''' </summary>
    Public Async Function DeleteProspectusItemLanguageToSyncAsync(RecordInSync As Boolean, ProspectusItemLanguage As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of Xperios.Core.ServerReplyContext)

        'need to validate the Local Table
        Dim validateContext = Me.ValidateLocalTable(UseMasterDatabase)
        If validateContext.Success = False Then
            Return validateContext.ToServerReplyContext
        End If

        Dim TableName As String = "tblProspectusItemLanguage"
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If

        Dim retVal = New Xperios.Core.ServerReplyContext

        If RecordInSync = True Then
            Using deleteSql As New SqliteCommand("Delete from " & TableName & " where [ProspectusItemLanguage] = @ProspectusItemLanguage", LocalDatabase.LocalDatabaseConnection)
                deleteSql.CommandType = Data.CommandType.Text
                Try
                    ' The key is bound as its text form to match the text primary key column.
                    deleteSql.Parameters.AddWithValue("@ProspectusItemLanguage", ProspectusItemLanguage.ToString)
                    Await deleteSql.ExecuteNonQueryAsync

                Catch ex As Exception
                    retVal.Success = False
                    retVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    retVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteSql)
                End Try
            End Using
        Else
            ' The soft-deleted row keeps all its other values. ModifiedDateTime is left unchanged
            ' here.
            Using deleteSql As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ProspectusItemLanguage] = @ProspectusItemLanguage", LocalDatabase.LocalDatabaseConnection)
                deleteSql.CommandType = Data.CommandType.Text
                Try
                    deleteSql.Parameters.AddWithValue("@ProspectusItemLanguage", ProspectusItemLanguage.ToString)
                    Await deleteSql.ExecuteNonQueryAsync
                Catch ex As Exception
                    retVal.Success = False
                    retVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    retVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteSql)
                End Try
            End Using
        End If

        Return retVal

    End Function

    ''' <summary>
    ''' Deletes or soft-deletes many rows in one statement, with the same in-sync rule as the
    ''' single-row version.
    ''' </summary>
    Public Async Function DeleteProspectusItemLanguageListToSyncAsync(RecordInSync As Boolean, syncProspectusItemLanguageGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of Xperios.Core.ServerReplyContext)

        'need to validate the Local Table
        Dim validateContext = Me.ValidateLocalTable(UseMasterDatabase)
        If validateContext.Success = False Then
            Return validateContext.ToServerReplyContext
        End If

        Dim TableName As String = "tblProspectusItemLanguage"
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If

        ' Builds a comma-separated list of quoted keys for the IN clause. For example, two GUIDs
        ' give 'a1…','b2…', using the default hyphenated form that matches the stored text.
        Dim stbGuidList As String = ""
        For Each syncGuid In syncProspectusItemLanguageGuids
            If stbGuidList <> "" Then
                stbGuidList &= ","
            End If
            stbGuidList &= "'" & syncGuid.ToString & "'"
        Next

        Dim deleteSql As SqliteCommand
        Dim retVal = New Xperios.Core.ServerReplyContext
        If RecordInSync = True Then
            ' All keys go into one statement, so either every listed row is affected or, on error,
            ' none of them is.
            deleteSql = New SqliteCommand("Delete from " & TableName & " where [ProspectusItemLanguage] In (" & stbGuidList & ")", LocalDatabase.LocalDatabaseConnection)
            Try
                deleteSql.CommandType = Data.CommandType.Text
                Await deleteSql.ExecuteNonQueryAsync

            Catch ex As Exception
                retVal.Success = False
                retVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                retVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteSql)
            Finally
                ' Disposes the command whatever the outcome, and the Nothing test covers the case
                ' where none was assigned.
                If deleteSql IsNot Nothing Then
                    deleteSql.Dispose()
                    deleteSql = Nothing
                End If
            End Try
        Else
            deleteSql = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ProspectusItemLanguage] In (" & stbGuidList & ")", LocalDatabase.LocalDatabaseConnection)
            Try
                deleteSql.CommandType = Data.CommandType.Text
                Await deleteSql.ExecuteNonQueryAsync
            Catch ex As Exception
                retVal.Success = False
                retVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                retVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteSql)
            Finally
                If deleteSql IsNot Nothing Then
                    deleteSql.Dispose()
                    deleteSql = Nothing
                End If
            End Try
        End If

        Return retVal
    End Function

#End Region

    ''' <summary>
    ''' Returns every live row, optionally narrowed by a raw SQL predicate written against the
    ''' table's columns. The predicate is placed in parentheses, so an OR inside it cannot bypass
    ''' the RecordDeleted filter.
    ''' </summary>
    Public Async Function ProspectusItemLanguageLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of Models.ServerLKModelListReplyContext(Of Models.LKProspectusItemLanguageModel))
        Dim RetVal As New Models.ServerLKModelListReplyContext(Of Models.LKProspectusItemLanguageModel)
        ' Validation runs before the query is built, but its result is only checked further down.
        Dim validateContext = Me.ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblProspectusItemLanguage"
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If

        If validateContext.Success = True Then
            Dim Pred As String = ""
            ' Uses the base sort order when one is set. An empty one falls back to ProspectusItem,
            ' qualified with the table name.
            Dim OrderBy As String = Me.GetLookupListSortOrder
            If OrderBy = "" Then
                OrderBy = "order by " & TableName & ".ProspectusItem"
            End If

            Pred = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                Pred &= " where " & TableName & ".RecordDeleted = 0 " & OrderBy
            Else
                ' For example, a predicate of Title like 'A%' gives: Select * from
                ' tblProspectusItemLanguage where (Title like 'A%') and
                ' tblProspectusItemLanguage.RecordDeleted = 0 order by
                ' tblProspectusItemLanguage.ProspectusItem.
                Pred &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & OrderBy
            End If

            Using getSQL As New SqliteCommand(Pred, LocalDatabase.LocalDatabaseConnection)
                Try
                    getSQL.CommandType = System.Data.CommandType.Text
                    Using DT As SqliteDataReader = Await getSQL.ExecuteReaderAsync
                        While DT.Read
                            ' Each row goes through ReadLookup, so a row whose key text is not a
                            ' GUID fails the whole lookup in the Catch below.
                            RetVal.ModelList.Add(ReadLookup(DT))
                        End While
                    End Using
                    ' Returning inside the Using blocks still disposes both the reader and the
                    ' command.
                    Return RetVal
                Catch ex As Exception
                    RetVal.Success = False
                    RetVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    RetVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(getSQL)
                    Return RetVal
                End Try
            End Using
        Else
            RetVal.Success = False
            RetVal.ErrorContext = validateContext.ErrorContext
            Return RetVal
        End If

    End Function

    ''' <summary>
    ''' Reads one live row by key. If no row matches, or the row is soft-deleted, Model stays unset
    ''' while the reply keeps its default success state.
    ''' </summary>
    Public Async Function ProspectusItemLanguageLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of Models.ServerLKModelReplyContext(Of Models.LKProspectusItemLanguageModel))

        Dim validateContext = Me.ValidateLocalTable(UseMasterDatabase)
        If validateContext.Success = False Then
            Return New Models.ServerLKModelReplyContext(Of Models.LKProspectusItemLanguageModel) With {.Success = False, .ErrorContext = validateContext.ErrorContext}
        End If

        Dim TableName As String = "tblProspectusItemLanguage"
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If

        Dim RetVal As New Models.ServerLKModelReplyContext(Of Models.LKProspectusItemLanguageModel)
        ' The key is formatted into the SQL text in hyphenated GUID form, which matches the stored
        ' text. The RecordDeleted filter hides soft-deleted rows.
        Using getSQL As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where ProspectusItemLanguage = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                getSQL.CommandType = Data.CommandType.Text
                Using DT As SqliteDataReader = Await getSQL.ExecuteReaderAsync
                    While DT.Read
                        ' The loop keeps the last row read. Because the key is unique, that is the
                        ' only row.
                        RetVal.Model = ReadLookup(DT)
                    End While
                End Using
                Return RetVal
            Catch ex As Exception
                RetVal.Success = False
                RetVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                RetVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(getSQL)
                Return RetVal
            End Try
        End Using

    End Function

    ''' <summary>
    ''' Reads the live rows of one prospectus item, ordered by the base sort order or by
    ''' ProspectusItem by default.
    ''' </summary>
    Public Async Function ProspectusItemLanguageLookupByProspectusItemAsync(ProspectusItem As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of Xperios.Core.ServerModelListReplyContext(Of Models.LKProspectusItemLanguageModel))
        Dim RetVal = New Xperios.Core.ServerModelListReplyContext(Of Models.LKProspectusItemLanguageModel)
        Dim validateContext = Me.ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblProspectusItemLanguage"
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If

        If validateContext.Success = True Then
            Dim Pred As String = ""
            Dim OrderBy As String = Me.GetLookupListSortOrder
            If OrderBy = "" Then
                OrderBy = "order by ProspectusItem"
            End If

            Pred = LookupSQL(UseMasterDatabase)
            ' The {0} placeholder is filled by String.Format below. Because the whole string is
            ' formatted, any braces in the sort order would also be read as format items.
            Pred &= " where ProspectusItem = '{0}' and " & TableName & ".RecordDeleted=0 " & OrderBy

            ' String.Format writes the Guid in its default hyphenated form, matching the text
            ' stored by the sync writers.
            Using getSQL As New SqliteCommand(String.Format(Pred, ProspectusItem), LocalDatabase.LocalDatabaseConnection)
                Try
                    getSQL.CommandType = Data.CommandType.Text
                    Using DT As SqliteDataReader = Await getSQL.ExecuteReaderAsync
                        While DT.Read
                            ' An item with no live language rows returns an empty ModelList with
                            ' the default reply state.
                            RetVal.ModelList.Add(ReadLookup(DT))
                        End While
                    End Using
                    Return RetVal
                Catch ex As Exception
                    RetVal.Success = False
                    RetVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    RetVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(getSQL)
                    Return RetVal
                End Try
            End Using
        Else
            RetVal.Success = False
            RetVal.ErrorContext = validateContext.ErrorContext
            Return RetVal
        End If

    End Function

    ''' <summary>
    ''' Reads the live rows in one language. Its default order is still ProspectusItem, not
    ''' Language.
    ''' </summary>
    Public Async Function ProspectusItemLanguageLookupByLanguageAsync(Language As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of Xperios.Core.ServerModelListReplyContext(Of Models.LKProspectusItemLanguageModel))
        Dim RetVal = New Xperios.Core.ServerModelListReplyContext(Of Models.LKProspectusItemLanguageModel)
        Dim validateContext = Me.ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblProspectusItemLanguage"
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If

        If validateContext.Success = True Then
            Dim Pred As String = ""
            Dim OrderBy As String = Me.GetLookupListSortOrder
            If OrderBy = "" Then
                OrderBy = "order by ProspectusItem"
            End If

            Pred = LookupSQL(UseMasterDatabase)
            ' Same placeholder handling as the prospectus item lookup, with the Guid filled in by
            ' String.Format.
            Pred &= " where Language = '{0}' and " & TableName & ".RecordDeleted=0 " & OrderBy

            Using getSQL As New SqliteCommand(String.Format(Pred, Language), LocalDatabase.LocalDatabaseConnection)
                Try
                    getSQL.CommandType = Data.CommandType.Text
                    Using DT As SqliteDataReader = Await getSQL.ExecuteReaderAsync
                        While DT.Read
                            ' Soft-deleted rows never reach ReadLookup because of the
                            ' RecordDeleted=0 filter.
                            RetVal.ModelList.Add(ReadLookup(DT))
                        End While
                    End Using
                    Return RetVal
                Catch ex As Exception
                    RetVal.Success = False
                    RetVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    RetVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(getSQL)
                    Return RetVal
                End Try
            End Using
        Else
            ' A validation failure gives back the validator's error without running any query.
            RetVal.Success = False
            RetVal.ErrorContext = validateContext.ErrorContext
            Return RetVal
        End If

    End Function
End Class
