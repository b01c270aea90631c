' Keeps a local SQLite table of issue classifications in step with a remote API service, and
' forwards model reads, writes and sync fetches to that service through inherited base-proxy
' methods. Every local method works on tblIssueClassification, or on tblIssueClassificationMaster
' when UseMasterDatabase is set, so both tables share one body of code. The local writes and
' lookups assume the table exists, and ValidateLocalTable ensures this by creating it, or dropping
' and recreating it when its stored version differs. Sync writes upsert rows by GUID text, deletes
' either remove rows or set RecordDeleted to 1, and lookups return only rows whose RecordDeleted
' is 0.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite

Public Class IssueClassificationProxy
    Inherits TortenixBaseProxy
    ''' <summary>
    ''' Parameterless form leaves the API key and both service flags at whatever the base class
    ''' holds.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Here UseUnauthorisedAPIService defaults to True, while the overload below defaults it to
    ''' False, so callers that omit it get different services depending on the overload chosen.
    ''' </summary>
    Public Sub New(ByVal APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets no API key, so calls through the remote base methods rely on any key the base class
    ''' already holds.
    ''' </summary>
    Public Sub New(ByVal UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub
    ''' <summary>
    ''' ReplyObject stays True when the table already exists at the expected version, and becomes
    ''' False when this call created or rebuilt it; on any failure Success is False and the error
    ''' context of the failing step is returned.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim ReturnObject As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim TableName = "tblIssueClassification"
        If Me.UseMasterDatabase Then
            TableName = TableName & "Master"
        End If
        '1. Does the database table exist? if not, create it
        '2. Check version number of the object table and add fields etc
        Using c As New DatabaseConnection
            ' Raising this number makes the next validation on every device drop the existing
            ' table and recreate it, losing any local rows in it.
            Dim ValidVersionNo = 1
            Dim VersionNoContext = LocalDatabase.GetLocalObjectVersionNo(TableName, c.Connection)
            If VersionNoContext.Success = False Then
                ' A failed version read returns at once with ReplyObject False, before the table
                ' is checked or changed.
                Return VersionNoContext.AsServerObjectReplyContext(Of Boolean)(False)
            End If
            Dim TableExists = LocalDatabase.TableExists(TableName, c.Connection)
            If TableExists.Success = False Then
                Return TableExists
            End If
            ' Example: table present with stored version 2 while ValidVersionNo is 1 leads to drop
            ' then create; table absent leads to create only; table present at version 1 skips the
            ' whole block.
            If VersionNoContext.ReplyObject <> ValidVersionNo OrElse TableExists.ReplyObject = False Then
                If TableExists.ReplyObject Then
                    ' Dropping first lets the create statements build the table afresh at the
                    ' current layout; the drop only runs when the table exists, so a missing table
                    ' never fails here.
                    Dim DropTableCSR = LocalDatabase.executeLocalSQL("Drop table " & TableName, c.Connection)
                    If DropTableCSR.Success = False Then
                        ReturnObject.success = False
                        ReturnObject.ErrorContext = DropTableCSR.ErrorContext
                        Return ReturnObject
                    End If
                End If

                ' The model supplies a sequence of statements for the chosen table, run in order
                ' on the same connection; the first one that fails stops the loop and returns its
                ' error, so later statements are not run.
                Dim SQLCreate = models.IssueClassificationModel.GetCreateSQLite(Me.UseMasterDatabase)
                For Each SQL In SQLCreate
                    Dim CreateTableCSR = LocalDatabase.executeLocalSQL(SQL, c.Connection)
                    If CreateTableCSR.Success = False Then
                        ReturnObject.success = False
                        ReturnObject.ErrorContext = CreateTableCSR.ErrorContext
                        Return ReturnObject
                    End If
                Next
                ' Tells the caller the table was created or rebuilt during this call rather than
                ' found valid.
                ReturnObject.ReplyObject = False
            End If
        End Using
        Return ReturnObject
    End Function
    ''' <summary>
    ''' Maps the current reader row; the GUID is stored as text and parsed back, so malformed text
    ''' makes Guid.Parse throw, which IssueClassificationLookupAsync catches and reports through its
    ''' own error context.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As models.LKIssueClassificationModel
        Dim row As New models.LKIssueClassificationModel

        row.IssueClassification = Guid.Parse(sdr("IssueClassification"))
        row.IssueClassificationDsc = sdr("IssueClassificationDsc")

        row.Archive = sdr("Archive")
        Return row
    End Function

    ''' <summary>
    ''' Returns an unfiltered select of every column; IssueClassificationLookupAsync appends the
    ''' where and order by clauses to it.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim TableName = "tblIssueClassification"
        If Me.UseMasterDatabase Then
            TableName = TableName & "Master"
        End If
        Return "Select * from " & TableName & ""
    End Function

    ''' <summary>
    ''' Reports to the base class that this table is a shared table.
    ''' </summary>
    Protected Overrides Function IsSharedTable() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Upserts each model by GUID inside one transaction: an existing row is updated, a missing one
    ''' is inserted with RecordDeleted 0. Any failing command returns before Commit, so disposing
    ''' the uncommitted transaction rolls back every row written earlier in the same call.
    ''' </summary>
    Public Async Function UpdateIssueClassificationListToSyncAsync(ByVal RecordInSync As Boolean, IssueClassificationModels As List(Of models.IssueClassificationModel)) As Task(Of ServerReplyContext)
        Dim ReturnObject As New ServerReplyContext
        Dim TableName = "tblIssueClassification"
        If Me.UseMasterDatabase Then
            TableName = TableName & "Master"
        End If
        Using c As New DatabaseConnection
            Using tran = c.Connection.BeginTransaction
            Try
                ' The three commands are built once and reused for every row, with their
                ' parameters cleared and refilled per row.
                Dim SQLITEcmdCheckExists As SqliteCommand = New SqliteCommand("Select [IssueClassification] from " & TableName & " where IssueClassification = @IssueClassification", c.Connection, tran)

                SQLITEcmdCheckExists.CommandType = CommandType.Text
                ' The key is written back to the value it is matched on, and RecordDeleted is left
                ' as stored, so an update does not change whether a row shows in lookups.
                Dim SQLITEcmdUpdate As SqliteCommand = New SqliteCommand("Update " & TableName & " Set [IssueClassification] = @IssueClassification,[IssueClassificationDsc] = @IssueClassificationDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [IssueClassification]= @IssueClassification", c.Connection, tran)
                SQLITEcmdUpdate.CommandType = CommandType.Text
                Dim SQLITEcmdInsert As SqliteCommand = New SqliteCommand("Insert into " & TableName & "([IssueClassification],[IssueClassificationDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values " &
                                                                         "(@IssueClassification,@IssueClassificationDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", c.Connection, tran)
                SQLITEcmdInsert.CommandType = CommandType.Text
                For Each row In IssueClassificationModels
                    Dim Found As Boolean = False
                    SQLITEcmdCheckExists.Parameters.Clear()
                    ' The GUID is bound in its default lowercase hyphenated text form, the same
                    ' form the delete and lookup methods in this class use, so matches depend on
                    ' that format staying consistent.
                    SQLITEcmdCheckExists.Parameters.AddWithValue("@IssueClassification", row.IssueClassification.ToString)
                    Try
                        Using Rdr = Await SQLITEcmdCheckExists.ExecuteReaderAsync
                            ' Any returned row marks the GUID as present; the reader is drained
                            ' and disposed before the update or insert runs on the same
                            ' connection.
                            While Rdr.Read
                                Found = True
                            End While
                        End Using

                    Catch ex As Exception
                        ReturnObject.Success = False
                        ReturnObject.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        ReturnObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLITEcmdCheckExists)
                        Return ReturnObject
                    End Try
                    If Found Then
                        SQLITEcmdUpdate.Parameters.Clear()
                        SQLITEcmdUpdate.Parameters.AddWithValue("@IssueClassification", row.IssueClassification.ToString)
                        SQLITEcmdUpdate.Parameters.AddWithValue("@IssueClassificationDsc", row.IssueClassificationDsc)
                        SQLITEcmdUpdate.Parameters.AddWithValue("@Archive", row.Archive)
                        ' RecordInSync True marks a row taken from the server: ModifiedDateTime is
                        ' cleared and LastSyncDateTime set to local now. False marks a local edit:
                        ' ModifiedDateTime is set to now and the model's own LastSyncDateTime is
                        ' kept. Both use year-month-day hour:minute:second.millisecond text.
                        If RecordInSync Then
                            SQLITEcmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            SQLITEcmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                        Else
                            SQLITEcmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                            SQLITEcmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{row.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                        End If
                        Try
                            Await SQLITEcmdUpdate.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ReturnObject.Success = False
                            ReturnObject.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            ReturnObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLITEcmdUpdate)
                            Return ReturnObject
                        End Try
                    Else
                        SQLITEcmdInsert.Parameters.Clear()
                        SQLITEcmdInsert.Parameters.AddWithValue("@IssueClassification", row.IssueClassification.ToString)
                        SQLITEcmdInsert.Parameters.AddWithValue("@IssueClassificationDsc", row.IssueClassificationDsc)
                        SQLITEcmdInsert.Parameters.AddWithValue("@Archive", row.Archive)
                        ' Same timestamp rule as the update branch, so a row gets identical sync
                        ' columns whether it was inserted or updated.
                        If RecordInSync Then
                            SQLITEcmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            SQLITEcmdInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                        Else
                            SQLITEcmdInsert.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                            SQLITEcmdInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{row.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                        End If
                        Try
                            Await SQLITEcmdInsert.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ReturnObject.Success = False
                            ReturnObject.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            ReturnObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLITEcmdInsert)
                            Return ReturnObject
                        End Try

                    End If
                Next
            Catch ex As Exception
                ' Covers failures outside the per-command handlers, such as building the commands;
                ' it records the connection string instead of the command text and also returns
                ' before Commit.
                ReturnObject.Success = False
                ReturnObject.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                ReturnObject.ErrorContext.AdditionalInformation = "Connection String : " & c.Connection.ConnectionString
                Return ReturnObject
            End Try
            ' Reached only when every row succeeded, so the call applies either all of its rows or
            ' none of them.
            tran.Commit()
            End Using
        End Using
        Return ReturnObject
    End Function


    ''' <summary>
    ''' RecordInSync True removes the row outright; False only sets RecordDeleted to 1, which hides
    ''' the row from lookups while keeping it in the table. A missing GUID affects no rows and is
    ''' not reported as an error.
    ''' </summary>
    Public Async Function DeleteIssueClassificationToSyncAsync(ByVal RecordInSync As Boolean, ByVal IssueClassification As Guid) As Task(Of ServerReplyContext)
        Dim ReturnObject As New ServerReplyContext
        Dim TableName = "tblIssueClassification"
        If Me.UseMasterDatabase Then
            TableName = TableName & "Master"
        End If
        Using c As New DatabaseConnection
            ' True asks Microsoft.Data.Sqlite for a deferred transaction, which takes its lock
            ' only when the statement first touches the database.
            Using tran = c.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Dim SQLITEcmdDelete As SqliteCommand = New SqliteCommand("Delete from " & TableName & " where [IssueClassification] = @IssueClassification", c.Connection, tran)
                    Using SQLITEcmdDelete
                        SQLITEcmdDelete.CommandType = CommandType.Text
                        Try
                            SQLITEcmdDelete.Parameters.AddWithValue("@IssueClassification", IssueClassification.ToString)
                            Await SQLITEcmdDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ReturnObject.Success = False
                            ReturnObject.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            ReturnObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLITEcmdDelete)
                        End Try
                    End Using
                Else
                    Dim SQLITEcmdRecordDeleted As SqliteCommand = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [IssueClassification] = @IssueClassification", c.Connection, tran)
                    Using SQLITEcmdRecordDeleted
                        SQLITEcmdRecordDeleted.CommandType = CommandType.Text
                        Try
                            SQLITEcmdRecordDeleted.Parameters.AddWithValue("@IssueClassification", IssueClassification.ToString)
                            Await SQLITEcmdRecordDeleted.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ReturnObject.Success = False
                            ReturnObject.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            ReturnObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLITEcmdRecordDeleted)
                        End Try
                    End Using
                End If
                ' Commit runs even after a caught failure; Success False with its error context is
                ' the only sign that the statement did not apply.
                tran.Commit()
            End Using
        End Using
        Return ReturnObject
    End Function
    ''' <summary>
    ''' Same physical-or-flag rule as the single delete, applied to every GUID in one statement
    ''' through an IN list.
    ''' </summary>
    Public Async Function DeleteIssueClassificationListToSyncAsync(ByVal RecordInSync As Boolean, syncIssueClassificationGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim ReturnObject As New ServerReplyContext
        Dim TableName = "tblIssueClassification"
        If Me.UseMasterDatabase Then
            TableName = TableName & "Master"
        End If
        Dim sCommaList As String
        For Each pid In syncIssueClassificationGuids
            ' The comma goes in front of every entry after the first; for two GUIDs a and b the
            ' list reads 'a','b'.
            If sCommaList <> "" Then
                sCommaList += ","
            End If
            sCommaList += "'" & pid.ToString & "'"
        Next
        Using c As New DatabaseConnection
            ' One transaction covers the single statement, so its rows change together; as in the
            ' single delete, Commit runs even after a caught failure.
            Dim tran = c.Connection.BeginTransaction
            If RecordInSync Then
                Dim SQLITEcmdDelete As SqliteCommand = New SqliteCommand("Delete from " & TableName & " where [IssueClassification] In (" & sCommaList & ")", c.Connection, tran)
                Using SQLITEcmdDelete
                    SQLITEcmdDelete.CommandType = CommandType.Text
                    Try
                        Await SQLITEcmdDelete.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ReturnObject.Success = False
                        ReturnObject.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        ReturnObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLITEcmdDelete)
                    End Try
                End Using
            Else
                Dim SQLITEcmdRecordDeleted As SqliteCommand = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [IssueClassification] In (" & sCommaList & ")", c.Connection, tran)
                Using SQLITEcmdRecordDeleted
                    SQLITEcmdRecordDeleted.CommandType = CommandType.Text
                    Try
                        Await SQLITEcmdRecordDeleted.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ReturnObject.Success = False
                        ReturnObject.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        ReturnObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLITEcmdRecordDeleted)
                    End Try
                End Using
            End If
            tran.Commit()
        End Using
        Return ReturnObject
    End Function

    ''' <summary>
    ''' Builds the query from LookupSQL, wraps any predicate in parentheses and joins it with
    ''' RecordDeleted = 0, then adds the sort. Example with predicate X on the normal table: Select
    ''' * from tblIssueClassification where (X) and tblIssueClassification.RecordDeleted = 0 order
    ''' by tblIssueClassification.IssueClassificationDsc.
    ''' </summary>
    Public Async Function IssueClassificationLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKIssueClassificationModel))
        Dim ReturnObject As New ServerLKModelListReplyContext(Of LKIssueClassificationModel)
        Dim returnlist As New List(Of LKIssueClassificationModel)
        Dim TableName = "tblIssueClassification"
        If Me.UseMasterDatabase Then
            TableName = TableName & "Master"
        End If
        Dim SQL = ""
        Dim SortOrder = Me.GetLookupListSortOrder
        ' An empty sort order from the base class falls back to ordering by description, qualified
        ' with the table name so it works for both tables.
        If SortOrder = "" Then
            SortOrder = "order by " & TableName & ".IssueClassificationDsc"
        End If

        SQL = Me.LookupSQL
        If Predicate = "" Then
            SQL = SQL & " where " & TableName & ".RecordDeleted = 0 " & SortOrder
        Else
            ' The parentheses keep an OR inside the predicate from escaping the RecordDeleted
            ' filter.
            SQL = SQL & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
        End If
        Using c As New DatabaseConnection
            Using cmd As SqliteCommand = New SqliteCommand(SQL, c.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    ' ModelList is assigned only after the reader is fully read, so on any error
                    ' the reply carries Success False and no partial list.
                    Using sdr = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            returnlist.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ReturnObject.ModelList = returnlist
                Catch ex As Exception
                    ReturnObject.Success = False
                    ReturnObject.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    ReturnObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End Using
        Return ReturnObject
    End Function
    ''' <summary>
    ''' Reuses the list lookup with a predicate matching one GUID in its default text form, so a
    ''' soft-deleted row is treated the same as a missing one.
    ''' </summary>
    Public Async Function IssueClassificationLookupItemAsync(IssueClassification As Guid) As Task(Of ServerLKModelReplyContext(Of LKIssueClassificationModel))
        Dim ReturnObject As New ServerLKModelReplyContext(Of LKIssueClassificationModel)
        Dim TableName = If(Me.UseMasterDatabase, "tblIssueClassificationMaster", "tblIssueClassification")
        Dim LookupList = Await Me.IssueClassificationLookupAsync(String.Format(TableName & ".IssueClassification = '{0}'", IssueClassification))
        If LookupList.Success Then
            ' FirstOrDefault yields Nothing when no live row matches, with the reply still
            ' reporting success.
            ReturnObject.Model = LookupList.ModelList.FirstOrDefault
        Else
            ' A failed lookup passes its error context through, leaving Model unset.
            ReturnObject.SetError(LookupList.ErrorContext, "")
        End If
        Return ReturnObject
    End Function

    ''' <summary>
    ''' Paging is done by the remote service. With the defaults the query string reads
    ''' IncludeArchive=False&amp;Offset=0&amp;Take=10000, since a Boolean formats as False or True.
    ''' </summary>
    Public Async Function GetIssueClassificationModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of models.IssueClassificationModel))
        Dim QueryString = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await Me.GetModelListAsync(Of models.IssueClassificationModel)("IssueClassification/GetIssueClassificationModelList", QueryString).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Passes the GUID in its default text form as the only query value for a single-model fetch.
    ''' </summary>
    Public Async Function GetIssueClassificationModelAsync(IssueClassification As Guid) As Task(Of ServerModelReplyContext(Of models.IssueClassificationModel))
        Dim QueryString = String.Format("IssueClassification={0}", IssueClassification)
        Return Await Me.GetModelAsync(Of models.IssueClassificationModel)("IssueClassification", QueryString).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Changes are accepted on the model only after the service reports success, so a failed update
    ''' leaves the model still marked as changed and it can be sent again.
    ''' </summary>
    Public Async Function UpdateIssueClassificationModelAsync(IssueClassificationModel As models.IssueClassificationModel) As Task(Of ServerReplyContext)
        Dim ReturnObject = Await Me.UpdateModelAsync(Of models.IssueClassificationModel)("IssueClassification", IssueClassificationModel).ConfigureAwait(False)
        If ReturnObject.Success Then
            IssueClassificationModel.AcceptAllChanges()
        End If
        Return ReturnObject
    End Function
    ''' <summary>
    ''' Only added, modified or deleted models are posted; an empty input returns a new reply
    ''' without contacting the service, and change tracking is reset only on the posted models and
    ''' only after success.
    ''' </summary>
    Public Async Function UpdateIssueClassificationModelListAsync(IssueClassificationModels As List(Of models.IssueClassificationModel)) As Task(Of ServerReplyContext)
        If IssueClassificationModels.Count > 0 Then
            Dim PostModels = IssueClassificationModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim ReturnObject = Await Me.UpdateModelListAsync(Of models.IssueClassificationModel)("IssueClassification", PostModels)
            If ReturnObject.Success Then
                For Each row In PostModels
                    row.AcceptAllChanges()
                Next
            End If
            Return ReturnObject
        Else
            Return New ServerReplyContext
        End If
    End Function
    ''' <summary>
    ''' Forwards the sync window, paging and split mode to the base sync fetch under the
    ''' IssueClassification resource name.
    ''' </summary>
    Public Async Function GetIssueClassificationToSyncAsync(ByVal LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of models.IssueClassificationModel))
        Return Await Me.GetToSyncAsync(Of models.IssueClassificationModel)("IssueClassification", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    Public Async Function UpdateIssueClassificationToSyncAsync(ByVal RecordInSync As Boolean, IssueClassificationModel As models.IssueClassificationModel) As Task(Of ServerReplyContext)

        ' Wrapping the single model in a one-item list reuses the same upsert, timestamp rule and
        ' transaction as the list version.
        Dim ReturnObject = Await Me.UpdateIssueClassificationListToSyncAsync(RecordInSync, New List(Of models.IssueClassificationModel) From {IssueClassificationModel})

        Return ReturnObject
    End Function

End Class
