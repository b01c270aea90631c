Imports System.Data.Common
Imports System.Text
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

''' <summary>A proxy to handle communication between the application and learningmethod</summary>
Public Class LearningMethodProxy
    Inherits TortenixBaseProxy

    ''' <summary>Creates a new instance of the learningmethod proxy</summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(APIKey As String)
        MyBase.New()
        Me.APIKey = APIKey
    End Sub
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        '' set defaults
        Dim RC As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim TN As String = "tblLearningMethod"
        If UseMasterDatabase Then
            TN = TN + "Master"
        End If
        If Not LocalDatabase.ValidatedObjectList.Contains(TN) Then
            Dim TargetVersion As Integer = 1
            Dim LVRC As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TN)
            If Not LVRC.Success Then
                Return LVRC.asServerObjectReplyContext(False)
            End If
            Dim TERC As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TN)
            If Not TERC.Success Then
                Return TERC
            End If
            If LVRC.ReplyObject <> TargetVersion OrElse Not TERC.ReplyObject Then
                If TERC.ReplyObject Then
                    Dim drc As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TN & "")
                    If Not drc.Success Then
                        RC.Success = False
                        RC.ErrorContext = drc.ErrorContext
                        Return RC
                    End If
                End If
                Dim sb As New StringBuilder
                sb.AppendLine("CREATE TABLE " & TN & "(")
                sb.AppendLine("  [LearningMethod] [text]  Not NULL Primary Key, ")
                sb.AppendLine("  [LearningMethodDsc] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [Archive] [bit]  Not NULL, ")
                sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim crc As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If Not crc.Success Then
                    RC.Success = False
                    RC.ErrorContext = crc.ErrorContext
                    Return RC
                End If
                If LVRC.ReplyObject = -1 Then
                    crc = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TN & "'," & TargetVersion & ")")
                    If Not crc.Success Then
                        RC.Success = False
                        RC.ErrorContext = crc.ErrorContext
                        Return RC
                    End If
                Else
                    crc = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & TargetVersion & " where TableName = '" & TN & "'")
                    If Not crc.Success Then
                        RC.Success = False
                        RC.ErrorContext = crc.ErrorContext
                        Return RC
                    End If
                End If
                RC.ReplyObject = False
            End If
            LocalDatabase.ValidatedObjectList.Add(TN & "")
        End If
        Return RC
    End Function

    ''' <summary>Reads a LKLearningMethodModel from a SqliteDataReader</summary>
    ''' <param name = "sdr">The SqliteDataReader to read from</param>
    ''' <returns>New LKLearningMethodModel</returns>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKLearningMethodModel
        Dim M As New LKLearningMethodModel With {
            .LearningMethod = Guid.Parse(sdr.Item("LearningMethod")),
            .LearningMethodDsc = sdr.Item("LearningMethodDsc"),
            .Archive = sdr.Item("Archive")
        }
        Return M
    End Function

    ''' <summary>The SQL to be used to retrieve the table information from the database, used for grids, lookups etc.</summary>
    ''' <returns>Returns the SQL as a string</returns>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim TN As String = "tblLearningMethod"
        If UseMasterDatabase Then
            TN = TN + "Master"
        End If
        Return "Select * from " & TN & ""
    End Function

    ''' <summary>Retrieves a list of learningmethodmodel models from the database</summary>
    ''' <param name = "IncludeArchive">A boolean flag indicating whether archived records are included</param>
    ''' <param name = "Offset">The number of records to skip before taking records</param>
    ''' <param name = "Take">The number of records to retrieve from the database</param>
    ''' <param name = "UseMaster">A boolean flag indicating the origin of the data, True: from the master database, False: from the transasctional database.</param>
    ''' <returns>Returns a ListReplyContext of LearningMethodModel.</returns>
    Public Async Function GetLearningMethodListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of LearningMethodModel))
        Dim args As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetListAsync(Of LearningMethodModel)("LearningMethod/GetLearningMethodListAsync", args, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>Retrieves a learningmethodmodel from the database</summary>
    ''' <param name = "LearningMethod">The unique ID of the learningmethod</param>
    ''' <param name = "UseMaster">A boolean flag indicating the origin of the data, True: from the master database, False: from the transasctional database.</param>
    ''' <returns>Returns a ServerModelReplyContext(Of LearningMethodModel).</returns>
    Public Async Function GetLearningMethodAsync(LearningMethod As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of LearningMethodModel))
        Dim Args As String = $"LearningMethod={LearningMethod}"
        Return Await GetAsync(Of LearningMethodModel)("LearningMethod", Args, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>Updates the learningmethod in the database.</summary>
    ''' <param name = "LearningMethodModel">The learningmethodModel to be updated</param>
    ''' <param name = "UseMaster">A boolean flag indicating the origin of the data, True: from the master database, False: from the transasctional database.</param>
    ''' <returns>Returns a ServerReplyContext indicating the result of the operation.</returns>
    Public Async Function UpdateLearningMethodAsync(LearningMethodModel As LearningMethodModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim RC As ServerReplyContext = Await UpdateAsync(Of LearningMethodModel)("LearningMethod", LearningMethodModel, UseMaster).ConfigureAwait(False)
        If RC.Success Then
            LearningMethodModel.AcceptAllChanges()
        End If
        Return RC
    End Function

    ''' <summary>Retrieves a list of learningmethodmodel models from the database that have been changed since the last synchronisation</summary>
    ''' <param name = "LastSyncDateTime">The date and time of the last synchronisation</param>
    ''' <param name = "Offset">The number of records to skip before taking records</param>
    ''' <param name = "Take">The number of records to retrieve from the database</param>
    ''' <param name = "UseMasterDatabase">A boolean flag, if true the retrieval is done from the master database, if false the retrieval is done from the transactional database</param>
    ''' <returns>Returns a List of learningmethodModels.</returns>
    Public Async Function GetLearningMethodToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncLearningMethodModel))
        Dim RC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If RC.Success Then
            Return Await GetToSyncAsync(Of syncLearningMethodModel)("LearningMethod", RC.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim replyctx As New ServerLKModelListReplyContext(Of syncLearningMethodModel)
            replyctx.SetError(RC.ErrorContext, "")
            Return replyctx
        End If
    End Function

    ''' <summary>Updates a learningmethod in the database due to a change caused by synchronisation</summary>
    ''' <param name = "RecordInSync">Flag indicating whether the record and its dependents were completely sent to the client.</param>
    ''' <param name = "syncLearningMethodModel">The learningmethodModel to be updated</param>
    ''' <param name = "UseMasterDatabase">A boolean flag, if true the update is done in the master database, if false the update is done in the transactional database</param>
    ''' <returns>Returns the result of the update operation.</returns>
    Public Async Function UpdateLearningMethodToSyncAsync(RecordInSync As Boolean, syncLearningMethodModel As syncLearningMethodModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Return Await UpdateLearningMethodListToSyncAsync(RecordInSync, New List(Of syncLearningMethodModel) From {syncLearningMethodModel}, UseMasterDatabase)
    End Function

    ''' <summary>Updates a list of learningmethods in the database due to changes caused by synchronisation</summary>
    ''' <param name = "RecordInSync">Flag indicating whether the record and its dependents were completely sent to the client.</param>
    ''' <param name = "syncLearningMethodModels">The list to be updated</param>
    ''' <param name = "UseMasterDatabase">A boolean flag, if true the update is done in the master database, if false the update is done in the transactional database</param>
    ''' <returns>Returns the result of the update operation.</returns>
    Public Async Function UpdateLearningMethodListToSyncAsync(RecordInSync As Boolean, syncLearningMethodModels As List(Of syncLearningMethodModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim RC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not RC.Success Then
            Return RC.ToServerReplyContext
        End If
        Dim tn As String = "tblLearningMethod"
        If UseMasterDatabase Then
            tn += "Master"
        End If
        Dim CheckSQLite As New SqliteCommand("Select [LearningMethod] from " & tn & " where LearningMethod = @LearningMethod", LocalDatabase.LocalDatabaseConnection) With {
            .CommandType = CommandType.Text
        }
        Dim UpdateSQLite As New SqliteCommand("Update " & tn & " Set [LearningMethod] = @LearningMethod,[LearningMethodDsc] = @LearningMethodDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [LearningMethod]= @LearningMethod", LocalDatabase.LocalDatabaseConnection) With {
            .CommandType = CommandType.Text
        }
        Dim InsertSQLite As New SqliteCommand("Insert into " & tn & "([LearningMethod],[LearningMethodDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@LearningMethod,@LearningMethodDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
        Dim rc2 As New ServerReplyContext
        Try
            For Each LearningMethodModel As syncLearningMethodModel In syncLearningMethodModels
                Dim RecordExists As Boolean = False
                If LocalDatabase.IsNewDatabase Then
                    RecordExists = False
                Else
                    CheckSQLite.Parameters.Clear()
                    CheckSQLite.Parameters.AddWithValue("@LearningMethod", LearningMethodModel.LearningMethod.ToString)
                    Try
                        Using sdr = Await CheckSQLite.ExecuteReaderAsync()
                            While sdr.Read
                                RecordExists = True
                            End While
                        End Using
                    Catch ex As Exception
                        rc2.Success = False
                        rc2.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        rc2.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CheckSQLite)
                        Return rc2
                    End Try
                End If
                If RecordExists Then
                    UpdateSQLite.Parameters.Clear()
                    Try
                        UpdateSQLite.Parameters.AddWithValue("@LearningMethod", LearningMethodModel.LearningMethod.ToString)
                        UpdateSQLite.Parameters.AddWithValue("@LearningMethodDsc", LearningMethodModel.LearningMethodDsc)
                        UpdateSQLite.Parameters.AddWithValue("@Archive", LearningMethodModel.Archive)
                        If RecordInSync Then
                            UpdateSQLite.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            UpdateSQLite.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                        Else
                            UpdateSQLite.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                            UpdateSQLite.Parameters.AddWithValue("@LastSyncDateTime", $"{LearningMethodModel.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                        End If
                        Await UpdateSQLite.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        rc2.Success = False
                        rc2.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        rc2.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateSQLite)
                        Return rc2
                    End Try
                Else
                    Try
                        InsertSQLite.Parameters.Clear()
                        InsertSQLite.Parameters.AddWithValue("@LearningMethod", LearningMethodModel.LearningMethod.ToString)
                        InsertSQLite.Parameters.AddWithValue("@LearningMethodDsc", LearningMethodModel.LearningMethodDsc)
                        InsertSQLite.Parameters.AddWithValue("@Archive", LearningMethodModel.Archive)
                        If RecordInSync Then
                            InsertSQLite.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            InsertSQLite.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                        Else
                            InsertSQLite.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                            InsertSQLite.Parameters.AddWithValue("@LastSyncDateTime", $"{LearningMethodModel.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                        End If
                        Await InsertSQLite.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        rc2.Success = False
                        rc2.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        rc2.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertSQLite)
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            rc2.Success = False
            rc2.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            rc2.ErrorContext.AdditionalInformation = "Data Source : " & LocalDatabase.LocalDatabaseConnection.DataSource
        Finally
            CheckSQLite.Dispose()
            UpdateSQLite.Dispose()
            InsertSQLite.Dispose()
        End Try
        Return rc2
    End Function

    ''' <summary>Deletes a learningmethod in the database due to a change caused by synchronisation</summary>
    ''' <param name = "RecordInSync">Flag indicating whether the record and its dependents were completely sent to the client.</param>
    ''' <param name = "LearningMethod">The unique ID of the learningmethod</param>
    ''' <param name = "UseMasterDatabase">A boolean flag, if true the update is done in the master database, if false the update is done in the transactional database</param>
    ''' <returns>Returns the result of the delete operation.</returns>
    Public Async Function DeleteLearningMethodToSyncAsync(RecordInSync As Boolean, LearningMethod As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim RC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not RC.Success Then
            Return RC.ToServerReplyContext
        End If
        Dim tn As String = "tblLearningMethod"
        If UseMasterDatabase Then
            tn += "Master"
        End If
        Dim rc2 As New ServerReplyContext
        If RecordInSync Then
            Using CMD As New SqliteCommand("Delete from " & tn & " where [LearningMethod] = @LearningMethod", LocalDatabase.LocalDatabaseConnection)
                With CMD
                    .CommandType = CommandType.Text
                    Try
                        .Parameters.AddWithValue("@LearningMethod", LearningMethod.ToString)
                        Await .ExecuteNonQueryAsync()
                    Catch ex As Exception
                        rc2.Success = False
                        rc2.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        rc2.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CMD)
                    End Try
                End With
            End Using
        Else
            Using CMD As New SqliteCommand("Update " & tn & " Set RecordDeleted = 1 where [LearningMethod] = @LearningMethod", LocalDatabase.LocalDatabaseConnection)
                With CMD
                    .CommandType = CommandType.Text
                    Try
                        .Parameters.AddWithValue("@LearningMethod", LearningMethod.ToString)
                        Await .ExecuteNonQueryAsync()
                    Catch ex As Exception
                        rc2.Success = False
                        rc2.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        rc2.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CMD)
                    End Try
                End With
            End Using
        End If
        Return rc2
    End Function

    ''' <summary>Deletes a list of learningmethods in the database due to changes caused by synchronisation</summary>
    ''' <param name = "RecordInSync">Flag indicating whether the record and its dependents were completely sent to the client.</param>
    ''' <param name = "syncLearningMethodGuids">The list of IDs of the learningmethods to be deleted</param>
    ''' <param name = "UseMasterDatabase">A boolean flag, if true the update is done in the master database, if false the update is done in the transactional database</param>
    ''' <returns>Returns the result of the delete operation.</returns>
    Public Async Function DeleteLearningMethodListToSyncAsync(RecordInSync As Boolean, syncLearningMethodGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim RC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not RC.Success Then
            Return RC.ToServerReplyContext
        End If
        Dim tn As String = "tblLearningMethod"
        If UseMasterDatabase Then
            tn += "Master"
        End If
        Dim list As String = ""
        For Each Guid As Guid In syncLearningMethodGuids
            If list <> "" Then
                list = list & ","
            End If
            list = list & "'" & Guid.ToString & "'"
        Next
        Dim rc2 As New ServerReplyContext
        If RecordInSync Then
            Using CMD As New SqliteCommand("Delete from " & tn & " where [LearningMethod] In (" & list & ")", LocalDatabase.LocalDatabaseConnection)
                With CMD
                    .CommandType = CommandType.Text
                    Try
                        Await .ExecuteNonQueryAsync()
                    Catch ex As Exception
                        rc2.Success = False
                        rc2.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        rc2.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CMD)
                    End Try
                End With
            End Using
        Else
            Using CMD As New SqliteCommand("Update " & tn & " Set RecordDeleted = 1 where [LearningMethod] In (" & list & ")", LocalDatabase.LocalDatabaseConnection)
                With CMD
                    .CommandType = CommandType.Text
                    Try
                        Await .ExecuteNonQueryAsync()
                    Catch ex As Exception
                        rc2.Success = False
                        rc2.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        rc2.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CMD)
                    End Try
                End With
            End Using
        End If
        Return rc2
    End Function

    ''' <summary>Retrieves a list of learningmethodmodel models from the database that match the predicate</summary>
    ''' <param name = "Predicate">The search predicate to be used to obtain the list from the database</param>
    ''' <param name = "UseMasterDatabase">A boolean flag, if true the retrieval is done from the master database, if false the retrieval is done from the transactional database</param>
    ''' <returns>Returns a ModelListReplyContext of ILookupModels.</returns>
    Public Async Function LearningMethodLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKLearningMethodModel))
        Dim rc As New ServerLKModelListReplyContext(Of LKLearningMethodModel)
        Dim VRC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TN As String = "tblLearningMethod"
        If UseMasterDatabase Then
            TN = TN + "Master"
        End If
        If VRC.Success Then
            Dim sql As String = ""
            Dim ob As String = GetLookupListSortOrder()
            If ob = "" Then
                ob = "order by " & TN & ".LearningMethodDsc"
            End If
            sql = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                sql = sql & " where " & TN & ".RecordDeleted = 0 " & ob
            Else
                sql = sql & " where (" & Predicate & ") and " & TN & ".RecordDeleted = 0 " & ob
            End If
            Using CMD As New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
                Try
                    With CMD
                        .CommandType = CommandType.Text
                        Using RDR As SqliteDataReader = Await .ExecuteReaderAsync()
                            While RDR.Read
                                rc.ModelList.Add(LearningMethodProxy.ReadLookup(RDR))
                            End While
                        End Using
                        Return rc
                    End With
                Catch ex As Exception
                    rc.Success = False
                    rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CMD)
                    Return rc
                End Try
            End Using
        Else
            rc.Success = False
            rc.ErrorContext = VRC.ErrorContext
            Return rc
        End If
    End Function

    ''' <summary>Retrieves a single LK IlookupModel based upon the ILookupModel key</summary>
    ''' <param name = "ID">The key to the ILookupModel</param>
    ''' <param name = "UseMasterDatabase">A boolean flag, if true the retrieval is done from the master database, if false the retrieval is done from the transactional database</param>
    ''' <returns>Returns a ModelReplyContext of a LKLearningMethodModel</returns>
    Public Async Function LearningMethodLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKLearningMethodModel))
        Dim RC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If RC.Success Then
            Dim TN As String = "tblLearningMethod"
            If UseMasterDatabase Then
                TN = TN + "Master"
            End If
            Dim rc2 As New ServerLKModelReplyContext(Of LKLearningMethodModel)
            Using CMD As New SqliteCommand($"{LookupSQL(UseMasterDatabase)} where LearningMethod = '{ID.ToString}' and {TN}.RecordDeleted=0 ", LocalDatabase.LocalDatabaseConnection)
                Try
                    With CMD
                        .CommandType = CommandType.Text
                        Using RDR As SqliteDataReader = Await .ExecuteReaderAsync()
                            While RDR.Read
                                rc2.Model = LearningMethodProxy.ReadLookup(RDR)
                            End While
                        End Using
                        Return rc2
                    End With
                Catch ex As Exception
                    rc2.Success = False
                    rc2.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    rc2.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CMD)
                    Return rc2
                End Try
            End Using
        Else
            Return New ServerLKModelReplyContext(Of LKLearningMethodModel) With {.Success = False, .ErrorContext = RC.ErrorContext}
        End If
    End Function
End Class
