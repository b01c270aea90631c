' Looks up non-deleted pupil rows in the local SQLite database by one of four Guid columns and
' returns them as LKPupilModel items in a list reply. Each function takes the same path: check the
' target table with ValidateLocalTable, choose tblPupil or tblPupilMaster, add a parameterised
' where clause and a sort order to the LookupSQL text, then turn each row into a model through
' ReadLookup. Errors are returned inside the reply rather than thrown, so callers must check
' Success and ErrorContext before using ModelList.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class PupilProxy
    Inherits TortenixBaseProxy


#Region "Pupil Lookup Functions"

    ''' <summary>
    ''' Return all Pupil that match the Pupil based on Contact1ID Id
    ''' </summary>
    ''' <param name="Contact1ID"></param>
    ''' <returns></returns>
    Public Async Function PupilLookupByContact1IDAsync(Contact1ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKPupilModel))
        ' The reply is created first so that a failed table check can still hand back a populated
        ' reply object.
        Dim Result As New ServerModelListReplyContext(Of LKPupilModel)
        ' Validation runs before any SQL is built. If it fails, its ErrorContext is passed back as
        ' is and no query is run.
        Dim ValidateResult = ValidateLocalTable(UseMasterDatabase)

        If Not ValidateResult.Success Then
            'Reject
            Result.Success = False
            Result.ErrorContext = ValidateResult.ErrorContext
            Return Result
        End If

        Dim TableName As String = "tblPupil"
        ' With UseMasterDatabase True the name becomes tblPupilMaster, and every column reference
        ' below uses that prefix, e.g. the default sort becomes order by tblPupilMaster.PupilNo.
        If UseMasterDatabase Then TableName &= "Master"
        Dim SelectCommand As String = ""
        Dim OrderByClause As String = Me.GetLookupListSortOrder
        ' A sort order from GetLookupListSortOrder is used exactly as returned. Only an empty
        ' string falls back to ordering by PupilNo.
        If OrderByClause = "" Then
            OrderByClause = "order by " & TableName & ".PupilNo"
        End If

        ' LookupSQL gets the same flag so its select matches the chosen table. The text appended
        ' next starts with " where", so the LookupSQL text must be one a where clause can directly
        ' follow.
        SelectCommand = LookupSQL(UseMasterDatabase)

        ' Only rows with RecordDeleted=0 are returned, so soft-deleted pupils linked to the
        ' contact are left out.
        SelectCommand &= " where " & TableName & ".Contact1ID = @Contact1ID and " & TableName & ".RecordDeleted=0 " & OrderByClause
        Using cmd As New SqliteCommand(SelectCommand, LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                ' The Guid is bound in its ToString text form, lowercase and hyphenated, so a row
                ' matches only if its Contact1ID column holds that same text.
                cmd.Parameters.AddWithValue("@Contact1ID", Contact1ID.ToString())
                Using DataReader = Await cmd.ExecuteReaderAsync
                    While DataReader.Read
                        ' Each row becomes one LKPupilModel. A query that finds nothing leaves
                        ' ModelList empty and Success untouched.
                        Result.ModelList.Add(ReadLookup(DataReader))
                    End While
                End Using

            Catch ex As Exception
                ' Any rows added before the failure stay in ModelList, so callers should ignore
                ' the list when Success is False.
                Result.Success = False
                Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ' DocumentSQLiteCommand records the command text and parameters with the error.
                ' This happens inside the Using block, where cmd is still available.
                Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try
        End Using
        'If the code gets here then we Succeded
        Return Result
    End Function
    ''' <summary>
    ''' Return all Pupil that match the Pupil based on Contact2ID Id
    ''' </summary>
    ''' <param name="Contact2ID"></param>
    ''' <returns></returns>
    Public Async Function PupilLookupByContact2IDAsync(Contact2ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKPupilModel))
        ' This works the same way as the Contact1ID lookup, but filters on the Contact2ID column.
        Dim Result As New ServerModelListReplyContext(Of LKPupilModel)
        Dim ValidateResult = ValidateLocalTable(UseMasterDatabase)

        If Not ValidateResult.Success Then
            'Reject
            Result.Success = False
            Result.ErrorContext = ValidateResult.ErrorContext
            Return Result
        End If

        Dim TableName As String = "tblPupil"
        ' The Master suffix again switches both the queried table and every column prefix built
        ' from TableName.
        If UseMasterDatabase Then TableName &= "Master"
        Dim SelectCommand As String = ""
        Dim OrderByClause As String = Me.GetLookupListSortOrder
        If OrderByClause = "" Then
            OrderByClause = "order by " & TableName & ".PupilNo"
        End If

        SelectCommand = LookupSQL(UseMasterDatabase)

        ' The soft-delete filter and the sort order are the same as in the other lookups, so the
        ' results come back in the same order.
        SelectCommand &= " where " & TableName & ".Contact2ID = @Contact2ID and " & TableName & ".RecordDeleted=0 " & OrderByClause
        Using cmd As New SqliteCommand(SelectCommand, LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                ' Contact2ID is matched as text, as in the Contact1ID lookup.
                cmd.Parameters.AddWithValue("@Contact2ID", Contact2ID.ToString())
                Using DataReader = Await cmd.ExecuteReaderAsync
                    While DataReader.Read
                        Result.ModelList.Add(ReadLookup(DataReader))
                    End While
                End Using

            Catch ex As Exception
                Result.Success = False
                ' The error context records the current method, so logs can tell which of the four
                ' lookups failed.
                Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try
        End Using
        'If the code gets here then we Succeded
        Return Result
    End Function
    ''' <summary>
    ''' Return all Pupil that match the Pupil based on Disability4 Id
    ''' </summary>
    ''' <param name="Disability4"></param>
    ''' <returns></returns>
    Public Async Function PupilLookupByDisability4Async(Disability4 As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKPupilModel))
        ' This lookup filters on the Disability4 column, which holds a Guid value like the contact
        ' columns.
        Dim Result As New ServerModelListReplyContext(Of LKPupilModel)
        Dim ValidateResult = ValidateLocalTable(UseMasterDatabase)

        If Not ValidateResult.Success Then
            'Reject
            Result.Success = False
            Result.ErrorContext = ValidateResult.ErrorContext
            Return Result
        End If

        Dim TableName As String = "tblPupil"
        If UseMasterDatabase Then TableName &= "Master"
        Dim SelectCommand As String = ""
        Dim OrderByClause As String = Me.GetLookupListSortOrder
        If OrderByClause = "" Then
            OrderByClause = "order by " & TableName & ".PupilNo"
        End If

        SelectCommand = LookupSQL(UseMasterDatabase)

        ' The Disability4 value is compared through the @Disability4 parameter, so only the sort
        ' order text is placed directly into the SQL.
        SelectCommand &= " where " & TableName & ".Disability4 = @Disability4 and " & TableName & ".RecordDeleted=0 " & OrderByClause
        Using cmd As New SqliteCommand(SelectCommand, LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                cmd.Parameters.AddWithValue("@Disability4", Disability4.ToString())
                Using DataReader = Await cmd.ExecuteReaderAsync
                    While DataReader.Read
                        Result.ModelList.Add(ReadLookup(DataReader))
                    End While
                End Using

            Catch ex As Exception
                ' As in the other lookups, a failed read returns a reply with Success False
                ' instead of throwing.
                Result.Success = False
                Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try
        End Using
        'If the code gets here then we Succeded
        Return Result
    End Function
    ''' <summary>
    ''' Return all Pupil that match the Pupil based on Contact1RelationshipType Id
    ''' </summary>
    ''' <param name="Contact1RelationshipType"></param>
    ''' <returns></returns>
    Public Async Function PupilLookupByContact1RelationshipTypeAsync(Contact1RelationshipType As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKPupilModel))
        ' This lookup filters on the Contact1RelationshipType column.
        Dim Result As New ServerModelListReplyContext(Of LKPupilModel)
        Dim ValidateResult = ValidateLocalTable(UseMasterDatabase)

        If Not ValidateResult.Success Then
            'Reject
            Result.Success = False
            Result.ErrorContext = ValidateResult.ErrorContext
            Return Result
        End If

        Dim TableName As String = "tblPupil"
        If UseMasterDatabase Then TableName &= "Master"
        Dim SelectCommand As String = ""
        Dim OrderByClause As String = Me.GetLookupListSortOrder
        If OrderByClause = "" Then
            OrderByClause = "order by " & TableName & ".PupilNo"
        End If

        SelectCommand = LookupSQL(UseMasterDatabase)

        ' A pupil is included only if its Contact1RelationshipType column holds the given Guid
        ' text and the pupil is not soft-deleted.
        SelectCommand &= " where " & TableName & ".Contact1RelationshipType = @Contact1RelationshipType and " & TableName & ".RecordDeleted=0 " & OrderByClause
        Using cmd As New SqliteCommand(SelectCommand, LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                cmd.Parameters.AddWithValue("@Contact1RelationshipType", Contact1RelationshipType.ToString())
                Using DataReader = Await cmd.ExecuteReaderAsync
                    While DataReader.Read
                        Result.ModelList.Add(ReadLookup(DataReader))
                    End While
                End Using

            Catch ex As Exception
                ' Failure here follows the same rule: check Success, and treat any partial
                ' ModelList as unusable.
                Result.Success = False
                Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try
        End Using
        'If the code gets here then we Succeded
        Return Result
    End Function

#End Region
End Class
