' Keeps a local SQLite table of vision observation question responses in step with a remote
' service, and offers reads against both. Each local method picks its table from UseMasterDatabase
' by adding "Master" to the base table name, so that flag decides which of two parallel tables is
' used. ValidateLocalTable checks that the table exists at the expected version and drops and
' recreates it if not. The sync methods upsert, delete or soft-delete rows inside a transaction
' and stamp ModifiedDateTime and LastSyncDateTime according to whether the row now matches the
' server. The lookup methods read rows that are not deleted through ReadLookup. The Get and Update
' model methods hand off to the base proxy's service calls and clear change tracking after a
' successful save.
Imports System.Net.Http
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite

Public Class VisionObservationQuestionResponseProxy
   Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves UseMasterDatabase, APIKey and UseUnauthorisedAPIService at whatever values the
    ''' instance starts with.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' In this overload UseUnauthorisedAPIService defaults to True, the opposite of the overload
    ''' below. UseMaster defaults to False, so the non-Master table is used unless Master is
    ''' requested.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' No APIKey is set here, and UseUnauthorisedAPIService defaults to False.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' ReplyObject is True when the table already exists at the expected version and nothing
    ''' changed, and False when it was created or rebuilt. Success is False, with the failing step's
    ''' error, if the version lookup, existence check, drop or any create statement fails.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        'Check local database is up to date with tables and columns and if not update tables columns and delete and data.
        Dim lReturn As New ServerObjectReplyContext(Of Boolean)
        lReturn.ReplyObject = True
        Dim ltableName As String = "tblVisionObservationQuestionResponse"
        ' The version lookup, the existence check, the drop and the create all use this one name.
        If UseMasterDatabase Then
            ltableName &= "Master"
        End If
        Using lcon As New DatabaseConnection
            ' The check below uses <>, so a stored version of either 0 or 2 forces a rebuild
            ' against version 1.
            Dim _ExpectedVersionNo As Integer = 1
            Dim _ReplyVersionNo = LocalDatabase.GetLocalObjectVersionNo(ltableName, lcon.Connection)
            If Not _ReplyVersionNo.Success Then
                ' A failed version lookup becomes a Boolean reply carrying False and the error,
                ' and the table is left untouched.
                lReturn = _ReplyVersionNo.AsServerObjectReplyContext(False)
                Return lReturn
            End If
            ' Existence is checked separately because a matching version number on its own does
            ' not skip the rebuild when the table is absent.
            Dim _Exists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(ltableName, lcon.Connection)
            If Not _Exists.Success Then
                Return _Exists
            End If
            ' Example: version 1 with the table present skips the block and returns True. Version
            ' 0 with the table present drops the table and recreates it. Version 1 with the table
            ' missing only creates it, because the drop is guarded by _Exists.
            If _ReplyVersionNo.ReplyObject <> _ExpectedVersionNo OrElse Not _Exists.ReplyObject Then
                If _Exists.ReplyObject Then
                    ' The drop discards every local row, including rows with a pending
                    ' ModifiedDateTime, before the new schema is created.
                    Dim SQLReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & ltableName & "", lcon.Connection)
                    If Not SQLReply.Success Then
                        lReturn.Success = False
                        lReturn.ErrorContext = SQLReply.ErrorContext
                        Return lReturn
                    End If
                End If
                ' The create statements run in the order returned, and they receive the same
                ' UseMasterDatabase flag that named the table here.
                Dim lSQL = Models.VisionObservationQuestionResponseModel.GetCreateSQLite(UseMasterDatabase)
                ' The first create statement that fails ends the rebuild with its error.
                For Each lStr In lSQL
                    Dim CreateReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(lStr, lcon.Connection)
                    If Not CreateReply.Success Then
                        lReturn.Success = False
                        lReturn.ErrorContext = CreateReply.ErrorContext
                        Return lReturn
                    End If
                Next
                ' False tells the caller that the table was rebuilt, not that anything failed;
                ' Success stays as initialised.
                lReturn.ReplyObject = False
            End If
        End Using
        Return lReturn
    End Function

    ''' <summary>
    ''' Maps one reader row onto the lookup model by column name, so it does not depend on the
    ''' column order produced by LookupSQL's Select *. Guid.Parse throws on text that is not a GUID,
    ''' and the Byte conversion of SelectedAnswer fails for stored values outside 0 to 255. Inside
    ''' VisionObservationQuestionResponseLookupAsync either exception lands in its catch and fails
    ''' the whole lookup.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKVisionObservationQuestionResponseModel
        Return New LKVisionObservationQuestionResponseModel With { _
                                 .VisionObservationQuestionResponse = Guid.Parse(sdr("VisionObservationQuestionResponse")), _
                                 .VisionObservationCategoryResponse = Guid.Parse(sdr("VisionObservationCategoryResponse")), _
                                 .VisionObservationQuestion = Guid.Parse(sdr("VisionObservationQuestion")), _
                                 .SelectedAnswer = CType(sdr("SelectedAnswer"), Byte), _
                                 .Notes = CType(sdr("Notes"), String) _
                                 }
    End Function

    ''' <summary>
    ''' Returns an unfiltered select over the active table. Callers append their own where and order
    ''' by clauses, so this must stay a bare select with nothing after the table name.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim sql As String = "tblVisionObservationQuestionResponse"
        If UseMasterDatabase Then
            sql &= "Master"
        End If
        Return "Select * from " & sql & ""
    End Function

    ''' <summary>
    ''' Hands off to the generic sync fetch with this entity's name. Offset and Take page the
    ''' result, and ConfigureAwait(False) lets the continuation run off the caller's context.
    ''' </summary>
    Public Async Function GetVisionObservationQuestionResponseToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of VisionObservationQuestionResponseModel))
        Return Await GetToSyncAsync(Of VisionObservationQuestionResponseModel)("VisionObservationQuestionResponse", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    Public Async Function UpdateVisionObservationQuestionResponseToSyncAsync(RecordInSync As Boolean, VisionObservationQuestionResponseModel As VisionObservationQuestionResponseModel) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-element list so single and batch saves run through the
        ' same upsert code and transaction handling.
        Return Await UpdateVisionObservationQuestionResponseListToSyncAsync(RecordInSync, New List(Of VisionObservationQuestionResponseModel) From {VisionObservationQuestionResponseModel})
    End Function

    ''' <summary>
    ''' Upserts every model in one transaction; whether the key already exists decides between
    ''' update and insert. Any failure returns Success False with the error and the failing
    ''' command's SQL, and nothing from the batch is kept. An empty list commits an empty
    ''' transaction and returns the reply as initialised.
    ''' </summary>
    Public Async Function UpdateVisionObservationQuestionResponseListToSyncAsync(RecordInSync As Boolean, VisionObservationQuestionResponseModels As List(Of VisionObservationQuestionResponseModel)) As Task(Of ServerReplyContext)
        Dim lReply As New ServerReplyContext
        Dim lTableName = "tblVisionObservationQuestionResponse"
        If UseMasterDatabase Then
            lTableName &= "Master"
        End If
        Using lcon As New DatabaseConnection
            ' Passing True asks for a deferred transaction, so SQLite takes its write lock at the
            ' first write rather than at begin. All three commands below are enlisted in this
            ' transaction.
            Using lTrans As SqliteTransaction = lcon.Connection.BeginTransaction(True)
                ' The three commands are built once and reused for every model, and each use
                ' clears Parameters first. Without that, parameters from earlier models would pile
                ' up on the command.
                Dim lcmdExists As New SqliteCommand("Select [VisionObservationQuestionResponse] from " & lTableName & " where VisionObservationQuestionResponse = @VisionObservationQuestionResponse", lcon.Connection, lTrans)
                lcmdExists.CommandType = CommandType.Text
                ' The key column is reassigned to its own value. RecordDeleted is not in the Set
                ' list, so updating a soft-deleted row leaves it deleted.
                Dim lcmdUpdate As New SqliteCommand("Update " & lTableName & " Set [VisionObservationQuestionResponse] = @VisionObservationQuestionResponse,[VisionObservationCategoryResponse] = @VisionObservationCategoryResponse,[VisionObservationQuestion] = @VisionObservationQuestion,[SelectedAnswer] = @SelectedAnswer,[Notes] = @Notes,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [VisionObservationQuestionResponse]= @VisionObservationQuestionResponse", lcon.Connection, lTrans)
                lcmdUpdate.CommandType = CommandType.Text
                ' Every inserted row starts with RecordDeleted 0, which makes it visible to the
                ' lookups.
                Dim lcmdInsert As New SqliteCommand("Insert into " & lTableName & "([VisionObservationQuestionResponse],[VisionObservationCategoryResponse],[VisionObservationQuestion],[SelectedAnswer],[Notes],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@VisionObservationQuestionResponse,@VisionObservationCategoryResponse,@VisionObservationQuestion,@SelectedAnswer,@Notes,@ModifiedDateTime,@LastSyncDateTime,0)", lcon.Connection, lTrans)
                lcmdInsert.CommandType = CommandType.Text
                Try
                    For Each _VisionObservationQuestionResponseModel In VisionObservationQuestionResponseModels
                        Dim Exists As Boolean = False
                        lcmdExists.Parameters.Clear()
                        ' Keys are stored as Guid.ToString text, the same form the lookup
                        ' predicates in this class use, so matching is plain string equality.
                        lcmdExists.Parameters.AddWithValue("@VisionObservationQuestionResponse", _VisionObservationQuestionResponseModel.VisionObservationQuestionResponse.ToString)
                        Try
                            ' The reader has its own Try so that a failed existence check is
                            ' reported with the select text through DocumentSQLiteCommand.
                            Using reader As SqliteDataReader = Await lcmdExists.ExecuteReaderAsync
                                ' The loop only records that at least one row came back; the rows
                                ' themselves are not read.
                                Do While reader.Read()
                                    Exists = True
                                Loop
                            End Using
                        Catch ex As Exception
                            lReply.Success = False
                            lReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            lReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lcmdExists)
                            Return lReply
                        End Try
                        If Exists Then
                            lcmdUpdate.Parameters.Clear()
                            Try
                                lcmdUpdate.Parameters.AddWithValue("@VisionObservationQuestionResponse", _VisionObservationQuestionResponseModel.VisionObservationQuestionResponse.ToString)
                                lcmdUpdate.Parameters.AddWithValue("@VisionObservationCategoryResponse", _VisionObservationQuestionResponseModel.VisionObservationCategoryResponse.ToString)
                                lcmdUpdate.Parameters.AddWithValue("@VisionObservationQuestion", _VisionObservationQuestionResponseModel.VisionObservationQuestion.ToString)
                                lcmdUpdate.Parameters.AddWithValue("@SelectedAnswer", _VisionObservationQuestionResponseModel.SelectedAnswer)
                                lcmdUpdate.Parameters.AddWithValue("@Notes", _VisionObservationQuestionResponseModel.Notes)

                                ' RecordInSync means the row now matches the server, so
                                ' ModifiedDateTime is cleared to NULL and LastSyncDateTime is set
                                ' to now. Otherwise the row is a local change: ModifiedDateTime is
                                ' set to now and the model's own LastSyncDateTime is kept. Times
                                ' are local and written as 24-hour text, so 2:05:07 PM plus 42 ms
                                ' becomes "14:05:07.042" after the date part.
                                If RecordInSync Then
                                    lcmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    lcmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    lcmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    lcmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", _VisionObservationQuestionResponseModel.LastSyncDateTime))
                                End If
                                Await lcmdUpdate.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                lReply.Success = False
                                lReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                lReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lcmdUpdate)
                                Return lReply
                            End Try
                        Else
                            Try
                                lcmdInsert.Parameters.Clear()
                                lcmdInsert.Parameters.AddWithValue("@VisionObservationQuestionResponse", _VisionObservationQuestionResponseModel.VisionObservationQuestionResponse.ToString)
                                lcmdInsert.Parameters.AddWithValue("@VisionObservationCategoryResponse", _VisionObservationQuestionResponseModel.VisionObservationCategoryResponse.ToString)
                                lcmdInsert.Parameters.AddWithValue("@VisionObservationQuestion", _VisionObservationQuestionResponseModel.VisionObservationQuestion.ToString)
                                lcmdInsert.Parameters.AddWithValue("@SelectedAnswer", _VisionObservationQuestionResponseModel.SelectedAnswer)
                                lcmdInsert.Parameters.AddWithValue("@Notes", _VisionObservationQuestionResponseModel.Notes)

                                ' Uses the same stamping rule as the update branch; the two
                                ' branches must be changed together to stay consistent.
                                If RecordInSync Then
                                    lcmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    lcmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    lcmdInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    lcmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", _VisionObservationQuestionResponseModel.LastSyncDateTime))
                                End If
                                Await lcmdInsert.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                lReply.Success = False
                                lReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                lReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lcmdInsert)
                                ' Like the lookup and update paths, this returns before the Commit below, so
                                ' rows written before the failing insert are rolled back.
                                Return lReply
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    ' Reached only for exceptions outside the three inner handlers, such as a
                    ' Nothing list or a Nothing model in it. The report carries the connection
                    ' string instead of a command text. Returning here skips Commit, so the
                    ' disposed transaction discards the batch.
                    lReply.Success = False
                    lReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    lReply.ErrorContext.AdditionalInformation = "Connection String : " & lcon.Connection.ConnectionString
                    Return lReply
                End Try
                ' Reached only after every model has been written; this is the one point where the
                ' batch becomes permanent.
                lTrans.Commit()
            End Using
        End Using
        Return lReply
    End Function

    ''' <summary>
    ''' RecordInSync True removes the row outright. False sets RecordDeleted to 1, so the row stays
    ''' in the table but the lookups, which filter on RecordDeleted = 0, no longer return it. A key
    ''' that matches no row changes nothing and is not reported as an error.
    ''' </summary>
    Public Async Function DeleteVisionObservationQuestionResponseToSyncAsync(RecordInSync As Boolean, VisionObservationQuestionResponse As Guid) As Task(Of ServerReplyContext)
        Dim lReply As New ServerReplyContext
        Dim lTableName = "tblVisionObservationQuestionResponse"
        If UseMasterDatabase Then
            lTableName &= "Master"
        End If
        Using lcon As New DatabaseConnection
            Using lTrans As SqliteTransaction = lcon.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using lcmd As New SqliteCommand("Delete from " & lTableName & " where [VisionObservationQuestionResponse] = @VisionObservationQuestionResponse", lcon.Connection, lTrans)
                        lcmd.CommandType = CommandType.Text
                        Try
                            lcmd.Parameters.AddWithValue("@VisionObservationQuestionResponse", VisionObservationQuestionResponse.ToString)
                            Await lcmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            lReply.Success = False
                            lReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            lReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lcmd)
                        End Try
                    End Using
                Else
                    Using lcmd As New SqliteCommand("Update " & lTableName & " Set RecordDeleted = 1 where [VisionObservationQuestionResponse] = @VisionObservationQuestionResponse", lcon.Connection, lTrans)
                        lcmd.CommandType = CommandType.Text
                        Try
                            lcmd.Parameters.AddWithValue("@VisionObservationQuestionResponse", VisionObservationQuestionResponse.ToString)
                            Await lcmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            lReply.Success = False
                            lReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            lReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lcmd)
                        End Try
                    End Using
                End If
                ' Commit runs whether or not the command above failed, so a failure shows only in
                ' lReply.Success and ErrorContext.
                lTrans.Commit()
            End Using
        End Using
        Return lReply
    End Function

    ''' <summary>
    ''' Batch form of the single delete: one statement removes or flags all the listed keys instead
    ''' of running one command per key, and RecordInSync chooses between the two in the same way.
    ''' </summary>
    Public Async Function DeleteVisionObservationQuestionResponseListToSyncAsync(RecordInSync As Boolean, syncVisionObservationQuestionResponseGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim lReply As New ServerReplyContext
        Dim lTableName = "tblVisionObservationQuestionResponse"
        If UseMasterDatabase Then
            lTableName &= "Master"
        End If
        ' Builds a quoted, comma-separated IN list. For two keys g1 and g2 the loop yields
        ' 'g1','g2', with the comma added before every item except the first. Each item is
        ' Guid.ToString text, in the same form that the upsert stored.
        Dim lGuidIDs As String = ""
        For Each lid In syncVisionObservationQuestionResponseGuids
            If lGuidIDs <> "" Then lGuidIDs &= ","
            lGuidIDs &= "'" & lid.ToString & "'"
        Next
        Using lcon As New DatabaseConnection
            Using lTrans As SqliteTransaction = lcon.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using lcmd As New SqliteCommand("Delete from " & lTableName & " where [VisionObservationQuestionResponse] In (" & lGuidIDs & ")", lcon.Connection, lTrans)
                        lcmd.CommandType = CommandType.Text
                        Try
                            Await lcmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            lReply.Success = False
                            lReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            lReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lcmd)
                        End Try
                    End Using
                Else
                    Using lcmd As New SqliteCommand("Update " & lTableName & " Set RecordDeleted = 1 where [VisionObservationQuestionResponse] In (" & lGuidIDs & ")", lcon.Connection, lTrans)
                        lcmd.CommandType = CommandType.Text
                        Try
                            Await lcmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            lReply.Success = False
                            lReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            lReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lcmd)
                        End Try
                    End Using
                End If
                ' As in the single delete, Commit follows even when the statement failed; the
                ' outcome is carried only by lReply.
                lTrans.Commit()
            End Using
        End Using
        Return lReply
    End Function

    ''' <summary>
    ''' Reads the active table's rows that are not deleted into lookup models, optionally narrowed
    ''' by Predicate. Predicate is raw SQL text placed in the where clause as it stands, and an
    ''' empty Predicate returns all rows that are not deleted. On failure Success is False and
    ''' ModelList is not assigned.
    ''' </summary>
    Public Async Function VisionObservationQuestionResponseLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of Models.LKVisionObservationQuestionResponseModel))
        Dim _Reply As New ServerLKModelListReplyContext(Of LKVisionObservationQuestionResponseModel)
        Dim _LookupList As New List(Of LKVisionObservationQuestionResponseModel)

        Dim _TableName As String = "tblVisionObservationQuestionResponse"
        If UseMasterDatabase Then
            _TableName &= "Master"
        End If
        Dim _SQL As String = ""
        ' A non-empty clause from GetLookupListSortOrder is used unchanged; only an empty string
        ' falls back to ordering by VisionObservationCategoryResponse.
        Dim _OrderBy As String = GetLookupListSortOrder()
        If _OrderBy = "" Then
            _OrderBy = "order by " & _TableName & ".VisionObservationCategoryResponse"
        End If

        _SQL = LookupSQL()
        If Predicate = "" Then
            _SQL &= " where " & _TableName & ".RecordDeleted = 0 " & _OrderBy
        Else
            ' The predicate is wrapped in parentheses so an Or inside it cannot get round the
            ' deleted filter. For example, "A = 'x' Or B = 'y'" becomes "where (A = 'x' Or B =
            ' 'y') and tbl.RecordDeleted = 0 order by ...". Columns in the predicate must be
            ' qualified with the same table name, which is why the helpers below build that name
            ' from UseMasterDatabase.
            _SQL &= " where (" & Predicate & ") and " & _TableName & ".RecordDeleted = 0 " & _OrderBy
        End If
        Using con As New DatabaseConnection
            Using lcmd As New SqliteCommand(_SQL, con.Connection)
                Try
                    lcmd.CommandType = CommandType.Text
                    ' The reader is opened and drained inside the Try, so a row that ReadLookup
                    ' cannot convert fails the whole lookup rather than returning a partial list.
                    Using reader As SqliteDataReader = Await lcmd.ExecuteReaderAsync
                        Do While reader.Read()
                            _LookupList.Add(ReadLookup(reader))
                        Loop
                    End Using
                    ' Assigned only after every row has been read.
                    _Reply.ModelList = _LookupList
                    Return _Reply
                Catch ex As Exception
                    _Reply.Success = False
                    _Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    _Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lcmd)
                    Return _Reply
                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Finds one row by key through the list lookup. FirstOrDefault gives Nothing when no row
    ''' matches, and Success stays True in that case. A soft-deleted row is therefore reported as
    ''' not found rather than as an error.
    ''' </summary>
    Public Async Function VisionObservationQuestionResponseLookupItemAsync(VisionObservationQuestionResponse As System.Guid) As Task(Of ServerLKModelReplyContext(Of LKVisionObservationQuestionResponseModel))
        Dim _Reply As New ServerLKModelReplyContext(Of LKVisionObservationQuestionResponseModel)
        ' The table names here are written out in full rather than taken from LookupSQL, so
        ' renaming the table means changing these literals as well.
        Dim _TableName As String = If(UseMasterDatabase, "tblVisionObservationQuestionResponseMaster", "tblVisionObservationQuestionResponse")
        Dim _LookupListReply As ServerLKModelListReplyContext(Of LKVisionObservationQuestionResponseModel) = Await VisionObservationQuestionResponseLookupAsync(String.Format(_TableName & ".VisionObservationQuestionResponse = '{0}'", VisionObservationQuestionResponse))
        If _LookupListReply.Success Then
            _Reply.Model = _LookupListReply.ModelList.FirstOrDefault
        Else
            _Reply.SetError(_LookupListReply.ErrorContext, "")
        End If
        Return _Reply
    End Function

    ''' <summary>
    ''' Returns every non-deleted row for one category response, in the lookup's sort order.
    ''' </summary>
    Public Async Function VisionObservationQuestionResponseLookupByVisionObservationCategoryResponseAsync(VisionObservationCategoryResponse As System.Guid) As Task(Of ServerLKModelListReplyContext(Of LKVisionObservationQuestionResponseModel))
        Dim _TableName As String = If(UseMasterDatabase, "tblVisionObservationQuestionResponseMaster", "tblVisionObservationQuestionResponse")
        Return Await VisionObservationQuestionResponseLookupAsync(String.Format("{0}.VisionObservationCategoryResponse = '{1}'", _TableName, VisionObservationCategoryResponse))
    End Function

    ''' <summary>
    ''' Returns every non-deleted row for one question, in the lookup's sort order.
    ''' </summary>
    Public Async Function VisionObservationQuestionResponseLookupByVisionObservationQuestionAsync(VisionObservationQuestion As System.Guid) As Task(Of ServerLKModelListReplyContext(Of LKVisionObservationQuestionResponseModel))
        Dim _TableName As String = If(UseMasterDatabase, "tblVisionObservationQuestionResponseMaster", "tblVisionObservationQuestionResponse")
        Return Await VisionObservationQuestionResponseLookupAsync(String.Format("{0}.VisionObservationQuestion = '{1}'", _TableName, VisionObservationQuestion))
    End Function

    Public Async Function VisionObservationQuestionResponseLookupByVisionObservationCategoryResponseVisionObservationQuestionAsync(VisionObservationCategoryResponse As System.Guid, VisionObservationQuestion As System.Guid) As Task(Of ServerLKModelListReplyContext(Of LKVisionObservationQuestionResponseModel))
        Dim _TableName As String = If(UseMasterDatabase, "tblVisionObservationQuestionResponseMaster", "tblVisionObservationQuestionResponse")
        ' The two conditions are joined with And inside the predicate, which the list lookup then
        ' wraps in parentheses before adding the deleted filter.
        Return Await VisionObservationQuestionResponseLookupAsync(String.Format(_TableName & ".VisionObservationCategoryResponse = '{0}' And " & _TableName & ".VisionObservationQuestion = '{1}'",
                                                VisionObservationCategoryResponse, VisionObservationQuestion))
    End Function

    Public Async Function GetVisionObservationQuestionResponseModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of VisionObservationQuestionResponseModel))
        ' The parameters use query-string form, and a Boolean formats as True or False, so the
        ' defaults give "IncludeArchive=False&Offset=0&Take=10000".
        Dim _Params As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of VisionObservationQuestionResponseModel)("VisionObservationQuestionResponse/GetVisionObservationQuestionResponseModelList", _Params).ConfigureAwait(False)
    End Function

    Public Async Function GetVisionObservationQuestionResponseModelAsync(VisionObservationQuestionResponse As System.Guid) As Task(Of ServerModelReplyContext(Of VisionObservationQuestionResponseModel))
        ' Unlike the list calls, this one passes only the entity name as the route and sends the
        ' key as a parameter in Guid.ToString form.
        Dim _Params As String = String.Format("VisionObservationQuestionResponse={0}", VisionObservationQuestionResponse)
        Return Await GetModelAsync(Of VisionObservationQuestionResponseModel)("VisionObservationQuestionResponse", _Params).ConfigureAwait(False)
    End Function
    Public Async Function GetVisionObservationQuestionResponseModelListByVisionObservationCategoryResponseAsync(VisionObservationCategoryResponse As System.Guid) As Task(Of ServerModelListReplyContext(Of VisionObservationQuestionResponseModel))
        ' The filtered server lists name their endpoint after the filter columns, and each
        ' parameter name matches its column name.
        Dim _Params As String = String.Format("VisionObservationCategoryResponse={0}", VisionObservationCategoryResponse)
        Return Await GetModelListAsync(Of VisionObservationQuestionResponseModel)("VisionObservationQuestionResponse/GetVisionObservationQuestionResponseModelListByVisionObservationCategoryResponse", _Params).ConfigureAwait(False)
    End Function

    Public Async Function GetVisionObservationQuestionResponseModelListByVisionObservationQuestionAsync(VisionObservationQuestion As System.Guid) As Task(Of ServerModelListReplyContext(Of VisionObservationQuestionResponseModel))
        Dim _Params As String = String.Format("VisionObservationQuestion={0}", VisionObservationQuestion)
        Return Await GetModelListAsync(Of VisionObservationQuestionResponseModel)("VisionObservationQuestionResponse/GetVisionObservationQuestionResponseModelListByVisionObservationQuestion", _Params).ConfigureAwait(False)
    End Function

    Public Async Function GetVisionObservationQuestionResponseModelListByVisionObservationCategoryResponseVisionObservationQuestionAsync(VisionObservationCategoryResponse As System.Guid, VisionObservationQuestion As System.Guid) As Task(Of ServerModelListReplyContext(Of VisionObservationQuestionResponseModel))
        ' Both filters go in a single request as two parameters joined by &.
        Dim _Params As String = String.Format("VisionObservationCategoryResponse={0}&VisionObservationQuestion={1}", VisionObservationCategoryResponse, VisionObservationQuestion)
        Return Await GetModelListAsync(Of VisionObservationQuestionResponseModel)("VisionObservationQuestionResponse/GetVisionObservationQuestionResponseModelListByVisionObservationCategoryResponseVisionObservationQuestion", _Params).ConfigureAwait(False)
    End Function

    Public Async Function UpdateVisionObservationQuestionResponseModelAsync(VisionObservationQuestionResponseModel As VisionObservationQuestionResponseModel) As Task(Of ServerReplyContext)
        Dim _Reply As ServerReplyContext = Await UpdateModelAsync(Of VisionObservationQuestionResponseModel)("VisionObservationQuestionResponse", VisionObservationQuestionResponseModel).ConfigureAwait(False)
        ' AcceptAllChanges runs only when the save succeeded, so after a failure the model still
        ' reports its pending changes and can be sent again.
        If _Reply.Success Then VisionObservationQuestionResponseModel.AcceptAllChanges()
        Return _Reply
    End Function

    Public Async Function UpdateVisionObservationQuestionResponseModelListAsync(VisionObservationQuestionResponseModels As List(Of VisionObservationQuestionResponseModel)) As Task(Of ServerReplyContext)
        ' An empty list returns a new ServerReplyContext without calling the service, while a
        ' Nothing list throws on Count.
        If VisionObservationQuestionResponseModels.Count > 0 Then
            ' Only models that are added, modified or deleted are sent, and only those have their
            ' changes accepted afterwards. If none qualify, the service is still called, with an
            ' empty list.
            Dim saveVisionObservationQuestionResponseModels = VisionObservationQuestionResponseModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim _Reply As ServerReplyContext = Await UpdateModelListAsync(Of VisionObservationQuestionResponseModel)("VisionObservationQuestionResponse", saveVisionObservationQuestionResponseModels).ConfigureAwait(False)
            If _Reply.Success Then
                For Each mdl In saveVisionObservationQuestionResponseModels
                    mdl.AcceptAllChanges()
                Next
            End If
            Return _Reply
        End If
        Return New ServerReplyContext
    End Function

End Class
