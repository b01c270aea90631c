' Keeps a local SQLite table of issue-event attachment records in step with a remote service and
' also wraps the remote calls for those records. Every local method builds the table name the same
' way, appending "Master" when UseMasterDatabase is set, so the two modes read and write separate
' tables. ValidateLocalTable builds or rebuilds that table, the upsert and delete methods change
' it inside a transaction per call, and the lookup methods read it back as
' LKIssueEventAttachmentModel rows with soft-deleted rows filtered out. The remote methods pass a
' route name and a query suffix to generic helpers of TortenixBaseProxy and return those helpers'
' reply contexts.
Imports System.Data.Common
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class IssueEventAttachmentProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Parameterless constructor that leaves UseMasterDatabase, UseUnauthorisedAPIService and
    ''' APIKey at whatever values the base class gives them.
    ''' </summary>
    Public Sub New()
    End Sub


    ''' <summary>
    ''' Creates a proxy with a localy declared APIKey
    ''' </summary>
    ''' <param name="APIKey"></param>
    ''' <param name="UseMaster"></param>
    Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)
        MyBase.New()
        ' In this overload UseUnauthorisedAPIService defaults to True, while the UseMaster-only
        ' overload below defaults it to False, so callers picking a constructor by argument count
        ' also change this setting.
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Creates a proxy that is authorised by the global authorised API service
    ''' </summary>
    Public Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
        MyBase.New()
        ' No APIKey is assigned in this overload; only the two flags are set.
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

#Region "LocalTableCreation"
    ''' <summary>
    ''' ReplyObject is True when the table already exists at the expected version and False when it
    ''' had to be created or rebuilt; Success is False with the error context of the failing step if
    ''' any database call fails. For example, a stored version of 0 with an existing table leads to
    ''' a drop, then the create statements, then ReplyObject False.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim ThisReply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim TableName = "tblIssueEventAttachment"
        If Me.UseMasterDatabase Then TableName &= "Master"
        Using TempConnection As New DatabaseConnection()
            ' The table counts as current only when the version reported by
            ' GetLocalObjectVersionNo equals this number, so any other stored value triggers a
            ' drop and recreate.
            Dim ValidTableVersionNo = 1
            Dim TableVersion = LocalDatabase.GetLocalObjectVersionNo(TableName, TempConnection.Connection)
            If Not TableVersion.Success Then
                ' The version reply's error is carried over into a Boolean reply whose ReplyObject
                ' is False.
                ThisReply = TableVersion.AsServerObjectReplyContext(Of Boolean)(False)
                Return ThisReply
            End If

            Dim TableExists = LocalDatabase.TableExists(TableName, TempConnection.Connection)
            If Not TableExists.Success Then
                Return TableExists
            End If

            'Create model Table
            If TableVersion.ReplyObject <> ValidTableVersionNo OrElse Not TableExists.ReplyObject Then
                ' The drop runs only when the table exists, because a plain SQLite DROP TABLE
                ' without IF EXISTS fails on a missing table.
                If TableExists.ReplyObject Then
                    ' Dropping discards every local row in the table, including rows whose local
                    ' changes have not yet been sent.
                    Dim DropModel = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", TempConnection.Connection)

                    If Not DropModel.Success Then
                        ThisReply.Success = False
                        ThisReply.ErrorContext = DropModel.ErrorContext
                        Return ThisReply
                    End If
                End If


                ' The model supplies one or more create statements for the chosen mode; they run
                ' one by one on the same connection, and the first one that fails ends the method
                ' with its error context.
                Dim ModelInstifySQL = IssueEventAttachmentModel.GetCreateSQLite(Me.UseMasterDatabase)
                For Each sql In ModelInstifySQL
                    Dim CreateModel = LocalDatabase.ExecuteLocalSQL(sql, TempConnection.Connection)
                    If Not CreateModel.Success Then
                        ThisReply.Success = False
                        ThisReply.ErrorContext = CreateModel.ErrorContext
                        Return ThisReply
                    End If
                Next
                ' Signals to the caller that the table was freshly built and now holds no rows.
                ThisReply.ReplyObject = False
            End If
        End Using

        Return ThisReply
    End Function

#End Region

    ''' <summary>
    ''' Reads columns by name, so the query must return AttachmentID, IssueEventID, AttachmentName
    ''' and MediaType. IDs are stored as text and parsed back with Guid.Parse; a DBNull in any of
    ''' these columns makes CStr throw and malformed GUID text makes Guid.Parse throw, which in
    ''' IssueEventAttachmentLookupAsync lands in its catch block.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKIssueEventAttachmentModel
        Dim model = New LKIssueEventAttachmentModel With {
            .AttachmentID = Guid.Parse(CStr(sdr("AttachmentID"))),
            .IssueEventID = Guid.Parse(CStr(sdr("IssueEventID"))),
            .AttachmentName = CStr(sdr("AttachmentName")),
            .MediaType = CStr(sdr("MediaType"))
        }
        Return model
    End Function

    ''' <summary>
    ''' Returns the bare select with no WHERE or ORDER BY, so callers append their own clauses
    ''' directly after the table name.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim tableName = "tblIssueEventAttachment"
        If Me.UseMasterDatabase Then tableName &= "Master"
        Return "Select * from " & tableName & ""

    End Function

    ''' <summary>
    ''' Overrides the base class hook to report True for this table.
    ''' </summary>
    Protected Overrides Function IsSharedTable() As Boolean
        Return True
    End Function

#Region "DataReplyContext"

    ''' <summary>
    ''' Returns a ServerReplyContext indicating if the data set was updated
    ''' </summary>
    ''' <returns>ServerReplyContext</returns>
    Public Async Function UpdateIssueEventAttachmentToSyncAsync(ByVal RecordInSync As Boolean, ByVal IssueEventAttachmentModel As IssueEventAttachmentModel) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list so both entry points share the same upsert
        ' path and transaction handling.
        Return Await Me.UpdateIssueEventAttachmentListToSyncAsync(RecordInSync, New List(Of IssueEventAttachmentModel) From {IssueEventAttachmentModel})
    End Function


    ''' <summary>
    ''' Returns a ServerReplyContext indicating if the data set was updated
    ''' </summary>
    ''' <returns>ServerReplyContext</returns>
    Public Async Function UpdateIssueEventAttachmentListToSyncAsync(ByVal RecordInSync As Boolean, ByVal IssueEventAttachmentModels As List(Of IssueEventAttachmentModel)) As Task(Of ServerReplyContext)
        ' Upserts each model inside one transaction: the exists, update and insert commands are
        ' built once and reused per model, and the existence check decides between update and
        ' insert. With RecordInSync True a row gets ModifiedDateTime NULL and LastSyncDateTime set
        ' to now, marking it as matching the server; with False it gets ModifiedDateTime now and
        ' keeps the model's own LastSyncDateTime, marking it as changed locally. An empty list
        ' writes nothing and still commits with a successful reply.
        Dim ThisReply As New ServerReplyContext

        Dim tableName = "tblIssueEventAttachment"
        If Me.UseMasterDatabase Then tableName &= "Master"

        Using tempConnection As New DatabaseConnection()
            ' The True argument requests a deferred transaction from Microsoft.Data.Sqlite, so the
            ' write lock is taken at the first write; every command below is given this
            ' transaction because the library requires a command's transaction to match the
            ' connection's active one.
            Using trans = tempConnection.Connection.BeginTransaction(True)
                Try
                    Using cmdExists = New SqliteCommand("Select [AttachmentID] from " & tableName & " where AttachmentID = @AttachmentID", tempConnection.Connection, trans)
                        cmdExists.CommandType = CommandType.Text
                        Using cmdUpdate = New SqliteCommand("Update " & tableName & " Set [AttachmentID] = @AttachmentID,[IssueEventID] = @IssueEventID,[AttachmentName] = @AttachmentName,[MediaType] = @MediaType,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [AttachmentID]= @AttachmentID", tempConnection.Connection, trans)
                            cmdUpdate.CommandType = CommandType.Text
                            Using cmdInsert = New SqliteCommand("Insert into " & tableName & "([AttachmentID],[IssueEventID],[AttachmentName],[MediaType],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@AttachmentID,@IssueEventID,@AttachmentName,@MediaType,@ModifiedDateTime,@LastSyncDateTime,0)", tempConnection.Connection, trans)
                                cmdInsert.CommandType = CommandType.Text

                                For Each i In IssueEventAttachmentModels
                                    Dim ItemExists As Boolean = False
                                    ' Parameters are cleared before each reuse of the shared
                                    ' command, otherwise AddWithValue would pile up a second
                                    ' @AttachmentID on the next model.
                                    cmdExists.Parameters.Clear()
                                    ' Guid.ToString gives the lowercase hyphenated form, the same
                                    ' text the insert and update write, so lookups by ID match
                                    ' only while every writer uses this form.
                                    cmdExists.Parameters.AddWithValue("@AttachmentID", i.AttachmentID.ToString)

                                    Try
                                        Using sdrExists = Await cmdExists.ExecuteReaderAsync
                                            ' Any returned row means the ID is present; the loop
                                            ' drains the reader so it is closed before the next
                                            ' command runs on the connection.
                                            While sdrExists.Read
                                                ItemExists = True
                                            End While
                                        End Using
                                    Catch ex As Exception
                                        ThisReply.Success = False
                                        ThisReply.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                                        ThisReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdExists)
                                        ' Returning here leaves the transaction uncommitted, so
                                        ' disposing it rolls back every row already written in
                                        ' this call, not just the failing one.
                                        Return ThisReply
                                    End Try
                                    ' The update also sets AttachmentID to its own value; the
                                    ' WHERE clause on the same ID keeps it from changing the key.
                                    If ItemExists Then
                                        cmdUpdate.Parameters.Clear()
                                        Try
                                            cmdUpdate.Parameters.AddWithValue("@AttachmentID", i.AttachmentID.ToString)
                                            cmdUpdate.Parameters.AddWithValue("@IssueEventID", i.IssueEventID.ToString)
                                            cmdUpdate.Parameters.AddWithValue("@AttachmentName", i.AttachmentName)
                                            cmdUpdate.Parameters.AddWithValue("@MediaType", i.MediaType)
                                            If RecordInSync Then
                                                cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                ' Timestamps are stored as local-time text in
                                                ' yyyy-MM-dd HH:mm:ss.fff form, which sorts
                                                ' correctly as a string because every field is fixed
                                                ' width.
                                                cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                            Else
                                                cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                                ' The model's LastSyncDateTime is written unchanged
                                                ' in the same text format, so a local edit does not
                                                ' move the last sync point.
                                                cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{i.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                            End If
                                            Await cmdUpdate.ExecuteNonQueryAsync
                                        Catch ex As Exception
                                            ThisReply.Success = False
                                            ThisReply.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                                            ThisReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdUpdate)
                                            Return ThisReply
                                        End Try
                                    Else
                                        Try
                                            cmdInsert.Parameters.Clear()
                                            ' Inserts always store RecordDeleted as 0, so a newly
                                            ' written row is visible to the lookup methods
                                            ' straight away.
                                            cmdInsert.Parameters.AddWithValue("@AttachmentID", i.AttachmentID.ToString)
                                            cmdInsert.Parameters.AddWithValue("@IssueEventID", i.IssueEventID.ToString)
                                            cmdInsert.Parameters.AddWithValue("@AttachmentName", i.AttachmentName)
                                            cmdInsert.Parameters.AddWithValue("@MediaType", i.MediaType)
                                            If RecordInSync Then
                                                cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                            Else
                                                cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                                cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{i.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                            End If
                                            Await cmdInsert.ExecuteNonQueryAsync
                                        Catch ex As Exception
                                            ThisReply.Success = False
                                            ThisReply.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                                            ThisReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdInsert)
                                            Return ThisReply
                                        End Try
                                    End If

                                Next
                            End Using
                        End Using
                    End Using
                Catch ex As Exception
                    ' Catches failures outside the per-command handlers, such as building the
                    ' commands, and records the connection string instead of a command text;
                    ' returning here also rolls the transaction back.
                    ThisReply.Success = False
                    ThisReply.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString())
                    ThisReply.ErrorContext.AdditionalInformation = "Connection String : " & tempConnection.Connection.ConnectionString
                    Return ThisReply
                End Try
                ' Reached only after every model was written, so the call either applies the whole
                ' list or none of it.
                trans.Commit()
            End Using
        End Using

        Return ThisReply
    End Function

    ''' <summary>
    ''' Returns a ServerReplyContext indicating if the data set was updated
    ''' </summary>
    ''' <returns>ServerReplyContext</returns>
    Public Async Function DeleteIssueEventAttachmentToSyncAsync(ByVal RecordInSync As Boolean, ByVal AttachmentID As Guid) As Task(Of ServerReplyContext)
        ' With RecordInSync True the row is removed outright; with False it is kept and flagged
        ' RecordDeleted = 1, which hides it from IssueEventAttachmentLookupAsync while leaving it
        ' in the table. A failure is reported through Success and ErrorContext rather than thrown.
        Dim ThisReply As New ServerReplyContext

        Dim tableName = "tblIssueEventAttachment"
        If Me.UseMasterDatabase Then tableName &= "Master"

        Using tempConnection As New DatabaseConnection()
            Using trans = tempConnection.Connection.BeginTransaction(True)
                Dim cmdDelete As SqliteCommand
                If RecordInSync = True Then
                    cmdDelete = New SqliteCommand("Delete from " & tableName & " where [AttachmentID] = @AttachmentID", tempConnection.Connection, trans)
                    Using cmdDelete
                        cmdDelete.CommandType = CommandType.Text
                        Try
                            cmdDelete.Parameters.AddWithValue("@AttachmentID", AttachmentID.ToString)
                            Await cmdDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ThisReply.Success = False
                            ThisReply.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                            ThisReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdDelete)
                        End Try
                    End Using
                Else
                    ' The soft delete changes only the RecordDeleted flag; ModifiedDateTime and
                    ' LastSyncDateTime keep their previous values.
                    Dim cmdUpdate = New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [AttachmentID] = @AttachmentID", tempConnection.Connection, trans)

                    Using cmdUpdate
                        cmdUpdate.CommandType = CommandType.Text
                        Try
                            cmdUpdate.Parameters.AddWithValue("@AttachmentID", AttachmentID.ToString)
                            Await cmdUpdate.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ThisReply.Success = False
                            ThisReply.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                            ThisReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdUpdate)
                        End Try
                    End Using
                End If

                trans.Commit()
            End Using
        End Using

        Return ThisReply
    End Function

    ''' <summary>
    ''' Returns a ServerReplyContext indicating if the data set was updated
    ''' </summary>
    ''' <returns>ServerReplyContext</returns>
    Public Async Function DeleteIssueEventAttachmentListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncAttachmentIDGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        ' Same hard-or-soft choice as the single delete, applied to many IDs through one IN clause
        ' built from the list, so all matching rows change in a single statement.
        Dim ThisReply As New ServerReplyContext

        Dim tableName = "tblIssueEventAttachment"
        If Me.UseMasterDatabase Then tableName &= "Master"

        ' Builds a comma-separated list of quoted GUID texts; for two IDs a and b the result is
        ' 'a','b', with the comma added only before the second and later items.
        Dim AttachmentIDs = ""
        For Each s In syncAttachmentIDGuids
            If AttachmentIDs <> "" Then
                AttachmentIDs &= ","
            End If
            ' The quoted text uses Guid.ToString, matching the form the upsert stores, so each
            ' quoted value compares equal to its stored AttachmentID.
            AttachmentIDs &= "'" & s.ToString & "'"
        Next

        Using tempConnection As New DatabaseConnection()
            Using trans = tempConnection.Connection.BeginTransaction(True)
                Dim cmdDelete As SqliteCommand
                If RecordInSync = True Then
                    cmdDelete = New SqliteCommand("Delete from " & tableName & " where [AttachmentID] In (" & AttachmentIDs & ")", tempConnection.Connection, trans)
                    Using cmdDelete
                        cmdDelete.CommandType = CommandType.Text
                        Try
                            Await cmdDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ThisReply.Success = False
                            ThisReply.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                            ThisReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdDelete)
                        End Try
                    End Using
                Else
                    Dim cmdUpdate = New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [AttachmentID] In (" & AttachmentIDs & ")", tempConnection.Connection, trans)

                    Using cmdUpdate
                        cmdUpdate.CommandType = CommandType.Text
                        Try
                            Await cmdUpdate.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ThisReply.Success = False
                            ThisReply.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                            ThisReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdUpdate)
                        End Try
                    End Using
                End If

                trans.Commit()
            End Using
        End Using

        Return ThisReply
    End Function

    ''' <summary>
    ''' Capture and return all or a set of LKIssueEventAttachmentModel objects
    ''' </summary>
    ''' <param name="Predicate">Optional predicate that will act as the WHERE clause in the SQL statement</param>
    ''' <returns></returns>
    Public Async Function IssueEventAttachmentLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKIssueEventAttachmentModel))
        ' Builds the query as LookupSQL plus a WHERE clause that always requires RecordDeleted =
        ' 0, then the sort order, and reads every row through ReadLookup. No rows gives an empty
        ' ModelList with Success untouched; any failure returns Success False with the command
        ' text attached.
        Dim ThisReply As New ServerLKModelListReplyContext(Of LKIssueEventAttachmentModel)
        Dim LKItems As New List(Of LKIssueEventAttachmentModel)

        Dim TableName = "tblIssueEventAttachment"
        If Me.UseMasterDatabase Then TableName &= "Master"
        Dim SQL = ""
        ' The base class may supply a sort clause; it is appended verbatim, so it must contain its
        ' own "order by", and when it is empty the list is ordered by IssueEventID.
        Dim OrderClause = Me.GetLookupListSortOrder()
        If OrderClause = "" Then
            OrderClause = "order by " & TableName & ".IssueEventID"
        End If

        SQL = Me.LookupSQL()
        If Predicate = "" Then
            SQL &= " where " & TableName & ".RecordDeleted = 0 " & OrderClause
        Else
            ' The predicate is wrapped in parentheses so an OR inside it cannot bypass the
            ' deleted-row filter; for "A or B" the text becomes "where (A or B) and
            ' tblIssueEventAttachment.RecordDeleted = 0", with the Master name in master mode.
            SQL &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & OrderClause
        End If

        Using Connection As New DatabaseConnection
            ' A plain read with no transaction, so it sees whatever the connection reports as
            ' committed at that moment.
            Using cmd = New SqliteCommand(SQL, Connection.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            LKItems.Add(IssueEventAttachmentProxy.ReadLookup(sdr))
                        End While
                    End Using
                    ThisReply.ModelList = LKItems
                    Return ThisReply
                Catch ex As Exception
                    ThisReply.Success = False
                    ThisReply.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    ThisReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                    Return ThisReply
                End Try
            End Using
        End Using
    End Function


#End Region

#Region "LookupDataReader"

    ''' <summary>
    ''' Capture and return a specific LKIssueEventAttachmentModel object 
    ''' </summary>
    ''' <returns></returns>
    Public Async Function IssueEventAttachmentLookupItemAsync(ByVal AttachmentID As Guid) As Task(Of ServerLKModelReplyContext(Of LKIssueEventAttachmentModel))
        ' Builds a table-qualified AttachmentID predicate and reuses the list lookup;
        ' FirstOrDefault gives Nothing when no live row matches, so a missing or soft-deleted ID
        ' yields a successful reply with Model Nothing.
        Dim ThisReply As New ServerLKModelReplyContext(Of LKIssueEventAttachmentModel)
        Dim TableName = If(Me.UseMasterDatabase, "tblIssueEventAttachmentMaster", "tblIssueEventAttachment")
        ' String.Format renders the Guid in the same lowercase hyphenated form the upsert stores,
        ' so the text comparison finds the row.
        Dim LKReplyContext = Await Me.IssueEventAttachmentLookupAsync(String.Format(TableName & ".AttachmentID = '{0}'", AttachmentID))
        If LKReplyContext.Success Then
            ThisReply.Model = LKReplyContext.ModelList.FirstOrDefault
        Else
            ' Copies the list lookup's error context into this single-item reply.
            ThisReply.SetError(LKReplyContext.ErrorContext, "")
        End If
        Return ThisReply
    End Function


    Public Async Function IssueEventAttachmentLookupByIssueEventIDAsync(ByVal IssueEventID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKIssueEventAttachmentModel))
        ' Returns every live attachment for one issue event, ordered as
        ' IssueEventAttachmentLookupAsync orders it.
        Dim TableName = If(Me.UseMasterDatabase, "tblIssueEventAttachmentMaster", "tblIssueEventAttachment")
        Return Await Me.IssueEventAttachmentLookupAsync(String.Format("{0}.IssueEventID = '{1}'", TableName, IssueEventID))
    End Function


#End Region

#Region "Module DataCalls"

    ''' <summary>
    ''' Captures a specific IssueEventAttachmentModel From the server and calls the model from the MainServer using the InternalGUID
    ''' </summary>
    ''' <param name="IncludeArchive"></param>
    ''' <returns></returns>
    Public Async Function GetIssueEventAttachmentModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of IssueEventAttachmentModel))
        ' Builds the query string for the remote list call; Boolean interpolation yields True or
        ' False, and by default the first 10000 records from offset 0 are requested.
        Dim RouteSuffix As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await Me.GetModelListAsync(Of IssueEventAttachmentModel)("IssueEventAttachment/GetIssueEventAttachmentModelList", RouteSuffix).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Captures a specific IssueEventAttachmentModel From the server and calls the model from the MainServer using the InternalGUID
    ''' </summary>
    ''' <returns></returns>
    Public Async Function GetIssueEventAttachmentModelAsync(ByVal AttachmentID As Guid) As Task(Of ServerModelReplyContext(Of IssueEventAttachmentModel))
        Dim RouteSuffix As String = $"AttachmentID={AttachmentID}"
        ' Asks the remote service for one model by AttachmentID, using the bare
        ' IssueEventAttachment route.
        Return Await Me.GetModelAsync(Of IssueEventAttachmentModel)("IssueEventAttachment", RouteSuffix).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Captures a specific IssueEventAttachmentModel From the server and calls the model from the MainServer using the InternalGUID
    ''' </summary>
    ''' <returns></returns>
    Public Async Function GetIssueEventAttachmentModelListByIssueEventIDAsync(ByVal IssueEventID As Guid) As Task(Of ServerModelListReplyContext(Of IssueEventAttachmentModel))
        Dim RouteSuffix As String = $"IssueEventID={IssueEventID}"
        ' Asks the remote service for every model under one issue event through its dedicated list
        ' route.
        Return Await Me.GetModelListAsync(Of IssueEventAttachmentModel)("IssueEventAttachment/GetIssueEventAttachmentModelListByIssueEventID", RouteSuffix).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Updates a IssueEventAttachmentModel and returns success
    ''' </summary>
    ''' <param name="IssueEventAttachmentModel">The IssueEventAttachmentModel to update</param>
    ''' <returns></returns>
    Public Async Function UpdateIssueEventAttachmentModelAsync(ByVal IssueEventAttachmentModel As IssueEventAttachmentModel) As Task(Of ServerReplyContext)
        ' Change tracking is reset only after the server reports success, so a failed call leaves
        ' the model's changes in place for a later retry.
        Dim ThisReply = Await Me.UpdateModelAsync("IssueEventAttachment", IssueEventAttachmentModel).ConfigureAwait(False)
        If ThisReply.Success Then
            IssueEventAttachmentModel.AcceptAllChanges()
        End If
        Return ThisReply
    End Function

    ''' <summary>
    ''' Updates a IssueEventAttachmentModel and returns success
    ''' </summary>
    ''' <param name="IssueEventAttachmentModels">The IssueEventAttachmentModel to update</param>
    ''' <returns></returns>
    Public Async Function UpdateIssueEventAttachmentModelListAsync(ByVal IssueEventAttachmentModels As List(Of IssueEventAttachmentModel)) As Task(Of ServerReplyContext)
        ' Only models that are added, modified or deleted are sent, and only those have their
        ' changes accepted afterwards. An empty input list returns a new reply without calling the
        ' server; a non-empty list with no changed models still sends an empty list.
        If IssueEventAttachmentModels.Count > 0 Then
            Dim sList = (From m In IssueEventAttachmentModels Where m.IsAddedOrModified() Or m.IsDeleted).ToList
            Dim ThisReply = Await Me.UpdateModelListAsync("IssueEventAttachment", sList).ConfigureAwait(False)
            If ThisReply.Success Then
                For Each i In sList
                    i.AcceptAllChanges()
                Next
            End If
            Return ThisReply
        Else
            Return New ServerReplyContext
        End If


    End Function


    ''' <summary>
    ''' Return list of IssueEventAttachmentModel modified after the supplied SyncDate
    ''' </summary>
    ''' <param name="LastSyncDateTime"></param>
    ''' <param name="Offset">The number of records to skip</param>
    ''' <param name="Take">The number of records to return</param>
    ''' <param name="CustomerID">Optional Customer GUID to limit the data to a specific subsciber</param>
    ''' <param name="Owner">Optional CurrentUser GUID to limit the data to a specific user</param>
    ''' <returns></returns>
    Public Async Function GetIssueEventAttachmentToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, ByVal Owner As Guid, ByVal SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of IssueEventAttachmentModel))
        ' Passes the paging window, the customer and owner filters and the split mode straight to
        ' the generic GetToSyncAsync helper for the IssueEventAttachment route and returns its
        ' reply unchanged.
        Return Await GetToSyncAsync(Of IssueEventAttachmentModel)("IssueEventAttachment", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

#End Region
End Class
