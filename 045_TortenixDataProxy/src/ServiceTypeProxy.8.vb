Imports System.Data
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite

Partial Public Class ServiceTypeProxy
  Inherits TortenixBaseProxy

#Region "public methods"


#Region "Lookups"

  ''' <summary>
  ''' Returns non-deleted service types in the given category, sorted. A failure never throws from
  ''' the query itself; it comes back as Success = False with an ErrorContext.
  ''' </summary>
  Public Async Function ServiceTypeLookupByServiceTypeCategoryAsync(ServiceTypeCategory As System.Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKServiceTypeModel))

    Dim TheReplyContext As New ServerModelListReplyContext(Of LKServiceTypeModel)
    ' Validation runs before any SQL is built. On failure the reply carries the validation error
    ' and an empty ModelList.
    Dim ValidateResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If ValidateResult.Success = False Then
      TheReplyContext.Success = False
      TheReplyContext.ErrorContext = ValidateResult.ErrorContext

      Return TheReplyContext
    End If


    ' This name must match the table LookupSQL(UseMasterDatabase) reads from, since it qualifies
    ' RecordDeleted below. With the master flag it becomes tblServiceTypeMaster.
    Dim TableName As String = "tblServiceType"
    If UseMasterDatabase = True Then
      TableName = TableName & "Master"
    End If

    Dim SQL As String = ""
    ' An empty configured sort order falls back to sorting by description.
    Dim SortOrder As String = GetLookupListSortOrder()
    If SortOrder = "" Then
      SortOrder = "order by ServiceTypeDsc"
    End If

    SQL = LookupSQL(UseMasterDatabase)

    'region
    SQL = SQL & " where ServiceTypeCategory = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder

    ' String.Format runs outside the Try, so a brace in LookupSQL or SortOrder throws a
    ' FormatException to the caller instead of filling ErrorContext. The Guid is inserted in its
    ' default hyphenated text form inside quotes, so the column must hold that same text to match.
    Using cmd As New SqliteCommand(String.Format(SQL, ServiceTypeCategory),
                            LocalDatabase.LocalDatabaseConnection)
      Try
        cmd.CommandType = CommandType.Text
        ' The reader is disposed before the method returns, even when reading fails partway.
        Using reader As SqliteDataReader = Await cmd.ExecuteReaderAsync

          'NOTE: Have to do it this way since reader.read occurs asynchronously
          'which would create a race condition on the currently being accessed ErrorContext object
          While reader.Read

            TheReplyContext.ModelList.Add(ReadLookup(reader))

          End While

        End Using
      Catch ex As Exception
        TheReplyContext.Success = False
        ' cmd is still in scope here, so the exact SQL that failed is recorded with the error.
        ' Rows read before the failure stay in ModelList.
        TheReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
        'NOTE: there is no reader object at this point, so do not attempt to write its data to the error context object
        TheReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
      End Try
    End Using

    ' No matching rows gives an empty ModelList, not an error.
    Return TheReplyContext

  End Function

  ''' <summary>
  ''' Same steps as the category lookup, filtered on Department.
  ''' </summary>
  Public Async Function ServiceTypeLookupByDepartmentAsync(Department As System.Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKServiceTypeModel))

    Dim TheReplyContext As New ServerModelListReplyContext(Of LKServiceTypeModel)
    Dim ValidateResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If ValidateResult.Success = False Then
      TheReplyContext.Success = False
      TheReplyContext.ErrorContext = ValidateResult.ErrorContext

      Return TheReplyContext
    End If


    Dim TableName As String = "tblServiceType"
    If UseMasterDatabase = True Then
      TableName = TableName & "Master"
    End If

    Dim SQL As String = ""
    Dim SortOrder As String = GetLookupListSortOrder()
    If SortOrder = "" Then
      SortOrder = "order by ServiceTypeDsc"
    End If

    SQL = LookupSQL(UseMasterDatabase)

    'region
    SQL = SQL & " where Department = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder

    ' Same FormatException and Guid text rules as the category lookup.
    Using cmd As New SqliteCommand(String.Format(SQL, Department),
                            LocalDatabase.LocalDatabaseConnection)
      Try
        cmd.CommandType = CommandType.Text
        Using reader As SqliteDataReader = Await cmd.ExecuteReaderAsync

          'NOTE: Have to do it this way since reader.read occurs asynchronously
          'which would create a race condition on the currently being accessed ErrorContext object
          While reader.Read

            TheReplyContext.ModelList.Add(ReadLookup(reader))

          End While

        End Using
      Catch ex As Exception
        TheReplyContext.Success = False
        TheReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
        'NOTE: there is no reader object at this point, so do not attempt to write its data to the error context object
        TheReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
      End Try
    End Using

    Return TheReplyContext

  End Function

  ''' <summary>
  ''' Same steps as the category lookup, filtered on the application-success email template.
  ''' </summary>
  Public Async Function ServiceTypeLookupByEmailTemplateApplicationSuccessAsync(EmailTemplateApplicationSuccess As System.Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKServiceTypeModel))

    Dim TheReplyContext As New ServerModelListReplyContext(Of LKServiceTypeModel)
    Dim ValidateResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If ValidateResult.Success = False Then
      TheReplyContext.Success = False
      TheReplyContext.ErrorContext = ValidateResult.ErrorContext

      Return TheReplyContext
    End If


    Dim TableName As String = "tblServiceType"
    If UseMasterDatabase = True Then
      TableName = TableName & "Master"
    End If

    Dim SQL As String = ""
    Dim SortOrder As String = GetLookupListSortOrder()
    If SortOrder = "" Then
      SortOrder = "order by ServiceTypeDsc"
    End If

    SQL = LookupSQL(UseMasterDatabase)

    'region
    SQL = SQL & " where EmailTemplateApplicationSuccess = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder

    ' Same FormatException and Guid text rules as the category lookup.
    Using cmd As New SqliteCommand(String.Format(SQL, EmailTemplateApplicationSuccess),
                            LocalDatabase.LocalDatabaseConnection)
      Try
        cmd.CommandType = CommandType.Text
        Using reader As SqliteDataReader = Await cmd.ExecuteReaderAsync

          'NOTE: Have to do it this way since reader.read occurs asynchronously
          'which would create a race condition on the currently being accessed ErrorContext object
          While reader.Read

            TheReplyContext.ModelList.Add(ReadLookup(reader))

          End While

        End Using
      Catch ex As Exception
        TheReplyContext.Success = False
        TheReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
        'NOTE: there is no reader object at this point, so do not attempt to write its data to the error context object
        TheReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
      End Try
    End Using

    Return TheReplyContext

  End Function

  ''' <summary>
  ''' Same steps as the category lookup, filtered on the welcome-message email template.
  ''' </summary>
  Public Async Function ServiceTypeLookupByEmailTemplateWelcomeMessageAsync(EmailTemplateWelcomeMessage As System.Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKServiceTypeModel))

    Dim TheReplyContext As New ServerModelListReplyContext(Of LKServiceTypeModel)
    Dim ValidateResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If ValidateResult.Success = False Then
      TheReplyContext.Success = False
      TheReplyContext.ErrorContext = ValidateResult.ErrorContext

      Return TheReplyContext
    End If


    Dim TableName As String = "tblServiceType"
    If UseMasterDatabase = True Then
      TableName = TableName & "Master"
    End If

    Dim SQL As String = ""
    Dim SortOrder As String = GetLookupListSortOrder()
    If SortOrder = "" Then
      SortOrder = "order by ServiceTypeDsc"
    End If

    SQL = LookupSQL(UseMasterDatabase)

    'region
    SQL = SQL & " where EmailTemplateWelcomeMessage = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder

    ' Same FormatException and Guid text rules as the category lookup.
    Using cmd As New SqliteCommand(String.Format(SQL, EmailTemplateWelcomeMessage),
                            LocalDatabase.LocalDatabaseConnection)
      Try
        cmd.CommandType = CommandType.Text
        Using reader As SqliteDataReader = Await cmd.ExecuteReaderAsync

          'NOTE: Have to do it this way since reader.read occurs asynchronously
          'which would create a race condition on the currently being accessed ErrorContext object
          While reader.Read

            TheReplyContext.ModelList.Add(ReadLookup(reader))

          End While

        End Using
      Catch ex As Exception
        TheReplyContext.Success = False
        TheReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
        'NOTE: there is no reader object at this point, so do not attempt to write its data to the error context object
        TheReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
      End Try
    End Using

    Return TheReplyContext

  End Function


#End Region


#End Region

End Class
