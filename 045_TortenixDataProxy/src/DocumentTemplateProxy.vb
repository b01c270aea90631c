' Keeps a local SQLite table of document template records in step with a remote service, and also
' wraps the remote list, get and update calls for those records. Remote methods pass a route and a
' query string or model to the generic GetListAsync, GetAsync, UpdateAsync and GetToSyncAsync
' helpers. Each method that runs a command on LocalDatabase.LocalDatabaseConnection first calls
' ValidateLocalTable, which creates or rebuilds tblDocumentTemplate, or tblDocumentTemplateMaster
' when the master flag is set, and records it in LocalDatabase.ValidatedObjectList. Sync writes
' insert or update rows and stamp ModifiedDateTime or LastSyncDateTime according to RecordInSync.
' Deletes either remove rows or set RecordDeleted, and lookups read only rows whose RecordDeleted
' is 0, mapping them through ReadLookup.
Imports System
Imports System.Collections.Generic
Imports System.Text
Imports System.Threading.Tasks
Imports Microsoft.Data.Sqlite

Imports Tortenix
Imports Tortenix.Core
Imports Tortenix.Models
Imports System.Linq

''' <summary>
''' Proxy for document templates: remote calls go through the generic helpers, and local calls run
''' SqliteCommands against the table that ValidateLocalTable manages.
''' </summary>
Public Class DocumentTemplateProxy
    Inherits TortenixBaseProxy
    
    ''' <summary>
    ''' Leaves APIKey at whatever value it already holds; nothing else is set up here.
    ''' </summary>
    Public Sub New()
        
    End Sub

    ''' <summary>
    ''' Keeps the supplied key in APIKey; no other setup is done.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        Me.APIKey = APIKey

    End Sub

    ''' <summary>
    ''' Makes sure the local table matches schema version 1 before it is used. The reply is True
    ''' when the table was already current or was checked earlier in this session, and False when it
    ''' has just been created empty. On any failure Success is False and the name is not recorded,
    ''' so the next call repeats the whole check. Example: no version row (-1) and no table means it
    ''' creates the table, inserts the version row and replies False.
    ''' </summary>
    Public Overloads Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim OutputReply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim LocalObjectNameText As String = "tblDocumentTemplate"
        ' The master table is separate, with its own version row in tblSyncTables and its own
        ' entry in ValidatedObjectList, so each of the two names is validated on its own.
        If UseMasterDatabase Then LocalObjectNameText += "Master"
        'Check is the Table has already been checked and if not, validate it.
        If Not LocalDatabase.ValidatedObjectList.Contains(LocalObjectNameText) Then
            ' The schema version this code expects. Any stored version that differs forces a drop
            ' and recreate, which discards the local rows.
            Dim LocalObjectVersionNo As Integer = 1
            'Get the DataBase Version Number.
            Dim LocalDatabaseVersionNoResult = LocalDatabase.GetLocalObjectVersionNo(LocalObjectNameText)
            If Not LocalDatabaseVersionNoResult.Success Then
                ' Turns the failed version lookup into a Boolean reply with ReplyObject False,
                ' keeping that lookup's error details.
                OutputReply = LocalDatabaseVersionNoResult.asServerObjectReplyContext(Of Boolean)(False)
                Return OutputReply
            End If
            Dim TableExistsResult = LocalDatabase.TableExists(LocalObjectNameText)
            If Not TableExistsResult.Success Then
                ' A failed existence check is handed straight back to the caller with its own
                ' error context.
                Return TableExistsResult
            End If
            Dim LocalDatabaseVersionNo As Integer = LocalDatabaseVersionNoResult.ReplyObject
            Dim TableExists As Boolean = TableExistsResult.ReplyObject
            'Check if they are the same
            If LocalDatabaseVersionNo <> LocalObjectVersionNo OrElse Not TableExists Then
                ' Drop happens only when the table is present. Example: a stored version of 0 with
                ' an existing table gives drop, create, then an update of the version row to 1.
                If TableExists Then
                    'drop it.
                    Dim ExecuteLocalSQLResult = LocalDatabase.ExecuteLocalSQL("Drop table " & LocalObjectNameText & "")
                    If Not ExecuteLocalSQLResult.Success Then
                        OutputReply.Success = False
                        OutputReply.ErrorContext = ExecuteLocalSQLResult.ErrorContext
                        Return OutputReply
                    End If
                End If
                'Create the table.
                Dim CreateTableSQLBuilder As New StringBuilder
                ' SQLite maps these declared types by affinity: nvarchar and text give TEXT,
                ' smallint gives INTEGER, and datetime, bit and boolean give NUMERIC. The key
                ' holds the GUID as text, which ReadLookup parses back with Guid.Parse.
                CreateTableSQLBuilder.AppendLine("CREATE TABLE " & LocalObjectNameText & "(")
                CreateTableSQLBuilder.AppendLine("  [DocumentTemplate] [text]  Not NULL Primary Key, ")
                CreateTableSQLBuilder.AppendLine("  [DocumentTemplateVariationName] [nvarchar]  Not NULL, ")
                CreateTableSQLBuilder.AppendLine("  [DocumentTemplateName] [nvarchar]  Not NULL, ")
                CreateTableSQLBuilder.AppendLine("  [DocumentTemplateDateModified] [datetime]  Not NULL, ")
                CreateTableSQLBuilder.AppendLine("  [DocumentTemplateType] [smallint]  Not NULL, ")
                CreateTableSQLBuilder.AppendLine("  [Archive] [bit]  Not NULL, ")
                ' RecordDeleted has no default and may not be null, so every insert must supply
                ' it. The insert in UpdateDocumentTemplateListToSyncAsync writes 0.
                CreateTableSQLBuilder.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                ' The sync writers leave ModifiedDateTime null when a record is in sync and set it
                ' to the current time for local changes.
                CreateTableSQLBuilder.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                CreateTableSQLBuilder.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim CreateSQLResult = LocalDatabase.ExecuteLocalSQL(CreateTableSQLBuilder.ToString)
                If Not CreateSQLResult.Success Then
                    OutputReply.Success = False
                    OutputReply.ErrorContext = CreateSQLResult.ErrorContext
                    Return OutputReply
                End If
                'Update the database version
                If LocalDatabaseVersionNo = -1 Then
                    ' A version of -1 is treated as no row yet for this table, so one is inserted.
                    ' Any other value means a row exists and is updated to 1.
                    CreateSQLResult = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & LocalObjectNameText & "',1)")
                    If Not CreateSQLResult.Success Then
                        OutputReply.Success = False
                        OutputReply.ErrorContext = CreateSQLResult.ErrorContext
                        Return OutputReply
                    End If
                Else
                    CreateSQLResult = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & LocalObjectNameText & "'")
                    If Not CreateSQLResult.Success Then
                        OutputReply.Success = False
                        OutputReply.ErrorContext = CreateSQLResult.ErrorContext
                        Return OutputReply
                    End If
                End If
                ' False tells GetDocumentTemplateToSyncAsync that the table was just (re)created
                ' and holds no rows.
                OutputReply.ReplyObject = False
            End If
            ' Reached only after the table is current, because every failure above returns first.
            ' Later calls then skip all the database checks for this name.
            LocalDatabase.ValidatedObjectList.Add("" & LocalObjectNameText & "")
        End If
        Return OutputReply
    End Function

    ''' <summary>
    ''' Maps the current reader row to a lookup model by column name, so it works with the Select *
    ''' from LookupSQL. CStr, CDate, CInt and CBool throw on DBNull, and every column read here is
    ''' declared Not NULL. The sync writers store DocumentTemplateDateModified as "yyyy-MM-dd HH:mm"
    ''' text, so seconds are already gone when CDate reads it back.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKDocumentTemplateModel
        Dim OutputLookup As New LKDocumentTemplateModel
        OutputLookup.DocumentTemplate = Guid.Parse(CStr(sdr("DocumentTemplate")))
        OutputLookup.DocumentTemplateVariationName = CStr(sdr("DocumentTemplateVariationName"))
        OutputLookup.DocumentTemplateName = CStr(sdr("DocumentTemplateName"))
        OutputLookup.DocumentTemplateDateModified = CDate(sdr("DocumentTemplateDateModified"))
        OutputLookup.DocumentTemplateType = CInt(sdr("DocumentTemplateType"))
        OutputLookup.Archive = CBool(sdr("Archive"))
        Return OutputLookup
    End Function

    ''' <summary>
    ''' Returns the unfiltered select. Callers append a where clause that qualifies RecordDeleted
    ''' with the same table name, so that name must match the one chosen here.
    ''' </summary>
    Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
        Dim LocalObjectNameText As String = "tblDocumentTemplate"
        If UseMasterDatabase Then LocalObjectNameText += "Master"
        Return "Select * from " & LocalObjectNameText & ""
    End Function

    ''' <summary>
    ''' Builds a query string such as IncludeArchive=True&amp;Offset=0&amp;Take=50, because
    ''' String.Format writes Boolean values as True or False.
    ''' </summary>
    Public Async Function GetDocumentTemplateListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DocumentTemplateModel))
        Dim Parameters As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of DocumentTemplateModel)("DocumentTemplate/GetDocumentTemplateListAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The Guid is formatted in its default hyphenated form, and the dependants mask is passed
    ''' through unchanged as an integer.
    ''' </summary>
    Public Async Function GetDocumentTemplateAsync(ByVal DocumentTemplate As System.Guid, ByVal DocumentTemplateDependantsMask As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of DocumentTemplateModel))
        Dim Parameters As String = String.Format("DocumentTemplate={0}&DocumentTemplateDependantsMask={1}", DocumentTemplate, DocumentTemplateDependantsMask)
        Return Await GetAsync(Of DocumentTemplateModel)("DocumentTemplate", Parameters, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' A failed update leaves the model's change tracking untouched, so the same model can be sent
    ''' again.
    ''' </summary>
    Public Async Function UpdateDocumentTemplateAsync(ByVal DocumentTemplateModel As DocumentTemplateModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim OutputReplyContext As ServerReplyContext = Await UpdateAsync(Of DocumentTemplateModel)("DocumentTemplate", DocumentTemplateModel, UseMaster).ConfigureAwait(False)
        'If the call was successful then update the DocumentTemplateModel so that it has currency.
        If OutputReplyContext.Success Then DocumentTemplateModel.AcceptAllChanges()
        Return OutputReplyContext
    End Function

    ''' <summary>
    ''' Validates the local table first and passes its flag (False right after the table was
    ''' rebuilt, True otherwise) to GetToSyncAsync as the second argument.
    ''' </summary>
    Public Async Function GetDocumentTemplateToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncDocumentTemplateModel))
        Dim ValidateLocalTableResult = ValidateLocalTable(UseMasterDatabase)
        If ValidateLocalTableResult.Success Then
            Return Await GetToSyncAsync(Of syncDocumentTemplateModel)("DocumentTemplate", ValidateLocalTableResult.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim OutputReply As New ServerLKModelListReplyContext(Of syncDocumentTemplateModel)
            ' Validation failed, so no remote call is made and the reply carries only the
            ' validation error.
            OutputReply.SetError(ValidateLocalTableResult.ErrorContext, "")
            Return OutputReply
        End If
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list so it follows exactly the same upsert path as a
    ''' batch.
    ''' </summary>
    Public Async Function UpdateDocumentTemplateToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncDocumentTemplateModel As syncDocumentTemplateModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim syncDocumentTemplateModels As New List(Of syncDocumentTemplateModel)
        syncDocumentTemplateModels.Add(syncDocumentTemplateModel)
        Return Await UpdateDocumentTemplateListToSyncAsync(RecordInSync, syncDocumentTemplateModels, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Upserts each model into the local table. The three commands are built once and reused, with
    ''' their parameters cleared for each item. Items run in order. A failed existence check or
    ''' update returns at once, and a failed insert ends the loop. Either way, items written before
    ''' the failure stay written, because no transaction wraps the loop. The Finally block disposes
    ''' all three commands, including on the early returns.
    ''' </summary>
    Public Async Function UpdateDocumentTemplateListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncDocumentTemplateModels As List(Of syncDocumentTemplateModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValidateLocalTableResult = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateLocalTableResult.Success Then Return ValidateLocalTableResult.ToServerReplyContext
        Dim LocalObjectNameText As String = "tblDocumentTemplate"
        If UseMasterDatabase Then LocalObjectNameText += "Master"
        'Create commands for updating and inserting records.
        Dim dbGetCmd = New SqliteCommand("Select [DocumentTemplate] from " & LocalObjectNameText & " where DocumentTemplate = @DocumentTemplate", LocalDatabase.LocalDatabaseConnection)
        dbGetCmd.CommandType = CommandType.Text
        Dim dbUpdateCmd = New SqliteCommand("Update " & LocalObjectNameText & " Set [DocumentTemplate] = @DocumentTemplate,[DocumentTemplateVariationName] = @DocumentTemplateVariationName,[DocumentTemplateName] = @DocumentTemplateName,[DocumentTemplateDateModified] = @DocumentTemplateDateModified,[DocumentTemplateType] = @DocumentTemplateType,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [DocumentTemplate]= @DocumentTemplate", LocalDatabase.LocalDatabaseConnection)
        dbUpdateCmd.CommandType = CommandType.Text
        ' New rows always get RecordDeleted 0, so lookups see them. The update statement never
        ' touches RecordDeleted, so a soft-deleted row stays hidden after it is updated.
        Dim dbInsertCmd = New SqliteCommand("Insert into " & LocalObjectNameText & "([DocumentTemplate],[DocumentTemplateVariationName],[DocumentTemplateName],[DocumentTemplateDateModified],[DocumentTemplateType],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@DocumentTemplate,@DocumentTemplateVariationName,@DocumentTemplateName,@DocumentTemplateDateModified,@DocumentTemplateType,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        dbInsertCmd.CommandType = CommandType.Text

        Dim OutputReplyContext As New ServerReplyContext
        Try
            For Each syncDocumentTemplateModelItem As syncDocumentTemplateModel In syncDocumentTemplateModels
                Dim recordExists As Boolean = False
                'check if we are the server database...
                If LocalDatabase.IsNewDatabase Then
                    recordExists = False 'if we are just inserting.
                Else
                    dbGetCmd.Parameters.Clear()
                    ' The GUID is compared as its ToString text, which is the form the insert
                    ' stores.
                    dbGetCmd.Parameters.AddWithValue("@DocumentTemplate", syncDocumentTemplateModelItem.DocumentTemplate.ToString())
                    Try
                        Using sdr1 As SqliteDataReader = Await dbGetCmd.ExecuteReaderAsync
                            ' Any returned row marks the record as existing. The primary key
                            ' allows at most one.
                            While sdr1.Read()
                                recordExists = True
                            End While
                        End Using
                    Catch ex As Exception
                        OutputReplyContext.Success = False
                        OutputReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        OutputReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(dbGetCmd)
                        Return OutputReplyContext
                    End Try
                End If
                If recordExists Then
                    dbUpdateCmd.Parameters.Clear()
                    dbUpdateCmd.Parameters.AddWithValue("@DocumentTemplate", syncDocumentTemplateModelItem.DocumentTemplate.ToString())
                    dbUpdateCmd.Parameters.AddWithValue("@DocumentTemplateVariationName", syncDocumentTemplateModelItem.DocumentTemplateVariationName)
                    dbUpdateCmd.Parameters.AddWithValue("@DocumentTemplateName", syncDocumentTemplateModelItem.DocumentTemplateName)
                    ' Dates are stored as minute-precision text, so seconds and fractions are
                    ' dropped.
                    dbUpdateCmd.Parameters.AddWithValue("@DocumentTemplateDateModified", String.Format("{0:yyyy-MM-dd HH:mm}", syncDocumentTemplateModelItem.DocumentTemplateDateModified))
                    dbUpdateCmd.Parameters.AddWithValue("@DocumentTemplateType", syncDocumentTemplateModelItem.DocumentTemplateType)
                    dbUpdateCmd.Parameters.AddWithValue("@Archive", syncDocumentTemplateModelItem.Archive)
                    ' In-sync records get a null ModifiedDateTime and a LastSyncDateTime of now.
                    ' Local changes get ModifiedDateTime of now and keep the model's
                    ' LastSyncDateTime.
                    If RecordInSync Then
                        dbUpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        dbUpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                    Else
                        dbUpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        dbUpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncDocumentTemplateModelItem.LastSyncDateTime))
                    End If
                    Try
                        ' An update that matches no row does not fail; only an exception from the
                        ' command leads to the catch below.
                        Await dbUpdateCmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        OutputReplyContext.Success = False
                        OutputReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        OutputReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(dbUpdateCmd)
                        Return OutputReplyContext
                    End Try
                Else
                    dbInsertCmd.Parameters.Clear()
                    dbInsertCmd.Parameters.AddWithValue("@DocumentTemplate", syncDocumentTemplateModelItem.DocumentTemplate.ToString())
                    dbInsertCmd.Parameters.AddWithValue("@DocumentTemplateVariationName", syncDocumentTemplateModelItem.DocumentTemplateVariationName)
                    dbInsertCmd.Parameters.AddWithValue("@DocumentTemplateName", syncDocumentTemplateModelItem.DocumentTemplateName)
                    dbInsertCmd.Parameters.AddWithValue("@DocumentTemplateDateModified", String.Format("{0:yyyy-MM-dd HH:mm}", syncDocumentTemplateModelItem.DocumentTemplateDateModified))
                    dbInsertCmd.Parameters.AddWithValue("@DocumentTemplateType", syncDocumentTemplateModelItem.DocumentTemplateType)
                    dbInsertCmd.Parameters.AddWithValue("@Archive", syncDocumentTemplateModelItem.Archive)
                    If RecordInSync Then
                        dbInsertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        dbInsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                    Else
                        dbInsertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        dbInsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncDocumentTemplateModelItem.LastSyncDateTime))
                    End If
                    Try
                        Await dbInsertCmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        OutputReplyContext.Success = False
                        OutputReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        OutputReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(dbInsertCmd)
                        ' Leaves the loop so later items are skipped, and the error set here is
                        ' returned after the Finally block disposes the commands.
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            ' Catches exceptions raised outside the per-command handlers, such as while building
            ' parameters, and records the connection string instead of a command.
            OutputReplyContext.Success = False
            OutputReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            OutputReplyContext.ErrorContext.AdditionalInformation =
            "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            dbGetCmd.Dispose()
            dbUpdateCmd.Dispose()
            dbInsertCmd.Dispose()
        End Try
        Return OutputReplyContext
    End Function

    ''' <summary>
    ''' With RecordInSync the row is removed outright. Otherwise RecordDeleted is set to 1, so
    ''' lookups hide the row but it stays in the table. A GUID with no matching row changes nothing
    ''' and still returns success, because the affected row count is not checked.
    ''' </summary>
    Public Async Function DeleteDocumentTemplateToSyncAsync(ByVal RecordInSync As Boolean, ByVal DocumentTemplate As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValidateLocalTableResult = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateLocalTableResult.Success Then Return ValidateLocalTableResult.ToServerReplyContext
        Dim LocalObjectNameText As String = "tblDocumentTemplate"
        If UseMasterDatabase Then LocalObjectNameText += "Master"
        Dim OutputReplyContext As New ServerReplyContext
        If RecordInSync Then
            Using dbDeleteCmd As New SqliteCommand("Delete from " & LocalObjectNameText & " where [DocumentTemplate] = @DocumentTemplate", LocalDatabase.LocalDatabaseConnection)
                dbDeleteCmd.CommandType = CommandType.Text
                Try
                    dbDeleteCmd.Parameters.AddWithValue("@DocumentTemplate", DocumentTemplate.ToString)
                    Await dbDeleteCmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    OutputReplyContext.Success = False
                    OutputReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    OutputReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(dbDeleteCmd)
                End Try
            End Using
        Else
            Using dbDeleteCmd As New SqliteCommand("Update " & LocalObjectNameText & " Set RecordDeleted = 1 where [DocumentTemplate] = @DocumentTemplate", LocalDatabase.LocalDatabaseConnection)
                dbDeleteCmd.CommandType = CommandType.Text
                Try
                    dbDeleteCmd.Parameters.AddWithValue("@DocumentTemplate", DocumentTemplate.ToString)
                    Await dbDeleteCmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    OutputReplyContext.Success = False
                    OutputReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    OutputReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(dbDeleteCmd)
                End Try
            End Using
        End If
        Return OutputReplyContext

    End Function

    ''' <summary>
    ''' Same choice between a hard delete and setting RecordDeleted as
    ''' DeleteDocumentTemplateToSyncAsync, but for many GUIDs in one statement, so either all
    ''' matching rows change or the single command fails.
    ''' </summary>
    Public Async Function DeleteDocumentTemplateListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncDocumentTemplateGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValidateLocalTableResult = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateLocalTableResult.Success Then Return ValidateLocalTableResult.ToServerReplyContext
        Dim LocalObjectNameText As String = "tblDocumentTemplate"
        If UseMasterDatabase Then LocalObjectNameText += "Master"
        Dim sqlGuidList As String = ""
        ' The comma is added only before the second and later GUIDs, so two GUIDs give 'g1','g2'
        ' with no trailing comma.
        For Each syncDocumentTemplateGuid As Guid In syncDocumentTemplateGuids
            If Not sqlGuidList = "" Then
                sqlGuidList += ","
            End If
            ' Guid.ToString gives only hex digits and hyphens, so wrapping each value in single
            ' quotes is enough to form the SQL literal.
            sqlGuidList += "'" & syncDocumentTemplateGuid.ToString & "'"
        Next
        Dim OutputReplyContext As New ServerReplyContext
        If RecordInSync Then
            Using dbDeleteCmd As New SqliteCommand("Delete from " & LocalObjectNameText & " where [DocumentTemplate] In (" & sqlGuidList & ")", LocalDatabase.LocalDatabaseConnection)
                dbDeleteCmd.CommandType = CommandType.Text
                Try
                    Await dbDeleteCmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    OutputReplyContext.Success = False
                    OutputReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    OutputReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(dbDeleteCmd)
                End Try
            End Using
        Else
            Using dbDeleteCmd As New SqliteCommand("Update " & LocalObjectNameText & " Set RecordDeleted = 1 where [DocumentTemplate] In (" & sqlGuidList & ")", LocalDatabase.LocalDatabaseConnection)
                dbDeleteCmd.CommandType = CommandType.Text
                Try
                    Await dbDeleteCmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    OutputReplyContext.Success = False
                    OutputReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    OutputReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(dbDeleteCmd)
                End Try
            End Using
        End If
        Return OutputReplyContext
    End Function

    ''' <summary>
    ''' Returns the lookup models for all rows that are not deleted, optionally narrowed by
    ''' Predicate, which is SQL text placed into the where clause. Example with Predicate "Archive =
    ''' 0" and no custom sort: Select * from tblDocumentTemplate where (Archive = 0) and
    ''' tblDocumentTemplate.RecordDeleted = 0 order by
    ''' tblDocumentTemplate.DocumentTemplateVariationName.
    ''' </summary>
    Public Async Function DocumentTemplateLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKDocumentTemplateModel))
        Dim OutputReplyContext As New ServerLKModelListReplyContext(Of LKDocumentTemplateModel)
        'Check the table has been validated for use, if not validate it.
        Dim LocalTableReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim LocalObjectNameText As String = "tblDocumentTemplate"
        If UseMasterDatabase Then LocalObjectNameText += "Master"
        If LocalTableReply.Success Then
            Dim LookupSQLStatement As String = ""
            ' The custom sort text is appended as is, so it must be a complete clause starting
            ' with "order by". An empty string selects the default sort by variation name.
            Dim SortOrderString As String = Me.GetLookupListSortOrder
            If SortOrderString = "" Then   'use the default
                SortOrderString = "order by " & LocalObjectNameText & ".DocumentTemplateVariationName"
            End If
            
            LookupSQLStatement = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                LookupSQLStatement = LookupSQLStatement & " where " & LocalObjectNameText & ".RecordDeleted = 0 " & SortOrderString
            Else
                ' The parentheses keep an OR inside Predicate from bypassing the RecordDeleted
                ' filter.
                LookupSQLStatement = LookupSQLStatement & " where (" & Predicate & ") and " & LocalObjectNameText & ".RecordDeleted = 0 " & SortOrderString
            End If
            Using sqlitecmd As New SqliteCommand(LookupSQLStatement, LocalDatabase.LocalDatabaseConnection)
                Try
                    sqlitecmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await sqlitecmd.ExecuteReaderAsync
                        While sdr.Read()
                            OutputReplyContext.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' Reached only after every row has been read, so the list is complete when
                    ' Success is left unchanged.
                    Return OutputReplyContext
                Catch ex As Exception
                    ' A read failure can leave part of the rows already in ModelList, so callers
                    ' should check Success before using the list.
                    OutputReplyContext.Success = False
                    OutputReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    OutputReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlitecmd)
                    Return OutputReplyContext
                End Try
            End Using
        Else
            ' Validation failed, so no query runs and ModelList stays empty.
            OutputReplyContext.Success = False
            OutputReplyContext.ErrorContext = LocalTableReply.ErrorContext
            Return OutputReplyContext
        End If
    End Function

    ''' <summary>
    ''' Reads one record that is not deleted, by GUID. If nothing matches, Model keeps the reply's
    ''' default and Success is unchanged. If the read fails, Success is False and the command text
    ''' is attached to the error.
    ''' </summary>
    Public Async Function DocumentTemplateLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKDocumentTemplateModel))
        'Check the table has been validated for use, if not validate it.
        Dim LocalTableReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim LocalObjectNameText As String = "tblDocumentTemplate"
        If UseMasterDatabase Then LocalObjectNameText += "Master"
        If LocalTableReply.Success Then
            Dim OutputReplyContext As New ServerLKModelReplyContext(Of LKDocumentTemplateModel)
            ' LookupSQL's text contains no braces, so String.Format substitutes only {0}, the
            ' GUID's hyphenated text.
            Using sqlitecmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where DocumentTemplate = '{0}' and " & LocalObjectNameText & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
                Try
                    sqlitecmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await sqlitecmd.ExecuteReaderAsync
                        While sdr.Read()
                            ' The loop keeps the last row read. The primary key allows at most
                            ' one.
                            OutputReplyContext.Model = ReadLookup(sdr)
                        End While
                    End Using
                Catch ex As Exception
                    OutputReplyContext.Success = False
                    OutputReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    OutputReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlitecmd)
                End Try
                ' Returned both after a successful read and after a caught failure. The command is
                ' disposed once this leaves the Using block.
                Return OutputReplyContext
            End Using
        Else
            ' Validation errors are passed on without a model and without running any query.
            Return New ServerLKModelReplyContext(Of LKDocumentTemplateModel) With {.Success = False, .ErrorContext = LocalTableReply.ErrorContext}
        End If
    End Function 

End Class
