' Keeps a local SQLite table of assessment records in step with a remote service, and reads lookup
' rows from that table. The table is tblAssessment, or tblAssessmentMaster when UseMasterDatabase
' is set, and each local method builds that name again itself. ValidateLocalTable is meant to run
' before the other local methods, so that the table exists at the expected version. The sync
' methods then upsert, hard-delete or flag rows inside a transaction, and the lookup methods read
' only rows whose RecordDeleted is 0. The remaining methods pass through to the inherited model
' helpers with the "Assessment" route, and accept pending model changes once the service reports
' success.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

Public Class AssessmentProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Sets nothing itself, so APIKey, UseMasterDatabase and UseUnauthorisedAPIService keep
    ''' whatever values the base class gives them.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Here UseUnauthorisedAPIService defaults to True, while the overload below defaults it to
    ''' False, so the two constructors differ when the argument is left out.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets no API key, so APIKey keeps the base class value.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' This procedure creates a Local table if it doesn't exist and drops it if it's the wrong version and rebuilds it and will always return true, if it returns false - it has created a new local table
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        ' ReplyObject starts as True, meaning the table was already present at the current
        ' version. Only a full rebuild sets it to False, so a caller can tell that local rows were
        ' lost.
        Dim r As New ServerObjectReplyContext(Of Boolean)
        r.ReplyObject = True
        Dim ObjectName = "tblAssessment"
        If UseMasterDatabase Then
            ObjectName &= "Master"
        End If
        Using DBC As New DatabaseConnection
            ' Raise newVersion whenever the statements from AssessmentModel.GetCreateSQLite
            ' change. For example, with a stored version of 1 and newVersion set to 2, the next
            ' call drops the table and recreates it.
            Dim newVersion As Integer = 1
            Dim vResponse As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(ObjectName, DBC.Connection)
            If Not vResponse.Success Then
                r = vResponse.AsServerObjectReplyContext(False)
                Return r
            End If
            Dim existsResponse As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(ObjectName, DBC.Connection)
            If Not existsResponse.Success Then
                Return existsResponse
            End If
            ' The table is rebuilt either when the stored version differs or when the table is
            ' missing. Dropping it discards every local row, including rows flagged as modified or
            ' deleted that were never sent.
            If vResponse.ReplyObject <> newVersion OrElse existsResponse.ReplyObject = False Then
                If existsResponse.ReplyObject = True Then
                    ' The drop runs only when the table exists, because a plain DROP TABLE fails
                    ' in SQLite on a missing table.
                    Dim dropResponse As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & ObjectName & "", DBC.Connection)
                    If Not dropResponse.Success Then
                        r.Success = dropResponse.Success
                        r.ErrorContext = dropResponse.ErrorContext
                        Return r
                    End If
                End If
                ' The create statements run one by one, in list order, and the first failure
                ' returns at once. They are not wrapped in a transaction, so statements that ran
                ' before the failing one stay applied.
                Dim cs As List(Of String) = AssessmentModel.GetCreateSQLite(UseMasterDatabase)
                For Each s In cs
                    Dim createResponse As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(s, DBC.Connection)
                    If Not createResponse.Success Then
                        r.Success = createResponse.Success
                        r.ErrorContext = createResponse.ErrorContext
                        Return r
                    End If
                Next
                r.ReplyObject = False
            End If
        End Using
        Return r
    End Function

    ''' <summary>
    ''' Maps one reader row to a lookup model by column name. The Assessment column must hold Guid
    ''' text, or Guid.Parse throws. Archive is converted with CBool, so a stored 0 reads as False
    ''' and any other number as True.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKAssessmentModel
        Return New LKAssessmentModel With {
            .Assessment = Guid.Parse(CStr(sdr("Assessment"))),
            .AssessmentCode = CStr(sdr("AssessmentCode")),
            .Position = CInt(sdr("Position")),
            .AssessmentValue = CInt(sdr("AssessmentValue")),
            .NQEQUIV = CInt(sdr("NQEQUIV")),
            .Archive = CBool(sdr("Archive"))
        }
    End Function

    ''' <summary>
    ''' Returns the statement with no where clause, so callers can append their own filter and
    ''' ordering.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim ObjectName = "tblAssessment"
        If UseMasterDatabase Then
            ObjectName &= "Master"
        End If
        Return "Select * from " & ObjectName & ""
    End Function

    ''' <summary>
    ''' Updates the sync status of an Assessment which matches AssessmentModel
    ''' </summary>
    ''' <param name="RecordInSync"></param>
    ''' <param name="AssessmentModels"></param>
    Public Async Function UpdateAssessmentListToSyncAsync(RecordInSync As Boolean, AssessmentModels As List(Of AssessmentModel)) As Task(Of ServerReplyContext)
        ' Inserts or updates each model in a single deferred transaction. Any failure returns
        ' before Commit, and disposing the uncommitted transaction rolls back every row written
        ' earlier in the same call.
        Dim Response As New ServerReplyContext
        Dim ObjectName = "tblAssessment"
        If UseMasterDatabase Then
            ObjectName &= "Master"
        End If
        Using DBC As New DatabaseConnection
            Using Tran = DBC.Connection.BeginTransaction(True)
                Dim cmdSelect As SqliteCommand
                Dim cmdUpdate As SqliteCommand
                Dim cmdInsert As SqliteCommand
                Try
                    ' The three commands are built once and reused for every model. Each iteration
                    ' clears their parameters before adding new ones.
                    cmdSelect = New SqliteCommand("Select [Assessment] from " & ObjectName & " where Assessment = @Assessment", DBC.Connection, Tran)
                    cmdSelect.CommandType = CommandType.Text
                    cmdUpdate = New SqliteCommand("Update " & ObjectName & " Set [Assessment] = @Assessment,[AssessmentCode] = @AssessmentCode,[Position] = @Position,[AssessmentValue] = @AssessmentValue,[NQEQUIV] = @NQEQUIV,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [Assessment]= @Assessment", DBC.Connection, Tran)
                    cmdUpdate.CommandType = CommandType.Text
                    ' New rows always get RecordDeleted = 0, so they appear in lookups. The update
                    ' statement does not touch RecordDeleted, so a row already flagged as deleted
                    ' stays flagged.
                    cmdInsert = New SqliteCommand("Insert into " & ObjectName & "([Assessment],[AssessmentCode],[Position],[AssessmentValue],[NQEQUIV],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@Assessment,@AssessmentCode,@Position,@AssessmentValue,@NQEQUIV,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", DBC.Connection, Tran)
                    cmdInsert.CommandType = CommandType.Text

                    ' Models are matched by their Assessment Guid. A match becomes an update and
                    ' no match becomes an insert, so a model repeated in the list is inserted once
                    ' and then updated.
                    For Each AssessmentModel As AssessmentModel In AssessmentModels
                        Dim recExists As Boolean = False
                        cmdSelect.Parameters.Clear()
                        ' The Guid is bound as its default string form (lowercase, hyphenated), so
                        ' it only matches rows stored in that same text form.
                        cmdSelect.Parameters.AddWithValue("@Assessment", AssessmentModel.Assessment.ToString)
                        Try
                            Using sdr As SqliteDataReader = Await cmdSelect.ExecuteReaderAsync()
                                ' The loop only drains the reader; a single returned row is enough
                                ' to mark the record as existing.
                                While sdr.Read
                                    recExists = True
                                End While
                            End Using
                        Catch ex As Exception
                            Response.Success = False
                            Response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            Response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdSelect)
                            Return Response
                        End Try
                        If recExists = True Then
                            cmdUpdate.Parameters.Clear()
                            Try
                                cmdUpdate.Parameters.AddWithValue("@Assessment", AssessmentModel.Assessment.ToString)
                                cmdUpdate.Parameters.AddWithValue("@AssessmentCode", AssessmentModel.AssessmentCode)
                                cmdUpdate.Parameters.AddWithValue("@Position", AssessmentModel.Position)
                                cmdUpdate.Parameters.AddWithValue("@AssessmentValue", AssessmentModel.AssessmentValue)
                                cmdUpdate.Parameters.AddWithValue("@NQEQUIV", AssessmentModel.NQEQUIV)
                                cmdUpdate.Parameters.AddWithValue("@Archive", AssessmentModel.Archive)

                                ' When RecordInSync is True, ModifiedDateTime is cleared and
                                ' LastSyncDateTime becomes the current local time, marking the row
                                ' as matching the server. When it is False, ModifiedDateTime is
                                ' stamped to flag a pending local change, and the model's own
                                ' LastSyncDateTime is kept.
                                If RecordInSync Then
                                    cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    ' Timestamps are stored as text in yyyy-MM-dd HH:mm:ss.fff
                                    ' form, so comparing the strings orders them by time.
                                    cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{AssessmentModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If
                                Await cmdUpdate.ExecuteNonQueryAsync
                            Catch ex As Exception
                                Response.Success = False
                                Response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                Response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                                Return Response
                            End Try
                        Else
                            Try
                                cmdInsert.Parameters.Clear()
                                cmdInsert.Parameters.AddWithValue("@Assessment", AssessmentModel.Assessment.ToString)
                                cmdInsert.Parameters.AddWithValue("@AssessmentCode", AssessmentModel.AssessmentCode)
                                cmdInsert.Parameters.AddWithValue("@Position", AssessmentModel.Position)
                                cmdInsert.Parameters.AddWithValue("@AssessmentValue", AssessmentModel.AssessmentValue)
                                cmdInsert.Parameters.AddWithValue("@NQEQUIV", AssessmentModel.NQEQUIV)
                                cmdInsert.Parameters.AddWithValue("@Archive", AssessmentModel.Archive)

                                ' Uses the same sync stamping as the update branch, so an inserted
                                ' row and an updated row come out identical.
                                If RecordInSync Then
                                    cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{AssessmentModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If
                                Await cmdInsert.ExecuteNonQueryAsync
                            Catch ex As Exception
                                Response.Success = False
                                Response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                Response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdInsert)
                                Return Response
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    ' This outer handler catches failures outside the per-row handlers, such as
                    ' building the commands. It records the connection string in place of a
                    ' command dump.
                    Response.Success = False
                    Response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    Response.ErrorContext.AdditionalInformation = "Connection String : " & DBC.Connection.ConnectionString
                    Return Response
                End Try
                ' Reached only after every model was written, so the commit applies the whole list
                ' or, by returning earlier, nothing at all.
                Tran.Commit()
            End Using
        End Using
        Return Response
    End Function

    ''' <summary>
    ''' Deletes an Assessment which matches the input Assessment
    ''' </summary>
    ''' <param name="RecordInSync"></param>
    ''' <param name="Assessment"></param>
    Public Async Function DeleteAssessmentToSyncAsync(RecordInSync As Boolean, Assessment As Guid) As Task(Of ServerReplyContext)
        ' When RecordInSync is True, the row is removed outright. Otherwise only RecordDeleted is
        ' set to 1, which hides the row from lookups but keeps it in the table.
        Dim Response As New ServerReplyContext
        Dim ObjectName = "tblAssessment"
        If UseMasterDatabase Then
            ObjectName &= "Master"
        End If
        Using DBC As New DatabaseConnection
            Using Tran = DBC.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using cmdDelete As New SqliteCommand("Delete from " & ObjectName & " where [Assessment] = @Assessment", DBC.Connection, Tran)
                        cmdDelete.CommandType = CommandType.Text
                        Try
                            cmdDelete.Parameters.AddWithValue("@Assessment", Assessment.ToString)
                            Await cmdDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ' Errors here do not return early. Commit still runs and the response
                            ' reports Success False; since the failed statement changed nothing,
                            ' the commit has nothing to apply.
                            Response.Success = False
                            Response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            Response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDelete)
                        End Try
                    End Using
                Else
                    Using cmdUpdate As New SqliteCommand("Update " & ObjectName & " Set RecordDeleted = 1 where [Assessment] = @Assessment", DBC.Connection, Tran)
                        cmdUpdate.CommandType = CommandType.Text
                        Try
                            cmdUpdate.Parameters.AddWithValue("@Assessment", Assessment.ToString)
                            Await cmdUpdate.ExecuteNonQueryAsync
                        Catch ex As Exception
                            Response.Success = False
                            Response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            Response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                        End Try
                    End Using
                End If
                Tran.Commit()
            End Using
        End Using
        Return Response
    End Function

    ''' <summary>
    ''' Deletes a List of Assessment which matches the input List of Assessment
    ''' </summary>
    ''' <param name="RecordInSync"></param>
    ''' <param name="syncAssessmentGuids"></param>
    Public Async Function DeleteAssessmentListToSyncAsync(RecordInSync As Boolean, syncAssessmentGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim Response As New ServerReplyContext
        Dim ObjectName = "tblAssessment"
        If UseMasterDatabase Then
            ObjectName &= "Master"
        End If
        ' Builds a quoted, comma-separated list for an inline IN clause. Two Guids give 'g1','g2'.
        ' An empty input gives IN (), which SQLite accepts and which matches no rows. Guid text
        ' holds only hex digits and hyphens, so the quoting stays well-formed.
        Dim sList = ""
        For Each t In syncAssessmentGuids
            If sList <> "" Then
                sList &= ","
            End If
            sList &= "'" & t.ToString & "'"
        Next
        Using DBC As New DatabaseConnection
            Using Tran = DBC.Connection.BeginTransaction(True)
                If RecordInSync Then
                    ' There are no parameters, so the values rely entirely on the inlined sList.
                    Using cmdDelete As New SqliteCommand("Delete from " & ObjectName & " where [Assessment] In (" & sList & ")", DBC.Connection, Tran)
                        cmdDelete.CommandType = CommandType.Text
                        Try
                            Await cmdDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            Response.Success = False
                            Response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            Response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDelete)
                        End Try
                    End Using
                Else
                    Using cmdUpdate As New SqliteCommand("Update " & ObjectName & " Set RecordDeleted = 1 where [Assessment] In (" & sList & ")", DBC.Connection, Tran)
                        cmdUpdate.CommandType = CommandType.Text
                        Try
                            Await cmdUpdate.ExecuteNonQueryAsync
                        Catch ex As Exception
                            Response.Success = False
                            Response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            Response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                        End Try
                    End Using
                End If
                ' As in the single delete, Commit runs even after a caught error.
                Tran.Commit()
            End Using
        End Using
        Return Response
    End Function

    ''' <summary>
    ''' Predicate is pasted into the where clause as raw SQL and wrapped in parentheses, so an OR
    ''' inside it cannot get around the RecordDeleted filter. For example, "a OR b" becomes "(a OR
    ''' b) and ....RecordDeleted = 0". Column names in the predicate should be qualified with the
    ''' table name, as the item lookup does.
    ''' </summary>
    Public Async Function AssessmentLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKAssessmentModel))
        Dim Response As New ServerLKModelListReplyContext(Of LKAssessmentModel)
        Dim lkModels As New List(Of LKAssessmentModel)
        Dim ObjectName = "tblAssessment"
        If UseMasterDatabase Then
            ObjectName &= "Master"
        End If
        Dim sSQL = ""
        ' An empty sort order from the inherited GetLookupListSortOrder falls back to ascending
        ' AssessmentCode.
        Dim order = GetLookupListSortOrder()
        If order = "" Then
            order = "order by " & ObjectName & ".AssessmentCode"
        End If
        sSQL = LookupSQL()
        If Predicate = "" Then
            sSQL &= " where " & ObjectName & ".RecordDeleted = 0 " & order
        Else
            sSQL &= " where (" & Predicate & ") and " & ObjectName & ".RecordDeleted = 0 " & order
        End If
        Using DBC As New DatabaseConnection
            Using cmdSelect As New SqliteCommand(sSQL, DBC.Connection)
                Try
                    cmdSelect.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmdSelect.ExecuteReaderAsync
                        While sdr.Read
                            lkModels.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' ModelList is assigned only after the reader finishes, so a failure part way
                    ' through leaves it unset and discards any rows already read.
                    Response.ModelList = lkModels
                Catch ex As Exception
                    Response.Success = False
                    Response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    Response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdSelect)
                End Try
            End Using
        End Using
        Return Response
    End Function

    Public Async Function AssessmentLookupItemAsync(Assessment As Guid) As Task(Of ServerLKModelReplyContext(Of LKAssessmentModel))
        Dim Response As New ServerLKModelReplyContext(Of LKAssessmentModel)
        ' Builds a predicate such as tblAssessment.Assessment = '<guid>' and reuses the list
        ' lookup, so rows flagged as deleted are excluded here as well.
        Dim res = Await AssessmentLookupAsync(String.Format(If(UseMasterDatabase, "tblAssessmentMaster", "tblAssessment") & ".Assessment = '{0}'", Assessment))
        If res.Success Then
            ' When nothing matches, Model is Nothing while Success stays True; callers must check
            ' the model itself, not only Success.
            Response.Model = res.ModelList.FirstOrDefault
        Else
            ' Copies the lookup error into this reply.
            Response.SetError(res.ErrorContext, "")
        End If
        Return Response
    End Function

    Public Async Function GetAssessmentModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of AssessmentModel))
        ' Paging and the archive flag travel as query-string values, with IncludeArchive written
        ' as True or False.
        Return Await GetModelListAsync(Of AssessmentModel)("Assessment/GetAssessmentModelList", $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}").ConfigureAwait(False)
    End Function

    Public Async Function GetAssessmentModelAsync(Assessment As Guid) As Task(Of ServerModelReplyContext(Of AssessmentModel))
        Return Await GetModelAsync(Of AssessmentModel)("Assessment", $"Assessment={Assessment}").ConfigureAwait(False)
    End Function

    Public Async Function UpdateAssessmentModelAsync(AssessmentModel As AssessmentModel) As Task(Of ServerReplyContext)
        ' Pending changes are accepted only on success, so a failed save leaves the model still
        ' marked as changed and able to be sent again.
        Dim response = Await UpdateModelAsync(Of AssessmentModel)("Assessment", AssessmentModel).ConfigureAwait(False)
        If response.Success Then
            AssessmentModel.AcceptAllChanges()
        End If
        Return response
    End Function

    Public Async Function UpdateAssessmentModelListAsync(AssessmentModels As List(Of AssessmentModel)) As Task(Of ServerReplyContext)
        ' An empty input returns a default reply without calling the service.
        If AssessmentModels.Count > 0 Then
            ' Only added, modified or deleted models are sent. The non-short-circuit Or evaluates
            ' both checks. When nothing has changed, the service is still called, with an empty
            ' list.
            Dim modified = AssessmentModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList
            Dim response = Await UpdateModelListAsync(Of AssessmentModel)("Assessment", modified).ConfigureAwait(False)
            If response.Success Then
                ' Accepts changes only on the models that were sent, not on the whole input list.
                For Each model In modified
                    model.AcceptAllChanges()
                Next
            End If
            Return response
        Else
            Return New ServerReplyContext
        End If
    End Function

    Public Async Function GetAssessmentToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of AssessmentModel))
        ' Passes the sync window, paging, customer, owner and split mode straight through to the
        ' inherited GetToSyncAsync under the "Assessment" route.
        Return Await GetToSyncAsync(Of AssessmentModel)("Assessment", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    Public Async Function UpdateAssessmentToSyncAsync(RecordInSync As Boolean, AssessmentModel As AssessmentModel) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list, so it follows the same upsert, timestamp and
        ' rollback rules as the list method.
        Return Await UpdateAssessmentListToSyncAsync(RecordInSync, New List(Of AssessmentModel) From {AssessmentModel})
    End Function

End Class
