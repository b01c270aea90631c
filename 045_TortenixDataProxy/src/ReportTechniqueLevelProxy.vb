' Keeps a local SQLite copy of report technique level rows in step with the server and answers
' lookups from that copy. Server reads and writes pass an endpoint name and a query string or
' models to the base class helpers, such as GetListAsync, UpdateAsync and GetToSyncAsync. Every
' local operation first calls ValidateLocalTable, which builds or rebuilds the table when its
' version recorded in tblSyncTables differs from CurrentVersionNo. UseMasterDatabase appends
' "Master" to the table name, so each method works on one of two parallel tables. Sync writes
' insert or update rows and set the timestamps according to RecordInSync, and deletes either
' remove rows or set RecordDeleted, which every lookup filters out.
Imports System.Text
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models
''' <summary>
''' Relies on TortenixBaseProxy for LocalDatabase, the server helpers, GetErrorContext,
''' DocumentSQLiteCommand and GetLookupListSortOrder.
''' </summary>
Public Class ReportTechniqueLevelProxy
    Inherits TortenixBaseProxy

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Sets the base class's APIKey from the argument; the parameterless constructor above leaves
    ''' it as the base class sets it.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        MyBase.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' ReplyObject comes back True when the table was already current and False right after it was
    ''' created or rebuilt. GetReportTechniqueLevelToSyncAsync passes that flag on to
    ''' GetToSyncAsync. On any failed step Success is False and the error context of that step is
    ''' copied over.
    ''' </summary>
    Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim serverReply = New ServerObjectReplyContext(Of Boolean)()
        serverReply.ReplyObject = True

        ' Raising this number makes every local database whose tblSyncTables row holds a different
        ' number drop and recreate the table on the next call, so local rows are lost. Change it
        ' together with the schema below.
        Dim CurrentVersionNo As Integer = 1
        Dim LocalTableName As String = "tblReportTechniqueLevel"

        ' The master table mirrors the same schema under the name with "Master" appended, for
        ' example tblReportTechniqueLevelMaster.
        If UseMasterDatabase Then
            LocalTableName += "Master"
        End If

        ' ValidatedObjectList caches names that were already checked, so the version lookup and
        ' table check run once per name for as long as that list lives.
        If Not LocalDatabase.ValidatedObjectList.Contains(LocalTableName) Then

            ' A value of -1 is handled below as "no tblSyncTables row yet", which takes the insert
            ' branch instead of the update.
            Dim localVersionNo = LocalDatabase.GetLocalObjectVersionNo(LocalTableName)
            If Not localVersionNo.Success Then
                Return localVersionNo.asServerObjectReplyContext(Of Boolean)(False)
            End If
            Dim localObjectExists = LocalDatabase.TableExists(LocalTableName)
            If Not localObjectExists.Success Then
                Return localObjectExists
            End If

            ' Example: a stored version of 1 with the table present skips the rebuild. A stored
            ' version of 0 with the table present drops it, recreates it, sets the version to 1
            ' and returns False.
            If localVersionNo.ReplyObject <> CurrentVersionNo OrElse localObjectExists.ReplyObject = False Then
                If localObjectExists.ReplyObject Then
                    ' The drop is needed because CREATE TABLE below has no IF NOT EXISTS and would
                    ' fail on an existing table.
                    Dim response = LocalDatabase.ExecuteLocalSQL("Drop table " + LocalTableName)
                    If response.Success = False Then
                        serverReply.Success = False
                        serverReply.ErrorContext = response.ErrorContext
                        Return serverReply
                    End If
                End If

                ' The ID columns hold GUIDs as text, written with Guid.ToString() and read back
                ' with Guid.Parse. RecordDeleted marks soft deletes. ModifiedDateTime is set by
                ' the sync writes only for rows changed locally and is NULL otherwise.
                Dim tblCreate As New StringBuilder()
                tblCreate.AppendLine("CREATE TABLE " + LocalTableName + "(")
                tblCreate.AppendLine("  [ReportTechniqueLevel] [text]  Not NULL Primary Key, ")
                tblCreate.AppendLine("  [ReportTechnique] [text]  Not NULL, ")
                tblCreate.AppendLine("  [ReportLevel] [text]  Not NULL, ")
                tblCreate.AppendLine("  [Archive] [bit]  Not NULL, ")
                tblCreate.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                tblCreate.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                tblCreate.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim createResponse = LocalDatabase.ExecuteLocalSQL(tblCreate.ToString())
                If createResponse.Success = False Then
                    serverReply.Success = False
                    serverReply.ErrorContext = createResponse.ErrorContext
                    Return serverReply
                End If

                tblCreate = New StringBuilder()
                ' Supports the lookups that filter on ReportLevel.
                tblCreate.AppendLine("CREATE INDEX " + LocalTableName + "_ReportLevel On " + LocalTableName + " (ReportLevel)")
                createResponse = LocalDatabase.ExecuteLocalSQL(tblCreate.ToString())
                If createResponse.Success = False Then
                    serverReply.Success = False
                    serverReply.ErrorContext = createResponse.ErrorContext
                    Return serverReply
                End If

                tblCreate = New StringBuilder()
                ' Supports the lookups that filter on ReportTechnique.
                tblCreate.AppendLine("CREATE INDEX " + LocalTableName + "_ReportTechnique On " + LocalTableName + " (ReportTechnique)")
                createResponse = LocalDatabase.ExecuteLocalSQL(tblCreate.ToString())
                If createResponse.Success = False Then
                    serverReply.Success = False
                    serverReply.ErrorContext = createResponse.ErrorContext
                    Return serverReply
                End If

                ' Keeps exactly one tblSyncTables row per table name: insert the first time, then
                ' update the stored version on later rebuilds.
                If localVersionNo.ReplyObject = -1 Then
                    createResponse = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" + LocalTableName + "'," + CurrentVersionNo.ToString() + ")")
                    If createResponse.Success = False Then
                        serverReply.Success = False
                        serverReply.ErrorContext = createResponse.ErrorContext
                        Return serverReply
                    End If
                Else
                    createResponse = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" + CurrentVersionNo.ToString() + " where TableName = '" + LocalTableName + "'")
                    If createResponse.Success = False Then
                        serverReply.Success = False
                        serverReply.ErrorContext = createResponse.ErrorContext
                        Return serverReply
                    End If
                End If

                ' Tells callers the table is new or empty after a rebuild.
                serverReply.ReplyObject = False
            End If
            ' Reached only when every step succeeded, so a failed rebuild is retried on the next
            ' call.
            LocalDatabase.ValidatedObjectList.Add(LocalTableName)
        End If

        Return serverReply
    End Function

    ''' <summary>
    ''' Maps the current reader row to a lookup model. Guid.Parse throws if a stored ID is not GUID
    ''' text, and RecordDeleted and the two timestamps are not read. Callers use LookupSQL's select
    ''' *, so every named column is present.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKReportTechniqueLevelModel
        Dim rtnmodel = New LKReportTechniqueLevelModel() With
            {.ReportTechniqueLevel = Guid.Parse(CType(sdr("ReportTechniqueLevel"), String)),
            .ReportTechnique = Guid.Parse(CType(sdr("ReportTechnique"), String)),
            .ReportLevel = Guid.Parse(CType(sdr("ReportLevel"), String)),
            .Archive = CType(sdr("Archive"), Boolean)}
        Return rtnmodel
    End Function

    ''' <summary>
    ''' Returns only the select part with no where clause. Each lookup appends its own " where ..."
    ''' filter and sort order.
    ''' </summary>
    Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
        Dim LocalTableName As String = "tblReportTechniqueLevel"

        If UseMasterDatabase Then
            LocalTableName += "Master"
        End If

        Return "Select * from " + LocalTableName + ""
    End Function


    ''' <summary>
    ''' Interpolation writes the Boolean as True or False, for example
    ''' "IncludeArchive=False&amp;Offset=0&amp;Take=50".
    ''' </summary>
    Public Async Function GetReportTechniqueLevelListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ReportTechniqueLevelModel))
        Dim QueryParamters = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetListAsync(Of ReportTechniqueLevelModel)("ReportTechniqueLevel/GetReportTechniqueLevelListAsync", QueryParamters, UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Unlike the list calls, this passes the bare "ReportTechniqueLevel" endpoint to GetAsync.
    ''' </summary>
    Public Async Function GetReportTechniqueLevelAsync(ByVal ReportTechniqueLevel As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ReportTechniqueLevelModel))
        Dim QueryParamters = $"ReportTechniqueLevel={ReportTechniqueLevel}"
        Return Await GetAsync(Of ReportTechniqueLevelModel)("ReportTechniqueLevel", QueryParamters, UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Fetches from the server the rows that belong to one report level; the local copy is not
    ''' read.
    ''' </summary>
    Public Async Function GetReportTechniqueLevelByReportLevelAsync(ByVal ReportLevel As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ReportTechniqueLevelModel))
        Dim QueryParamters = $"ReportLevel={ReportLevel}"
        Return Await GetListAsync(Of ReportTechniqueLevelModel)("ReportTechniqueLevel/GetReportTechniqueLevelByReportLevelAsync", QueryParamters, UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Fetches from the server the rows that belong to one report technique; the local copy is not
    ''' read.
    ''' </summary>
    Public Async Function GetReportTechniqueLevelByReportTechniqueAsync(ByVal ReportTechnique As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ReportTechniqueLevelModel))
        Dim QueryParamters = $"ReportTechnique={ReportTechnique}"
        Return Await GetListAsync(Of ReportTechniqueLevelModel)("ReportTechniqueLevel/GetReportTechniqueLevelByReportTechniqueAsync", QueryParamters, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' AcceptAllChanges runs only when the server reports success, so a failed save leaves the
    ''' change state in place and the model can be sent again.
    ''' </summary>
    Public Async Function UpdateReportTechniqueLevelAsync(ByVal ReportTechniqueLevelModel As ReportTechniqueLevelModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim rtn = Await UpdateAsync("ReportTechniqueLevel", ReportTechniqueLevelModel, UseMaster).ConfigureAwait(False)
        If rtn.Success Then
            ReportTechniqueLevelModel.AcceptAllChanges()
        End If
        Return rtn

    End Function

    ''' <summary>
    ''' An empty input list returns a new ServerReplyContext without calling the server. Otherwise
    ''' only added, modified or deleted models are sent and then marked unchanged on success. If
    ''' none qualify, UpdateListAsync is still called, with an empty list.
    ''' </summary>
    Public Async Function UpdateReportTechniqueLevelListAsync(ByVal ReportTechniqueLevelModels As List(Of ReportTechniqueLevelModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        If ReportTechniqueLevelModels.Count > 0 Then
            Dim listToSend = ReportTechniqueLevelModels.Where(Function(m) (m.IsAddedOrModified() Or m.IsDeleted())).ToList()
            Dim rtn = Await UpdateListAsync("ReportTechniqueLevel", listToSend, UseMaster).ConfigureAwait(False)
            If rtn.Success Then
                For Each model In listToSend
                    model.AcceptAllChanges()
                Next
            End If
            Return rtn
        End If

        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Validates the local table before paging sync rows from the server, and returns the
    ''' validation error in the list reply type if that fails.
    ''' </summary>
    Public Async Function GetReportTechniqueLevelToSyncAsync(ByVal LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncReportTechniqueLevelModel))

        Dim validTable = ValidateLocalTable(UseMasterDatabase)
        If validTable.Success Then
            Return Await GetToSyncAsync(Of syncReportTechniqueLevelModel)("ReportTechniqueLevel", validTable.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim rtn = New ServerLKModelListReplyContext(Of syncReportTechniqueLevelModel)()
            rtn.SetError(validTable.ErrorContext, "")
            Return rtn
        End If
    End Function

    ''' <summary>
    ''' Wraps the single model in a list so that one code path handles both cases.
    ''' </summary>
    Public Async Function UpdateReportTechniqueLevelToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncReportTechniqueLevelModel As syncReportTechniqueLevelModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Return Await UpdateReportTechniqueLevelListToSyncAsync(RecordInSync, New List(Of syncReportTechniqueLevelModel) From {syncReportTechniqueLevelModel}, UseMasterDatabase)

    End Function

    ''' <summary>
    ''' Upserts each model into the local table. The three commands are built once, reused for every
    ''' model with their parameters cleared, and disposed in the Finally block. A failure stops
    ''' processing, and rows written before it stay in the table.
    ''' </summary>
    Public Async Function UpdateReportTechniqueLevelListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncReportTechniqueLevelModels As List(Of syncReportTechniqueLevelModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim validTableResp = ValidateLocalTable(UseMasterDatabase)
        If Not validTableResp.Success Then
            Return validTableResp.ToServerReplyContext()
        End If

        Dim TargetTableName As String = "tblReportTechniqueLevel"

        If UseMasterDatabase Then
            TargetTableName += "Master"
        End If

        ' A row counts as existing if this query returns any row. ReportTechniqueLevel is the
        ' primary key, so there is at most one.
        Dim SQLConfirmExistsCheck = New SqliteCommand("Select [ReportTechniqueLevel] from " + TargetTableName + " where ReportTechniqueLevel = @ReportTechniqueLevel", LocalDatabase.LocalDatabaseConnection)
        SQLConfirmExistsCheck.CommandType = CommandType.Text

        ' RecordDeleted is not in the SET list, so updating a soft-deleted row leaves it hidden
        ' from lookups.
        Dim SQLUpdate = New SqliteCommand("Update " + TargetTableName + " Set [ReportTechniqueLevel] = @ReportTechniqueLevel,[ReportTechnique] = @ReportTechnique,[ReportLevel] = @ReportLevel,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ReportTechniqueLevel]= @ReportTechniqueLevel", LocalDatabase.LocalDatabaseConnection)
        SQLUpdate.CommandType = CommandType.Text

        ' New rows always start with RecordDeleted = 0.
        Dim SQLInsert = New SqliteCommand("Insert into " + TargetTableName + "([ReportTechniqueLevel],[ReportTechnique],[ReportLevel],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ReportTechniqueLevel,@ReportTechnique,@ReportLevel,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        SQLInsert.CommandType = CommandType.Text

        Dim rtn = New ServerReplyContext()
        Dim sdr As SqliteDataReader

        Try

            For Each syncReportTechniqueLevelModel In syncReportTechniqueLevelModels
                Dim exists As Boolean = False
                ' On a new database every model is inserted without the existence query.
                If LocalDatabase.IsNewDatabase Then
                    exists = False
                Else

                    SQLConfirmExistsCheck.Parameters.Clear()
                    SQLConfirmExistsCheck.Parameters.AddWithValue("@ReportTechniqueLevel", syncReportTechniqueLevelModel.ReportTechniqueLevel.ToString())
                    Try
                        sdr = Await SQLConfirmExistsCheck.ExecuteReaderAsync()
                        Using sdr
                            While sdr.Read()
                                exists = True
                            End While
                        End Using
                    Catch ex As Exception
                        ' A failed existence check returns at once, after the Finally block
                        ' disposes the commands.
                        rtn.Success = False
                        rtn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                        rtn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SQLConfirmExistsCheck)
                        Return rtn

                    End Try
                End If


                If exists Then
                    SQLUpdate.Parameters.Clear()
                    Try
                        SQLUpdate.Parameters.AddWithValue("@ReportTechniqueLevel", syncReportTechniqueLevelModel.ReportTechniqueLevel.ToString())
                        SQLUpdate.Parameters.AddWithValue("@ReportTechnique", syncReportTechniqueLevelModel.ReportTechnique.ToString())
                        SQLUpdate.Parameters.AddWithValue("@ReportLevel", syncReportTechniqueLevelModel.ReportLevel.ToString())
                        SQLUpdate.Parameters.AddWithValue("@Archive", syncReportTechniqueLevelModel.Archive)

                        ' With RecordInSync the row is stamped as synced now and ModifiedDateTime
                        ' is cleared. Without it the row is stamped as modified now and keeps the
                        ' model's LastSyncDateTime. The "yyyy-MM-dd HH:mm" format drops seconds,
                        ' so two writes within the same minute get equal stamps.
                        If RecordInSync Then
                            SQLUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            SQLUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                        Else
                            SQLUpdate.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                            SQLUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{syncReportTechniqueLevelModel.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                        End If
                        ' A failed update returns at once, with the command text added to the
                        ' error context.
                        Await SQLUpdate.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        rtn.Success = False
                        rtn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                        rtn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SQLUpdate)
                        Return rtn

                    End Try

                Else
                    ' The insert takes the same parameters and timestamp rules as the update
                    ' above.
                    Try
                        SQLInsert.Parameters.Clear()
                        SQLInsert.Parameters.AddWithValue("@ReportTechniqueLevel", syncReportTechniqueLevelModel.ReportTechniqueLevel.ToString())
                        SQLInsert.Parameters.AddWithValue("@ReportTechnique", syncReportTechniqueLevelModel.ReportTechnique.ToString())
                        SQLInsert.Parameters.AddWithValue("@ReportLevel", syncReportTechniqueLevelModel.ReportLevel.ToString())
                        SQLInsert.Parameters.AddWithValue("@Archive", syncReportTechniqueLevelModel.Archive)
                        If RecordInSync Then
                            SQLInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            SQLInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                        Else
                            SQLInsert.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                            SQLInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{syncReportTechniqueLevelModel.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                        End If

                        Await SQLInsert.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        rtn.Success = False
                        rtn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                        rtn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SQLInsert)
                        ' Exit For leaves the loop instead of returning, but rtn already holds the
                        ' error and is returned after the Finally block.
                        Exit For
                    End Try
                End If

            Next
        Catch ex As Exception
            ' Catches errors outside the per-command handlers and attaches the connection string
            ' instead of a command text.
            rtn.Success = False
            rtn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
            rtn.ErrorContext.AdditionalInformation = "Connection String : " + LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Runs on every path, including the early Return statements inside the loop.
            SQLConfirmExistsCheck.Dispose()
            SQLUpdate.Dispose()
            SQLInsert.Dispose()
        End Try
        Return rtn

    End Function

    ''' <summary>
    ''' With RecordInSync the row is removed. Otherwise RecordDeleted is set to 1, so the row stays
    ''' in the table but every lookup skips it. Errors are returned in rtn, not thrown.
    ''' </summary>
    Public Async Function DeleteReportTechniqueLevelToSyncAsync(ByVal RecordInSync As Boolean, ByVal ReportTechniqueLevel As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim validTableResp = ValidateLocalTable(UseMasterDatabase)
        If Not validTableResp.Success Then
            Return validTableResp.ToServerReplyContext()
        End If

        Dim TargetTableName As String = "tblReportTechniqueLevel"

        If UseMasterDatabase Then
            TargetTableName += "Master"
        End If

        Dim rtn = New ServerReplyContext()

        If RecordInSync Then
            Dim SQLDeleteRecord = New SqliteCommand("Delete from " + TargetTableName + " where [ReportTechniqueLevel] = @ReportTechniqueLevel", LocalDatabase.LocalDatabaseConnection)
            Using SQLDeleteRecord
                SQLDeleteRecord.CommandType = CommandType.Text
                Try
                    SQLDeleteRecord.Parameters.AddWithValue("@ReportTechniqueLevel", ReportTechniqueLevel.ToString())
                    Await SQLDeleteRecord.ExecuteNonQueryAsync()
                Catch ex As Exception
                    rtn.Success = False
                    rtn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    rtn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SQLDeleteRecord)
                End Try
            End Using
        Else
            Dim SQLMarkDeleted = New SqliteCommand("Update " + TargetTableName + " Set RecordDeleted = 1 where [ReportTechniqueLevel] = @ReportTechniqueLevel", LocalDatabase.LocalDatabaseConnection)
            Using SQLMarkDeleted
                SQLMarkDeleted.CommandType = CommandType.Text
                Try
                    SQLMarkDeleted.Parameters.AddWithValue("@ReportTechniqueLevel", ReportTechniqueLevel.ToString())
                    Await SQLMarkDeleted.ExecuteNonQueryAsync()
                Catch ex As Exception
                    rtn.Success = False
                    rtn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    rtn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SQLMarkDeleted)
                End Try
            End Using

        End If

        Return rtn
    End Function

    ''' <summary>
    ''' Builds one IN list from the GUIDs and applies a single DELETE or soft-delete UPDATE to all
    ''' of them. RecordInSync picks between the two as in DeleteReportTechniqueLevelToSyncAsync.
    ''' </summary>
    Public Async Function DeleteReportTechniqueLevelListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncReportTechniqueLevelGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim validTableResp = ValidateLocalTable(UseMasterDatabase)
        If Not validTableResp.Success Then
            Return validTableResp.ToServerReplyContext()
        End If

        Dim TargetTableName As String = "tblReportTechniqueLevel"

        If UseMasterDatabase Then
            TargetTableName += "Master"
        End If

        ' Example: two GUIDs a and b give "'a','b'". The comma is added only before the second and
        ' later items.
        Dim CurrentGuidString = ""
        For Each syncGuid In syncReportTechniqueLevelGuids
            If CurrentGuidString <> "" Then
                CurrentGuidString += ","
            End If
            CurrentGuidString += "'" + syncGuid.ToString() + "'"
        Next

        Dim rtn = New ServerReplyContext
        If RecordInSync Then
            Dim SQLDeleteRecord = New SqliteCommand("Delete from " + TargetTableName + " where [ReportTechniqueLevel] In (" + CurrentGuidString + ")", LocalDatabase.LocalDatabaseConnection)
            Using SQLDeleteRecord
                SQLDeleteRecord.CommandType = CommandType.Text
                Try
                    Await SQLDeleteRecord.ExecuteNonQueryAsync()
                Catch ex As Exception
                    rtn.Success = False
                    rtn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    rtn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SQLDeleteRecord)
                End Try
            End Using
        Else
            Dim SQLMarkDeleted = New SqliteCommand("Update " + TargetTableName + " Set RecordDeleted = 1 where [ReportTechniqueLevel] In (" + CurrentGuidString + ")", LocalDatabase.LocalDatabaseConnection)
            Using SQLMarkDeleted
                SQLMarkDeleted.CommandType = CommandType.Text
                Try
                    Await SQLMarkDeleted.ExecuteNonQueryAsync()
                Catch ex As Exception
                    rtn.Success = False
                    rtn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    rtn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SQLMarkDeleted)
                End Try
            End Using

        End If

        Return rtn
    End Function


    ''' <summary>
    ''' Loads all rows that are not soft-deleted, optionally narrowed by Predicate. Example with
    ''' Predicate "Archive = 0" and no configured sort: Select * from tblReportTechniqueLevel where
    ''' (Archive = 0) and tblReportTechniqueLevel.RecordDeleted = 0 order by
    ''' tblReportTechniqueLevel.ReportTechnique.
    ''' </summary>
    Public Async Function ReportTechniqueLevelLookupAsync(Optional Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKReportTechniqueLevelModel))

        Dim rtn = New ServerLKModelListReplyContext(Of LKReportTechniqueLevelModel)()
        Dim localTableValidation = ValidateLocalTable(UseMasterDatabase)
        Dim TargetTableName As String = "tblReportTechniqueLevel"


        If UseMasterDatabase Then
            TargetTableName += "Master"
        End If

        If localTableValidation.Success Then
            Dim lookupParameters = ""
            ' The default includes "order by", so any text from GetLookupListSortOrder must
            ' include it too for the SQL to parse.
            Dim sortOrder = GetLookupListSortOrder()
            If sortOrder = "" Then
                sortOrder = "order by " + TargetTableName + ".ReportTechnique"
            End If
            lookupParameters = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                lookupParameters += $" where {TargetTableName}.RecordDeleted = 0 " + sortOrder
            Else
                ' The parentheses keep any OR inside Predicate from escaping the RecordDeleted
                ' filter.
                lookupParameters += $" where ({Predicate}) and {TargetTableName}.RecordDeleted = 0 " + sortOrder
            End If

            Dim sqlQuery = New SqliteCommand(lookupParameters, LocalDatabase.LocalDatabaseConnection)

            Using sqlQuery
                Try

                    Dim sdr As SqliteDataReader
                    sqlQuery.CommandType = CommandType.Text

                    sdr = Await sqlQuery.ExecuteReaderAsync()
                    Using sdr
                        While sdr.Read()
                            rtn.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' Returning inside Using still disposes the reader and the command.
                    Return rtn
                Catch ex As Exception
                    rtn.Success = False
                    rtn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    rtn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlQuery)
                    Return rtn
                End Try
            End Using

        Else
            ' When validation fails the query is not run and the validation error is returned.
            rtn.Success = False
            rtn.ErrorContext = localTableValidation.ErrorContext
        End If

        Return rtn
    End Function

    ''' <summary>
    ''' Returns the single row with this ID that is not soft-deleted. If no row matches, Model stays
    ''' as the new reply left it and Success is not changed.
    ''' </summary>
    Public Async Function ReportTechniqueLevelLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKReportTechniqueLevelModel))

        Dim validTableResp = ValidateLocalTable(UseMasterDatabase)
        If Not validTableResp.Success Then
            Return New ServerLKModelReplyContext(Of LKReportTechniqueLevelModel) With {.Success = False, .ErrorContext = validTableResp.ErrorContext}
        End If

        Dim TargetTableName As String = "tblReportTechniqueLevel"

        If UseMasterDatabase Then
            TargetTableName += "Master"
        End If

        Dim rtn = New ServerLKModelReplyContext(Of LKReportTechniqueLevelModel)()
        ' LookupSQL's text contains no braces, so String.Format only fills {0} with the ID. The ID
        ' is written in the same Guid.ToString() form the sync methods store, so the text
        ' comparison matches.
        Dim sqlQuery = New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) + " where ReportTechniqueLevel = '{0}' and " + TargetTableName + ".RecordDeleted=0 ", ID.ToString()), LocalDatabase.LocalDatabaseConnection)

        Using sqlQuery
            Try
                Dim sdr As SqliteDataReader
                sqlQuery.CommandType = CommandType.Text
                sdr = Await sqlQuery.ExecuteReaderAsync()


                Using sdr
                    ' The loop runs at most once, because the ID is the primary key.
                    While sdr.Read()
                        rtn.Model = ReadLookup(sdr)
                    End While
                End Using
            Catch ex As Exception
                rtn.Success = False
                rtn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                rtn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlQuery)
            End Try
        End Using

        Return rtn
    End Function

    ''' <summary>
    ''' Reads the local rows for one report level that are not soft-deleted. By default they are
    ''' sorted by ReportTechnique, unqualified here, unlike the general lookup.
    ''' </summary>
    Public Async Function ReportTechniqueLevelLookupByReportLevelAsync(ByVal ReportLevel As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKReportTechniqueLevelModel))

        Dim rtn = New ServerModelListReplyContext(Of LKReportTechniqueLevelModel)()
        Dim localTableValidation = ValidateLocalTable(UseMasterDatabase)
        If Not localTableValidation.Success Then
            rtn.Success = False
            rtn.ErrorContext = localTableValidation.ErrorContext
            Return rtn
        End If
        Dim TargetTableName As String = "tblReportTechniqueLevel"

        If UseMasterDatabase Then
            TargetTableName += "Master"
        End If
        Dim lookupParameters = ""
        Dim sortOrder = GetLookupListSortOrder()
        If sortOrder = "" Then
            sortOrder = "order by ReportTechnique"
        End If
        lookupParameters = LookupSQL(UseMasterDatabase)
        ' String.Format below fills {0} with the Guid in its default hyphenated form, the same
        ' form the sync methods store.
        lookupParameters += " where ReportLevel = '{0}' and " + TargetTableName + ".RecordDeleted=0 " + sortOrder

        Dim sqlQuery = New SqliteCommand(String.Format(lookupParameters, ReportLevel), LocalDatabase.LocalDatabaseConnection)

        Using sqlQuery
            Try
                Dim sdr As SqliteDataReader
                sqlQuery.CommandType = CommandType.Text
                sdr = Await sqlQuery.ExecuteReaderAsync()
                Using sdr
                    While sdr.Read()
                        rtn.ModelList.Add(ReportTechniqueLevelProxy.ReadLookup(CType(sdr, SqliteDataReader)))
                    End While
                End Using
            Catch ex As Exception
                rtn.Success = False
                rtn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                rtn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlQuery)
            End Try
        End Using

        Return rtn
    End Function

    ''' <summary>
    ''' Same as the report-level lookup above but filters on ReportTechnique, and the default sort
    ''' is on the same column it filters by.
    ''' </summary>
    Public Async Function ReportTechniqueLevelLookupByReportTechniqueAsync(ByVal ReportTechnique As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKReportTechniqueLevelModel))

        Dim rtn = New ServerModelListReplyContext(Of LKReportTechniqueLevelModel)()
        Dim localTableValidation = ValidateLocalTable(UseMasterDatabase)
        If Not localTableValidation.Success Then
            rtn.Success = False
            rtn.ErrorContext = localTableValidation.ErrorContext
            Return rtn
        End If
        Dim TargetTableName As String = "tblReportTechniqueLevel"

        If UseMasterDatabase Then
            TargetTableName += "Master"
        End If
        Dim lookupParameters = ""
        Dim sortOrder = GetLookupListSortOrder()

        If sortOrder = "" Then
            sortOrder = "order by ReportTechnique"
        End If
        lookupParameters = LookupSQL(UseMasterDatabase)
        ' {0} is filled with the ReportTechnique GUID by String.Format on the next statement.
        lookupParameters += " where ReportTechnique = '{0}' and " + TargetTableName + ".RecordDeleted=0 " + sortOrder

        Dim sqlQuery = New SqliteCommand(String.Format(lookupParameters, ReportTechnique), LocalDatabase.LocalDatabaseConnection)

        Using sqlQuery
            Try
                Dim sdr As SqliteDataReader
                sqlQuery.CommandType = CommandType.Text
                sdr = Await sqlQuery.ExecuteReaderAsync()
                Using sdr
                    While sdr.Read()
                        rtn.ModelList.Add(ReportTechniqueLevelProxy.ReadLookup(CType(sdr, SqliteDataReader)))
                    End While
                End Using
            Catch ex As Exception
                rtn.Success = False
                rtn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                rtn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlQuery)
            End Try
        End Using

        Return rtn

    End Function

End Class
