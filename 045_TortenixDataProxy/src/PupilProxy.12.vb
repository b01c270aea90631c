' Looks up pupil records in the local SQLite database by one exact-match field: post code,
' Zendevio contact ID, town or email. Each matching row comes back as a lookup model inside a list
' reply. Every function follows the same path: it checks the target table with ValidateLocalTable,
' picks the pupil or master pupil table, and settles the sort order. It then appends a
' parameterised filter to the shared LookupSQL select and reads each row through ReadLookup.
' Soft-deleted rows are excluded by the RecordDeleted=0 test, and query exceptions are caught and
' returned as Success = False with an error context.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Models
Imports Tortenix.Core

Partial Public Class PupilProxy
  Inherits TortenixBaseProxy

#Region "Lookup functions"

  ''' <summary>
  ''' Returns the non-deleted pupils whose PostCode equals the argument, ordered by the configured
  ''' lookup sort order or else by PupilNo.
  ''' </summary>
  Public Async Function PupilLookupByPostCodeAsync(PostCode As String, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKPupilModel))
    Dim ReplyContext As New ServerModelListReplyContext(Of LKPupilModel)
    Dim tableReply As ServerObjectReplyContext(Of Boolean)
    Dim TableName As String
    Dim SortOrder As String
    Dim SQL As String
    ' The table check runs before any SQL is built. If it fails, its error context is passed
    ' straight back and ModelList stays empty.
    tableReply = ValidateLocalTable(UseMasterDatabase)
    If Not tableReply.Success Then
      ReplyContext.Success = False
      ReplyContext.ErrorContext = tableReply.ErrorContext
      Return ReplyContext
    End If
    TableName = "tblPupil"
    ' With UseMasterDatabase the name becomes tblPupilMaster. That same name qualifies
    ' RecordDeleted and the default sort, so both refer to the chosen table.
    If UseMasterDatabase Then TableName &= "Master"
    SQL = ""
    SortOrder = GetLookupListSortOrder()
    ' An empty configured order falls back to the pupil number, e.g. "order by tblPupil.PupilNo",
    ' so results still come in a fixed order.
    If SortOrder = "" Then
      'Standardise sort order if not provided
      SortOrder = "order by " & TableName & ".PupilNo"
    End If
    SQL = LookupSQL(UseMasterDatabase)
    ' The sort text is appended directly after the where clause, so a configured value has to be a
    ' complete order-by clause.
    SQL &= " where (PostCode = @PostCode) and " & TableName & ".RecordDeleted=0 " & SortOrder
    Using SqlComm As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
      Try
        SqlComm.CommandType = CommandType.Text
        ' A Nothing post code is bound as an empty string, so it matches rows holding '' and not
        ' rows where PostCode is NULL.
        SqlComm.Parameters.AddWithValue("@PostCode", If(PostCode, ""))
        Using PupilReader As SqliteDataReader = Await SqlComm.ExecuteReaderAsync()
          While PupilReader.Read
            ' Rows read before an exception stay in ModelList, so a failed reply can still carry
            ' part of the results.
            ReplyContext.ModelList.Add(ReadLookup(PupilReader))
          End While
        End Using
      Catch ex As Exception
        ReplyContext.Success = False
        ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
        ' The failing command is documented into AdditionalInformation so the exact query can be
        ' traced from the error context.
        ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqlComm)
      End Try
      ' Returning inside the Using disposes the command on both the success path and the
      ' caught-failure path.
      Return ReplyContext
    End Using
  End Function

  ''' <summary>
  ''' Same lookup as the post code search, keyed on the contact GUID instead of a string.
  ''' </summary>
  Public Async Function PupilLookupByZendevioContactIDAsync(ZendevioContactID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKPupilModel))
    Dim ReplyContext As New ServerModelListReplyContext(Of LKPupilModel)
    Dim tableReply As ServerObjectReplyContext(Of Boolean)
    Dim TableName As String
    Dim SortOrder As String
    Dim SQL As String
    tableReply = ValidateLocalTable(UseMasterDatabase)
    If Not tableReply.Success Then
      ReplyContext.Success = False
      ReplyContext.ErrorContext = tableReply.ErrorContext
      Return ReplyContext
    End If
    TableName = "tblPupil"
    If UseMasterDatabase Then TableName &= "Master"
    SQL = ""
    SortOrder = GetLookupListSortOrder()
    If SortOrder = "" Then
      'Standardise sort order if not provided
      SortOrder = "order by " & TableName & ".PupilNo"
    End If
    SQL = LookupSQL(UseMasterDatabase)
    SQL &= " where (ZendevioContactID = @ZendevioContactID) and " & TableName & ".RecordDeleted=0 " & SortOrder
    Using SqlComm As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
      Try
        SqlComm.CommandType = CommandType.Text
        ' The GUID is bound as the text from ToString, the lowercase hyphenated form, so stored
        ' IDs match only if kept in that same text form.
        SqlComm.Parameters.AddWithValue("@ZendevioContactID", ZendevioContactID.ToString())
        Using PupilReader As SqliteDataReader = Await SqlComm.ExecuteReaderAsync()
          While PupilReader.Read
            ReplyContext.ModelList.Add(ReadLookup(PupilReader))
          End While
        End Using
      Catch ex As Exception
        ReplyContext.Success = False
        ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
        ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqlComm)
      End Try
      Return ReplyContext
    End Using
  End Function

  ''' <summary>
  ''' Returns the non-deleted pupils whose Town equals the argument, using the same table check,
  ''' sort fallback and error handling as the other lookups.
  ''' </summary>
  Public Async Function PupilLookupByTownAsync(Town As String, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKPupilModel))
    Dim ReplyContext As New ServerModelListReplyContext(Of LKPupilModel)
    Dim tableReply As ServerObjectReplyContext(Of Boolean)
    Dim TableName As String
    Dim SortOrder As String
    Dim SQL As String
    tableReply = ValidateLocalTable(UseMasterDatabase)
    If Not tableReply.Success Then
      ReplyContext.Success = False
      ReplyContext.ErrorContext = tableReply.ErrorContext
      Return ReplyContext
    End If
    TableName = "tblPupil"
    If UseMasterDatabase Then TableName &= "Master"
    SQL = ""
    SortOrder = GetLookupListSortOrder()
    If SortOrder = "" Then
      'Standardise sort order if not provided
      SortOrder = "order by " & TableName & ".PupilNo"
    End If
    SQL = LookupSQL(UseMasterDatabase)
    SQL &= " where (Town = @Town) and " & TableName & ".RecordDeleted=0 " & SortOrder
    Using SqlComm As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
      Try
        SqlComm.CommandType = CommandType.Text
        ' Nothing becomes an empty string before binding, as in the post code and email lookups.
        SqlComm.Parameters.AddWithValue("@Town", If(Town, ""))
        Using PupilReader As SqliteDataReader = Await SqlComm.ExecuteReaderAsync()
          While PupilReader.Read
            ReplyContext.ModelList.Add(ReadLookup(PupilReader))
          End While
        End Using
      Catch ex As Exception
        ReplyContext.Success = False
        ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
        ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqlComm)
      End Try
      Return ReplyContext
    End Using
  End Function

  ''' <summary>
  ''' Returns the non-deleted pupils whose Email equals the argument, with the same table selection
  ''' and error reporting as the other lookups.
  ''' </summary>
  Public Async Function PupilLookupByEmailAsync(Email As String, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKPupilModel))
    Dim ReplyContext As New ServerModelListReplyContext(Of LKPupilModel)
    Dim tableReply As ServerObjectReplyContext(Of Boolean)
    Dim TableName As String
    Dim SortOrder As String
    Dim SQL As String
    tableReply = ValidateLocalTable(UseMasterDatabase)
    If Not tableReply.Success Then
      ReplyContext.Success = False
      ReplyContext.ErrorContext = tableReply.ErrorContext
      Return ReplyContext
    End If
    TableName = "tblPupil"
    If UseMasterDatabase Then TableName &= "Master"
    SQL = ""
    SortOrder = GetLookupListSortOrder()
    If SortOrder = "" Then
      'Standardise sort order if not provided
      SortOrder = "order by " & TableName & ".PupilNo"
    End If
    SQL = LookupSQL(UseMasterDatabase)
    ' The parameter keeps the email value out of the SQL text. Only the table name and sort order
    ' are concatenated into the statement.
    SQL &= " where (Email = @Email) and " & TableName & ".RecordDeleted=0 " & SortOrder
    Using SqlComm As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
      Try
        SqlComm.CommandType = CommandType.Text
        SqlComm.Parameters.AddWithValue("@Email", If(Email, ""))
        Using PupilReader As SqliteDataReader = Await SqlComm.ExecuteReaderAsync()
          While PupilReader.Read
            ' ReadLookup maps the current reader row to an LKPupilModel, so each row adds exactly
            ' one entry to the list.
            ReplyContext.ModelList.Add(ReadLookup(PupilReader))
          End While
        End Using
      Catch ex As Exception
        ReplyContext.Success = False
        ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
        ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqlComm)
      End Try
      Return ReplyContext
    End Using
  End Function

#End Region

End Class
