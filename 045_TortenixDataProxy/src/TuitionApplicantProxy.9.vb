Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite

Partial Public Class TuitionApplicantProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Returns all TuitionApplicant records with a Debtor matching the one supplied (the debtor
    ''' card's tuition list); the key is passed as a parameter.
    ''' </summary>
    Public Async Function TuitionApplicantLookupByDebtorAsync(Debtor As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKTuitionApplicantModel))
        Dim ReturnValue As New ServerModelListReplyContext(Of LKTuitionApplicantModel)
        Dim ValidateResult = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateResult.Success Then
            ReturnValue.Success = False
            ReturnValue.ErrorContext = ValidateResult.ErrorContext
            Return ReturnValue
        End If

        Dim TableName As String = "tblTuitionApplicant"
        If UseMasterDatabase Then TableName = TableName & "Master"
        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then SortOrder = "order by " & TableName & ".PupilID"

        Dim SQL As String = LookupSQL(UseMasterDatabase) & " where " & TableName & ".Debtor = @Debtor and " & TableName & ".RecordDeleted=0 " & SortOrder

        Using cmd As New SqliteCommand(SQL, LocalDatabaseConnection)
            Try
                cmd.Parameters.AddWithValue("@Debtor", Debtor.ToString)
                cmd.CommandType = CommandType.Text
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

End Class
