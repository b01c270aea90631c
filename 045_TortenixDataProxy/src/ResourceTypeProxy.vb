' Gives client code access to resource type records in two places: a remote server reached through
' the inherited list, get, update and sync calls, and a local SQLite table named tblResourceType,
' or tblResourceTypeMaster when the master flag is set. Every local read or write first calls
' ValidateLocalTable, which creates or rebuilds the table when its stored version differs and
' records the table name in LocalDatabase.ValidatedObjectList so later calls skip the check.
' Records fetched for sync are written into the local table by the ToSync methods, deletions
' either remove rows or set RecordDeleted, and the lookup methods read only rows not flagged
' deleted into LKResourceTypeModel objects through ReadLookup.
Imports Tortenix.Core
Imports Tortenix.Models
Imports System.Net.Http
Imports Newtonsoft
Imports Newtonsoft.Json
Imports System.Data
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core.ServerModels
Public Class ResourceTypeProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        MyBase.new()
    End Sub

    ''' <summary>
    ''' The parameterless base constructor still runs implicitly here, as Visual Basic inserts that
    ''' call when a constructor does not name one.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        Me.APIKey = APIKey
    End Sub
#Region "Local Database"
    ''' <summary>
    ''' Returns ReplyObject True when the table was already current and False when it was just
    ''' created or rebuilt; Success is False if any step fails. The check runs once per table name,
    ''' because the name is added to ValidatedObjectList only after every step succeeds, so a failed
    ''' attempt is retried on the next call.
    ''' </summary>
    Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim RVal As ServerObjectReplyContext(Of Boolean) = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim bld As System.Text.StringBuilder

        Dim TableName As String = "tblResourceType"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        'Lets first check if we have validated this table already, if not perform the validation
        If LocalDatabase.ValidatedObjectList.Contains(TableName) = True Then
            Return RVal
        End If

        Dim CurrentTableVersionNo As Integer = 3 'This is the current version of the table, if table changes please change this number to REBUILD the Table for All Users
        ' A reply of -1 is treated below as the table having no row in tblSyncTables yet, which
        ' selects an insert rather than an update of the version row.
        Dim LocalDBDetectedTableVersionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName)
        If LocalDBDetectedTableVersionNo.Success = False Then
            Return LocalDBDetectedTableVersionNo.asServerObjectReplyContext(Of Boolean)(False)
        End If

        Dim TableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName)
        If TableExists.Success = False Then
            Return TableExists
        End If

        ' A table is rebuilt either when its version differs, for example a stored 2 against the
        ' current 3, or when the table is missing even though a version row exists.
        If LocalDBDetectedTableVersionNo.ReplyObject <> CurrentTableVersionNo OrElse TableExists.ReplyObject = False Then
            'Table Needs Create or Rebuild

            'If the table already exists then we need drop it
            If TableExists.ReplyObject = True Then

                ' Dropping the table discards all local rows, so after a version change the data
                ' has to be fetched again through the sync methods.
                Dim ExecuteReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
                If ExecuteReply.Success = False Then
                    RVal.Success = False
                    RVal.ErrorContext = ExecuteReply.ErrorContext
                    Return RVal
                End If

            End If


            'Next we create the table
            bld = New System.Text.StringBuilder
            bld.AppendLine("CREATE TABLE " & TableName & "(")
            ' ResourceType and ResourceGroup hold Guid values as text, written with Guid.ToString
            ' and read back by ReadLookup with Guid.Parse.
            bld.AppendLine("  [ResourceType] [text]  Not NULL Primary Key, ")
            bld.AppendLine("  [ResourceTypeDsc] [nvarchar]  Not NULL, ")
            bld.AppendLine("  [ResourceGroup] [text]  Not NULL, ")
            bld.AppendLine("  [Archive] [bit]  Not NULL, ")
            bld.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
            bld.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
            bld.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
            Dim CreateReply = LocalDatabase.ExecuteLocalSQL(bld.ToString)
            If CreateReply.Success = False Then
                RVal.Success = False
                RVal.ErrorContext = CreateReply.ErrorContext
                Return RVal
            End If
            'Create Indexes For the Table
            bld = New System.Text.StringBuilder
            ' This index serves the ResourceGroup filter in
            ' ResourceTypeLookupByResourceGroupAsync.
            bld.AppendLine("CREATE INDEX " & TableName & "_ResourceGroup On " & TableName & " (ResourceGroup)")
            CreateReply = LocalDatabase.ExecuteLocalSQL(bld.ToString)
            If CreateReply.Success = False Then
                RVal.Success = False
                RVal.ErrorContext = CreateReply.ErrorContext
                Return RVal
            End If

            ' The literal 3 written here and in the update below matches CurrentTableVersionNo; if
            ' only one changes, the next validation sees a mismatch and rebuilds the table again.
            If LocalDBDetectedTableVersionNo.ReplyObject = -1 Then
                'Insert version number into tblSYNCTables Table
                CreateReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "',3)")
                If CreateReply.Success = False Then
                    RVal.Success = False
                    RVal.ErrorContext = CreateReply.ErrorContext
                    Return RVal
                End If
            Else
                'Update version number Table
                CreateReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=3 where TableName = '" & TableName & "'")
                If CreateReply.Success = False Then
                    RVal.Success = False
                    RVal.ErrorContext = CreateReply.ErrorContext
                    Return RVal
                End If
            End If

            ' False signals the caller that the table was just built and holds no rows.
            RVal.ReplyObject = False

        End If

        LocalDatabase.ValidatedObjectList.Add(TableName & "")
        Return RVal
    End Function


    ''' <summary>
    ''' Builds a lookup model from the current reader row; Guid.Parse throws if a stored
    ''' ResourceType or ResourceGroup value is not Guid text, and the exception reaches the caller's
    ''' Catch block.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKResourceTypeModel
        Dim RVal As LKResourceTypeModel = New LKResourceTypeModel With {
                .ResourceType = Guid.Parse(CType(sdr.Item("ResourceType"), String)),
                .ResourceTypeDsc = CType(sdr.Item("ResourceTypeDsc"), String),
                .ResourceGroup = Guid.Parse(CType(sdr.Item("ResourceGroup"), String)),
                .Archive = CType(sdr.Item("Archive"), Boolean)}
        Return RVal
    End Function

    ''' <summary>
    ''' Returns the base select with no WHERE clause so callers can append their own filter and sort
    ''' order, and it must name the same table that ValidateLocalTable checked.
    ''' </summary>
    Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
        Dim TableName As String = "tblResourceType"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        Return "Select * from " & TableName & ""
    End Function

#End Region

#Region "Server Database"

    Public Async Function GetResourceTypeListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer,
                                            Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ResourceTypeModel))

        ' Produces a query string such as IncludeArchive=True&Offset=0&Take=50, since a Boolean
        ' formats as True or False.
        Dim _URI As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Dim RVal As ServerModelListReplyContext(Of ResourceTypeModel) = Await GetListAsync(Of ResourceTypeModel)("ResourceType/GetResourceTypeListAsync", _URI, UseMaster).ConfigureAwait(False)
        Return RVal

    End Function

    Public Async Function GetResourceTypeAsync(ByVal ResourceType As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ResourceTypeModel))

        Dim _URI As String = String.Format("ResourceType={0}", ResourceType)
        ' Unlike the list calls, this passes only the ResourceType segment as the route, with the
        ' Guid in its default hyphenated form.
        Return Await GetAsync(Of ResourceTypeModel)("ResourceType", _URI, UseMaster).ConfigureAwait(False)

    End Function

    Public Async Function GetResourceTypeByResourceGroupAsync(ByVal ResourceGroup As Guid,
                                                           Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ResourceTypeModel))

        Dim _URI As String = String.Format("ResourceGroup={0}", ResourceGroup)
        Dim RVal As ServerModelListReplyContext(Of ResourceTypeModel) = Await GetListAsync(Of ResourceTypeModel)("ResourceType/GetResourceTypeByResourceGroupAsync", _URI, UseMaster).ConfigureAwait(False)
        Return RVal

    End Function

    ''' <summary>
    ''' On success the model's change tracking is reset; on failure the model keeps its pending
    ''' changes so the same call can be repeated.
    ''' </summary>
    Public Async Function UpdateResourceTypeAsync(ByVal ResourceTypeModel As ResourceTypeModel,
                                                  Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        Dim cmd As ServerReplyContext = Await UpdateAsync(Of ResourceTypeModel)("ResourceType", ResourceTypeModel, UseMaster).ConfigureAwait(False)
        If cmd.Success Then
            'Accept the changes in Client model only is changes were saved on server
            ResourceTypeModel.AcceptAllChanges()
        End If
        Return cmd

    End Function


    ''' <summary>
    ''' An empty input list returns a new ServerReplyContext without contacting the server.
    ''' </summary>
    Public Async Function UpdateResourceTypeListAsync(ByVal ResourceTypeModels As List(Of ResourceTypeModel),
                                                     Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        If ResourceTypeModels.Count > 0 Then
            ' Only added, modified or deleted models are sent, so a list with no pending changes
            ' still calls UpdateListAsync, but with an empty list.
            Dim UpdateModels As List(Of ResourceTypeModel) = ResourceTypeModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim cmd As ServerReplyContext = Await UpdateListAsync(Of ResourceTypeModel)("ResourceType", UpdateModels, UseMaster).ConfigureAwait(False)
            If cmd.Success Then
                'Accept the changes in Client model only is changes were saved on server
                For Each model As ResourceTypeModel In UpdateModels
                    model.AcceptAllChanges()
                Next
            End If
            Return cmd
        Else
            Return New ServerReplyContext
        End If
    End Function

#End Region

#Region "Sync Table"

    ''' <summary>
    ''' The table is validated before the server call so rows received from it can be saved locally;
    ''' ReplyObject tells GetToSyncAsync whether the table was already current or just created.
    ''' </summary>
    Public Async Function GetResourceTypeToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer,
                                                   ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncResourceTypeModel))
        'Here we validate the Local Table, VERY IMPORTANT, if we do not the model table Record save will fail if Table does not match the Model
        'Will also create if does not exists.
        Dim ValidateTableReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If ValidateTableReply.Success Then
            Return Await GetToSyncAsync(Of syncResourceTypeModel)("ResourceType", ValidateTableReply.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            ' A validation failure is returned as an error reply with an empty model list and no
            ' server call.
            Dim RVal As New ServerLKModelListReplyContext(Of syncResourceTypeModel)
            RVal.SetError(ValidateTableReply.ErrorContext, "")
            Return RVal
        End If
    End Function

    ''' <summary>
    ''' Wraps the single model in a one item list so both paths share the same insert or update
    ''' logic.
    ''' </summary>
    Public Async Function UpdateResourceTypeToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncResourceTypeModel As syncResourceTypeModel,
                                             Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' For 10.1, we will just call into UpdateResourceTypeListToSyncAsync(RecordInSync,(NEW List(of SyncModel) From{syncModel})) in the future we will remove this whole method.
        Return Await UpdateResourceTypeListToSyncAsync(RecordInSync, New List(Of syncResourceTypeModel) From {syncResourceTypeModel}, UseMasterDatabase)
    End Function


    ''' <summary>
    ''' Upserts each model into the local table: it checks for an existing row by ResourceType, then
    ''' updates or inserts. Processing stops at the first failure, so earlier models remain written
    ''' and later ones are skipped.
    ''' </summary>
    Public Async Function UpdateResourceTypeListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncResourceTypeModels As List(Of syncResourceTypeModel),
                                             Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        'Here we validate the Local Table, VERY IMPORTANT, if we do not the model table Record save will fail if Table does not match the Model
        'Will also create if does not exists.
        Dim m As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not m.Success Then
            Return m.ToServerReplyContext
        End If

        Dim strTableName As String = "tblResourceType"
        If UseMasterDatabase Then
            strTableName &= "Master"
        End If

        'So first do we have the record
        Dim cmdCheck As New SqliteCommand("Select [ResourceType] from " & strTableName & " where ResourceType = @ResourceType", LocalDatabase.LocalDatabaseConnection)
        cmdCheck.CommandType = Data.CommandType.Text

        Dim cmdUpdate As New SqliteCommand("Update " & strTableName & " Set [ResourceType] = @ResourceType,[ResourceTypeDsc] = @ResourceTypeDsc,[ResourceGroup] = @ResourceGroup,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ResourceType]= @ResourceType",
                            LocalDatabase.LocalDatabaseConnection)
        cmdUpdate.CommandType = Data.CommandType.Text

        Dim cmdInsert As New SqliteCommand("Insert into " & strTableName & "([ResourceType],[ResourceTypeDsc],[ResourceGroup],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ResourceType,@ResourceTypeDsc,@ResourceGroup,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)",
                            LocalDatabase.LocalDatabaseConnection)
        cmdInsert.CommandType = Data.CommandType.Text

        Dim ServerReply As New ServerReplyContext

        Try

            For Each syncResourceTypeModel As syncResourceTypeModel In syncResourceTypeModels
                Dim bolExists As Boolean = False

                'If we have a new database then we do not need to check for records
                If LocalDatabase.IsNewDatabase = False Then
                    cmdCheck.Parameters.Clear()
                    cmdCheck.Parameters.AddWithValue("@ResourceType", syncResourceTypeModel.ResourceType.ToString)

                    Try
                        Dim sdr As SqliteDataReader = Await cmdCheck.ExecuteReaderAsync
                        Using sdr
                            ' Any returned row marks the record as existing; the primary key means
                            ' at most one row can match.
                            While sdr.Read
                                bolExists = True
                            End While
                        End Using
                    Catch ex As Exception
                        ServerReply.Success = False
                        ServerReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ServerReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdCheck)
                        ' Returning from inside the outer Try still runs its Finally block, so the
                        ' commands are disposed.
                        Return ServerReply
                    End Try

                End If

                If bolExists Then

                    ' The update leaves RecordDeleted unchanged, so a row flagged as deleted keeps
                    ' that flag.
                    cmdUpdate.Parameters.Clear()

                    Try
                        cmdUpdate.Parameters.AddWithValue("@ResourceType", syncResourceTypeModel.ResourceType.ToString)
                        cmdUpdate.Parameters.AddWithValue("@ResourceTypeDsc", syncResourceTypeModel.ResourceTypeDsc)
                        cmdUpdate.Parameters.AddWithValue("@ResourceGroup", syncResourceTypeModel.ResourceGroup.ToString)
                        cmdUpdate.Parameters.AddWithValue("@Archive", syncResourceTypeModel.Archive)
                        ' When RecordInSync is True the row is treated as matching the server:
                        ' ModifiedDateTime is cleared and LastSyncDateTime becomes the current
                        ' time. Otherwise ModifiedDateTime is the current time and
                        ' LastSyncDateTime comes from the model. Both are written at minute
                        ' precision, for example 2:05 PM becomes a string ending in 14:05.
                        If RecordInSync Then
                            cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncResourceTypeModel.LastSyncDateTime))
                        End If

                        Await cmdUpdate.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        ServerReply.Success = False
                        ServerReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ServerReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdUpdate)
                        Return ServerReply
                    End Try
                Else

                    Try
                        cmdInsert.Parameters.Clear()
                        cmdInsert.Parameters.AddWithValue("@ResourceType", syncResourceTypeModel.ResourceType.ToString)
                        cmdInsert.Parameters.AddWithValue("@ResourceTypeDsc", syncResourceTypeModel.ResourceTypeDsc)
                        cmdInsert.Parameters.AddWithValue("@ResourceGroup", syncResourceTypeModel.ResourceGroup.ToString)
                        cmdInsert.Parameters.AddWithValue("@Archive", syncResourceTypeModel.Archive)
                        ' New rows get the same timestamp rules as updates, and the insert
                        ' statement sets RecordDeleted to 0 so the row shows in lookups.
                        If RecordInSync Then
                            cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncResourceTypeModel.LastSyncDateTime))
                        End If

                        Await cmdInsert.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        ServerReply.Success = False
                        ServerReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ServerReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdInsert)
                        ' An insert failure leaves the loop instead of returning, but the result
                        ' is the same: the error reply is returned after the commands are
                        ' disposed.
                        Exit For
                    End Try

                End If
            Next

        Catch ex As Exception
            ServerReply.Success = False
            ServerReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            ' This outer handler catches errors outside the per command blocks, such as command
            ' setup or enumeration, and records the connection string rather than a command.
            ServerReply.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            cmdCheck.Dispose()
            cmdUpdate.Dispose()
            cmdInsert.Dispose()
        End Try

        Return ServerReply

    End Function

    ''' <summary>
    ''' When RecordInSync is True the row is physically removed; otherwise RecordDeleted is set to 1
    ''' so lookups hide the row while it stays in the table. A ResourceType with no matching row
    ''' affects nothing and still counts as success.
    ''' </summary>
    Public Async Function DeleteResourceTypeToSyncAsync(ByVal RecordInSync As Boolean, ByVal ResourceType As Guid,
                                             Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        'Here we validate the Local Table, VERY IMPORTANT, if we do not the model table Record save will fail if Table does not match the Model
        'Will also create if does not exists.
        Dim ValidateTableReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If ValidateTableReply.Success = False Then
            Return ValidateTableReply.ToServerReplyContext
        End If

        Dim strTableName As String = "tblResourceType"
        If UseMasterDatabase Then
            strTableName &= "Master"
        End If

        Dim ServerReply As New ServerReplyContext

        If RecordInSync Then
            Using cmd As New SqliteCommand("Delete from " & strTableName & " where [ResourceType] = @ResourceType", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = Data.CommandType.Text

                Try
                    cmd.Parameters.AddWithValue("@ResourceType", ResourceType.ToString)
                    Await cmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    ServerReply.Success = False
                    ServerReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ServerReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            Using cmd As New SqliteCommand("Update " & strTableName & " Set RecordDeleted = 1 where [ResourceType] = @ResourceType", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = Data.CommandType.Text

                Try
                    cmd.Parameters.AddWithValue("@ResourceType", ResourceType.ToString)
                    Await cmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    ServerReply.Success = False
                    ServerReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ServerReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Does the same as the single delete for several keys in one statement, so either all matching
    ''' rows are affected or, on error, the reply carries the failure.
    ''' </summary>
    Public Async Function DeleteResourceTypeListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncResourceTypeGuids As List(Of Guid),
                                              Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        'Here we validate the Local Table, VERY IMPORTANT, if we do not the model table Record save will fail if Table does not match the Model
        'Will also create if does not exists.
        Dim m As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not m.Success Then
            Return m.ToServerReplyContext
        End If

        Dim strTableName As String = "tblResourceType"
        If UseMasterDatabase Then
            strTableName &= "Master"
        End If

        Dim strResourceTypeList As String = ""
        ' Builds a quoted, comma separated list, for example two Guids give 'guid1','guid2', which
        ' is placed inside the IN clause.
        For Each ResourceTypeGuid As Guid In syncResourceTypeGuids
            If strResourceTypeList <> "" Then strResourceTypeList &= ","
            strResourceTypeList &= "'" & ResourceTypeGuid.ToString & "'"
        Next

        Dim ServerReply As New ServerReplyContext

        If RecordInSync Then
            Using cmd As New SqliteCommand("Delete from " & strTableName & " where [ResourceType] In (" & strResourceTypeList & ")", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = Data.CommandType.Text

                Try
                    Await cmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    ServerReply.Success = False
                    ServerReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ServerReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            Using cmd As New SqliteCommand("Update " & strTableName & " Set RecordDeleted = 1 where [ResourceType] In (" & strResourceTypeList & ")", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = Data.CommandType.Text

                Try
                    Await cmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    ServerReply.Success = False
                    ServerReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ServerReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End If

        Return ServerReply

    End Function
#End Region

#Region "Lookup Methods"

    ''' <summary>
    ''' Reads all non-deleted rows, optionally narrowed by a SQL Predicate fragment, into lookup
    ''' models.
    ''' </summary>
    Public Async Function ResourceTypeLookupAsync(Optional ByVal Predicate As String = "",
                                          Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKResourceTypeModel))

        Dim RVal As New ServerLKModelListReplyContext(Of LKResourceTypeModel)
        ' Validation runs before the table name is chosen; a failure skips the query and returns
        ' the validation error.
        Dim m As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim strTable As String = "tblResourceType"
        If UseMasterDatabase Then
            strTable &= "Master"
        End If
        If m.Success Then
            Dim strSQL As String = ""
            ' A sort order from GetLookupListSortOrder takes priority, and sorting by description
            ' applies only when that returns an empty string.
            Dim strOrder As String = GetLookupListSortOrder()
            If strOrder = "" Then
                strOrder = "order by " & strTable & ".ResourceTypeDsc"
            End If
            strSQL = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                strSQL &= " where " & strTable & ".RecordDeleted = 0 " & strOrder
            Else
                ' The predicate is wrapped in parentheses so that an OR inside it cannot get
                ' around the RecordDeleted filter; for example, A or B becomes (A or B) and
                ' RecordDeleted = 0.
                strSQL &= " where (" & Predicate & ") and " & strTable & ".RecordDeleted = 0 " & strOrder
            End If

            Dim cmd As New SqliteCommand(strSQL, LocalDatabase.LocalDatabaseConnection)
            Using cmd
                cmd.CommandType = CommandType.Text
                Try
                    Dim sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                    Using sdr
                        While sdr.Read
                            RVal.ModelList.Add(ResourceTypeProxy.ReadLookup(sdr))
                        End While
                    End Using
                    ' The list is returned only after the reader is fully read, so a read error
                    ' part way through goes to the Catch block and produces an error reply.
                    Return RVal
                Catch ex As Exception
                    RVal.Success = False
                    RVal.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    RVal.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                    Return RVal
                End Try
            End Using
        Else
            RVal.Success = False
            RVal.ErrorContext = m.ErrorContext
            Return RVal
        End If
    End Function

    ''' <summary>
    ''' Returns one non-deleted row by key; if no row matches, Model is not set by this method and
    ''' Success is not changed, so callers must check Model.
    ''' </summary>
    Public Async Function ResourceTypeLookupItemAsync(ByVal ID As Guid,
                                                Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKResourceTypeModel))
        Dim m As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If m.Success Then
            Dim strTable As String = "tblResourceType"
            If UseMasterDatabase Then
                strTable &= "Master"
            End If
            Dim RVal As New ServerLKModelReplyContext(Of LKResourceTypeModel)
            ' The Guid text written into the query uses the same default format as the stored key,
            ' so the comparison matches the text written by the sync methods.
            Dim cmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where ResourceType = '{0}' and " & strTable & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Using cmd
                cmd.CommandType = CommandType.Text
                Try
                    Dim sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                    Using sdr
                        While sdr.Read
                            ' Because ResourceType is the primary key, the loop runs at most once.
                            RVal.Model = ResourceTypeProxy.ReadLookup(sdr)
                        End While
                    End Using
                Catch ex As Exception
                    RVal.Success = False
                    RVal.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    RVal.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
            Return RVal
        Else
            Return New ServerLKModelReplyContext(Of LKResourceTypeModel) With {.Success = False, .ErrorContext = m.ErrorContext}
        End If
    End Function

    ''' <summary>
    ''' Returns the non-deleted rows for one resource group, sorted the same way as
    ''' ResourceTypeLookupAsync.
    ''' </summary>
    Public Async Function ResourceTypeLookupByResourceGroupAsync(ByVal ResourceGroup As Guid,
                                               Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKResourceTypeModel))

        Dim RVal As New ServerModelListReplyContext(Of LKResourceTypeModel)
        Dim m As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim strTable As String = "tblResourceType"
        If UseMasterDatabase Then
            strTable &= "Master"
        End If
        If m.Success Then
            Dim strSQL As String = ""
            Dim strOrder As String = GetLookupListSortOrder()
            If strOrder = "" Then
                ' This default sort omits the table prefix, unlike ResourceTypeLookupAsync; the
                ' query reads a single table, so the result is the same.
                strOrder = "order by ResourceTypeDsc"
            End If
            strSQL = LookupSQL(UseMasterDatabase)
            ' {0} is a placeholder filled by String.Format below with the group Guid in its
            ' default hyphenated text form, which matches how ResourceGroup is stored.
            strSQL &= " where ResourceGroup = '{0}' and " & strTable & ".RecordDeleted=0 " & strOrder

            Dim cmd As New SqliteCommand(String.Format(strSQL, ResourceGroup), LocalDatabase.LocalDatabaseConnection)
            Using cmd
                cmd.CommandType = CommandType.Text
                Try
                    Dim sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                    Using sdr
                        While sdr.Read
                            RVal.ModelList.Add(ResourceTypeProxy.ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    ' Rows added before a read error stay in ModelList, so callers should check
                    ' Success before using the list.
                    RVal.Success = False
                    RVal.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    RVal.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            RVal.Success = False
            RVal.ErrorContext = m.ErrorContext
        End If
        Return RVal
    End Function
#End Region

End Class
