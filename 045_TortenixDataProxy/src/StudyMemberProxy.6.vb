Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class StudyMemberProxy
    Inherits TortenixBaseProxy

#Region "Public Methods"
#Region "Delete"

    ''' <summary>
    ''' Deletes the specified study member from the local database
    ''' </summary>
    ''' <param name="RecordInSync">Indicates whether the deletion is being done as part of a Synchronization event.  True indicates Synchronization context, False indicates client context.</param>
    ''' <param name="StudyMember">Guid value of study member to be deleted</param>
    ''' <param name="UseMasterDatabase">Indicates whether the Master or Local database should be used for the operation</param>
    <DebuggerStepThrough()>
    Public Async Function DeleteStudyMemberToSyncAsync(ByVal RecordInSync As Boolean, ByVal StudyMember As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim tableValidation As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        If Not tableValidation.Success Then Return tableValidation.ToServerReplyContext
        Dim tablenamevar As String = "tblStudyMember"
        If UseMasterDatabase = True Then
            tablenamevar += "Master"
        End If
        Dim cmdReply As New ServerReplyContext
        If RecordInSync Then
            Using dbCommand As New SqliteCommand("Delete from " & tablenamevar &
                                             " where [StudyMember] = @StudyMember", LocalDatabase.LocalDatabaseConnection)
                dbCommand.CommandType = CommandType.Text
                Try
                    dbCommand.Parameters.AddWithValue("@StudyMember", StudyMember.ToString)
                    Await dbCommand.ExecuteNonQueryAsync
                Catch ex As Exception
                    cmdReply.Success = False
                    cmdReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    cmdReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(dbCommand)
                End Try
            End Using
        Else
            Using dbCommand As New SqliteCommand("Update " & tablenamevar & " Set RecordDeleted = 1" &
                                             " where [StudyMember] = @StudyMember", LocalDatabase.LocalDatabaseConnection)
                dbCommand.CommandType = CommandType.Text
                Try
                    dbCommand.Parameters.AddWithValue("@StudyMember", StudyMember.ToString)
                    Await dbCommand.ExecuteNonQueryAsync
                Catch ex As Exception
                    cmdReply.Success = False
                    cmdReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    cmdReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(dbCommand)
                End Try
            End Using
        End If
        Return cmdReply
    End Function

    ''' <summary>
    ''' Deletes the specified studyMember records from the local database
    ''' </summary>
    ''' <param name="RecordInSync">Indicates whether the deletion is being done as part of a Synchronization event.  True indicates Synchronization context, False indicates client context.</param>
    ''' <param name="syncStudyMemberGuids">List(Of Guid) values of studyMember records to be deleted</param>
    ''' <param name="UseMasterDatabase">Indicates whether the Master or Local database should be used for the operation</param>
    <DebuggerStepThrough()>
    Public Async Function DeleteStudyMemberListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncStudyMemberGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim tableValidation As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        If Not tableValidation.Success Then Return tableValidation.ToServerReplyContext
        Dim tablenamevar As String = "tblStudyMember"
        If UseMasterDatabase = True Then
            tablenamevar += "Master"
        End If
        Dim cmdReply As New ServerReplyContext
        Dim listguids As String = ""
        For Each shpID As Guid In syncStudyMemberGuids
            If listguids <> "" Then listguids += ","
            listguids += "'" & shpID.ToString & "'"
        Next
        If RecordInSync Then
            Using dbCommand As New SqliteCommand("Delete from " & tablenamevar &
                                             " where [StudyMember] In (" & listguids & ")", LocalDatabase.LocalDatabaseConnection)
                dbCommand.CommandType = CommandType.Text
                Try
                    Await dbCommand.ExecuteNonQueryAsync
                Catch ex As Exception
                    cmdReply.Success = False
                    cmdReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    cmdReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(dbCommand)
                End Try
            End Using
        Else
            Using dbCommand As New SqliteCommand("Update " & tablenamevar & " Set RecordDeleted = 1" &
                                             " where [StudyMember] In (" & listguids & ")", LocalDatabase.LocalDatabaseConnection)
                dbCommand.CommandType = CommandType.Text
                Try
                    Await dbCommand.ExecuteNonQueryAsync
                Catch ex As Exception
                    cmdReply.Success = False
                    cmdReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    cmdReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(dbCommand)
                End Try
            End Using
        End If
        Return cmdReply
    End Function

#End Region
#Region "Lookup"

    ''' <summary>
    ''' Retrieves list of Lookup models for what is currently in the local database but with a condition
    ''' </summary>
    ''' <param name="Predicate">Text to be added after Where clause to select items</param>
    ''' <param name="UseMasterDatabase">Indicates whether the Master or Local database should be used for the operation</param>
    ''' <returns>Returns Model with object status from server and list of study member lookup models</returns>
    Public Async Function StudyMemberLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKStudyMemberModel))
        'Return this list
        Dim reply As New ServerLKModelListReplyContext(Of LKStudyMemberModel)
        Dim tableValidation As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        Dim tablenamevar As String = "tblStudyMember"
        If UseMasterDatabase Then
            tablenamevar += "Master"
        End If
        If tableValidation.Success Then
            Dim sqlSt As String = ""
            Dim listsortorder As String = Me.GetLookupListSortOrder
            If listsortorder = "" Then listsortorder = "order by " & tablenamevar & ".Study"
            sqlSt = Me.LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                sqlSt += " where " & tablenamevar & ".RecordDeleted = 0 " & listsortorder
            Else
                sqlSt += " where (" & Predicate & ") and " & tablenamevar & ".RecordDeleted = 0 " & listsortorder
            End If

            Using dbCommand As New SqliteCommand(sqlSt, LocalDatabase.LocalDatabaseConnection)
                Try
                    dbCommand.CommandType = CommandType.Text
                    Using dbReader As SqliteDataReader = Await dbCommand.ExecuteReaderAsync
                        Do While dbReader.Read()
                            reply.ModelList.Add(ReadLookup(dbReader))
                        Loop
                    End Using
                    Return reply
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(dbCommand)
                    Return reply
                End Try
            End Using
        Else
            'Return error from table validation
            reply.Success = False
            reply.ErrorContext = tableValidation.ErrorContext
            Return reply
        End If
    End Function

    ''' <summary>
    ''' Retrieves lookup model for the specified database id
    ''' </summary>
    ''' <param name="ID">Guid of study member for which to retrieve lookup properties</param>
    ''' <param name="UseMasterDatabase">Indicates whether the Master or Local database should be used for the operation</param>
    ''' <returns>Returns Model with object status from server and filled lookup model if successfully retrieved</returns>
    Public Async Function StudyMemberLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKStudyMemberModel))
        Dim tableValidation As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        Dim tablenamevar As String = "tblStudyMember"
        If UseMasterDatabase Then
            tablenamevar += "Master"
        End If
        If tableValidation.Success Then
            Dim reply As New ServerLKModelReplyContext(Of LKStudyMemberModel)
            Using dbCommand As New SqliteCommand(String.Format(Me.LookupSQL(UseMasterDatabase) & " where StudyMember = '{0}' and " & tablenamevar & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
                Try
                    dbCommand.CommandType = CommandType.Text
                    Using dbReader As SqliteDataReader = Await dbCommand.ExecuteReaderAsync
                        Do While dbReader.Read()
                            reply.Model = ReadLookup(dbReader)
                        Loop
                    End Using
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(dbCommand)
                    Return reply
                End Try
            End Using
            Return reply
        Else
            'Return error from table validation
            Return New ServerLKModelReplyContext(Of LKStudyMemberModel) With {.Success = False, .ErrorContext = tableValidation.ErrorContext}
        End If
    End Function

#End Region
#End Region

End Class
