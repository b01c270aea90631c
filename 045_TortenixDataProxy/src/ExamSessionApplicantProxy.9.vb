' Finds the ExamSessionApplicant records in the local SQLite database whose value in one GUID
' column equals a given key, and returns them as lookup models; there is one method per column
' (LeaveReason, VATCode, Bursary1, Bursary2). Each method first checks the local table through
' ValidateLocalTable. It then picks the plain or "Master" table from the same UseMasterDatabase
' flag it passes to LookupSQL, appends a parameterised filter and sort clause to that base query,
' and maps every row with ReadLookup. Errors are not thrown to the caller: a failed validation or
' any exception while running the query comes back in the reply as Success = False with an
' ErrorContext.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite

Partial Public Class ExamSessionApplicantProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Looks up by LeaveReason; the other three methods differ only in the column and parameter
    ''' name, so the steps traced here apply to each of them.
    ''' </summary>
    Public Async Function ExamSessionApplicantLookupByLeaveReasonAsync(ByVal LeaveReason As System.Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKExamSessionApplicantModel))
        Dim ReplyContext As New ServerModelListReplyContext(Of LKExamSessionApplicantModel)
        ' The table is validated before any SQL is built; on failure the method returns at once
        ' with an empty ModelList and the validator's error.
        Dim ValidateID As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateID.Success Then
            ' ValidateID.Success is False on this path, so copying it marks the reply as failed.
            ReplyContext.Success = ValidateID.Success
            ReplyContext.ErrorContext = ValidateID.ErrorContext
            Return ReplyContext
        End If
        Dim TableName As String = "tblExamSessionApplicant"
        ' With UseMasterDatabase = True the name becomes "tblExamSessionApplicantMaster", and both
        ' the filter and the default sort below are qualified with that name.
        If UseMasterDatabase = True Then TableName = String.Concat(TableName, "Master")

        Dim sql As String = ""

        Dim SortOrder As String = Me.GetLookupListSortOrder()
        ' An empty configured sort order falls back to ordering by the ExamSession column, for
        ' example "order by tblExamSessionApplicant.ExamSession".
        If SortOrder = "" Then
            SortOrder = String.Concat("order by ", TableName, ".ExamSession")
        End If

        sql = Me.LookupSQL(UseMasterDatabase)
        ' The filter is appended directly after the base lookup query. For the plain table this
        ' gives "... where tblExamSessionApplicant.LeaveReason = @LeaveReason and
        ' tblExamSessionApplicant.RecordDeleted=0 order by tblExamSessionApplicant.ExamSession";
        ' the RecordDeleted=0 condition leaves out soft-deleted rows.
        sql &= String.Concat(" where ", TableName, ".LeaveReason = @LeaveReason and ", TableName, ".RecordDeleted=0 ", SortOrder)

        Using SelectByIDCommand As SqliteCommand = New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
            ' The GUID is bound as text from Guid.ToString(), which is the 36-character lowercase
            ' hyphenated form, so a stored value matches only if it was written in that same form.
            SelectByIDCommand.Parameters.AddWithValue("@LeaveReason", LeaveReason.ToString())
            Try
                SelectByIDCommand.CommandType = CommandType.Text
                ' Execution is awaited, but each Read call in the loop below runs synchronously.
                Dim TheDataReader As SqliteDataReader = Await SelectByIDCommand.ExecuteReaderAsync
                Using TheDataReader
                    Do While TheDataReader.Read
                        ' Rows are added in the query's sort order, one model for each row.
                        ReplyContext.ModelList.Add(ReadLookup(TheDataReader))
                    Loop
                End Using
            Catch Ex As System.Exception
                ReplyContext.Success = False
                ReplyContext.ErrorContext = DataProxy.ProxyHelper.GetErrorContext(Ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                ' The text and parameters of the failing command are attached to help diagnose the
                ' error.
                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SelectByIDCommand)
                ' ModelList is not cleared here, so a failure partway through reading still
                ' returns the rows already read, alongside Success = False.
                Return ReplyContext
            End Try
        End Using

        ' This path adds rows but never sets Success itself; a key with no matching rows yields an
        ' empty list.
        Return ReplyContext
    End Function

    Public Async Function ExamSessionApplicantLookupByVATCodeAsync(ByVal VATCode As System.Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKExamSessionApplicantModel))
        Dim ReplyContext As New ServerModelListReplyContext(Of LKExamSessionApplicantModel)
        ' This is the same validation gate as in the LeaveReason lookup, returning an empty list
        ' on failure.
        Dim ValidateID As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateID.Success Then
            ReplyContext.Success = ValidateID.Success
            ReplyContext.ErrorContext = ValidateID.ErrorContext
            Return ReplyContext
        End If
        Dim TableName As String = "tblExamSessionApplicant"
        If UseMasterDatabase = True Then TableName = String.Concat(TableName, "Master")

        Dim sql As String = ""

        Dim SortOrder As String = Me.GetLookupListSortOrder()
        If SortOrder = "" Then
            SortOrder = String.Concat("order by ", TableName, ".ExamSession")
        End If

        sql = Me.LookupSQL(UseMasterDatabase)
        ' This filters on VATCode instead of LeaveReason; the rest of the query text is built
        ' exactly as in the first method.
        sql &= String.Concat(" where ", TableName, ".VATCode = @VATCode and ", TableName, ".RecordDeleted=0 ", SortOrder)

        Using SelectByIDCommand As SqliteCommand = New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
            ' VATCode is bound in its Guid.ToString() text form, so it matches only values stored
            ' in that form.
            SelectByIDCommand.Parameters.AddWithValue("@VATCode", VATCode.ToString())
            Try
                SelectByIDCommand.CommandType = CommandType.Text
                Dim TheDataReader As SqliteDataReader = Await SelectByIDCommand.ExecuteReaderAsync
                Using TheDataReader
                    Do While TheDataReader.Read
                        ReplyContext.ModelList.Add(ReadLookup(TheDataReader))
                    Loop
                End Using
            Catch Ex As System.Exception
                ReplyContext.Success = False
                ReplyContext.ErrorContext = DataProxy.ProxyHelper.GetErrorContext(Ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SelectByIDCommand)
                ' Rows read before an exception stay in ModelList and are returned with the error.
                Return ReplyContext
            End Try
        End Using

        Return ReplyContext
    End Function

    Public Async Function ExamSessionApplicantLookupByBursary1Async(ByVal Bursary1 As System.Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKExamSessionApplicantModel))
        Dim ReplyContext As New ServerModelListReplyContext(Of LKExamSessionApplicantModel)
        Dim ValidateID As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateID.Success Then
            ReplyContext.Success = ValidateID.Success
            ReplyContext.ErrorContext = ValidateID.ErrorContext
            Return ReplyContext
        End If
        Dim TableName As String = "tblExamSessionApplicant"
        ' The Master suffix here must agree with the flag passed to LookupSQL below, since both
        ' come from UseMasterDatabase.
        If UseMasterDatabase = True Then TableName = String.Concat(TableName, "Master")

        Dim sql As String = ""

        Dim SortOrder As String = Me.GetLookupListSortOrder()
        If SortOrder = "" Then
            SortOrder = String.Concat("order by ", TableName, ".ExamSession")
        End If

        sql = Me.LookupSQL(UseMasterDatabase)
        ' This filters on Bursary1, with the same soft-delete condition and the same sort
        ' fallback.
        sql &= String.Concat(" where ", TableName, ".Bursary1 = @Bursary1 and ", TableName, ".RecordDeleted=0 ", SortOrder)

        Using SelectByIDCommand As SqliteCommand = New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
            SelectByIDCommand.Parameters.AddWithValue("@Bursary1", Bursary1.ToString())
            Try
                SelectByIDCommand.CommandType = CommandType.Text
                Dim TheDataReader As SqliteDataReader = Await SelectByIDCommand.ExecuteReaderAsync
                Using TheDataReader
                    Do While TheDataReader.Read
                        ReplyContext.ModelList.Add(ReadLookup(TheDataReader))
                    Loop
                End Using
            Catch Ex As System.Exception
                ReplyContext.Success = False
                ReplyContext.ErrorContext = DataProxy.ProxyHelper.GetErrorContext(Ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SelectByIDCommand)
                ' As in the other lookups, any rows already read before the exception remain in
                ' the failed reply.
                Return ReplyContext
            End Try
        End Using

        Return ReplyContext
    End Function

    Public Async Function ExamSessionApplicantLookupByBursary2Async(ByVal Bursary2 As System.Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKExamSessionApplicantModel))
        Dim ReplyContext As New ServerModelListReplyContext(Of LKExamSessionApplicantModel)
        Dim ValidateID As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateID.Success Then
            ReplyContext.Success = ValidateID.Success
            ReplyContext.ErrorContext = ValidateID.ErrorContext
            Return ReplyContext
        End If
        Dim TableName As String = "tblExamSessionApplicant"
        If UseMasterDatabase = True Then TableName = String.Concat(TableName, "Master")

        Dim sql As String = ""

        Dim SortOrder As String = Me.GetLookupListSortOrder()
        If SortOrder = "" Then
            SortOrder = String.Concat("order by ", TableName, ".ExamSession")
        End If

        sql = Me.LookupSQL(UseMasterDatabase)
        ' This filters on Bursary2; the rest is the same query construction as the three methods
        ' above.
        sql &= String.Concat(" where ", TableName, ".Bursary2 = @Bursary2 and ", TableName, ".RecordDeleted=0 ", SortOrder)

        Using SelectByIDCommand As SqliteCommand = New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
            ' Bursary2 is bound as Guid.ToString() text, so stored values must be in that form to
            ' match.
            SelectByIDCommand.Parameters.AddWithValue("@Bursary2", Bursary2.ToString())
            Try
                SelectByIDCommand.CommandType = CommandType.Text
                Dim TheDataReader As SqliteDataReader = Await SelectByIDCommand.ExecuteReaderAsync
                Using TheDataReader
                    Do While TheDataReader.Read
                        ReplyContext.ModelList.Add(ReadLookup(TheDataReader))
                    Loop
                End Using
            Catch Ex As System.Exception
                ReplyContext.Success = False
                ReplyContext.ErrorContext = DataProxy.ProxyHelper.GetErrorContext(Ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SelectByIDCommand)
                ' Rows read before an exception are kept in ModelList alongside the error.
                Return ReplyContext
            End Try
        End Using

        ' The reply carries every matching non-deleted row, or an empty list if none matched.
        Return ReplyContext
    End Function

End Class
