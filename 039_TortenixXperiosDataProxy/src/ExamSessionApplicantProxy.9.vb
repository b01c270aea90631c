Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ExamSessionApplicantProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Retrieves remission linked Exam Session Applicants from the database asynchronously.
    ''' This method builds a filter on the given unique identifier and passes it to the applicant lookup.
    ''' If successful, the Exam Session Applicants are returned, otherwise, an error response is provided.
    ''' </summary>
    ''' <returns>A task that returns a ServerLKModelListReplyContext containing the list of Exam Session Applicants, or an error context if the retrieval fails.</returns>
    Public Async Function ExamSessionApplicantLookupByRemissionAsync(Remission As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamSessionApplicantModel))

        ' Select table name
        Dim Database = If(UseMasterDatabase, "tblExamSessionApplicantMaster", "tblExamSessionApplicant")

        ' Return prepared query
        Return Await ExamSessionApplicantLookupAsync($"{Database}.Remission = '{Remission}'")

    End Function

    ''' <summary>
    ''' Retrieves subject linked Exam Session Applicants from the database asynchronously.
    ''' This method builds a filter on the given unique identifier and passes it to the applicant lookup.
    ''' If successful, the Exam Session Applicants are returned, otherwise, an error response is provided.
    ''' </summary>
    ''' <returns>A task that returns a ServerLKModelListReplyContext containing the list of Exam Session Applicants, or an error context if the retrieval fails.</returns>
    Public Async Function ExamSessionApplicantLookupBySubjectAsync(Subject As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamSessionApplicantModel))

        ' Select table name
        Dim Database = If(UseMasterDatabase, "tblExamSessionApplicantMaster", "tblExamSessionApplicant")

        ' Return prepared query
        Return Await ExamSessionApplicantLookupAsync($"{Database}.Subject = '{Subject}'")

    End Function

    ''' <summary>
    ''' Retrieves subsidy linked Exam Session Applicants from the database asynchronously.
    ''' This method builds a filter on the given unique identifier and passes it to the applicant lookup.
    ''' If successful, the Exam Session Applicants are returned, otherwise, an error response is provided.
    ''' </summary>
    ''' <returns>A task that returns a ServerLKModelListReplyContext containing the list of Exam Session Applicants, or an error context if the retrieval fails.</returns>
    Public Async Function ExamSessionApplicantLookupBySubsidyAsync(Subsidy As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamSessionApplicantModel))

        ' Select table name
        Dim Database = If(UseMasterDatabase, "tblExamSessionApplicantMaster", "tblExamSessionApplicant")

        ' Return prepared query
        Return Await ExamSessionApplicantLookupAsync($"{Database}.Subsidy = '{Subsidy}'")

    End Function

    ''' <summary>
    ''' Retrieves VAT code linked Exam Session Applicants from the database asynchronously.
    ''' This method builds a filter on the given unique identifier and passes it to the applicant lookup.
    ''' If successful, the Exam Session Applicants are returned, otherwise, an error response is provided.
    ''' </summary>
    ''' <returns>A task that returns a ServerLKModelListReplyContext containing the list of Exam Session Applicants, or an error context if the retrieval fails.</returns>
    Public Async Function ExamSessionApplicantLookupByVATCodeAsync(VATCode As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamSessionApplicantModel))

        ' Select table name
        Dim Database = If(UseMasterDatabase, "tblExamSessionApplicantMaster", "tblExamSessionApplicant")

        ' Return prepared query
        Return Await ExamSessionApplicantLookupAsync($"{Database}.VATCode = '{VATCode}'")

    End Function

    ''' <summary>
    ''' Retrieves invoice transaction linked Exam Session Applicants of an Exam Session from the database asynchronously.
    ''' This method builds a filter on the given unique identifiers and passes it to the applicant lookup.
    ''' If successful, the Exam Session Applicants are returned, otherwise, an error response is provided.
    ''' </summary>
    ''' <returns>A task that returns a ServerLKModelListReplyContext containing the list of Exam Session Applicants, or an error context if the retrieval fails.</returns>
    Public Async Function ExamSessionApplicantLookupByInvoiceTransIDExamSessionAsync(InvoiceTransID As Guid, ExamSession As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamSessionApplicantModel))

        ' Select table name
        Dim Database = If(UseMasterDatabase, "tblExamSessionApplicantMaster", "tblExamSessionApplicant")

        ' Return prepared query
        Return Await ExamSessionApplicantLookupAsync($"{Database}.InvoiceTransID = '{InvoiceTransID}' And {Database}.ExamSession = '{ExamSession}'")

    End Function

#Region " Services "

    ''' <summary>
    ''' Counts applicants whose Status is 'R', which marks a withdrawal request. Unlike the lookups
    ''' above, this always reads tblExamSessionApplicant and ignores UseMasterDatabase, so master
    ''' rows are never counted. Count(*) returns a single row even when nothing matches, so an empty
    ''' table yields 0 rather than a null result. SQLite returns the count as a 64-bit integer; CInt
    ''' narrows it, and a count above Integer.MaxValue would throw inside the Try and come back as
    ''' an error reply. Every failure is reported through the reply object, and nothing is thrown to
    ''' the caller.
    ''' </summary>
    Public Async Function SelectWithdrawalRequestsCountAsync() As Task(Of ServerObjectReplyContext(Of Integer))
        ' Prepare return object
        Dim reply As New ServerObjectReplyContext(Of Integer)

        ' Dim Command String
        Dim CommandString = "" +
            "Select" +
            "	Count(*) " +
            "	from tblExamSessionApplicant " +
            "	where Status = 'R' "

        ' Use safe database connection
        Using conn =
            New DatabaseConnection

            ' Dim command
            Using sqlcmd =
                New Microsoft.Data.Sqlite.SqliteCommand(CommandString, conn.Connection)

                ' Try command
                Try

                    ' Set type
                    sqlcmd.CommandType = CommandType.Text

                    ' Execute Query and return reply object
                    Dim result = Await sqlcmd.ExecuteScalarAsync()

                    ' Set reply object
                    reply.ReplyObject = CInt(result)

                    ' Return reply object
                    Return reply

                Catch ex As Exception

                    ' Set Success State
                    reply.Success = False

                    ' Set Error Context
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString)
                    ' This must follow the GetErrorContext call, because it writes into the error
                    ' context that call has just assigned. The catch sits inside the Using block
                    ' for sqlcmd, so the command object is still in scope here and can be passed
                    ' along with the error.
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmd)

                    ' Return error reply object
                    Return reply

                End Try
            End Using
        End Using
    End Function

#End Region

End Class
