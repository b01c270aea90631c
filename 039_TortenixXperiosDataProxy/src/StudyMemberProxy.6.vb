' Serves study-member data, mostly by running SQL against SQLite and shaping the rows into reply
' contexts. Each database method opens its own connection, runs one text command and returns its
' reply context. On any exception it returns that context with Success set to False, error
' details, and a description of the failing command, instead of throwing. The invoice lookup only
' builds a filter and hands it to the shared lookup routine. The last method runs no SQL and
' forwards paging options to GetModelListAsync as a query string.
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class StudyMemberProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Builds a filter on both IDs and leaves the query to StudyMemberLookupAsync. The table prefix
    ''' follows UseMasterDatabase, so the filter names the master table or the regular table. Each
    ''' Guid is interpolated in its default hyphenated form inside single quotes, so stored IDs must
    ''' use that same text form to match.
    ''' </summary>
    Public Async Function StudyMemberLookupByInvoiceTransIDStudyAsync(InvoiceTransID As Guid, Study As Guid) As Task(Of ServerLKModelListReplyContext(Of LKStudyMemberModel))

        Dim l_SQLWhere As String
        If UseMasterDatabase Then
            l_SQLWhere = $"tblStudyMemberMaster.InvoiceTransID = '{InvoiceTransID}' And tblStudyMemberMaster.Study = '{Study}'"
        Else
            l_SQLWhere = $"tblStudyMember.InvoiceTransID = '{InvoiceTransID}' And tblStudyMember.Study = '{Study}'"
        End If
        Return Await StudyMemberLookupAsync(l_SQLWhere)

    End Function

    ''' <summary>
    ''' Counts members with Status 'R' without the joins used in SelectWithdrawalRequestTasksAsync.
    ''' A member whose study or contact row is missing is therefore counted here but not listed
    ''' there.
    ''' </summary>
    Public Async Function SelectWithdrawalRequestsCountAsync() As Task(Of ServerObjectReplyContext(Of Integer))

        Dim l_ServerIntegerReplyContext As New ServerObjectReplyContext(Of Integer)
        Dim l_SQL As String = "Select	Count(*) 	from tblStudyMember 	where Status = 'R' "

        Using l_SQLiteDatabaseConnection As New DatabaseConnection
            Using l_SQLiteCommand As New SqliteCommand(l_SQL, l_SQLiteDatabaseConnection.Connection)

                Try

                    l_SQLiteCommand.CommandType = CommandType.Text
                    ' Count(*) always yields one row, so no matches gives 0. SQLite returns the
                    ' count as a 64-bit integer, which CInt narrows to Integer.
                    l_ServerIntegerReplyContext.ReplyObject = CInt(Await l_SQLiteCommand.ExecuteScalarAsync)

                    Return l_ServerIntegerReplyContext

                Catch ex As Exception
                    l_ServerIntegerReplyContext.Success = False
                    l_ServerIntegerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    l_ServerIntegerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(l_SQLiteCommand)
                    Return l_ServerIntegerReplyContext
                End Try

            End Using
        End Using

    End Function

    ''' <summary>
    ''' Lists members with Status 'R' along with their study description and the pupil's name. The
    ''' inner joins link PupilID to ContactID and Study to Study, and drop any member lacking either
    ''' match.
    ''' </summary>
    Public Async Function SelectWithdrawalRequestTasksAsync() As Task(Of ServerModelListReplyContext(Of WithdrawalRequest_TaskModel))

        Dim SelectWithdrawalRequestTasksReplyContext As New ServerModelListReplyContext(Of WithdrawalRequest_TaskModel)
        Dim l_SQL As String = "Select	tblStudyMember.StudyMember," &
                              "        LeaveRequestDate, " &
                              "		FirstName," &
                              "        LastName," &
                              "        StudyDsc," &
                              "        tblStudy.Study " &
                              "	from tblStudyMember " &
                              "	inner join tblStudy on tblStudyMember.Study = tblStudy.Study   " &
                              " inner join tblContact on tblStudyMember.PupilID = tblContact.ContactID " &
                              "	where Status = 'R' "

        Using l_SQLiteDatabaseConnection As New DatabaseConnection
            Using l_SQLiteCommand As New SqliteCommand(l_SQL, l_SQLiteDatabaseConnection.Connection)

                Try

                    l_SQLiteCommand.CommandType = CommandType.Text
                    Using l_SqliteReader As SqliteDataReader = Await l_SQLiteCommand.ExecuteReaderAsync

                        While l_SqliteReader.Read
                            ' Each row is tagged as a study-member activity, so the caller can
                            ' tell which kind of pupil activity the task refers to.
                            Dim l_WithdrawalRequest_TaskModel As New WithdrawalRequest_TaskModel With {.PupilActivityType = WithdrawalRequest_TaskModel.PupilActivityTypeEnum.StudyMember}
                            ' IDs are stored as text and parsed here. A malformed value throws
                            ' into the Catch, which returns the rows added so far with Success set
                            ' to False.
                            l_WithdrawalRequest_TaskModel.ID = System.Guid.Parse(l_SqliteReader("StudyMember"))
                            l_WithdrawalRequest_TaskModel.LeaveRequestDate = l_SqliteReader("LeaveRequestDate")
                            l_WithdrawalRequest_TaskModel.PupilFirstName = l_SqliteReader("FirstName")
                            l_WithdrawalRequest_TaskModel.PupilLastName = l_SqliteReader("LastName")
                            l_WithdrawalRequest_TaskModel.PupilActivityDsc = l_SqliteReader("StudyDsc")
                            l_WithdrawalRequest_TaskModel.PupilActivityID = Guid.Parse(l_SqliteReader("Study"))

                            SelectWithdrawalRequestTasksReplyContext.ModelList.Add(l_WithdrawalRequest_TaskModel)

                        End While

                    End Using

                    Return SelectWithdrawalRequestTasksReplyContext

                Catch ex As Exception
                    SelectWithdrawalRequestTasksReplyContext.Success = False
                    SelectWithdrawalRequestTasksReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    SelectWithdrawalRequestTasksReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(l_SQLiteCommand)
                    Return SelectWithdrawalRequestTasksReplyContext

                End Try

            End Using
        End Using

    End Function

    Public Async Function StudyMemberLookupByStudyMemberItemActivityPlanAsync(ActivityPlan As Guid) As Task(Of ServerModelListReplyContext(Of LKStudyMemberModel))

        Dim l_SQL As String
        Dim l_StudyMemberModelListReplyContext As New ServerModelListReplyContext(Of LKStudyMemberModel)

        l_SQL = StudyMembetByActivityPlan

        Using l_SQLiteDatabaseConnection As New DatabaseConnection
            Using l_SQLiteCommand As New SqliteCommand(l_SQL, l_SQLiteDatabaseConnection.Connection)

                Try

                    l_SQLiteCommand.CommandType = CommandType.Text
                    l_SQLiteCommand.Parameters.AddWithValue("@ActivityPlan", ActivityPlan.ToString)

                    Using l_SQLiteReader As SqliteDataReader = Await l_SQLiteCommand.ExecuteReaderAsync
                        While l_SQLiteReader.Read
                            ' Row mapping is shared through ReadLookup, so this list has the same
                            ' shape as the other lookup results.
                            l_StudyMemberModelListReplyContext.ModelList.Add(StudyMemberProxy.ReadLookup(l_SQLiteReader))
                        End While
                    End Using

                    Return l_StudyMemberModelListReplyContext

                Catch ex As Exception
                    l_StudyMemberModelListReplyContext.Success = False
                    l_StudyMemberModelListReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    l_StudyMemberModelListReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(l_SQLiteCommand)
                    Return l_StudyMemberModelListReplyContext

                End Try

            End Using
        End Using

    End Function

    ''' <summary>
    ''' Sends no SQL itself; it passes the route and query string to GetModelListAsync. VB
    ''' interpolation writes Booleans as True or False, so the defaults produce
    ''' "IncludeArchive=False&amp;Offset=0&amp;Take=10000". ConfigureAwait(False) lets the
    ''' continuation run without the caller's synchronization context.
    ''' </summary>
    Public Async Function GetStudyMemberModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of StudyMemberModel))

        Dim l_QueryString As String
        l_QueryString = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

        Return Await GetModelListAsync(Of StudyMemberModel)("StudyMember/GetStudyMemberModelList", l_QueryString).ConfigureAwait(False)

    End Function


End Class
