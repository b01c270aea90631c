Imports System.Data
Imports System.Data.Common
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.Core.TortenixSharedFunctions
Imports Microsoft.Data.Sqlite

Partial Public Class ExamSessionProxy
  Inherits TortenixBaseProxy

#Region "Sync"

#Region "Delete"

  ''' <summary>
  ''' Set RecordDeleted flag in Local tblExamSession table for a list of ExamSessions (Not in Client Sync mode)
  ''' </summary>
  ''' <param name="RecordInSync">Boolean flag to indicate whether to execute a physical delete or just set RecordDeleted flag</param>
  ''' <param name="syncExamSessionGuids">List of ExamSession Guids to Set RecordDeleted flag or delete</param>
  ''' <param name="UseMasterDatabase">Boolean flag to indicate whether to perform actions against the master database or the sync database</param>
  ''' <returns></returns>
  Public Async Function DeleteExamSessionListToSyncAsync(RecordInSync As Boolean, syncExamSessionGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

    'Validate the required local tables exist
    Dim checkC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not checkC.Success Then Return checkC.ToServerReplyContext

    'Convert the list of guids to a comma delimited string for SQL IN clause
    Dim szTableName As String = "tblExamSession"
    If UseMasterDatabase Then szTableName &= "Master"
    Dim szExamSessionGuids As String = ""
    'Build the filter for in the guids.  These guids could represent existing ExamSessions to be deleted or the client GUIDs for new ExamSessions that the client no longer needs
    For Each oExamSessionGuid As Guid In syncExamSessionGuids
      If szExamSessionGuids <> "" Then szExamSessionGuids &= ","
      szExamSessionGuids = szExamSessionGuids & "'" & oExamSessionGuid.ToString & "'"
    Next

    Dim objectReplyContext As New ServerReplyContext
    If RecordInSync Then
      'Physically delete the ExamSessions.
      Using cmd As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & szTableName & " where [ExamSession] In (" & szExamSessionGuids & ")", LocalDatabase.LocalDatabaseConnection)
        cmd.CommandType = CommandType.Text
        Try
          Await cmd.ExecuteNonQueryAsync
        Catch exSQL As Exception
          objectReplyContext.Success = False
          objectReplyContext.ErrorContext = ProxyHelper.GetErrorContext(exSQL, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          objectReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
        End Try
      End Using
    Else
      'Add the RecordDeleted flag in the Local DB.
      Using cmd As New Microsoft.Data.Sqlite.SqliteCommand("Update " & szTableName & " Set RecordDeleted = 1 where [ExamSession] In (" & szExamSessionGuids & ")", LocalDatabase.LocalDatabaseConnection)
        cmd.CommandType = CommandType.Text
        Try
          Await cmd.ExecuteNonQueryAsync
        Catch exSQL As Exception
          objectReplyContext.Success = False
          objectReplyContext.ErrorContext = ProxyHelper.GetErrorContext(exSQL, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          objectReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
        End Try
      End Using
    End If

    Return objectReplyContext

  End Function
#End Region

#End Region

#Region "Look Up"


  ''' <summary>
  ''' Get a list of ExamSession equivalents from the local ExamSession table
  ''' </summary>
  ''' <param name="Predicate">SQL filter</param>
  ''' <param name="UseMasterDatabase">Boolean flag to indicate whether to perform actions against the master database or the sync database</param>
  ''' <returns></returns>
  Public Async Function ExamSessionLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKExamSessionModel))

    'Create the object for returning the results
    Dim objectReplyContext As New ServerLKModelListReplyContext(Of LKExamSessionModel)

    'Validate the required local tables exist
    Dim checkC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    Dim szExamSessionTableName As String = "tblExamSession"
    If UseMasterDatabase Then szExamSessionTableName &= "Master"

    If checkC.Success Then

      Dim sqlString = ""
      Dim sortorder As String = GetLookupListSortOrder()
      If sortorder = "" Then sortorder = "order by " & szExamSessionTableName & ".ExamSessionDsc"
      sqlString = LookupSQL(UseMasterDatabase)
      If Predicate = "" Then
        sqlString = sqlString & " where " & szExamSessionTableName & ".RecordDeleted = 0 " & sortorder
      Else
        sqlString = sqlString & " where (" & Predicate & ") and " & szExamSessionTableName & ".RecordDeleted = 0 " & sortorder
      End If

      'Get the record from the Database
      Using cmd As New Microsoft.Data.Sqlite.SqliteCommand(sqlString, LocalDatabase.LocalDatabaseConnection)
        Try

          cmd.CommandType = CommandType.Text
          Using rdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
            While rdr.Read
              objectReplyContext.ModelList.Add(ReadLookup(rdr))
            End While
          End Using

        Catch ex As Exception
          objectReplyContext.Success = False
          objectReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          objectReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
          Return objectReplyContext
        End Try
      End Using

    Else
      objectReplyContext.Success = False
      objectReplyContext.ErrorContext = checkC.ErrorContext
    End If

    Return objectReplyContext
  End Function


  ''' <summary>
  ''' Retrieves a ExamSession considered as a lookup item (LKExamSessionModel) from the local ExamSession table.
  ''' </summary>
  ''' <param name="ID">ExamSession ID</param>
  ''' <param name="UseMasterDatabase">Boolean flag to indicate whether to perform actions against the master database or the sync database</param>
  ''' <returns>Lookup ExamSession model (LKExamSessionModel)</returns>
  ''' <remarks>Returns a ExamSession model</remarks>
  Public Async Function ExamSessionLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKExamSessionModel))

    'Validate the required local tables exist
    Dim checkC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not checkC.Success Then Return New ServerLKModelReplyContext(Of LKExamSessionModel) With {.Success = False, .ErrorContext = checkC.ErrorContext}
    Dim szExamSessionTableName As String = "tblExamSession"
    If UseMasterDatabase Then szExamSessionTableName &= "Master"

    'Prepare ExamSession object to store the data read from the database
    Dim objectReplyContext As New ServerLKModelReplyContext(Of LKExamSessionModel)

    'Get the record from the Database
    Using cmd As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where ExamSession = '{0}' and " & szExamSessionTableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
      Try
        cmd.CommandType = CommandType.Text
        Using rdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
          While rdr.Read
            'This is the first and only record
            objectReplyContext.Model = ReadLookup(rdr)
          End While
        End Using
      Catch ex As Exception
        objectReplyContext.Success = False
        objectReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
        objectReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
        Return objectReplyContext
      End Try
    End Using

    Return objectReplyContext
  End Function

  ''' <summary>
  ''' Retrieves a list of ExamSessions pertaining to a ExamSessionSet considered as a lookup item (LKExamSessionModel) from the local ExamSession table.
  ''' </summary>
  ''' <param name="ExamSession">ExamSession ID to which the ExamSessions must be pertaining</param>
  ''' <param name="UseMasterDatabase">Boolean flag to indicate whether to perform actions against the master database or the sync database</param>
  ''' <returns>Lookup ExamSession models (LKExamSessionModel)</returns>
  ''' <remarks>Returns a ExamSession model</remarks>
  Public Async Function ExamSessionLookupByExamSessionAsync(ExamSession As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKExamSessionModel))

    'Prepare ExamSession object to store the data read from the database
    Dim objectReplyContext As New ServerModelListReplyContext(Of LKExamSessionModel)

    'Validate the required local tables exist
    Dim checkC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not checkC.Success Then
      objectReplyContext.Success = False
      objectReplyContext.ErrorContext = checkC.ErrorContext
      Return objectReplyContext
    End If
    Dim szExamSessionTableName As String = "tblExamSession"
    If UseMasterDatabase Then szExamSessionTableName &= "Master"

    Dim sqlString = ""
    Dim sortorder As String = GetLookupListSortOrder()
    If sortorder = "" Then sortorder = "order by ExamSessionDsc"
    sqlString = LookupSQL(UseMasterDatabase)
    sqlString = sqlString & " where ExamSession = '{0}' and " & szExamSessionTableName & ".RecordDeleted=0 " & sortorder

    'Get the record from the Database
    Using cmd As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(sqlString, ExamSession), LocalDatabase.LocalDatabaseConnection)
      Try
        cmd.CommandType = CommandType.Text
        Using rdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
          While rdr.Read
            objectReplyContext.ModelList.Add(ReadLookup(rdr))
          End While
        End Using
      Catch ex As Exception
        objectReplyContext.Success = False
        objectReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
        objectReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
        Return objectReplyContext
      End Try
    End Using

    Return objectReplyContext
  End Function


#End Region

End Class
