Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class SchoolProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Returns the non-deleted schools in one area, read from the master copy when
    ''' UseMasterDatabase is set. When nothing matches, the list is empty and the reply is not
    ''' marked as failed.
    ''' </summary>
    Public Async Function SchoolLookupByAreaAsync(ByVal Area As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKSchoolModel))

        ' Success is only ever set to False in this method. A successful reply keeps the value
        ' the reply context starts with.
        SchoolLookupByAreaAsync = New ServerModelListReplyContext(Of LKSchoolModel)
        Dim OperationResponse = ValidateLocalTable(UseMasterDatabase)

        If Not OperationResponse.Success Then
            SchoolLookupByAreaAsync.Success = False
            SchoolLookupByAreaAsync.ErrorContext = OperationResponse.ErrorContext
            ' Exit Function returns the reply as built so far. It is marked failed, has an
            ' empty list, and no query is run.
            Exit Function
        End If

        Dim SchoolTable As String = "tblSchool"
        ' This name must match the table that LookupSQL(UseMasterDatabase) reads, because the
        ' deleted-record filter below names it. For example, True gives
        ' tblSchoolMaster.RecordDeleted.
        If UseMasterDatabase Then SchoolTable &= "Master"

        Dim SQLCommandString As String = ""
        Dim OrderByString As String = GetLookupListSortOrder()
        ' The configured sort order is appended as raw SQL, so it must carry its own "order
        ' by". An empty setting falls back to DFENumber.
        If OrderByString = "" Then OrderByString = "order by DFENumber"

        SQLCommandString = LookupSQL(UseMasterDatabase)
        ' The filter and sort are appended to whatever LookupSQL returns, so that SQL must end
        ' where a where clause can follow. RecordDeleted is qualified with the table name so
        ' that it refers to the school table's column.
        SQLCommandString &= " where Area = @Area and " & SchoolTable & ".RecordDeleted=0 " & OrderByString

        Using SQLCommand = New SqliteCommand(SQLCommandString, LocalDatabase.LocalDatabaseConnection)
            Try
                SQLCommand.CommandType = CommandType.Text
                ' The Guid is bound as text, and SQLite compares text case-sensitively by
                ' default, so the stored Area values must use the lowercase hyphenated form
                ' that ToString produces.
                SQLCommand.Parameters.AddWithValue("@Area", Area.ToString)
                Using DBReader As SqliteDataReader = Await SQLCommand.ExecuteReaderAsync()
                    While DBReader.Read()
                        SchoolLookupByAreaAsync.ModelList.Add(ReadLookup(DBReader))
                    End While
                End Using
            Catch ex As Exception
                SchoolLookupByAreaAsync.Success = False
                SchoolLookupByAreaAsync.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ' This is still inside the Using block, so the command text and parameters can
                ' be recorded with the error.
                SchoolLookupByAreaAsync.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLCommand)
            End Try
        End Using

        Return SchoolLookupByAreaAsync
    End Function

    ''' <summary>
    ''' Follows the same steps as SchoolLookupByAreaAsync, but filters on SchoolCategory.
    ''' </summary>
    Public Async Function SchoolLookupBySchoolCategoryAsync(ByVal SchoolCategory As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKSchoolModel))

        SchoolLookupBySchoolCategoryAsync = New ServerModelListReplyContext(Of LKSchoolModel)
        Dim OperationResponse = ValidateLocalTable(UseMasterDatabase)

        If Not OperationResponse.Success Then
            SchoolLookupBySchoolCategoryAsync.Success = False
            SchoolLookupBySchoolCategoryAsync.ErrorContext = OperationResponse.ErrorContext
            Exit Function
        End If

        Dim SchoolTable As String = "tblSchool"
        If UseMasterDatabase Then SchoolTable &= "Master"

        Dim SQLCommandString As String = ""
        Dim OrderByString As String = GetLookupListSortOrder()
        If OrderByString = "" Then OrderByString = "order by DFENumber"

        SQLCommandString = LookupSQL(UseMasterDatabase)
        SQLCommandString &= " where SchoolCategory = @SchoolCategory and " & SchoolTable & ".RecordDeleted=0 " & OrderByString

        Using SQLCommand = New SqliteCommand(SQLCommandString, LocalDatabase.LocalDatabaseConnection)
            Try
                SQLCommand.CommandType = CommandType.Text
                ' Uses the same text-form Guid match as the area lookup, so stored
                ' SchoolCategory values must be in the same format.
                SQLCommand.Parameters.AddWithValue("@SchoolCategory", SchoolCategory.ToString)
                Using DBReader As SqliteDataReader = Await SQLCommand.ExecuteReaderAsync()
                    While DBReader.Read()
                        SchoolLookupBySchoolCategoryAsync.ModelList.Add(ReadLookup(DBReader))
                    End While
                End Using
            Catch ex As Exception
                SchoolLookupBySchoolCategoryAsync.Success = False
                SchoolLookupBySchoolCategoryAsync.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                SchoolLookupBySchoolCategoryAsync.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLCommand)
            End Try
        End Using

        Return SchoolLookupBySchoolCategoryAsync
    End Function

    ''' <summary>
    ''' Follows the same steps as SchoolLookupByAreaAsync, but filters on SchoolType.
    ''' </summary>
    Public Async Function SchoolLookupBySchoolTypeAsync(ByVal SchoolType As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKSchoolModel))

        SchoolLookupBySchoolTypeAsync = New ServerModelListReplyContext(Of LKSchoolModel)
        Dim OperationResponse = ValidateLocalTable(UseMasterDatabase)

        If Not OperationResponse.Success Then
            SchoolLookupBySchoolTypeAsync.Success = False
            SchoolLookupBySchoolTypeAsync.ErrorContext = OperationResponse.ErrorContext
            Exit Function
        End If

        Dim SchoolTable As String = "tblSchool"
        If UseMasterDatabase Then SchoolTable &= "Master"

        Dim SQLCommandString As String = ""
        Dim OrderByString As String = GetLookupListSortOrder()
        If OrderByString = "" Then OrderByString = "order by DFENumber"

        SQLCommandString = LookupSQL(UseMasterDatabase)
        SQLCommandString &= " where SchoolType = @SchoolType and " & SchoolTable & ".RecordDeleted=0 " & OrderByString

        Using SQLCommand = New SqliteCommand(SQLCommandString, LocalDatabase.LocalDatabaseConnection)
            Try
                SQLCommand.CommandType = CommandType.Text
                ' Uses the same text-form Guid match as the area lookup.
                SQLCommand.Parameters.AddWithValue("@SchoolType", SchoolType.ToString)
                Using DBReader As SqliteDataReader = Await SQLCommand.ExecuteReaderAsync()
                    While DBReader.Read()
                        SchoolLookupBySchoolTypeAsync.ModelList.Add(ReadLookup(DBReader))
                    End While
                End Using
            Catch ex As Exception
                SchoolLookupBySchoolTypeAsync.Success = False
                SchoolLookupBySchoolTypeAsync.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                SchoolLookupBySchoolTypeAsync.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLCommand)
            End Try
        End Using

        Return SchoolLookupBySchoolTypeAsync
    End Function

    ''' <summary>
    ''' Follows the same steps as SchoolLookupByAreaAsync, but filters on LocalAuthority.
    ''' </summary>
    Public Async Function SchoolLookupByLocalAuthorityAsync(ByVal LocalAuthority As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKSchoolModel))

        SchoolLookupByLocalAuthorityAsync = New ServerModelListReplyContext(Of LKSchoolModel)
        Dim OperationResponse = ValidateLocalTable(UseMasterDatabase)

        If Not OperationResponse.Success Then
            SchoolLookupByLocalAuthorityAsync.Success = False
            SchoolLookupByLocalAuthorityAsync.ErrorContext = OperationResponse.ErrorContext
            Exit Function
        End If

        Dim SchoolTable As String = "tblSchool"
        If UseMasterDatabase Then SchoolTable &= "Master"

        Dim SQLCommandString As String = ""
        Dim OrderByString As String = GetLookupListSortOrder()
        If OrderByString = "" Then OrderByString = "order by DFENumber"

        SQLCommandString = LookupSQL(UseMasterDatabase)
        SQLCommandString &= " where LocalAuthority = @LocalAuthority and " & SchoolTable & ".RecordDeleted=0 " & OrderByString

        Using SQLCommand = New SqliteCommand(SQLCommandString, LocalDatabase.LocalDatabaseConnection)
            Try
                SQLCommand.CommandType = CommandType.Text
                ' Uses the same text-form Guid match as the area lookup.
                SQLCommand.Parameters.AddWithValue("@LocalAuthority", LocalAuthority.ToString)
                Using DBReader As SqliteDataReader = Await SQLCommand.ExecuteReaderAsync()
                    While DBReader.Read()
                        SchoolLookupByLocalAuthorityAsync.ModelList.Add(ReadLookup(DBReader))
                    End While
                End Using
            Catch ex As Exception
                SchoolLookupByLocalAuthorityAsync.Success = False
                SchoolLookupByLocalAuthorityAsync.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                SchoolLookupByLocalAuthorityAsync.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLCommand)
            End Try
        End Using

        Return SchoolLookupByLocalAuthorityAsync
    End Function

End Class
