' Keeps a local SQLite table of prospectus item language rows in step with a server API, and reads
' lookup lists from that table. ValidateLocalTable builds the table: it drops and recreates it
' when the stored version is not 2 or the table is missing. The sync methods write server rows
' into it inside one transaction, updating or inserting each row. They delete rows outright or
' flag them with RecordDeleted, and the lookup methods always filter out flagged rows. Each method
' that names the table adds "Master" when UseMasterDatabase is set, so master and normal data live
' in separate tables. The server methods pass endpoint paths and query strings to inherited
' helpers and accept model changes only after a successful update.
Imports System.Data.Common
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

''' <summary>
''' Methods read and write the UseMasterDatabase, UseUnauthorisedAPIService and APIKey settings
''' inherited from TortenixBaseProxy, so the constructor chosen decides which table and which API
''' access every later call uses.
''' </summary>
Public Class ProspectusItemLanguageProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves all inherited settings as the base constructor sets them.
    ''' </summary>
    Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True here, while the UseMaster-only constructor below
    ''' defaults it to False.
    ''' </summary>
    Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        'Use only if required for authorised application (i.e. Expertise portal)
        'Do not use for unauthorised application access
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' No APIKey is set here, so server calls made through this instance run with whatever key the
    ''' base class holds.
    ''' </summary>
    Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

#Region "Local Database Methods"

    ''' <summary>
    ''' Returns True when the table already existed at version 2 and was left alone. Returns False
    ''' when the table was rebuilt or a step failed, in which case Success and ErrorContext tell the
    ''' two apart. Example: stored version 1 with the table present gives a drop, then the create
    ''' statements, then False.
    ''' </summary>
    Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim ret As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim tblName As String = "tblProspectusItemLanguage"
        If UseMasterDatabase Then tblName &= "Master"
        ' Expected table version. Any other stored number causes the existing table and its rows
        ' to be dropped on the next call.
        Dim dbVersion As Integer = 2

        Using dbC As New DatabaseConnection
            'Check Table Version 
            Dim verSrvc As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(tblName, dbC.Connection)
            If Not verSrvc.Success Then
                ' The version reply is re-typed as a Boolean reply with False as its value, so its
                ' error details reach the caller.
                ret = verSrvc.AsServerObjectReplyContext(Of Boolean)(False)
                Return ret
            End If

            ' Existence is checked separately from the version, because a matching version alone
            ' does not prove the table is present.
            Dim tableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(tblName, dbC.Connection)
            If Not tableExists.Success Then
                Return tableExists
            End If

            'Version number should increase with table changes. Drops and creates only occur in the background
            If verSrvc.ReplyObject <> dbVersion OrElse tableExists.ReplyObject = False Then

                ' Only an existing table is dropped, so a first-time create does not run a Drop
                ' against a missing table.
                If tableExists.ReplyObject Then
                    'Drop table known to exist
                    Dim dropReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL($"Drop table {tblName}", dbC.Connection)
                    If Not dropReply.Success Then
                        ret.Success = False
                        ret.ErrorContext = dropReply.ErrorContext
                        Return ret
                    End If
                End If

                ' The create script can hold several statements, which run in order on the same
                ' connection. The first failure stops the loop and leaves any later statements
                ' unrun.
                Dim tblSql As List(Of String) = ProspectusItemLanguageModel.GetCreateSQLite(UseMasterDatabase)

                For Each sql As String In tblSql
                    Dim createReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sql, dbC.Connection)
                    If Not createReply.Success Then
                        ret.Success = False
                        ret.ErrorContext = createReply.ErrorContext
                        Return ret
                    End If
                Next

                ' False tells the caller that the table is new and empty, even though every step
                ' succeeded.
                ret.ReplyObject = False

            End If

        End Using

        Return ret

    End Function

    'Lookup Read
    Shared Function ReadLookup(sdr As SqliteDataReader) As LKProspectusItemLanguageModel

        ' Id columns are stored as text and parsed back with Guid.Parse, so a value that is not a
        ' GUID string throws here. Title and DescriptionDetail are assigned straight from the
        ' reader's object values.
        Return New LKProspectusItemLanguageModel() With {
            .ProspectusItemLanguage = Guid.Parse(sdr("ProspectusItemLanguage")),
            .ProspectusItem = Guid.Parse(sdr("ProspectusItem")),
            .Language = Guid.Parse(sdr("Language")),
            .Title = sdr("Title"),
            .DescriptionDetail = sdr("DescriptionDetail")
            }

    End Function

    ''' <summary>
    ''' Returns only the select part with no where or order clause.
    ''' ProspectusItemLanguageLookupAsync appends both.
    ''' </summary>
    Function LookupSQL() As String

        Dim tblName As String = "tblProspectusItemLanguage"
        If UseMasterDatabase Then tblName &= "Master"

        Return $"Select * from {tblName}"

    End Function

#End Region

#Region "Synchronisation Methods - Web/Server Data Access Methods"

#Region "Get Model/Models to Synchronise"

    Public Async Function GetProspectusItemLanguageToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid,
                                                               Owner As Guid, SyncSplitMode As SyncSplitModeEnum) _
                                                                                                As Task(Of ServerLKModelListReplyContext(Of ProspectusItemLanguageModel))
        ' The entity name, paging values, customer, owner and split mode go to the inherited
        ' GetToSyncAsync. ConfigureAwait(False) keeps the continuation off the caller's
        ' synchronisation context.
        Return Await GetToSyncAsync(Of ProspectusItemLanguageModel)("ProspectusItemLanguage", LastSyncDateTime, Offset, Take,
                                                                    CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

    End Function

    'Update Local Database with Server Updates found in Sync Process
    Public Async Function UpdateProspectusItemLanguageToSyncAsync(RecordInSync As Boolean,
                                                                  ProspectusItemLanguageModel As ProspectusItemLanguageModel) As Task(Of ServerReplyContext)

        ' Wraps the single model in a one-item list, so it gets the same transaction and
        ' update-or-insert handling as a batch.
        Return Await UpdateProspectusItemLanguageListToSyncAsync(RecordInSync, New List(Of ProspectusItemLanguageModel) From {ProspectusItemLanguageModel})

    End Function

    'Update Local Database with Server Updates found in Sync Process
    Public Async Function UpdateProspectusItemLanguageListToSyncAsync(RecordInSync As Boolean,
                                                                      ProspectusItemLanguageModels As List(Of ProspectusItemLanguageModel)) As Task(Of ServerReplyContext)

        ' The returned reply is left as constructed when every row is written, and is filled with
        ' error details on the first failure.
        Dim ret As New ServerReplyContext

        Dim tblName As String = "tblProspectusItemLanguage"
        If UseMasterDatabase Then tblName &= "Master"

        Using dbC As New DatabaseConnection

            ' Microsoft.Data.Sqlite's BeginTransaction(True) opens a deferred transaction, so
            ' locks are taken only when the first statement runs. All rows in the list share this
            ' one transaction and commit together.
            Using tran As SqliteTransaction = dbC.Connection.BeginTransaction(True)

                'Check for record
                Using selectCmd As New SqliteCommand($"Select [ProspectusItemLanguage] from {tblName} where ProspectusItemLanguage = @ProspectusItemLanguage", dbC.Connection, tran)

                    ' The select, update and insert commands are built once and reused for every
                    ' model. Only their parameters are cleared and re-added on each pass.
                    selectCmd.CommandType = CommandType.Text

                    'Update
                    Using updateCmd As New SqliteCommand($"Update {tblName} Set [ProspectusItemLanguage] = @ProspectusItemLanguage,[ProspectusItem] = @ProspectusItem,[Language] = @Language,[Title] = @Title,[DescriptionDetail] = @DescriptionDetail,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ProspectusItemLanguage]= @ProspectusItemLanguage", dbC.Connection, tran)

                        updateCmd.CommandType = CommandType.Text

                        'Insert
                        Using insertCmd As New SqliteCommand($"Insert into {tblName}([ProspectusItemLanguage],[ProspectusItem],[Language],[Title],[DescriptionDetail],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ProspectusItemLanguage,@ProspectusItem,@Language,@Title,@DescriptionDetail,@ModifiedDateTime,@LastSyncDateTime,0)", dbC.Connection, tran)

                            insertCmd.CommandType = CommandType.Text

                            Try

                                For Each c As ProspectusItemLanguageModel In ProspectusItemLanguageModels

                                    ' Reset for each model, so a match found for an earlier id
                                    ' does not carry over.
                                    Dim itemExists As Boolean = False

                                    selectCmd.Parameters.Clear()
                                    ' The id is bound as Guid.ToString text, the same form the
                                    ' insert writes, so the text comparison in the where clause
                                    ' can match rows written by this class.
                                    selectCmd.Parameters.AddWithValue("@ProspectusItemLanguage", c.ProspectusItemLanguage.ToString)

                                    Try

                                        Using sdr As SqliteDataReader = Await selectCmd.ExecuteReaderAsync()

                                            ' Reading the rows only marks existence; the loop
                                            ' needs no column values.
                                            While sdr.Read()
                                                itemExists = True
                                            End While
                                        End Using

                                    Catch ex As Exception

                                        ret.Success = False
                                        ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)

                                        ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(selectCmd)

                                        Return ret

                                    End Try

                                    ' Rows already present are updated in place, and new ids are
                                    ' inserted. A model whose id appears twice in the list is
                                    ' inserted first and then updated on its second pass.
                                    If itemExists Then

                                        updateCmd.Parameters.Clear()

                                        Try
                                            'Update Parameters
                                            updateCmd.Parameters.AddWithValue("@ProspectusItemLanguage", c.ProspectusItemLanguage.ToString)
                                            updateCmd.Parameters.AddWithValue("@ProspectusItem", c.ProspectusItem.ToString)
                                            updateCmd.Parameters.AddWithValue("@Language", c.Language.ToString)
                                            updateCmd.Parameters.AddWithValue("@Title", c.Title)
                                            updateCmd.Parameters.AddWithValue("@DescriptionDetail", c.DescriptionDetail)

                                            ' RecordInSync True means the server copy is current.
                                            ' ModifiedDateTime is cleared and LastSyncDateTime is
                                            ' stamped with the local time.
                                            If RecordInSync Then

                                                updateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)

                                                updateCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ssfff}")

                                            Else

                                                ' When not in sync, the row is marked as locally
                                                ' modified now and keeps the model's own
                                                ' LastSyncDateTime. Both timestamps are written as
                                                ' text in the format shown.
                                                updateCmd.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ssfff}")

                                                updateCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{c.LastSyncDateTime:yyyy-MM-dd HH:mm:ssfff}")

                                            End If

                                            Await updateCmd.ExecuteNonQueryAsync()

                                        Catch ex As Exception

                                            ret.Success = False
                                            ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)

                                            ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCmd)

                                            Return ret

                                        End Try

                                    Else

                                        Try

                                            ' Clearing first is needed because the same command
                                            ' object served the previous model.
                                            insertCmd.Parameters.Clear()

                                            'Insert Parameters
                                            insertCmd.Parameters.AddWithValue("@ProspectusItemLanguage", c.ProspectusItemLanguage.ToString)
                                            insertCmd.Parameters.AddWithValue("@ProspectusItem", c.ProspectusItem.ToString)
                                            insertCmd.Parameters.AddWithValue("@Language", c.Language.ToString)
                                            insertCmd.Parameters.AddWithValue("@Title", c.Title)
                                            insertCmd.Parameters.AddWithValue("@DescriptionDetail", c.DescriptionDetail)

                                            ' Same timestamp rule as the update branch. New rows
                                            ' are always inserted with RecordDeleted 0, so they
                                            ' show in lookups at once.
                                            If RecordInSync Then

                                                insertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)

                                                insertCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ssfff}")

                                            Else

                                                insertCmd.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ssfff}")

                                                insertCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{c.LastSyncDateTime:yyyy-MM-dd HH:mm:ssfff}")

                                            End If

                                            Await insertCmd.ExecuteNonQueryAsync()

                                        Catch ex As Exception

                                            ret.Success = False
                                            ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)

                                            ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertCmd)

                                            ' Returning before the commit rolls back the rows
                                            ' written earlier in this list.
                                            Return ret

                                        End Try

                                    End If

                                Next

                            Catch ex As Exception

                                ' Returning before the commit rolls back the rows written
                                ' before the exception.
                                ret.Success = False
                                ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)

                                ' For errors outside the per-command handlers, the connection
                                ' string is recorded instead of the command text.
                                ret.ErrorContext.AdditionalInformation = $"Connection String : {dbC.Connection.ConnectionString}"
                                Return ret

                            End Try

                            ' Reached only when every model was written. Any earlier Return leaves
                            ' the transaction uncommitted when it is disposed.
                            tran.Commit()

                        End Using

                    End Using

                End Using

            End Using

        End Using

        Return ret

    End Function

    'Delete a ProspectusItemLanguage record from the Local Database in Sync
    Public Async Function DeleteProspectusItemLanguageToSyncAsync(RecordInSync As Boolean, ProspectusItemLanguage As Guid) As Task(Of ServerReplyContext)

        ' Works on one id. It removes the row when RecordInSync is True, and otherwise only flags
        ' it deleted.
        Dim ret As New ServerReplyContext
        Dim tblName As String = "tblProspectusItemLanguage"
        If UseMasterDatabase Then tblName &= "Master"

        Using dbC As New DatabaseConnection

            Using tran As SqliteTransaction = dbC.Connection.BeginTransaction(True)

                ' A physical delete is used when the record is already in sync with the server,
                ' because nothing about it still needs sending.
                If RecordInSync Then

                    'Delete
                    Using cmd As New SqliteCommand($"Delete from {tblName} where [ProspectusItemLanguage] = @ProspectusItemLanguage", dbC.Connection, tran)

                        cmd.CommandType = CommandType.Text

                        Try

                            '@ProspectusItemLanguage
                            cmd.Parameters.AddWithValue("@ProspectusItemLanguage", ProspectusItemLanguage.ToString)

                            Await cmd.ExecuteNonQueryAsync

                        Catch ex As Exception

                            ret.Success = False
                            ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)

                            ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)

                        End Try

                    End Using

                Else

                    ' The soft delete keeps the row but sets RecordDeleted to 1. The lookup
                    ' methods filter on RecordDeleted = 0, so the row disappears from lookups
                    ' while staying in the table.
                    Using cmd As New SqliteCommand($"Update {tblName} Set RecordDeleted = 1 where [ProspectusItemLanguage] = @ProspectusItemLanguage", dbC.Connection, tran)

                        cmd.CommandType = CommandType.Text

                        Try

                            '@ProspectusItemLanguage
                            cmd.Parameters.AddWithValue("@ProspectusItemLanguage", ProspectusItemLanguage.ToString)

                            Await cmd.ExecuteNonQueryAsync

                        Catch ex As Exception

                            ret.Success = False
                            ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)

                            ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)

                        End Try

                    End Using

                End If

                ' A failed command is reported through ret.
                tran.Commit()

            End Using

        End Using

        Return ret

    End Function

    ''' <summary>
    ''' Batch form of the delete above, run as one statement over all the ids instead of one command
    ''' per id.
    ''' </summary>
    Public Async Function DeleteProspectusItemLanguageListToSyncAsync(RecordInSync As Boolean, syncProspectusItemLanguageGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim ret As New ServerReplyContext

        Dim tblName As String = "tblProspectusItemLanguage"
        If UseMasterDatabase Then tblName &= "Master"

        ' The ids are joined into a quoted, comma-separated list. Example: two GUIDs g1 and g2
        ' give 'g1','g2', which becomes the In clause.
        Dim idStr As String = ""

        For Each Id As Guid In syncProspectusItemLanguageGuids
            If idStr <> "" Then idStr &= ","
            idStr &= $"'{Id.ToString}'"
        Next

        Using dbC As New DatabaseConnection

            Using tran As SqliteTransaction = dbC.Connection.BeginTransaction(True)

                ' Same choice as the single delete: physical removal when in sync, and
                ' RecordDeleted = 1 otherwise.
                If RecordInSync Then

                    'Delete
                    Using cmd As New SqliteCommand($"Delete from {tblName} where [ProspectusItemLanguage] In ({idStr})", dbC.Connection, tran)

                        cmd.CommandType = CommandType.Text

                        Try
                            Await cmd.ExecuteNonQueryAsync

                        Catch ex As Exception

                            ret.Success = False
                            ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)

                            ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)

                        End Try

                    End Using

                Else
                    ' The list is placed straight into the SQL text, so no parameters are bound on
                    ' this command.
                    Using cmd As New SqliteCommand($"Update {tblName} Set RecordDeleted = 1 where [ProspectusItemLanguage] In ({idStr})", dbC.Connection, tran)

                        cmd.CommandType = CommandType.Text

                        Try
                            Await cmd.ExecuteNonQueryAsync

                        Catch ex As Exception

                            ret.Success = False
                            ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)

                            ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)

                        End Try

                    End Using

                End If

                ' All matching rows change together, because the whole list is one statement
                ' inside this transaction.
                tran.Commit()

            End Using
        End Using

        Return ret

    End Function

#End Region

#Region "Lookup"

    'Get for Lookups
    Public Async Function ProspectusItemLanguageLookupAsync(Optional Predicate As String = "") _
                    As Task(Of ServerLKModelListReplyContext(Of LKProspectusItemLanguageModel))

        ' ModelList is assigned only after every row is read, so a failed query returns a reply
        ' whose ModelList was never set here.
        Dim ret As New ServerLKModelListReplyContext(Of LKProspectusItemLanguageModel)
        Dim models As New List(Of LKProspectusItemLanguageModel)

        Dim tblName As String = "tblProspectusItemLanguage"
        If UseMasterDatabase Then tblName &= "Master"

        Dim selectSql As String = ""
        ' A sort clause from the base class takes priority. Only an empty result falls back to
        ' ordering by ProspectusItem.
        Dim sort As String = GetLookupListSortOrder()

        If sort = "" Then sort = $"order by {tblName}.ProspectusItem"
        selectSql = LookupSQL()

        ' An empty predicate gives just the deleted-row filter.
        If Predicate = "" Then
            selectSql &= $" where {tblName}.RecordDeleted = 0 {sort}"
        Else
            ' The predicate is wrapped in parentheses so an Or inside it cannot get past the
            ' RecordDeleted filter. Example: "a = 1 or b = 2" becomes "where (a = 1 or b = 2) and
            ' tblProspectusItemLanguage.RecordDeleted = 0 order by ...".
            selectSql &= $" where ({Predicate}) and {tblName}.RecordDeleted = 0 {sort}"
        End If

        Using dbC As New DatabaseConnection

            Using cmd As New SqliteCommand(selectSql, dbC.Connection)

                cmd.CommandType = CommandType.Text

                Try

                    ' Each row is mapped through ReadLookup. A row that fails to parse ends up in
                    ' the catch below.
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync

                        While sdr.Read
                            models.Add(ReadLookup(sdr))
                        End While

                    End Using

                    ret.ModelList = models

                Catch ex As Exception

                    ret.Success = False
                    ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)

                    ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)

                End Try

            End Using

        End Using

        Return ret

    End Function

    'Get for Lookups
    Public Async Function ProspectusItemLanguageLookupItemAsync(ProspectusItemLanguage As Guid) _
                    As Task(Of ServerLKModelReplyContext(Of LKProspectusItemLanguageModel))

        ' Builds on the list lookup, so deleted rows are excluded here as well.
        Dim ret As New ServerLKModelReplyContext(Of LKProspectusItemLanguageModel)
        Dim lkModels As ServerLKModelListReplyContext(Of LKProspectusItemLanguageModel)

        Dim tblName As String = If(UseMasterDatabase, "tblProspectusItemLanguageMaster", "tblProspectusItemLanguage")

        ' A Guid interpolated into the string takes its default hyphenated form, the same text the
        ' sync methods store, so the equality can match.
        lkModels = Await ProspectusItemLanguageLookupAsync($"{tblName}.ProspectusItemLanguage = '{ProspectusItemLanguage}'")

        If lkModels.Success Then
            ' FirstOrDefault yields Nothing when no row matches, and the reply is still
            ' successful.
            ret.Model = (From m In lkModels.ModelList).FirstOrDefault
        Else
            ' Errors from the list lookup are copied across, and Model stays unset.
            ret.SetError(lkModels.ErrorContext)
        End If

        Return ret

    End Function

    Public Async Function ProspectusItemLanguageLookupByLanguageAsync(Language As Guid) _
                    As Task(Of ServerLKModelListReplyContext(Of LKProspectusItemLanguageModel))

        Dim tblName As String = If(UseMasterDatabase, "tblProspectusItemLanguageMaster", "tblProspectusItemLanguage")

        ' Returns every non-deleted language row for one Language id, in the lookup sort order.
        Return Await ProspectusItemLanguageLookupAsync($"{tblName}.Language = '{Language}'")

    End Function

    Public Async Function ProspectusItemLanguageLookupByProspectusItemAsync(ProspectusItem As Guid) _
                    As Task(Of ServerLKModelListReplyContext(Of LKProspectusItemLanguageModel))

        Dim tblName As String = If(UseMasterDatabase, "tblProspectusItemLanguageMaster", "tblProspectusItemLanguage")

        ' Returns every non-deleted row for one ProspectusItem id, using the same quoted-GUID
        ' predicate form.
        Return Await ProspectusItemLanguageLookupAsync($"{tblName}.ProspectusItem = '{ProspectusItem}'")

    End Function

    Public Async Function ProspectusItemLanguageLookupByProspectusItemLanguageAsync(ProspectusItem As Guid, Language As Guid) _
                    As Task(Of ServerLKModelListReplyContext(Of LKProspectusItemLanguageModel))

        Dim tblName As String = If(UseMasterDatabase, "tblProspectusItemLanguageMaster", "tblProspectusItemLanguage")

        ' The two conditions are joined with And inside the predicate, and
        ' ProspectusItemLanguageLookupAsync wraps them in parentheses before adding the deleted
        ' filter.
        Return Await ProspectusItemLanguageLookupAsync($"{tblName}.ProspectusItem = '{ProspectusItem}' And {tblName}.Language = '{Language}'")

    End Function

#End Region

#Region "Get Model/Models from Server API Service"

    'Get All
    Public Async Function GetProspectusItemLanguageModelListAsync(Optional IncludeArchive As Boolean = False,
                                                                  Optional Offset As Integer = 0, Optional Take As Integer = 10000) _
                                                                                                    As Task(Of ServerModelListReplyContext(Of ProspectusItemLanguageModel))

        ' Boolean values interpolate as True or False in the query string. Take defaults to 10000
        ' rows per request, starting at Offset.
        Dim parameters As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

        Return Await GetModelListAsync(Of ProspectusItemLanguageModel)("ProspectusItemLanguage/GetProspectusItemLanguageModelList", parameters).ConfigureAwait(False)

    End Function

    'Get Single
    Public Async Function GetProspectusItemLanguageModelAsync(ProspectusItemLanguage As Guid) _
                                As Task(Of ServerModelReplyContext(Of ProspectusItemLanguageModel))

        Dim parameters As String = $"ProspectusItemLanguage={ProspectusItemLanguage}"
        ' The single-model call uses the bare entity path with the id as its only query parameter,
        ' unlike the list calls, which name a method path.
        Return Await GetModelAsync(Of ProspectusItemLanguageModel)("ProspectusItemLanguage", parameters).ConfigureAwait(False)

    End Function

    'Get By Foreign Key (IF ANY)
    Public Async Function GetProspectusItemLanguageModelListByLanguageAsync(Language As Guid) _
                                As Task(Of ServerModelListReplyContext(Of ProspectusItemLanguageModel))

        ' The foreign-key lists below each send their keys as query parameters to their own
        ' endpoint path under ProspectusItemLanguage.
        Dim parameters As String = $"Language={Language}"
        Return Await GetModelListAsync(Of ProspectusItemLanguageModel) _
                            ("ProspectusItemLanguage/GetProspectusItemLanguageModelListByLanguage", parameters).ConfigureAwait(False)

    End Function
    Public Async Function GetProspectusItemLanguageModelListByProspectusItemAsync(ProspectusItem As Guid) _
                                As Task(Of ServerModelListReplyContext(Of ProspectusItemLanguageModel))

        Dim parameters As String = $"ProspectusItem={ProspectusItem}"
        Return Await GetModelListAsync(Of ProspectusItemLanguageModel) _
                            ("ProspectusItemLanguage/GetProspectusItemLanguageModelListByProspectusItem", parameters).ConfigureAwait(False)

    End Function
    Public Async Function GetProspectusItemLanguageModelListByProspectusItemLanguageAsync(ProspectusItem As Guid, Language As Guid) _
                                As Task(Of ServerModelListReplyContext(Of ProspectusItemLanguageModel))

        ' Both keys go in one query string, joined with an ampersand.
        Dim parameters As String = $"ProspectusItem={ProspectusItem}&Language={Language}"
        Return Await GetModelListAsync(Of ProspectusItemLanguageModel) _
                            ("ProspectusItemLanguage/GetProspectusItemLanguageModelListByProspectusItemLanguage", parameters).ConfigureAwait(False)

    End Function

#End Region

#Region "Update Model/Models on Server API Service"

    Public Async Function UpdateProspectusItemLanguageModelAsync(ProspectusItemLanguageModel As ProspectusItemLanguageModel) _
                                  As Task(Of ServerReplyContext)

        ' The model is sent whatever its change state, unlike the list version below, which
        ' filters first.
        Dim ret As ServerReplyContext = Await UpdateModelAsync("ProspectusItemLanguage", ProspectusItemLanguageModel).ConfigureAwait(False)

        ' Change tracking is reset only after the server accepts the model, so a failed update
        ' leaves it marked as changed and a later call sends it again.
        If ret.Success Then ProspectusItemLanguageModel.AcceptAllChanges()

        Return ret

    End Function

    Public Async Function UpdateProspectusItemLanguageModelListAsync(ProspectusItemLanguageModels As List(Of ProspectusItemLanguageModel)) _
                                    As Task(Of ServerReplyContext)

        If ProspectusItemLanguageModels.Count > 0 Then

            ' Only added, modified or deleted models are sent. Unchanged ones are neither sent nor
            ' have their changes accepted.
            Dim changedModels As List(Of ProspectusItemLanguageModel) =
                            (From m In ProspectusItemLanguageModels
                             Where m.IsAddedOrModified Or m.IsDeleted).ToList
            ' This is still called when the filter leaves no changed models, and then sends an
            ' empty list.
            Dim updateReply As ServerReplyContext =
                            Await UpdateModelListAsync("ProspectusItemLanguage", changedModels).ConfigureAwait(False)
            ' As in the single update, models keep their change state unless the whole list
            ' succeeds.
            If updateReply.Success Then
                For Each mdl In changedModels
                    mdl.AcceptAllChanges()
                Next
            End If
            Return updateReply
        End If

        ' An empty input list makes no server call and returns a reply with no error details set.
        Return New ServerReplyContext

    End Function

#End Region

#End Region

End Class
