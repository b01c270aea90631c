' Each lookup returns the non-deleted applicant rows whose given Guid column matches the value
' supplied, read either from the local table or from its Master copy. Every method follows the
' same order. It validates the chosen table, builds the SQL from LookupSQL plus a where clause and
' sort, runs it on the shared LocalDatabaseConnection, and maps each row through ReadLookup.
' Failures come back inside the reply object rather than being thrown, so callers must check
' Success before using ModelList.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite

Partial Public Class TuitionApplicantProxy
    Inherits TortenixBaseProxy


    ''' <summary>
    ''' Returns all TuitionApplicant records with a PupilID matching the one supplied.
    ''' </summary>
    Public Async Function TuitionApplicantLookupByPupilIDAsync(PupilID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKTuitionApplicantModel))
        ' Every outcome of the method travels in this reply: matching rows go into its ModelList,
        ' and any failure is recorded in Success and ErrorContext.
        Dim ReturnValue As New ServerModelListReplyContext(Of LKTuitionApplicantModel)
        Dim ValidateResult = ValidateLocalTable(UseMasterDatabase)

        ' If the table check fails, no SQL is built or run, and the validation error is handed
        ' back unchanged.
        If Not ValidateResult.Success Then
            ReturnValue.Success = False
            ReturnValue.ErrorContext = ValidateResult.ErrorContext
            Return ReturnValue
        End If

        Dim TableName As String = "tblTuitionApplicant"
        ' For example, passing True targets tblTuitionApplicantMaster, and every column reference
        ' below is qualified with that name.
        If UseMasterDatabase Then TableName = TableName & "Master"
        Dim Sort As String = ""
        Dim SortOrder As String = GetLookupListSortOrder()

        ' An empty configured sort order falls back to ordering by PupilID, so the rows still come
        ' back in a defined order.
        If SortOrder = "" Then SortOrder = "order by " & TableName & ".PupilID"

        Sort = LookupSQL(UseMasterDatabase)

        ' The where clause is appended after the LookupSQL select text, and soft-deleted rows are
        ' excluded by RecordDeleted=0. With the default table this reads "where
        ' tblTuitionApplicant.PupilID = '{0}' and tblTuitionApplicant.RecordDeleted=0 order by
        ' tblTuitionApplicant.PupilID".
        Sort = Sort & " where " & TableName & ".PupilID = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder

        ' String.Format writes the Guid in its default hyphenated form, for example
        ' 3f2504e0-4f89-11d3-9a0c-0305e82c3301, inside the quotes. The Using block disposes only
        ' the command, not the shared connection.
        Using cmd As New SqliteCommand(String.Format(Sort, PupilID), LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text

                ' When no rows match, the loop never runs and the reply returns with an empty
                ' ModelList.
                Using Reader = Await cmd.ExecuteReaderAsync()
                    Do While Reader.Read
                        ReturnValue.ModelList.Add(TuitionApplicantProxy.ReadLookup(Reader))
                    Loop
                End Using

            Catch ex As Exception
                ReturnValue.Success = False
                ' The error context is labelled with the current method's signature, so logs show
                ' which lookup failed.
                ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                ' The command is documented after the failure, so the exact SQL that was run sits
                ' alongside the error.
                ReturnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try
        End Using

        ' Rows read before an exception stay in ModelList even when Success has been set to False.
        Return ReturnValue
    End Function


    ''' <summary>
    ''' Returns all TuitionApplicant records with a TeacherID matching the one supplied.
    ''' </summary>
    Public Async Function TuitionApplicantLookupByTeacherIDAsync(TeacherID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKTuitionApplicantModel))
        Dim ReturnValue As New ServerModelListReplyContext(Of LKTuitionApplicantModel)
        Dim ValidateResult = ValidateLocalTable(UseMasterDatabase)

        If Not ValidateResult.Success Then
            ReturnValue.Success = False
            ReturnValue.ErrorContext = ValidateResult.ErrorContext
            Return ReturnValue
        End If

        Dim TableName As String = "tblTuitionApplicant"
        If UseMasterDatabase Then TableName = TableName & "Master"
        Dim Sort As String = ""
        Dim SortOrder As String = GetLookupListSortOrder()

        ' The default sort is still PupilID, even though this lookup filters on TeacherID.
        If SortOrder = "" Then SortOrder = "order by " & TableName & ".PupilID"

        Sort = LookupSQL(UseMasterDatabase)

        ' Only the filter column differs from the PupilID lookup. The validation, table choice,
        ' sort fallback and error handling are the same.
        Sort = Sort & " where " & TableName & ".TeacherID = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder

        Using cmd As New SqliteCommand(String.Format(Sort, TeacherID), LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text

                ' Each row is mapped by the shared static ReadLookup, so every lookup in this
                ' class returns the same model shape.
                Using Reader = Await cmd.ExecuteReaderAsync()
                    Do While Reader.Read
                        ReturnValue.ModelList.Add(TuitionApplicantProxy.ReadLookup(Reader))
                    Loop
                End Using

            Catch ex As Exception
                ReturnValue.Success = False
                ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                ReturnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try
        End Using

        Return ReturnValue
    End Function


    ''' <summary>
    ''' Returns all TuitionApplicant records with a Booker matching the one supplied.
    ''' </summary>
    Public Async Function TuitionApplicantLookupByBookerAsync(Booker As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKTuitionApplicantModel))
        Dim ReturnValue As New ServerModelListReplyContext(Of LKTuitionApplicantModel)
        Dim ValidateResult = ValidateLocalTable(UseMasterDatabase)

        If Not ValidateResult.Success Then
            ReturnValue.Success = False
            ReturnValue.ErrorContext = ValidateResult.ErrorContext
            Return ReturnValue
        End If

        Dim TableName As String = "tblTuitionApplicant"
        If UseMasterDatabase Then TableName = TableName & "Master"
        Dim Sort As String = ""
        Dim SortOrder As String = GetLookupListSortOrder()

        ' As with the other lookups, the fallback orders the Booker matches by PupilID.
        If SortOrder = "" Then SortOrder = "order by " & TableName & ".PupilID"

        Sort = LookupSQL(UseMasterDatabase)

        ' Here Booker is compared to a Guid, so rows are matched on that column's stored Guid
        ' text.
        Sort = Sort & " where " & TableName & ".Booker = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder

        Using cmd As New SqliteCommand(String.Format(Sort, Booker), LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text

                Using Reader = Await cmd.ExecuteReaderAsync()
                    Do While Reader.Read
                        ReturnValue.ModelList.Add(TuitionApplicantProxy.ReadLookup(Reader))
                    Loop
                End Using

            Catch ex As Exception
                ReturnValue.Success = False
                ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                ' The SQL with the formatted Booker Guid is attached, letting a failed lookup be
                ' reproduced.
                ReturnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try
        End Using

        Return ReturnValue
    End Function


    ''' <summary>
    ''' Returns all TuitionApplicant records with a InterestSource matching the one supplied.
    ''' </summary>
    Public Async Function TuitionApplicantLookupByInterestSourceAsync(InterestSource As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKTuitionApplicantModel))
        Dim ReturnValue As New ServerModelListReplyContext(Of LKTuitionApplicantModel)
        Dim ValidateResult = ValidateLocalTable(UseMasterDatabase)

        If Not ValidateResult.Success Then
            ReturnValue.Success = False
            ReturnValue.ErrorContext = ValidateResult.ErrorContext
            Return ReturnValue
        End If

        Dim TableName As String = "tblTuitionApplicant"
        If UseMasterDatabase Then TableName = TableName & "Master"
        Dim Sort As String = ""
        Dim SortOrder As String = GetLookupListSortOrder()

        ' With no configured order, the InterestSource matches are sorted by PupilID.
        If SortOrder = "" Then SortOrder = "order by " & TableName & ".PupilID"

        Sort = LookupSQL(UseMasterDatabase)

        ' The InterestSource value is compared as quoted Guid text, the same way as the other
        ' three filters.
        Sort = Sort & " where " & TableName & ".InterestSource = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder

        Using cmd As New SqliteCommand(String.Format(Sort, InterestSource), LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text

                Using Reader = Await cmd.ExecuteReaderAsync()
                    Do While Reader.Read
                        ReturnValue.ModelList.Add(TuitionApplicantProxy.ReadLookup(Reader))
                    Loop
                End Using

            Catch ex As Exception
                ' A failed query sets Success to False but still returns the reply object, so the
                ' caller never receives an exception from here.
                ReturnValue.Success = False
                ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                ReturnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try
        End Using

        ' The caller gets either the matched rows or the recorded error in the same reply type as
        ' the other three lookups.
        Return ReturnValue
    End Function

End Class
