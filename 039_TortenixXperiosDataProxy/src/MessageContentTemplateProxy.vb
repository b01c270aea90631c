' Keeps message content templates in a local SQLite table and also reads or saves them through
' remote API routes, using helpers inherited from TortenixBaseProxy. Each local method picks its
' table from UseMasterDatabase: tblMessageContentTemplate, or the same name with Master appended
' when the flag is set. The flag therefore has to be fixed by a constructor before any call.
' ValidateLocalTable creates the table when it is missing or its recorded version differs, and the
' other local methods assume that table and its columns exist. The sync methods upsert or delete
' rows inside one transaction per call. Every lookup method ends in
' MessageContentTemplateLookupAsync, which leaves out soft-deleted rows.
Imports Microsoft.Data.Sqlite
Imports System.Data.Common
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

Public Class MessageContentTemplateProxy
    Inherits TortenixBaseProxy

#Region "Constructor"

    ''' <summary>
    ''' Leaves UseMasterDatabase, UseUnauthorisedAPIService and APIKey at whatever the base
    ''' constructor gives them.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <param name="APIKey">Provide the API key for the API to use</param>
    ''' <param name="UseMaster">TRUE - Master Database | FALSE - Customer Specific database</param>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        ' The base constructor runs first, so these three assignments replace any base defaults.
        ' UseUnauthorisedAPIService defaults to True in this overload but to False in the
        ' Boolean-only overload below.
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <param name="UseMaster">TRUE - Master Database | FALSE - Customer Specific database</param>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        ' No API key is assigned here, so APIKey keeps the value the base constructor gave it.
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

#End Region

#Region "Local Database"

    ''' <summary>
    ''' Returns ReplyObject True when the table already existed at the expected version, and False
    ''' when it had to be created. On any failure Success is False and the ErrorContext comes from
    ''' the step that failed.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        Dim rtn As New ServerObjectReplyContext(Of Boolean) With {
            .ReplyObject = True
        }

        Dim localTableName = "tblMessageContentTemplate"
        If UseMasterDatabase Then localTableName = localTableName & "Master"

        Using Connection As New DatabaseConnection

            ' This is the schema version this code expects. Raising it makes the next call drop
            ' and rebuild every existing local copy, and their rows are lost.
            Dim DatabaseVersion As Integer = 1
            Dim oLVN = LocalDatabase.GetLocalObjectVersionNo(localTableName, Connection.Connection)
            ' A failed version read is turned into a Boolean reply with ReplyObject False and
            ' returns before the table is touched.
            If Not oLVN.Success Then
                rtn = oLVN.AsServerObjectReplyContext(False)
                Return rtn
            End If

            Dim oTE = LocalDatabase.TableExists(localTableName, Connection.Connection)
            ' The existence check already has the reply type this method returns, so a failure is
            ' passed back unchanged.
            If Not oTE.Success Then Return oTE

            ' The table is rebuilt when either the version differs or the table is absent. For
            ' example, an existing table with stored version 0 is dropped and recreated, while a
            ' missing table skips the drop and only runs the create statements.
            If oLVN.ReplyObject <> DatabaseVersion OrElse Not oTE.ReplyObject Then

                ' The drop runs only for an existing table, because a plain DROP TABLE on a
                ' missing table is an SQLite error.
                If oTE.ReplyObject Then
                    Dim dTR = LocalDatabase.ExecuteLocalSQL("Drop table " & localTableName & "", Connection.Connection)
                    If Not dTR.Success Then
                        rtn.Success = False
                        rtn.ErrorContext = dTR.ErrorContext
                        Return rtn
                    End If
                End If

                ' The model supplies the create statements for the chosen table variant. They run
                ' in order, and the first failure ends the loop and returns, so statements already
                ' executed are not undone.
                Dim stmnts = MessageContentTemplateModel.GetCreateSQLite(UseMasterDatabase)
                For Each cStmnt In stmnts
                    Dim createReply = LocalDatabase.ExecuteLocalSQL(cStmnt, Connection.Connection)
                    If Not createReply.Success Then
                        rtn.Success = False
                        rtn.ErrorContext = createReply.ErrorContext
                        Return rtn
                    End If
                Next
                ' Reports to the caller that the table was created during this call.
                rtn.ReplyObject = False

            End If

        End Using

        Return rtn

    End Function

    ''' <summary>
    ''' Maps the current reader row to a lookup model by column name, so the query must return every
    ''' column named here. The ID text goes through Guid.Parse, which throws on malformed text.
    ''' ServiceType goes through ReadSQLiteNullable so a NULL column is handled as a nullable Guid.
    ''' Being Shared, it needs no proxy instance.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKMessageContentTemplateModel
        Return New LKMessageContentTemplateModel With {
            .MessageContentTemplateID = Guid.Parse(sdr("MessageContentTemplateID")),
            .MessageContentTemplateDsc = sdr("MessageContentTemplateDsc"),
            .MessageContentTemplateFullDsc = sdr("MessageContentTemplateFullDsc"),
            .Share = sdr("Share"),
            .OverrideType = sdr("OverrideType"),
            .MessageContentCategory = sdr("MessageContentCategory"),
            .MessageContentType = sdr("MessageContentType"),
            .ServiceType = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ServiceType"), "Guid"),
            .MessageContentTemplate = sdr("MessageContentTemplate"),
            .SubstitutionTags = sdr("SubstitutionTags"),
            .SubstitutionValues = sdr("SubstitutionValues"),
            .Archive = sdr("Archive")
            }
    End Function

    ''' <summary>
    ''' Returns an unfiltered select on the chosen table. MessageContentTemplateLookupAsync appends
    ''' the where and order clauses directly after it, so the string must end at the table name.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim rtnSQL = "tblMessageContentTemplate"
        If UseMasterDatabase Then rtnSQL = rtnSQL & "Master"
        Return "Select * from " & rtnSQL & ""
    End Function

#End Region

#Region "Sync Methods"

    ''' <summary>
    ''' Reports True to the base proxy's sync logic for this table.
    ''' </summary>
    Protected Overrides Function IsSharedTable() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Delegates to the base GetToSyncAsync under the entity name MessageContentTemplate. The last
    ''' sync time, the paging window (Offset, Take) and the customer, owner and split-mode filters
    ''' pass through unchanged.
    ''' </summary>
    Public Async Function GetMessageContentTemplateToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of MessageContentTemplateModel))
        Return Await GetToSyncAsync(Of MessageContentTemplateModel)("MessageContentTemplate", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list, so single and batch upserts share the same
    ''' transaction and timestamp rules.
    ''' </summary>
    Public Async Function UpdateMessageContentTemplateToSyncAsync(RecordInSync As Boolean, MessageContentTemplateModel As MessageContentTemplateModel) As Task(Of ServerReplyContext)
        Return Await UpdateMessageContentTemplateListToSyncAsync(RecordInSync, New List(Of MessageContentTemplateModel) From {MessageContentTemplateModel})
    End Function

    ''' <summary>
    ''' Upserts each model into the local table inside one transaction, using a select by ID to
    ''' choose between update and insert. The three commands are built once and reused, with their
    ''' parameters cleared for each model. Any failure returns at once. Leaving the Using blocks
    ''' without Commit disposes the transaction, and the SQLite provider then rolls back the rows
    ''' already written in this batch.
    ''' </summary>
    Public Async Function UpdateMessageContentTemplateListToSyncAsync(RecordInSync As Boolean, MessageContentTemplateModels As List(Of MessageContentTemplateModel)) As Task(Of ServerReplyContext)

        Dim rtn As New ServerReplyContext

        Dim TableName = "tblMessageContentTemplate"
        If UseMasterDatabase Then TableName = TableName & "Master"

        Using Connection As New DatabaseConnection

            Using Transaction = Connection.Connection.BeginTransaction(True)

                Try

                    ' This is an existence probe: only whether a row comes back matters, not what
                    ' it contains.
                    Dim rCmd As New SqliteCommand("Select [MessageContentTemplateID] from " & TableName & " where MessageContentTemplateID = @MessageContentTemplateID", Connection.Connection, Transaction)
                    rCmd.CommandType = System.Data.CommandType.Text

                    ' Rewrites every data column and both timestamps. RecordDeleted is not in the
                    ' SET list, so updating a row that was soft-deleted leaves its flag at 1.
                    Dim uCmd As New SqliteCommand("Update " & TableName & " Set [MessageContentTemplateID] = @MessageContentTemplateID,[MessageContentTemplateDsc] = @MessageContentTemplateDsc,[MessageContentTemplateFullDsc] = @MessageContentTemplateFullDsc,[Share] = @Share,[OverrideType] = @OverrideType,[MessageContentCategory] = @MessageContentCategory,[MessageContentType] = @MessageContentType,[ServiceType] = @ServiceType,[MessageContentTemplate] = @MessageContentTemplate,[SubstitutionTags] = @SubstitutionTags,[SubstitutionValues] = @SubstitutionValues,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [MessageContentTemplateID]= @MessageContentTemplateID", Connection.Connection, Transaction)
                    uCmd.CommandType = System.Data.CommandType.Text

                    ' Inserted rows get RecordDeleted 0, which is the value the lookups filter on.
                    Dim iCmd As New SqliteCommand("Insert into " & TableName & "([MessageContentTemplateID],[MessageContentTemplateDsc],[MessageContentTemplateFullDsc],[Share],[OverrideType],[MessageContentCategory],[MessageContentType],[ServiceType],[MessageContentTemplate],[SubstitutionTags],[SubstitutionValues],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@MessageContentTemplateID,@MessageContentTemplateDsc,@MessageContentTemplateFullDsc,@Share,@OverrideType,@MessageContentCategory,@MessageContentType,@ServiceType,@MessageContentTemplate,@SubstitutionTags,@SubstitutionValues,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", Connection.Connection, Transaction)
                    iCmd.CommandType = System.Data.CommandType.Text

                    Try

                        For Each MessageContentTemplateModel In MessageContentTemplateModels

                            Dim Updated As Boolean = False

                            ' Clears the previous model's parameter so AddWithValue does not add a
                            ' second @MessageContentTemplateID.
                            rCmd.Parameters.Clear()
                            ' IDs are stored and matched as Guid.ToString text, the same form that
                            ' ReadLookup parses back with Guid.Parse.
                            rCmd.Parameters.AddWithValue("@MessageContentTemplateID", MessageContentTemplateModel.MessageContentTemplateID.ToString)

                            Try

                                Using sdr = Await rCmd.ExecuteReaderAsync
                                    ' Any returned row marks the model as existing. The reader is
                                    ' disposed at End Using, before the update or insert runs on
                                    ' the same connection.
                                    Do While sdr.Read
                                        Updated = True
                                    Loop
                                End Using

                            Catch ex As Exception
                                rtn.Success = False
                                rtn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                                ' Attaches DocumentSQLiteCommand's output for the probe command,
                                ' so the reported error is tied to the statement that failed.
                                rtn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(rCmd)
                                Return rtn
                            End Try

                            If Updated Then

                                uCmd.Parameters.Clear()

                                Try

                                    uCmd.Parameters.AddWithValue("@MessageContentTemplateID", MessageContentTemplateModel.MessageContentTemplateID.ToString)

                                    uCmd.Parameters.AddWithValue("@MessageContentTemplateDsc", MessageContentTemplateModel.MessageContentTemplateDsc)
                                    uCmd.Parameters.AddWithValue("@MessageContentTemplateFullDsc", MessageContentTemplateModel.MessageContentTemplateFullDsc)
                                    uCmd.Parameters.AddWithValue("@Share", MessageContentTemplateModel.Share)
                                    uCmd.Parameters.AddWithValue("@OverrideType", MessageContentTemplateModel.OverrideType)
                                    uCmd.Parameters.AddWithValue("@MessageContentCategory", MessageContentTemplateModel.MessageContentCategory)
                                    uCmd.Parameters.AddWithValue("@MessageContentType", MessageContentTemplateModel.MessageContentType)
                                    uCmd.Parameters.AddWithValue("@ServiceType", CoreFunctions.SetSQLiteNullable(MessageContentTemplateModel.ServiceType, "Guid"))
                                    uCmd.Parameters.AddWithValue("@MessageContentTemplate", MessageContentTemplateModel.MessageContentTemplate)
                                    uCmd.Parameters.AddWithValue("@SubstitutionTags", MessageContentTemplateModel.SubstitutionTags)
                                    uCmd.Parameters.AddWithValue("@SubstitutionValues", MessageContentTemplateModel.SubstitutionValues)

                                    uCmd.Parameters.AddWithValue("@Archive", MessageContentTemplateModel.Archive)

                                    ' RecordInSync True means the row now matches the server:
                                    ' ModifiedDateTime is cleared and LastSyncDateTime becomes
                                    ' now. Otherwise the write is a local change: ModifiedDateTime
                                    ' becomes now and the model's own LastSyncDateTime is kept.
                                    ' Both are written as local-time text in yyyy-MM-dd
                                    ' HH:mm:ss.fff form, a fixed-width year-first layout that
                                    ' sorts in time order as plain text.
                                    If RecordInSync Then
                                        uCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                        uCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    Else
                                        uCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                        uCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", MessageContentTemplateModel.LastSyncDateTime))
                                    End If

                                    ' Runs inside the shared transaction, so the change stays
                                    ' uncommitted until every model in the list has been
                                    ' processed.
                                    Await uCmd.ExecuteNonQueryAsync

                                Catch ex As Exception
                                    rtn.Success = False
                                    rtn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                                    rtn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(uCmd)
                                    Return rtn
                                End Try

                            Else

                                Try

                                    iCmd.Parameters.Clear()

                                    iCmd.Parameters.AddWithValue("@MessageContentTemplateID", MessageContentTemplateModel.MessageContentTemplateID.ToString)

                                    iCmd.Parameters.AddWithValue("@MessageContentTemplateDsc", MessageContentTemplateModel.MessageContentTemplateDsc)
                                    iCmd.Parameters.AddWithValue("@MessageContentTemplateFullDsc", MessageContentTemplateModel.MessageContentTemplateFullDsc)
                                    iCmd.Parameters.AddWithValue("@Share", MessageContentTemplateModel.Share)
                                    iCmd.Parameters.AddWithValue("@OverrideType", MessageContentTemplateModel.OverrideType)
                                    iCmd.Parameters.AddWithValue("@MessageContentCategory", MessageContentTemplateModel.MessageContentCategory)
                                    iCmd.Parameters.AddWithValue("@MessageContentType", MessageContentTemplateModel.MessageContentType)
                                    iCmd.Parameters.AddWithValue("@ServiceType", CoreFunctions.SetSQLiteNullable(MessageContentTemplateModel.ServiceType, "Guid"))
                                    iCmd.Parameters.AddWithValue("@MessageContentTemplate", MessageContentTemplateModel.MessageContentTemplate)
                                    iCmd.Parameters.AddWithValue("@SubstitutionTags", MessageContentTemplateModel.SubstitutionTags)
                                    iCmd.Parameters.AddWithValue("@SubstitutionValues", MessageContentTemplateModel.SubstitutionValues)

                                    iCmd.Parameters.AddWithValue("@Archive", MessageContentTemplateModel.Archive)

                                    ' Applies the same timestamp rule as the update branch; the
                                    ' two branches have to change together.
                                    If RecordInSync Then
                                        iCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                        iCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    Else
                                        iCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                        iCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", MessageContentTemplateModel.LastSyncDateTime))
                                    End If

                                    ' An insert that breaks a constraint on the table throws here
                                    ' and is reported with the insert command's details.
                                    Await iCmd.ExecuteNonQueryAsync

                                Catch ex As Exception
                                    rtn.Success = False
                                    rtn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                                    rtn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(iCmd)
                                    Return rtn
                                End Try

                            End If

                        Next

                    Catch ex As Exception
                        ' Catches failures outside the per-command handlers, such as a Nothing
                        ' model list. It reports the connection string because no single command
                        ' is to blame.
                        rtn.Success = False
                        rtn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                        rtn.ErrorContext.AdditionalInformation = "Connection String : " & Connection.Connection.ConnectionString
                        Return rtn
                    End Try

                    ' Commit is reached only after every model was written, and it makes the whole
                    ' batch visible at once.
                    Transaction.Commit()

                Catch ex As Exception
                    ' A failure while building the commands or committing lands here. rtn is still
                    ' returned after the Using blocks dispose the transaction.
                    rtn.Success = False
                    rtn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    rtn.ErrorContext.AdditionalInformation = "Connection String : " & Connection.Connection.ConnectionString
                End Try

            End Using

        End Using

        Return rtn

    End Function

    ''' <summary>
    ''' RecordInSync True removes the row outright. Otherwise only RecordDeleted is set to 1, which
    ''' keeps the row but hides it from the lookups. An ID with no row is not an error, because the
    ''' statement simply affects nothing.
    ''' </summary>
    Public Async Function DeleteMessageContentTemplateToSyncAsync(RecordInSync As Boolean, MessageContentTemplateID As Guid) As Task(Of ServerReplyContext)

        Dim rtn As New ServerReplyContext

        Dim TableName = "tblMessageContentTemplate"
        If UseMasterDatabase Then TableName = TableName & "Master"

        Using Connection As New DatabaseConnection

            Using Transaction = Connection.Connection.BeginTransaction(True)

                If RecordInSync Then

                    Using DeleteCommand As New SqliteCommand("Delete from " & TableName & " where [MessageContentTemplateID] = @MessageContentTemplateID", Connection.Connection, Transaction)
                        DeleteCommand.CommandType = System.Data.CommandType.Text

                        Try

                            DeleteCommand.Parameters.AddWithValue("@MessageContentTemplateID", MessageContentTemplateID.ToString)
                            Await DeleteCommand.ExecuteNonQueryAsync

                        Catch ex As Exception
                            rtn.Success = False
                            rtn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            rtn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteCommand)
                        End Try

                    End Using

                Else

                    Using UpdateCommand As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [MessageContentTemplateID] = @MessageContentTemplateID", Connection.Connection, Transaction)
                        UpdateCommand.CommandType = System.Data.CommandType.Text

                        Try

                            UpdateCommand.Parameters.AddWithValue("@MessageContentTemplateID", MessageContentTemplateID.ToString)
                            Await UpdateCommand.ExecuteNonQueryAsync

                        Catch ex As Exception
                            rtn.Success = False
                            rtn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            rtn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateCommand)
                        End Try

                    End Using

                End If

                ' Commit runs after whichever branch ran. An error caught above is not rethrown,
                ' so the reply's Success flag and ErrorContext are the only sign of it.
                Transaction.Commit()

            End Using

        End Using

        Return rtn

    End Function

    ''' <summary>
    ''' Batch form of the single delete. Every ID goes into one IN list, so all the rows are removed
    ''' or flagged by a single statement.
    ''' </summary>
    Public Async Function DeleteMessageContentTemplateListToSyncAsync(RecordInSync As Boolean, syncMessageContentTemplateIDGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim rtn As New ServerReplyContext

        Dim TableName = "tblMessageContentTemplate"
        If UseMasterDatabase Then TableName = TableName & "Master"

        Dim syncConstraint_MessageContentTemplateID As String = ""
        ' Builds a comma-separated list of quoted Guid strings. For two IDs, the first pass adds
        ' 'id1' with no comma because the string is still empty, and the second appends ,'id2',
        ' giving 'id1','id2'.
        For Each syncMessageContentTemplateID In syncMessageContentTemplateIDGuids
            If Not syncConstraint_MessageContentTemplateID = "" Then syncConstraint_MessageContentTemplateID = syncConstraint_MessageContentTemplateID & ","
            syncConstraint_MessageContentTemplateID = syncConstraint_MessageContentTemplateID & "'" & syncMessageContentTemplateID.ToString & "'"
        Next

        Using Connection As New DatabaseConnection

            Using Transaction = Connection.Connection.BeginTransaction(True)

                If RecordInSync Then

                    Using DeleteCommand As New SqliteCommand("Delete from " & TableName & " where [MessageContentTemplateID] In (" & syncConstraint_MessageContentTemplateID & ")", Connection.Connection, Transaction)
                        DeleteCommand.CommandType = System.Data.CommandType.Text

                        Try

                            Await DeleteCommand.ExecuteNonQueryAsync

                        Catch ex As Exception
                            rtn.Success = False
                            rtn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            rtn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteCommand)
                        End Try

                    End Using

                Else

                    Using UpdateCommand As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [MessageContentTemplateID] In (" & syncConstraint_MessageContentTemplateID & ")", Connection.Connection, Transaction)
                        UpdateCommand.CommandType = System.Data.CommandType.Text

                        Try

                            Await UpdateCommand.ExecuteNonQueryAsync

                        Catch ex As Exception
                            rtn.Success = False
                            rtn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            rtn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateCommand)
                        End Try

                    End Using

                End If

                ' As in the single delete, commit follows either branch, and any error appears
                ' only in rtn.
                Transaction.Commit()

            End Using

        End Using

        Return rtn

    End Function

#End Region

#Region "MessageContentTemplate Lookup"

    ''' <summary>
    ''' Runs LookupSQL with an optional raw SQL condition and returns the rows whose RecordDeleted
    ''' is 0 as lookup models. Predicate is inserted into the WHERE clause as text, so it must be
    ''' valid SQL that names columns of the chosen table. On failure ModelList is never assigned,
    ''' and the error carries the command's details.
    ''' </summary>
    Public Async Function MessageContentTemplateLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKMessageContentTemplateModel))

        Dim rtn As New ServerLKModelListReplyContext(Of LKMessageContentTemplateModel)
        Dim rtnList As New List(Of LKMessageContentTemplateModel)

        Dim tableName = "tblMessageContentTemplate"
        If UseMasterDatabase Then tableName = tableName & "Master"

        Dim sqlStatement As String = ""

        ' A sort clause supplied by the base proxy takes priority. An empty one falls back to
        ' ordering by description.
        Dim lookupSortOrder As String = GetLookupListSortOrder()
        If lookupSortOrder = "" Then
            lookupSortOrder = "order by " & tableName & ".MessageContentTemplateDsc"
        End If

        sqlStatement = LookupSQL()
        ' With no predicate the statement becomes: Select * from tblMessageContentTemplate where
        ' tblMessageContentTemplate.RecordDeleted = 0 order by
        ' tblMessageContentTemplate.MessageContentTemplateDsc.
        If Predicate = "" Then
            sqlStatement = sqlStatement & " where " & tableName & ".RecordDeleted = 0 " & lookupSortOrder
        Else
            ' The predicate is wrapped in parentheses so an OR inside it cannot get around the
            ' deletion filter: (A or B) and RecordDeleted = 0, rather than A or B and
            ' RecordDeleted = 0.
            sqlStatement = sqlStatement & " where (" & Predicate & ") and " & tableName & ".RecordDeleted = 0 " & lookupSortOrder
        End If

        Using Connection As New DatabaseConnection

            Using command As New SqliteCommand(sqlStatement, Connection.Connection)

                Try

                    command.CommandType = System.Data.CommandType.Text

                    Using sdr = Await command.ExecuteReaderAsync
                        Do While sdr.Read
                            ' Each row is mapped by ReadLookup. A row it cannot convert throws and
                            ' ends the whole lookup with an error instead of a partial list.
                            rtnList.Add(ReadLookup(sdr))
                        Loop
                    End Using

                    ' The list is assigned only after every row has been read, so callers get
                    ' either the full result or none.
                    rtn.ModelList = rtnList

                Catch ex As Exception
                    rtn.Success = False
                    rtn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    rtn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(command)
                End Try

            End Using

        End Using

        Return rtn

    End Function

    ''' <summary>
    ''' Reuses the list lookup with an ID predicate. Model is the first match, or Nothing when the
    ''' ID is absent or soft-deleted; no error is set in that case.
    ''' </summary>
    Public Async Function MessageContentTemplateLookupItemAsync(MessageContentTemplateID As Guid) As Task(Of ServerLKModelReplyContext(Of LKMessageContentTemplateModel))

        Dim rtn As New ServerLKModelReplyContext(Of LKMessageContentTemplateModel)

        Dim tableName = "tblMessageContentTemplate"
        If UseMasterDatabase Then tableName = "tblMessageContentTemplateMaster"

        ' The Guid is formatted in the same text form the sync methods store, so the quoted
        ' comparison matches stored IDs.
        Dim itmReply = Await MessageContentTemplateLookupAsync(String.Format(tableName & ".MessageContentTemplateID = '{0}'", MessageContentTemplateID))
        If itmReply.Success Then
            rtn.Model = itmReply.ModelList.FirstOrDefault
        Else
            ' Copies the list lookup's error into this single-item reply.
            rtn.SetError(itmReply.ErrorContext, "")
        End If

        Return rtn

    End Function

    ''' <summary>
    ''' Lists non-deleted templates whose ServiceType column equals the given Guid, compared as
    ''' quoted text.
    ''' </summary>
    Public Async Function MessageContentTemplateLookupByServiceTypeAsync(ServiceType As Guid) As Task(Of ServerLKModelListReplyContext(Of LKMessageContentTemplateModel))

        Dim tableName = "tblMessageContentTemplate"
        If UseMasterDatabase Then tableName = "tblMessageContentTemplateMaster"

        Return Await MessageContentTemplateLookupAsync(String.Format("{0}.ServiceType = '{1}'", tableName, ServiceType))

    End Function

    Public Async Function MessageContentTemplateLookupByMessageContentTypeAsync(MessageContentType As Integer) As Task(Of ServerLKModelListReplyContext(Of LKMessageContentTemplateModel))

        Dim tableName = "tblMessageContentTemplate"
        If UseMasterDatabase Then tableName = "tblMessageContentTemplateMaster"

        ' The integer is quoted as text. For example, type 3 on the customer table yields
        ' tblMessageContentTemplate.MessageContentType = '3'.
        Return Await MessageContentTemplateLookupAsync(String.Format(tableName & ".MessageContentType = '{0}'", MessageContentType))

    End Function

    Public Async Function MessageContentTemplateLookupByMessageContentTypeServiceTypeAsync(MessageContentType As Integer, ServiceType As Guid) As Task(Of ServerLKModelListReplyContext(Of LKMessageContentTemplateModel))

        Dim tableName = "tblMessageContentTemplate"
        If UseMasterDatabase Then tableName = "tblMessageContentTemplateMaster"

        ' Both conditions go into one predicate joined by And. MessageContentTemplateLookupAsync
        ' then wraps that predicate in parentheses ahead of the RecordDeleted filter.
        Return Await MessageContentTemplateLookupAsync(String.Format(tableName & ".MessageContentType = '{0}' And " & tableName & ".ServiceType = '{1}'", MessageContentType, ServiceType))

    End Function


#End Region

#Region "Templating Functions"

    Public Async Function GetEmailMasterHTMLTemplateAsync() As Task(Of ServerObjectReplyContext(Of String))
        ' Fetches a string from the remote route MessageContentTemplate/GetEmailMasterHTMLTemplate
        ' with an empty parameter string; the local database plays no part.
        Return Await GetObjectAsync(Of String)("MessageContentTemplate/GetEmailMasterHTMLTemplate", "").ConfigureAwait(False)
    End Function

#End Region

#Region "Model Functions"

    Public Async Function GetMessageContentTemplateModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of MessageContentTemplateModel))
        ' With the defaults the query string is IncludeArchive=False&Offset=0&Take=10000, since a
        ' Boolean formats as True or False.
        Dim urlParameters As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of MessageContentTemplateModel)("MessageContentTemplate/GetMessageContentTemplateModelList", urlParameters).ConfigureAwait(False)
    End Function

    Public Async Function GetMessageContentTemplateModelAsync(MessageContentTemplateID As Guid) As Task(Of ServerModelReplyContext(Of MessageContentTemplateModel))
        Dim urlParameters As String = String.Format("MessageContentTemplateID={0}", MessageContentTemplateID)
        ' Unlike the list calls, the route here is just the entity name, and the ID travels as a
        ' query parameter.
        Return Await GetModelAsync(Of MessageContentTemplateModel)("MessageContentTemplate", urlParameters).ConfigureAwait(False)
    End Function

    Public Async Function GetMessageContentTemplateModelListByServiceTypeAsync(ServiceType As Guid) As Task(Of ServerModelListReplyContext(Of MessageContentTemplateModel))
        Dim urlParameters As String = String.Format("ServiceType={0}", ServiceType)
        Return Await GetModelListAsync(Of MessageContentTemplateModel)("MessageContentTemplate/GetMessageContentTemplateModelListByServiceType", urlParameters).ConfigureAwait(False)
    End Function

    Public Async Function GetMessageContentTemplateModelListByMessageContentTypeAsync(MessageContentType As Integer) As Task(Of ServerModelListReplyContext(Of MessageContentTemplateModel))
        Dim urlParameters As String = String.Format("MessageContentType={0}", MessageContentType)
        Return Await GetModelListAsync(Of MessageContentTemplateModel)("MessageContentTemplate/GetMessageContentTemplateModelListByMessageContentType", urlParameters).ConfigureAwait(False)
    End Function

    Public Async Function GetMessageContentTemplateModelListByMessageContentTypeServiceTypeAsync(MessageContentType As Integer, ServiceType As Guid?) As Task(Of ServerModelListReplyContext(Of MessageContentTemplateModel))
        ' A Nothing ServiceType formats as an empty string, so MessageContentType 2 with no
        ' service type gives MessageContentType=2&ServiceType=.
        Dim urlParameters As String = String.Format("MessageContentType={0}&ServiceType={1}", MessageContentType, ServiceType)
        Return Await GetModelListAsync(Of MessageContentTemplateModel)("MessageContentTemplate/GetMessageContentTemplateModelListByMessageContentTypeServiceType", urlParameters).ConfigureAwait(False)
    End Function

    Public Async Function UpdateMessageContentTemplateModelAsync(MessageContentTemplateModel As MessageContentTemplateModel) As Task(Of ServerReplyContext)
        ' The model's tracked changes are accepted only after the server reports success, so a
        ' failed save leaves them pending.
        Dim rtn = Await UpdateModelAsync("MessageContentTemplate", MessageContentTemplateModel).ConfigureAwait(False)
        If rtn.Success Then
            MessageContentTemplateModel.AcceptAllChanges()
        End If
        Return rtn
    End Function

    Public Async Function UpdateMessageContentTemplateModelListAsync(MessageContentTemplateModels As List(Of MessageContentTemplateModel)) As Task(Of ServerReplyContext)
        ' A list with no items returns a new reply without calling the server. A Nothing list
        ' throws here.
        If MessageContentTemplateModels.Count > 0 Then

            ' Only added, modified or deleted models are sent. If none qualify, the empty filtered
            ' list is still passed to UpdateModelListAsync.
            Dim updateModels = MessageContentTemplateModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim rtn = Await UpdateModelListAsync("MessageContentTemplate", updateModels).ConfigureAwait(False)
            If rtn.Success Then
                ' Only the models that were sent have their changes accepted, and only after the
                ' server reports success.
                For Each m In updateModels
                    m.AcceptAllChanges()
                Next
            End If
            Return rtn

        End If
        Return New ServerReplyContext
    End Function

#End Region

End Class
