' Keeps a local SQLite table of learning-method records in step with a remote service, and answers
' lookups from that table. Every local method picks its table the same way: it adds "Master" to
' tblLearningMethod when UseMasterDatabase is set, so one instance always works on one table.
' ValidateLocalTable creates the table, or rebuilds it when its stored version is not 1, and the
' sync, delete and lookup methods rely on it being there. Sync writes run in one transaction per
' call and report SQL failures through reply objects. The remaining methods pass a route name and
' parameters to the inherited proxy calls, and clear the models' change tracking after a
' successful save.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports System.Text

Imports Microsoft.Data.Sqlite
Partial Public Class LearningMethodProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Sets nothing, so the API key, database choice and unauthorised-service flag keep whatever
    ''' values the base class gives them.
    ''' </summary>
    Sub New()

    End Sub

    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True here but to False in the Boolean-only overload,
    ''' so omitting it gives a different flag depending on which overload is called.
    ''' </summary>
    Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets no API key; only the database choice and the unauthorised-service flag move away from
    ''' the base defaults.
    ''' </summary>
    Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' Returns ReplyObject True when the table already exists at the expected version and False
    ''' when this call created it. On any failure Success is False and the error context is filled
    ''' in.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        Dim lResults As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim lObject As String = "tblLearningMethod"

        If Me.UseMasterDatabase Then lObject &= "Master"

        Using lConn As DatabaseConnection = New DatabaseConnection

            ' This is the schema version the code expects. Changing it makes the next call drop
            ' and recreate every existing local table, which loses its rows.
            Dim lTableVersion As Integer = 1

            Dim lRes As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(lObject, lConn.Connection)

            If Not lRes.Success Then
                ' Copies the failed version lookup into a Boolean reply whose ReplyObject is
                ' False.
                lResults = lRes.AsServerObjectReplyContext(Of Boolean)(False)
                Return lResults
            End If

            Dim lTableFound As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(lObject, lConn.Connection)


            If Not lTableFound.Success Then
                ' The Boolean reply from TableExists is returned as it stands, error context
                ' included.
                Return lTableFound
            End If


            ' For example, a stored version of 0 with the table present goes through the drop and
            ' then the create. Version 1 with the table missing goes straight to the create.
            ' Version 1 with the table present skips the block and keeps ReplyObject True.
            If lRes.ReplyObject <> lTableVersion OrElse Not lTableFound.ReplyObject Then
                If lTableFound.ReplyObject Then
                    ' The old table is removed so the create statements build it fresh, and its
                    ' rows are lost.
                    Dim lDropRes As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & lObject & "", lConn.Connection)
                    If Not lDropRes.Success Then
                        lResults.Success = False
                        lResults.ErrorContext = lDropRes.ErrorContext
                        Return lResults
                    End If
                End If

                ' The create statements run in list order and stop at the first failure, whose
                ' error is returned.
                Dim lSQLList As List(Of String) = Models.LearningMethodModel.GetCreateSQLite(Me.UseMasterDatabase)

                For Each lSQL In lSQLList
                    Dim lCreateRes As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(lSQL, lConn.Connection)
                    If Not lCreateRes.Success Then
                        lResults.Success = False
                        lResults.ErrorContext = lCreateRes.ErrorContext
                        Return lResults
                    End If
                Next
                ' False tells the caller that the table was created in this call rather than found
                ' up to date.
                lResults.ReplyObject = False
            End If
        End Using

        Return lResults

    End Function

    ''' <summary>
    ''' Reads the current row by column name. LearningMethod is stored as text and parsed back into
    ''' a Guid, so a value that is not a Guid makes Guid.Parse throw. The caller's Try block turns
    ''' that into an error reply.
    ''' </summary>
    Shared Function ReadLookup(sdr As SqliteDataReader) As LKLearningMethodModel

        Dim lModel As New LKLearningMethodModel

        lModel.LearningMethod = Guid.Parse(sdr("LearningMethod"))
        lModel.LearningMethodDsc = sdr("LearningMethodDsc")
        lModel.Archive = sdr("Archive")
        Return lModel


    End Function
    ''' <summary>
    ''' Returns an unfiltered select, such as "Select * from tblLearningMethodMaster".
    ''' LearningMethodLookupAsync adds the where and order clauses to it.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim lObject As String = "tblLearningMethod"

        If Me.UseMasterDatabase Then lObject &= "Master"

        Return "Select * from " & lObject & ""

    End Function

    ''' <summary>
    ''' Inserts or updates each model by its LearningMethod key, all inside one transaction. The
    ''' first failure returns an error reply and none of the call's rows are kept.
    ''' </summary>
    Public Async Function UpdateLearningMethodListToSyncAsync(RecordInSync As Boolean, LearningMethodModels As List(Of LearningMethodModel)) As Task(Of ServerReplyContext)
        Dim lres As New ServerReplyContext

        Dim lObject As String = "tblLearningMethod"

        If Me.UseMasterDatabase Then lObject &= "Master"

        Using lConn As New DatabaseConnection

            ' The True argument asks Microsoft.Data.Sqlite for a deferred transaction, so locks
            ' are taken only when the first statement touches the database.
            Using lTrans As SqliteTransaction = lConn.Connection.BeginTransaction(True)
                Dim lSelectCmdSQLBuilder As New StringBuilder
                ' Used only to test whether the key already exists, which chooses between update
                ' and insert.
                lSelectCmdSQLBuilder.Append("Select [LearningMethod] from " & lObject & " where LearningMethod = @LearningMethod")

                Dim lselCmd As SqliteCommand = New SqliteCommand(lSelectCmdSQLBuilder.ToString, lConn.Connection, lTrans)
                lselCmd.CommandType = CommandType.Text

                Dim lUpdateCmdSQLBuilder As New StringBuilder
                ' The update does not set RecordDeleted, so a row that was soft-deleted stays
                ' flagged. The insert below always writes 0.
                lUpdateCmdSQLBuilder.Append("Update " & lObject & " Set")
                lUpdateCmdSQLBuilder.Append(" [LearningMethod] = @LearningMethod")
                lUpdateCmdSQLBuilder.Append(",[LearningMethodDsc] = @LearningMethodDsc")
                lUpdateCmdSQLBuilder.Append(",[Archive] = @Archive")
                lUpdateCmdSQLBuilder.Append(",[ModifiedDateTime] = @ModifiedDateTime")
                lUpdateCmdSQLBuilder.Append(", [LastSyncDateTime] = @LastSyncDateTime")
                lUpdateCmdSQLBuilder.Append(" Where ")
                lUpdateCmdSQLBuilder.Append(" [LearningMethod]= @LearningMethod")

                Dim lUpdateCmd As SqliteCommand = New SqliteCommand(lUpdateCmdSQLBuilder.ToString, lConn.Connection, lTrans)
                lUpdateCmd.CommandType = CommandType.Text

                Dim lInsertCmdSQLBuilder As New StringBuilder
                lInsertCmdSQLBuilder.Append("Insert into " & lObject & "")
                lInsertCmdSQLBuilder.Append("(")
                lInsertCmdSQLBuilder.Append("[LearningMethod]")
                lInsertCmdSQLBuilder.Append(",[LearningMethodDsc]")
                lInsertCmdSQLBuilder.Append(",[Archive]")
                lInsertCmdSQLBuilder.Append(",[ModifiedDateTime]")
                lInsertCmdSQLBuilder.Append(",[LastSyncDateTime]")
                lInsertCmdSQLBuilder.Append(",[RecordDeleted]")
                lInsertCmdSQLBuilder.Append(") values (")
                lInsertCmdSQLBuilder.Append("@LearningMethod")
                lInsertCmdSQLBuilder.Append(",@LearningMethodDsc")
                lInsertCmdSQLBuilder.Append(",@Archive")
                lInsertCmdSQLBuilder.Append(",@ModifiedDateTime")
                lInsertCmdSQLBuilder.Append(",@LastSyncDateTime")
                lInsertCmdSQLBuilder.Append(",0)")


                ' The three commands are built once and reused for every model. Their parameters
                ' are cleared at the start of each iteration so values from the previous model
                ' never carry over.
                Dim lInsCmd As SqliteCommand = New SqliteCommand(lInsertCmdSQLBuilder.ToString, lConn.Connection, lTrans)
                lInsCmd.CommandType = CommandType.Text

                Try
                    For Each lModel In LearningMethodModels

                        Dim lFound As Boolean = False

                        lselCmd.Parameters.Clear()
                        ' The Guid is bound in its standard hyphenated string form, the same form
                        ' used by the insert and by every where clause in this class, so the text
                        ' comparison matches.
                        lselCmd.Parameters.AddWithValue("@LearningMethod", lModel.LearningMethod.ToString)

                        Try
                            Using lSDR As SqliteDataReader = Await lselCmd.ExecuteReaderAsync

                                ' Any returned row marks the key as present; the row's contents
                                ' are not read.
                                Do While lSDR.Read

                                    lFound = True

                                Loop

                            End Using
                        Catch ex As Exception
                            lres.Success = False
                            lres.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            lres.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lselCmd)
                            ' Returning here skips Commit. Disposing the uncommitted transaction
                            ' then discards the rows already written earlier in this call.
                            Return lres
                        End Try

                        If lFound = True Then

                            lUpdateCmd.Parameters.Clear()
                            Try
                                lUpdateCmd.Parameters.AddWithValue("@LearningMethod", lModel.LearningMethod.ToString)
                                lUpdateCmd.Parameters.AddWithValue("@LearningMethodDsc", lModel.LearningMethodDsc)
                                lUpdateCmd.Parameters.AddWithValue("@Archive", lModel.Archive)

                                ' When RecordInSync is True, ModifiedDateTime is cleared and
                                ' LastSyncDateTime is stamped with the current local time.
                                ' Otherwise ModifiedDateTime gets the current time and the model's
                                ' own LastSyncDateTime is kept. Both are stored as text such as
                                ' "2024-01-31 14:05:09.123".
                                If RecordInSync Then
                                    lUpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    lUpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    lUpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    lUpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", lModel.LastSyncDateTime))
                                End If

                                Await lUpdateCmd.ExecuteNonQueryAsync
                            Catch ex As Exception
                                lres.Success = False
                                lres.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                lres.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lUpdateCmd)
                                Return lres
                            End Try

                        Else

                            Try
                                lInsCmd.Parameters.Clear()
                                lInsCmd.Parameters.AddWithValue("@LearningMethod", lModel.LearningMethod.ToString)
                                lInsCmd.Parameters.AddWithValue("@LearningMethodDsc", lModel.LearningMethodDsc)
                                lInsCmd.Parameters.AddWithValue("@Archive", lModel.Archive)

                                ' Uses the same timestamp rule as the update branch, so a row gets
                                ' the same dates whether it was inserted or updated.
                                If RecordInSync Then
                                    lInsCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    lInsCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    lInsCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    lInsCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", lModel.LastSyncDateTime))
                                End If

                                Await lInsCmd.ExecuteNonQueryAsync
                            Catch ex As Exception
                                lres.Success = False
                                lres.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                lres.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lInsCmd)
                                Return lres
                            End Try

                        End If

                    Next
                Catch ex As Exception
                    ' Catches failures outside the per-command Try blocks, such as binding the
                    ' select parameters or a null model. It records the connection string because
                    ' no single command is to blame.
                    lres.Success = False
                    lres.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    lres.ErrorContext.AdditionalInformation = "Connection String : " & lConn.Connection.ConnectionString
                    Return lres
                End Try

                ' Reached only after every model has been written. An empty list commits an empty
                ' transaction and returns a fresh reply.
                lTrans.Commit()

            End Using

        End Using

        Return lres

    End Function

    ''' <summary>
    ''' RecordInSync chooses the action: True removes the row outright, and False sets its
    ''' RecordDeleted flag.
    ''' </summary>
    Public Async Function DeleteLearningMethodToSyncAsync(RecordInSync As Boolean, LearningMethod As Guid) As Task(Of ServerReplyContext)
        Dim lres As New ServerReplyContext

        Dim lObject As String = "tblLearningMethod"

        If Me.UseMasterDatabase Then lObject &= "Master"

        Using lConn As New DatabaseConnection

            Using lTrans As SqliteTransaction = lConn.Connection.BeginTransaction(True)

                If RecordInSync Then

                    Dim lCmd As New SqliteCommand("Delete from " & lObject & " where [LearningMethod] = @LearningMethod", lConn.Connection, lTrans)

                    Using lCmd

                        lCmd.CommandType = CommandType.Text
                        Try
                            lCmd.Parameters.AddWithValue("@LearningMethod", LearningMethod.ToString)
                            Await lCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            lres.Success = False
                            lres.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            ' This catch records the error but does not return, so control still
                            ' reaches Commit and the failed reply is returned at the end.
                            lres.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lCmd)
                        End Try
                    End Using
                Else

                    ' The soft delete hides the row from LearningMethodLookupAsync, which filters
                    ' on RecordDeleted = 0.
                    Dim lCmd As New SqliteCommand("Update " & lObject & " Set RecordDeleted = 1 where [LearningMethod] = @LearningMethod", lConn.Connection, lTrans)

                    Using lCmd

                        lCmd.CommandType = CommandType.Text
                        Try
                            lCmd.Parameters.AddWithValue("@LearningMethod", LearningMethod.ToString)
                            Await lCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            lres.Success = False
                            lres.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            lres.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lCmd)
                        End Try
                    End Using
                End If

                lTrans.Commit()

            End Using

        End Using

        Return lres

    End Function

    Public Async Function DeleteLearningMethodListToSyncAsync(RecordInSync As Boolean, syncLearningMethodGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim lres As New ServerReplyContext

        Dim lObject As String = "tblLearningMethod"

        If Me.UseMasterDatabase Then lObject &= "Master"
        ' Builds a quoted, comma-separated list. For two Guids it produces 'guid-one','guid-two',
        ' with no comma before the first entry.
        Dim lInList As String = ""
        For Each lGuid In syncLearningMethodGuids
            If lInList <> "" Then lInList &= ","
            lInList &= "'" & lGuid.ToString & "'"
        Next
        Using lConn As New DatabaseConnection

            Using lTrans As SqliteTransaction = lConn.Connection.BeginTransaction(True)

                If RecordInSync Then

                    ' Removes every listed key with one statement, instead of one command per
                    ' Guid.
                    Dim lCmd As New SqliteCommand("Delete from " & lObject & " where [LearningMethod] In (" & lInList & ")", lConn.Connection, lTrans)

                    Using lCmd

                        lCmd.CommandType = CommandType.Text

                        Try

                            Await lCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            lres.Success = False
                            lres.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            ' As in the single-row delete, the error is recorded and execution
                            ' carries on to Commit.
                            lres.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lCmd)
                        End Try
                    End Using
                Else

                    ' Soft-deletes all listed keys with one statement, using the same
                    ' RecordDeleted flag as the single-row delete.
                    Dim lCmd As New SqliteCommand("Update " & lObject & " Set RecordDeleted = 1 where [LearningMethod] In (" & lInList & ")", lConn.Connection, lTrans)

                    Using lCmd

                        lCmd.CommandType = CommandType.Text

                        Try
                            Await lCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            lres.Success = False
                            lres.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            lres.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lCmd)
                        End Try
                    End Using
                End If

                lTrans.Commit()

            End Using

        End Using

        Return lres

    End Function

    ''' <summary>
    ''' Returns rows that are not soft-deleted, optionally narrowed by a caller-supplied SQL
    ''' predicate. No transaction is opened.
    ''' </summary>
    Public Async Function LearningMethodLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKLearningMethodModel))
        Dim lres As New ServerLKModelListReplyContext(Of LKLearningMethodModel)
        Dim lList As New List(Of LKLearningMethodModel)

        Dim lObject As String = "tblLearningMethod"

        If Me.UseMasterDatabase Then lObject &= "Master"

        Dim lSQL As String = ""
        ' The sort order comes from the base class. When it is empty, results are sorted by
        ' description.
        Dim lSortOrder As String = Me.GetLookupListSortOrder
        If lSortOrder = "" Then
            lSortOrder = "order by " & lObject & ".LearningMethodDsc"
        End If

        lSQL = Me.LookupSQL
        If Predicate = "" Then
            lSQL = lSQL & " where " & lObject & ".RecordDeleted = 0 " & lSortOrder
        Else
            ' The predicate is wrapped in parentheses so that an OR inside it cannot bypass the
            ' RecordDeleted filter. For example, "a or b" becomes "where (a or b) and
            ' tblLearningMethod.RecordDeleted = 0 order by tblLearningMethod.LearningMethodDsc".
            lSQL = lSQL & " where (" & Predicate & ") and " & lObject & ".RecordDeleted = 0 " & lSortOrder
        End If

        Using lConn As New DatabaseConnection

            Using lCmd As New SqliteCommand(lSQL, lConn.Connection)

                Try
                    lCmd.CommandType = CommandType.Text
                    Using lSDR As SqliteDataReader = Await lCmd.ExecuteReaderAsync

                        Do While lSDR.Read
                            lList.Add(ReadLookup(lSDR))
                        Loop

                    End Using

                    ' ModelList is set only on success. On failure it keeps whatever the reply
                    ' object was created with.
                    lres.ModelList = lList
                    Return lres
                Catch ex As Exception
                    lres.Success = False
                    lres.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    lres.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lCmd)
                    Return lres
                End Try

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Looks up one record by reusing the list lookup with a key predicate, so soft-deleted records
    ''' are not returned.
    ''' </summary>
    Public Async Function LearningMethodLookupItemAsync(LearningMethod As Guid) As Task(Of ServerLKModelReplyContext(Of LKLearningMethodModel))
        Dim lres As New ServerLKModelReplyContext(Of LKLearningMethodModel)

        Dim lObject As String = If(Me.UseMasterDatabase, "tblLearningMethodMaster", "tblLearningMethod")

        ' The predicate has the form tblLearningMethod.LearningMethod = '<guid>', where the Guid
        ' is in its default hyphenated format to match the stored text.
        Dim lListRes As ServerLKModelListReplyContext(Of LKLearningMethodModel) = Await Me.LearningMethodLookupAsync(String.Format(lObject & ".LearningMethod = '{0}'", LearningMethod))

        If lListRes.Success Then
            ' When no row matches, Model is Nothing and the reply is not marked as failed.
            lres.Model = lListRes.ModelList.FirstOrDefault
        Else
            lres.SetError(lListRes.ErrorContext, "")
        End If

        Return lres

    End Function

    Public Async Function GetLearningMethodModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of LearningMethodModel))
        ' With the defaults, this produces "IncludeArchive=False&Offset=0&Take=10000".
        Dim lParameters As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)

        ' The inherited call handles the request. ConfigureAwait(False) stops the continuation
        ' from returning to the caller's context.
        Return Await Me.GetModelListAsync(Of LearningMethodModel)("LearningMethod/GetLearningMethodModelList", lParameters).ConfigureAwait(False)

    End Function

    Public Async Function GetLearningMethodModelAsync(LearningMethod As Guid) As Task(Of ServerModelReplyContext(Of LearningMethodModel))
        Dim lParameters As String = String.Format("LearningMethod={0}", LearningMethod)

        ' Sends only the key as a query parameter to the inherited single-model fetch on the
        ' LearningMethod route.
        Return Await Me.GetModelAsync(Of LearningMethodModel)("LearningMethod", lParameters).ConfigureAwait(False)

    End Function

    Public Async Function UpdateLearningMethodModelAsync(LearningMethodModel As LearningMethodModel) As Task(Of ServerReplyContext)
        Dim lres As ServerReplyContext = Await Me.UpdateModelAsync(Of LearningMethodModel)("LearningMethod", LearningMethodModel).ConfigureAwait(False)

        If lres.Success Then
            ' Change tracking is cleared only after a successful save, so a failed save leaves the
            ' model still marked as changed and ready to retry.
            LearningMethodModel.AcceptAllChanges()
        End If

        Return lres

    End Function

    Public Async Function UpdateLearningMethodModelListAsync(LearningMethodModels As List(Of LearningMethodModel)) As Task(Of ServerReplyContext)

        If LearningMethodModels.Count > 0 Then

            ' Added, modified and deleted models are sent; unchanged models are left out.
            Dim lChangedModels As List(Of LearningMethodModel) = LearningMethodModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList

            ' If nothing has changed, an empty list is still passed to the inherited update call.
            Dim lres As ServerReplyContext = Await Me.UpdateModelListAsync(Of LearningMethodModel)("LearningMethod", lChangedModels).ConfigureAwait(False)

            If lres.Success Then
                For Each lModel In lChangedModels
                    ' Only the models that were sent have their changes accepted.
                    lModel.AcceptAllChanges()
                Next
            End If

            Return lres
        Else
            ' An empty input returns a fresh reply without contacting the server.
            Return New ServerReplyContext
        End If

    End Function

    Public Async Function GetLearningMethodToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of LearningMethodModel))

        ' Passes the sync window, the paging values, the customer and owner keys and the split
        ' mode unchanged to the inherited sync fetch for the LearningMethod route.
        Return Await Me.GetToSyncAsync(Of LearningMethodModel)("LearningMethod", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

    End Function

    Public Async Function UpdateLearningMethodToSyncAsync(RecordInSync As Boolean, LearningMethodModel As LearningMethodModel) As Task(Of ServerReplyContext)

        ' Wraps the single model in a list so it follows the same transactional insert-or-update
        ' path as a batch.
        Return Await Me.UpdateLearningMethodListToSyncAsync(RecordInSync, New List(Of LearningMethodModel) From {LearningMethodModel})

    End Function

End Class
