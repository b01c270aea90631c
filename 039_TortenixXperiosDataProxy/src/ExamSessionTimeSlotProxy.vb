Imports System.Data.Common
Imports System.Reflection
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

''' <summary>
''' Proxy for exam session time slots. Keeps a local SQLite table in step with the service and
''' calls the service's ExamSessionTimeSlot endpoints.
''' </summary>
Public Class ExamSessionTimeSlotProxy
    Inherits TortenixBaseProxy

    Public Sub New()

        MyBase.New()

    End Sub

    ''' <summary>
    ''' Sets the API key. By default this overload uses the unauthorised service and the
    ''' non-master table.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)

        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey

    End Sub

    'Constructor overload to allow to use restricted Services
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)


        ' Unlike the API-key overload, this one defaults to the restricted service unless told
        ' otherwise.
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster

    End Sub

#Region "Local SQLite database Commands"

    ''' <summary>
    ''' Makes sure the local table exists at the current model version. Returns ReplyObject True
    ''' when nothing had to change. Returns False when the table was created or recreated, or
    ''' when a lookup failed. In a failure Success is also False.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        Dim replyContext As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim lcLocalObjectname As String = "tblExamSessionTimeSlot"

        ' The Master suffix picks a separate local table. Every method here repeats this
        ' naming rule, and it must match the table that GetCreateSQLite(UseMasterDatabase)
        ' creates.
        If (Me.UseMasterDatabase) Then
            lcLocalObjectname = lcLocalObjectname & "Master"
        End If


        Using connManager As DatabaseConnection = New DatabaseConnection()

            ' Change this whenever the model's columns change. A stored version that differs
            ' from this number makes the next call drop and recreate the table, and any local
            ' rows in it are lost.
            Dim lnThisModelVersion As Integer = 1

            ' If the version lookup fails, the method returns straight away with ReplyObject
            ' False and that failure's error.
            Dim localVersionReply = LocalDatabase.GetLocalObjectVersionNo(lcLocalObjectname, connManager.Connection)

            If Not localVersionReply.Success Then
                replyContext = localVersionReply.AsServerObjectReplyContext(Of Boolean)(False)
                Return replyContext
            End If

            ' The table-exists reply is already a Boolean reply context, so it is returned as
            ' it stands on failure.
            Dim tableExistsReply = LocalDatabase.TableExists(lcLocalObjectname, connManager.Connection)

            If Not tableExistsReply.Success Then
                replyContext = tableExistsReply
                Return replyContext
            End If

            ' The table is rebuilt when the stored version differs from the model's version or
            ' when the table is missing.
            If localVersionReply.ReplyObject <> lnThisModelVersion OrElse
                tableExistsReply.ReplyObject = False Then

                ' The drop runs only when the table exists, because SQLite rejects DROP TABLE
                ' on a missing table when IF EXISTS is not given.
                If tableExistsReply.ReplyObject = True Then
                    Dim dropCMDReply = LocalDatabase.ExecuteLocalSQL("Drop table " & lcLocalObjectname & "", connManager.Connection)

                    If (Not dropCMDReply.Success) Then
                        'Failure to drop the table will stop execution
                        replyContext.Success = False
                        replyContext.ErrorContext = dropCMDReply.ErrorContext
                        Return replyContext
                    End If

                End If

                ' The create script is a list of statements, and each one is run on its own in
                ' order.
                Dim sqlString As List(Of String) = ExamSessionTimeSlotModel.GetCreateSQLite(Me.UseMasterDatabase)

                For Each sqlCommand In sqlString

                    Dim createCMDReply = LocalDatabase.ExecuteLocalSQL(sqlCommand, connManager.Connection)

                    If (Not createCMDReply.Success) Then
                        'Failure to create the table will stop execution
                        replyContext.Success = False
                        replyContext.ErrorContext = createCMDReply.ErrorContext
                        Return replyContext
                    End If

                Next

                ' ReplyObject False tells the caller the table was just rebuilt from the
                ' model's create script rather than found intact at this version.
                replyContext.ReplyObject = False

            End If

        End Using

        Return replyContext

    End Function

    ''' <summary>
    ''' Maps one local row to a lookup model. GUID columns are stored as text and parsed back.
    ''' The space counts are read as Byte, so a stored value outside 0 to 255 throws an overflow
    ''' on the cast. ExamSessionApplicant is the only column read as nullable, so a NULL in any
    ''' other column fails the cast.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKExamSessionTimeSlotModel

        Return New LKExamSessionTimeSlotModel() With {
            .ExamSessionTimeSlot = Guid.Parse(CType(sdr("ExamSessionTimeSlot"), String)),
            .ExamSession = Guid.Parse(CType(sdr("ExamSession"), String)),
            .SlotTime = CType(sdr("SlotTime"), Date),
            .AvailableSpaces = CType(sdr("AvailableSpaces"), Byte),
            .AllocatedSpaces = CType(sdr("AllocatedSpaces"), Byte),
            .Duration = CType(sdr("Duration"), Integer),
            .ExamSessionApplicant = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ExamSessionApplicant"), "Guid")}

    End Function

    ''' <summary>
    ''' Returns the bare select with no WHERE or ORDER BY, because the lookup methods append
    ''' both clauses to it.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim lcLocalObjectname As String = "tblExamSessionTimeSlot"

        If (Me.UseMasterDatabase) Then
            lcLocalObjectname = lcLocalObjectname & "Master"
        End If

        Return "Select * from " & lcLocalObjectname & ""

    End Function

#Region "Multi Record Methods"

#Region "Update data in SQLite"

    ''' <summary>
    ''' Wraps the single model in a one-item list, so it follows the same upsert rules as the
    ''' list form.
    ''' </summary>
    Public Async Function UpdateExamSessionTimeSlotToSyncAsync(RecordInSync As Boolean, ExamSessionTimeSlotModel As ExamSessionTimeSlotModel) As Task(Of ServerReplyContext)

        Return Await Me.UpdateExamSessionTimeSlotListToSyncAsync(RecordInSync, New List(Of ExamSessionTimeSlotModel) From {ExamSessionTimeSlotModel})

    End Function

    ''' <summary>
    ''' Upserts each model inside one transaction. An existing key is updated and a new key is
    ''' inserted with RecordDeleted 0. With RecordInSync True, ModifiedDateTime is cleared and
    ''' LastSyncDateTime is set to now, marking the row as matching the server. With False,
    ''' ModifiedDateTime is set to now to mark a local change, and LastSyncDateTime comes from
    ''' the model.
    ''' </summary>
    Public Async Function UpdateExamSessionTimeSlotListToSyncAsync(RecordInSync As Boolean, ExamSessionTimeSlotModels As List(Of ExamSessionTimeSlotModel)) As Task(Of ServerReplyContext)

        Dim replyContext As New ServerReplyContext()
        Dim lcLocalObjectname As String = "tblExamSessionTimeSlot"

        If (Me.UseMasterDatabase) Then
            lcLocalObjectname = lcLocalObjectname & "Master"
        End If

        Using connManager As DatabaseConnection = New DatabaseConnection

            ' True asks Microsoft.Data.Sqlite for a deferred transaction, so the write lock is
            ' taken at the first write rather than at BEGIN.
            Using trnUpdate As SqliteTransaction = connManager.Connection.BeginTransaction(True)

                ' The select, update and insert commands are built once and reused for every
                ' row, so their parameters must be cleared before each use.
                Dim sqlSelect As New SqliteCommand("Select [ExamSessionTimeSlot] from " & lcLocalObjectname & " where ExamSessionTimeSlot = @ExamSessionTimeSlot", connManager.Connection, trnUpdate)
                sqlSelect.CommandType = CommandType.Text

                Dim sqlUpdate As New SqliteCommand("Update " & lcLocalObjectname & " Set [ExamSessionTimeSlot] = @ExamSessionTimeSlot,[ExamSession] = @ExamSession,[SlotTime] = @SlotTime,[AvailableSpaces] = @AvailableSpaces,[AllocatedSpaces] = @AllocatedSpaces,[Duration] = @Duration,[ExamSessionApplicant] = @ExamSessionApplicant,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ExamSessionTimeSlot]= @ExamSessionTimeSlot", connManager.Connection, trnUpdate)
                sqlUpdate.CommandType = CommandType.Text

                Dim sqlInsert As New SqliteCommand("Insert into " & lcLocalObjectname & "([ExamSessionTimeSlot],[ExamSession],[SlotTime],[AvailableSpaces],[AllocatedSpaces],[Duration],[ExamSessionApplicant],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ExamSessionTimeSlot,@ExamSession,@SlotTime,@AvailableSpaces,@AllocatedSpaces,@Duration,@ExamSessionApplicant,@ModifiedDateTime,@LastSyncDateTime,0)", connManager.Connection, trnUpdate)
                sqlInsert.CommandType = CommandType.Text

                Try

                    For Each row In ExamSessionTimeSlotModels

                        Dim rowExists As Boolean = False
                        ' Clearing the parameters first stops the previous row's key from
                        ' being added a second time.
                        sqlSelect.Parameters.Clear()

                        sqlSelect.Parameters.AddWithValue("@ExamSessionTimeSlot", row.ExamSessionTimeSlot.ToString())

                        Try
                            Using drSync = Await sqlSelect.ExecuteReaderAsync
                                ' The reader is drained, and rowExists becomes True if any row
                                ' has this key. That decides between update and insert.
                                While drSync.Read
                                    rowExists = True
                                End While
                            End Using


                        Catch ex As Exception
                            replyContext.Success = False
                            replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString())
                            replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlSelect)
                            ' Returning here leaves the transaction uncommitted, so disposing
                            ' it rolls back every row already written earlier in this call.
                            ' The whole list is saved or none of it is.
                            Return replyContext
                        End Try

                        If (rowExists = True) Then

                            sqlUpdate.Parameters.Clear()

                            Try

                                sqlUpdate.Parameters.AddWithValue("@ExamSessionTimeSlot", row.ExamSessionTimeSlot.ToString())
                                sqlUpdate.Parameters.AddWithValue("@ExamSession", row.ExamSession.ToString())
                                ' SlotTime is converted to local time before it is stored.
                                ' ToLocalTime treats an Unspecified kind as UTC and leaves a
                                ' Local value unchanged. The fixed-width text form sorts in
                                ' time order as a plain string.
                                sqlUpdate.Parameters.AddWithValue("@SlotTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", CType(row.SlotTime, DateTime).ToLocalTime()))
                                sqlUpdate.Parameters.AddWithValue("@AvailableSpaces", row.AvailableSpaces)
                                sqlUpdate.Parameters.AddWithValue("@AllocatedSpaces", row.AllocatedSpaces)
                                sqlUpdate.Parameters.AddWithValue("@Duration", row.Duration)
                                sqlUpdate.Parameters.AddWithValue("@ExamSessionApplicant", CoreFunctions.SetSQLiteNullable(row.ExamSessionApplicant, "Guid"))

                                ' Both timestamp columns are written in each branch, so one of
                                ' them is always NULL or carried over from the model.
                                If (RecordInSync = True) Then

                                    sqlUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    sqlUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))

                                Else

                                    sqlUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    sqlUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", row.LastSyncDateTime))

                                End If

                                Await sqlUpdate.ExecuteNonQueryAsync()

                            Catch ex As Exception
                                replyContext.Success = False
                                replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString())
                                replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlUpdate)
                                ' Returning before the commit rolls back the earlier rows in
                                ' this batch, the same as a failed existence check.
                                Return replyContext
                            End Try

                        Else

                            Try

                                sqlInsert.Parameters.Clear()
                                sqlInsert.Parameters.AddWithValue("@ExamSessionTimeSlot", row.ExamSessionTimeSlot.ToString())
                                sqlInsert.Parameters.AddWithValue("@ExamSession", row.ExamSession.ToString())
                                sqlInsert.Parameters.AddWithValue("@SlotTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", CType(row.SlotTime, DateTime).ToLocalTime()))
                                sqlInsert.Parameters.AddWithValue("@AvailableSpaces", row.AvailableSpaces)
                                sqlInsert.Parameters.AddWithValue("@AllocatedSpaces", row.AllocatedSpaces)
                                sqlInsert.Parameters.AddWithValue("@Duration", row.Duration)
                                sqlInsert.Parameters.AddWithValue("@ExamSessionApplicant", CoreFunctions.SetSQLiteNullable(row.ExamSessionApplicant, "Guid"))

                                If (RecordInSync = True) Then

                                    sqlInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    sqlInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))

                                Else
                                    sqlInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    sqlInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", row.LastSyncDateTime))

                                End If

                                Await sqlInsert.ExecuteNonQueryAsync()

                            Catch ex As Exception
                                replyContext.Success = False
                                replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString())
                                replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlInsert)
                                Return replyContext
                            End Try

                        End If

                    Next

                Catch ex As Exception
                    replyContext.Success = False
                    replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString())
                    replyContext.ErrorContext.AdditionalInformation = "Connection String : " & connManager.Connection.ConnectionString
                    Return replyContext
                End Try

                trnUpdate.Commit()
            End Using

        End Using

        Return replyContext

    End Function

#End Region

#Region "Delete data in SQLite"

    ''' <summary>
    ''' RecordInSync True deletes the row outright. False only sets RecordDeleted to 1, which
    ''' keeps the row in the table while every lookup here filters it out.
    ''' </summary>
    Public Async Function DeleteExamSessionTimeSlotToSyncAsync(RecordInSync As Boolean, ExamSessionTimeSlot As Guid) As Task(Of ServerReplyContext)

        Dim replyContext As New ServerReplyContext()
        Dim lcLocalObjectname As String = "tblExamSessionTimeSlot"

        If (Me.UseMasterDatabase) Then
            lcLocalObjectname = lcLocalObjectname & "Master"
        End If

        Using connManager As DatabaseConnection = New DatabaseConnection

            Using trnUpdate As SqliteTransaction = connManager.Connection.BeginTransaction(True)

                If (RecordInSync = True) Then

                    Using sql = New SqliteCommand("Delete from " & lcLocalObjectname & " where [ExamSessionTimeSlot] = @ExamSessionTimeSlot", connManager.Connection, trnUpdate)

                        sql.CommandType = CommandType.Text

                        Try

                            sql.Parameters.AddWithValue("@ExamSessionTimeSlot", ExamSessionTimeSlot.ToString())
                            Await sql.ExecuteNonQueryAsync()

                        Catch ex As Exception
                            replyContext.Success = False
                            replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString())
                            replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sql)
                        End Try

                    End Using

                Else

                    Using sql = New SqliteCommand("Update " & lcLocalObjectname & " Set RecordDeleted = 1 where [ExamSessionTimeSlot] = @ExamSessionTimeSlot", connManager.Connection, trnUpdate)

                        sql.CommandType = CommandType.Text

                        Try
                            sql.Parameters.AddWithValue("@ExamSessionTimeSlot", ExamSessionTimeSlot.ToString())
                            Await sql.ExecuteNonQueryAsync()

                        Catch ex As Exception
                            replyContext.Success = False
                            replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString())
                            replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sql)
                        End Try

                    End Using

                End If

                trnUpdate.Commit()
            End Using

        End Using

        Return replyContext

    End Function

    ''' <summary>
    ''' List form of the delete, with the same RecordInSync rule. All the keys go into a single
    ''' statement inside one transaction.
    ''' </summary>
    Public Async Function DeleteExamSessionTimeSlotListToSyncAsync(RecordInSync As Boolean, syncExamSessionTimeSlotGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim replyContext As New ServerReplyContext()
        Dim lcLocalObjectname As String = "tblExamSessionTimeSlot"

        If (Me.UseMasterDatabase) Then
            lcLocalObjectname = lcLocalObjectname & "Master"
        End If

        Dim GuidList = ""

        ' Builds a quoted, comma-separated IN list. Two keys produce 'a','b'. An empty input
        ' list leaves an empty IN (), which SQLite accepts and which matches no rows.
        For Each tmpGuid As Guid In syncExamSessionTimeSlotGuids

            If (GuidList <> "") Then
                GuidList = GuidList & ","
            End If

            ' Guid.ToString() gives the hyphenated lowercase form, the same text the update
            ' method stores as the key. The IN comparison is on text, so both sides must use
            ' this format.
            GuidList = GuidList & "'" & tmpGuid.ToString() & "'"

        Next

        Using connManager As DatabaseConnection = New DatabaseConnection

            Using trnUpdate As SqliteTransaction = connManager.Connection.BeginTransaction(True)

                If (RecordInSync = True) Then

                    Using sql = New SqliteCommand("Delete from " & lcLocalObjectname & " where [ExamSessionTimeSlot] In (" & GuidList & ")", connManager.Connection, trnUpdate)

                        sql.CommandType = CommandType.Text

                        Try

                            Await sql.ExecuteNonQueryAsync()

                        Catch ex As Exception
                            replyContext.Success = False
                            replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString())
                            replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sql)
                        End Try

                    End Using

                Else

                    Using sql = New SqliteCommand("Update " & lcLocalObjectname & " Set RecordDeleted = 1 where [ExamSessionTimeSlot] In (" & GuidList & ")", connManager.Connection, trnUpdate)

                        sql.CommandType = CommandType.Text

                        Try

                            Await sql.ExecuteNonQueryAsync()

                        Catch ex As Exception
                            replyContext.Success = False
                            replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString())
                            replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sql)
                        End Try

                    End Using

                End If

                trnUpdate.Commit()
            End Using

        End Using

        Return replyContext

    End Function

#End Region

#End Region

#End Region

#Region "Local Lookup Methods"


    ''' <summary>
    ''' Retrieves the Lookup for table ExamSessionTimeSlot
    ''' Pre -fetches the LKExamSessionTimeSlot from the local SQlite database so that the list is ready for display
    ''' </summary>
    ''' <returns>A ServerLKModelListReplyContext object containing the LKExamSessionTimeSlot Models.  Also included will be the success status any error information</returns>
    Public Async Function ExamSessionTimeSlotLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKExamSessionTimeSlotModel))

        Dim replyContext As New ServerLKModelListReplyContext(Of LKExamSessionTimeSlotModel)()
        Dim lkValueList As New List(Of LKExamSessionTimeSlotModel)()

        Dim lcLocalObjectname As String = "tblExamSessionTimeSlot"

        If (Me.UseMasterDatabase) Then
            lcLocalObjectname = lcLocalObjectname & "Master"
        End If

        Dim lcSQLString As String = ""
        ' An empty sort order from the base class falls back to ordering by ExamSession.
        Dim lcSortOrder As String = Me.GetLookupListSortOrder

        If (lcSortOrder = "") Then
            lcSortOrder = "order by " & lcLocalObjectname & ".ExamSession"
        End If

        lcSQLString = Me.LookupSQL

        ' With no predicate, every row not marked RecordDeleted is returned.
        If (Predicate = "") Then
            lcSQLString = lcSQLString & " where " & lcLocalObjectname & ".RecordDeleted = 0 " & lcSortOrder & ""
        Else
            ' The caller's predicate is wrapped in parentheses so an OR inside it cannot get
            ' past the RecordDeleted filter. Soft-deleted rows stay hidden whatever the
            ' predicate says.
            lcSQLString = lcSQLString & " where (" & Predicate & ") and " & lcLocalObjectname & ".RecordDeleted = 0 " & lcSortOrder & ""
        End If

        Using connManager = New DatabaseConnection()

            Using sql = New SqliteCommand(lcSQLString, connManager.Connection)
                Try

                    sql.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await sql.ExecuteReaderAsync
                        While sdr.Read
                            lkValueList.Add(ReadLookup(sdr))
                        End While
                    End Using

                    ' A query that matches nothing still succeeds and returns an empty list.
                    replyContext.ModelList = lkValueList
                    Return replyContext

                Catch ex As Exception
                    replyContext.Success = False
                    replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString())
                    replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sql)
                    Return replyContext

                End Try
            End Using

        End Using

    End Function

    ''' <summary>
    ''' Retrieves the LKExamSessionTimeSlot Model for the requested ExamSessionTimeSlot parameter
    ''' </summary>
    ''' <param name="ExamSessionTimeSlot">Guid parameter Lookup against the ExamSessionTimeSlot</param>
    ''' <returns>A ServerLKModelReplyContext object containing the LKExamSessionTimeSlot Model.  Also included will be the success status any error information</returns>
    Public Async Function ExamSessionTimeSlotLookupItemAsync(ExamSessionTimeSlot As Guid) As Task(Of ServerLKModelReplyContext(Of LKExamSessionTimeSlotModel))

        Dim replyContext As New ServerLKModelReplyContext(Of LKExamSessionTimeSlotModel)()

        Dim lcLocalObjectname As String = If(Me.UseMasterDatabase, "tblExamSessionTimeSlotMaster", "tblExamSessionTimeSlot")
        ' Reuses the list lookup with a key filter. Model is Nothing when no row matches, and
        ' also when the matching row is soft-deleted.
        Dim lkValueObjectList As ServerLKModelListReplyContext(Of LKExamSessionTimeSlotModel) = Await Me.ExamSessionTimeSlotLookupAsync(String.Format(lcLocalObjectname & ".ExamSessionTimeSlot = '{0}'", ExamSessionTimeSlot))

        If (lkValueObjectList.Success = True) Then
            replyContext.Model = lkValueObjectList.ModelList.FirstOrDefault
        Else
            replyContext.SetError(lkValueObjectList.ErrorContext, "")
        End If

        Return replyContext

    End Function

    ''' <summary>
    ''' Retrieves all the LKExamSessionTimeSlot records which are linked to the requested ExamSession parameter
    ''' </summary>
    ''' <param name="ExamSession">Guid parameter Lookup against the ExamSession column</param>
    ''' <returns>A ServerLKModelListReplyContext object containing a list of LKExamSessionTimeSlot Models.  Also included will be the success status any error information</returns>
    ''' <remarks> </remarks>
    Public Async Function ExamSessionTimeSlotLookupByExamSessionAsync(ExamSession As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamSessionTimeSlotModel))

        Dim lcLocalObjectname As String = If(Me.UseMasterDatabase, "tblExamSessionTimeSlotMaster", "tblExamSessionTimeSlot")
        ' Returns every non-deleted slot for the session, sorted by the lookup sort order.
        Return Await Me.ExamSessionTimeSlotLookupAsync(String.Format("{0}.ExamSession = '{1}'", lcLocalObjectname, ExamSession))

    End Function

    ''' <summary>
    ''' Retrieves all the LKExamSessionTimeSlot records which are linked to the requested ExamSessionApplicant parameter
    ''' </summary>
    ''' <param name="ExamSessionApplicant">Guid parameter Lookup against the ExamSessionApplicant column</param>
    ''' <returns>A ServerLKModelListReplyContext object containing a list of LKExamSessionTimeSlot Models.  Also included will be the success status any error information</returns>
    ''' <remarks> </remarks>
    Public Async Function ExamSessionTimeSlotLookupByExamSessionApplicantAsync(ExamSessionApplicant As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamSessionTimeSlotModel))

        Dim lcLocalObjectname As String = If(Me.UseMasterDatabase, "tblExamSessionTimeSlotMaster", "tblExamSessionTimeSlot")
        ' Returns every non-deleted slot held by the applicant. Rows with a NULL applicant
        ' never match.
        Return Await Me.ExamSessionTimeSlotLookupAsync(String.Format("{0}.ExamSessionApplicant = '{1}'", lcLocalObjectname, ExamSessionApplicant))

    End Function
#End Region

#Region "Remote Proxy Commands"

#Region "Get Calls"

    ''' <summary>
    ''' Calls the GetExamSessionTimeSlotModelList method on the API Service
    ''' </summary>
    ''' <param name="offset">Integer value defines the number of items from the start of the collection are not counted in the return set</param>
    ''' <param name="take">Integer value defines the total number of items from the offset what should be returned</param>
    ''' <returns>A ServerModelListReplyContext object containing a list of Exam Session Time Slot Models.  Also included will be the success status and any error information</returns>
    ''' <remarks> </remarks>
    ''' <example>The following example shows call to the proxy method</example>
    ''' <code>
    ''' Dim ExamSessionTimeSlotProxy As Tortenix.Xperios.DataProxy.ExamSessionTimeSlotProxy
    ''' Dim replyContext As ServerModelListReplyContext(Of ExamSessionTimeSlotModel)
    ''' 
    ''' replyContext = Await ExamSessionTimeSlotProxy.GetExamSessionTimeSlotModelListAsync(False, Offset, Take)
    '''
    '''	If (replyContext.Success) Then
    '''		' All worked as expected so do something with the data returned
    '''     For Each tmpModel In replyContext.ModelList
    '''
    '''		Next
    '''	Else
    '''		' The call failed do something with the error information
    '''		Dim tmpError = replyContext.ErrorContext
    '''	End If
    ''' </code> 
    Public Async Function GetExamSessionTimeSlotModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ExamSessionTimeSlotModel))

        ' Take defaults to 10000 items per page. Offset and Take page through the full list,
        ' and archived rows are included only on request.
        Dim parameters = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

        Return Await Me.GetModelListAsync(Of ExamSessionTimeSlotModel)("ExamSessionTimeSlot/GetExamSessionTimeSlotModelList", parameters).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Calls the GetExamSessionTimeSlotModel method on the API Service
    ''' </summary>
    ''' <param name="ExamSessionTimeSlot">Guid parameter used to Limit the Records returned</param>
    ''' <returns>A ServerModelReplyContext object containing the Exam Session Time Slot Model.  Also included will be the success status and any error information</returns>
    ''' <remarks> </remarks>
    ''' <example>The following example shows call to the proxy method</example>
    ''' <code>
    ''' Dim ExamSessionTimeSlotProxy As Tortenix.Xperios.DataProxy.ExamSessionTimeSlotProxy
    ''' Dim replyContext As ServerModelReplyContext(Of ExamSessionTimeSlotModel)
    ''' 
    ''' replyContext = Await ExamSessionTimeSlotProxy.GetExamSessionTimeSlotModelAsync(ExamSessionTimeSlot)
    '''
    '''	If (replyContext.Success) Then
    '''		' All worked as expected so do something with the data returned
    '''     dim tmpmodel = replyContext.Model
    '''	Else
    '''		' The call failed do something with the error information
    '''		Dim tmpError = replyContext.ErrorContext
    '''	End If
    ''' </code> 
    Public Async Function GetExamSessionTimeSlotModelAsync(ExamSessionTimeSlot As Guid) As Task(Of ServerModelReplyContext(Of ExamSessionTimeSlotModel))

        Dim parameters = $"ExamSessionTimeSlot={ExamSessionTimeSlot}"

        Return Await Me.GetModelAsync(Of ExamSessionTimeSlotModel)("ExamSessionTimeSlot", parameters).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Calls the GetExamSessionTimeSlotModelListByExamSession method on the API Service
    ''' </summary>
    ''' <param name="ExamSession">Guid parameter used to Limit the Records returned</param>
    ''' <returns>A ServerModelListReplyContext object containing the Exam Session Time Slot Models.  Also included will be the success status and any error information</returns>
    ''' <remarks> </remarks>
    Public Async Function GetExamSessionTimeSlotModelListByExamSessionAsync(ExamSession As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionTimeSlotModel))

        Dim parameters = $"ExamSession={ExamSession}"

        Return Await Me.GetModelListAsync(Of ExamSessionTimeSlotModel)("ExamSessionTimeSlot/GetExamSessionTimeSlotModelListByExamSession", parameters).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Calls the GetExamSessionTimeSlotModelListByExamSessionApplicant method on the API Service
    ''' </summary>
    ''' <param name="ExamSessionApplicant">Guid parameter used to Limit the Records returned</param>
    ''' <returns>A ServerModelListReplyContext object containing the Exam Session Time Slot Models.  Also included will be the success status and any error information</returns>
    ''' <remarks> </remarks>
    Public Async Function GetExamSessionTimeSlotModelListByExamSessionApplicantAsync(ExamSessionApplicant As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionTimeSlotModel))

        Dim parameters = $"ExamSessionApplicant={ExamSessionApplicant}"

        Return Await Me.GetModelListAsync(Of ExamSessionTimeSlotModel)("ExamSessionTimeSlot/GetExamSessionTimeSlotModelListByExamSessionApplicant", parameters).ConfigureAwait(False)

    End Function

#End Region

#Region "Update Calls"

    ''' <summary>
    ''' Calls the UpdateExamSessionTimeSlotModel method on the API Service
    ''' </summary>
    ''' <param name="ExamSessionTimeSlotModel">An ExamSessionTimeSlot Model class object which contains the data for saving on the server</param>
    ''' <returns>A ServerReplyContext object containing the Success and Error Information</returns>
    ''' <remarks> </remarks>
    ''' <example>The following example shows call to the proxy method</example>
    ''' <code>
    ''' Dim ExamSessionTimeSlotProxy As Tortenix.Xperios.DataProxy.ExamSessionTimeSlotProxy
    ''' Dim replyContext As ServerReplyContext
    ''' ' The ExamSessionTimeSlotModel object would be fetched, but just ensure that you only change the required values.
    ''' 
    ''' ExamSessionTimeSlotModel.UpdatedSomeValue = "SomeValue"
    ''' ExamSessionTimeSlotModel.UpdatedSomeOtherValue = "SomeOtherValue"
    ''' 
    ''' replyContext = Await ExamSessionTimeSlotProxy.UpdateExamSessionTimeSlotModelAsync(ExamSessionTimeSlotModel)
    '''
    '''	If (replyContext.Success) Then
    '''		' Success dont do anything if it worked.  Unless you want to be sure your change was actually updated
    ''' 
    '''	Else
    '''		' The call failed do something with the error information
    '''		Dim tmpError = replyContext.ErrorContext
    '''	End If
    ''' </code> 
    Public Async Function UpdateExamSessionTimeSlotModelAsync(ExamSessionTimeSlotModel As ExamSessionTimeSlotModel) As Task(Of ServerReplyContext)

        ' AcceptAllChanges runs only on success, so a failed save leaves the model's changes
        ' pending and it can be sent again.
        Dim replyContext = Await Me.UpdateModelAsync("ExamSessionTimeSlot", ExamSessionTimeSlotModel).ConfigureAwait(False)

        If (replyContext.Success) Then
            ExamSessionTimeSlotModel.AcceptAllChanges()
        End If

        Return replyContext

    End Function

    ''' <summary>
    ''' Calls the UpdateExamSessionTimeSlotModelList method on the API Service
    ''' </summary>
    ''' <param name="ExamSessionTimeSlotModels">A collection ExamSessionTimeSlot Model class objects, these must have the data for saving on the server</param>
    ''' <returns>A ServerReplyContext object containing the Success and Error Information</returns>
    ''' <remarks>
    ''' On successful update all the models in the updated models list will have AcceptAllChanges called
    ''' </remarks>
    ''' <example>The following example shows call to the proxy method</example>
    ''' <code>
    ''' Dim ExamSessionTimeSlotProxy As Tortenix.Xperios.DataProxy.ExamSessionTimeSlotProxy
    ''' Dim replyContext As ServerModelListReplyContext(Of ExamSessionTimeSlotModel)
    ''' ' The ExamSessionTimeSlotModel ExamSessionTimeSlot would be fetched, but just ensure that you only change the required values.
    ''' 
    ''' replyContext = Await ExamSessionTimeSlotProxy.GetExamSessionTimeSlotModelListByExamSessionAsync(ExamSession)
    '''		
    ''' Dim firstExamSessionTimeSlot = replyContext.ModelList(0)
    ''' firstExamSessionTimeSlot.UpdatedSomeValue = "SomeValue"
    ''' firstExamSessionTimeSlot.UpdatedSomeOtherValue = "SomeOtherValue"
    ''' 
    ''' Dim secondExamSessionTimeSlot = replyContext.ModelList(2)
    ''' secondExamSessionTimeSlot.UpdatedSomeValue = "SomeValue"
    ''' secondExamSessionTimeSlot.UpdatedSomeOtherValue = "SomeOtherValue"
    ''' 
    ''' Dim updateReply = Await ExamSessionTimeSlotProxy.UpdateExamSessionTimeSlotModelListAsync(new list(of ExamSessionTimeSlotModel) From {firstExamSessionTimeSlot, secondExamSessionTimeSlot})
    '''
    ''' If (updateReply.Success) Then
    ''' ' Success dont do anything if it worked.  Unless you want to be sure your change was actually updated
    ''' 
    '''	Else
    '''		' The call failed do something with the error information
    '''		Dim tmpError = updateReply.ErrorContext
    '''	End If
    ''' </code> 
    Public Async Function UpdateExamSessionTimeSlotModelListAsync(ExamSessionTimeSlotModels As List(Of ExamSessionTimeSlotModel)) As Task(Of ServerReplyContext)

        Dim replyContext As ServerReplyContext

        ' An empty input list skips the service call and returns a new reply context.
        If (ExamSessionTimeSlotModels.Count > 0) Then

            ' Only added, modified or deleted models are sent. If none are, an empty list is
            ' still passed to the service.
            Dim ExamSessionTimeSlotsToSave = ExamSessionTimeSlotModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList

            replyContext = Await Me.UpdateModelListAsync("ExamSessionTimeSlot", ExamSessionTimeSlotsToSave).ConfigureAwait(False)

            If (replyContext.Success) Then

                ' Only the models that were actually sent are marked as accepted. Unchanged
                ' models in the input are left as they are.
                For Each ExamSessionTimeSlot In ExamSessionTimeSlotsToSave
                    ExamSessionTimeSlot.AcceptAllChanges()
                Next

            End If

        Else
            replyContext = New ServerReplyContext()
        End If

        Return replyContext

    End Function

#End Region

#Region "Special Calls"

    ''' <summary>
    ''' Calls the GetExamSessionTimeSlotToSync method on the API Service
    ''' </summary>
    ''' <param name="LastSyncDateTime">Date parameter passes in the last sync Date.  Only records modified, Added or deleted after this data will be returned on the call</param>
    ''' <param name="Offset">Integer value defines the number of items from the start of the collection are not counted in the return set</param>
    ''' <param name="Take">Integer value defines the total number of items from the offset what should be returned</param>
    ''' <returns>A ServerLKModelListReplyContext object containing the Exam Session Time Slot Models.  Also included will be the success status and any error information</returns>
    ''' <remarks> </remarks>
    Public Async Function GetExamSessionTimeSlotToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ExamSessionTimeSlotModel))

        ' Returns only the records the service reports as changed after LastSyncDateTime,
        ' split according to SyncSplitMode.
        Return Await Me.GetToSyncAsync(Of ExamSessionTimeSlotModel)("ExamSessionTimeSlot", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

    End Function

#End Region

#End Region

End Class
