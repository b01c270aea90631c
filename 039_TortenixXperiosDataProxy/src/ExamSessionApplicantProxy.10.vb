' Serves exam-session applicant data in two ways. Withdrawal-request tasks are read straight from
' a local SQLite database. The other lookups are forwarded, as query strings, to a remote endpoint
' through the inherited GetModelListAsync and GetModelAsync helpers. Every method returns a reply
' context, and on failure that context carries the error information.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ExamSessionApplicantProxy
    Inherits TortenixBaseProxy


    Public Async Function SelectWithdrawalRequestTasksAsync() As Task(Of ServerModelListReplyContext(Of WithdrawalRequest_TaskModel))
        Dim ReturnObject As New ServerModelListReplyContext(Of WithdrawalRequest_TaskModel)


        ' Selects applicants with Status 'R', adding the session description and the contact's
        ' names; the inner joins drop any applicant whose session or contact row is missing.
        Dim SQL As String = "Select	tblExamSessionApplicant.ExamSessionApplicant,        LeaveRequestDate, 		FirstName,        LastName,        ExamSessionDsc,        tblExamSession.ExamSession 	from tblExamSessionApplicant 	inner join tblExamSession on tblExamSessionApplicant.ExamSession = tblExamSession.ExamSession    inner join tblContact on tblExamSessionApplicant.PupilID = tblContact.ContactID 	where Status = 'R' "

        Using Con As New DatabaseConnection

            Using Cmd As New SqliteCommand(SQL, Con.Connection)
                Try
                    Cmd.CommandType = CommandType.Text
                    ' The reader sits inside the Try, so a query or read error lands in the Catch
                    ' below.
                    Using Reader As SqliteDataReader = Await Cmd.ExecuteReaderAsync.ConfigureAwait(False)

                        While Reader.Read
                            ' PupilActivityType is set to 2 for every row this query produces.
                            Dim WarningModel As WithdrawalRequest_TaskModel = New WithdrawalRequest_TaskModel With {.PupilActivityType = 2}

                            ' The key column is read as an object and parsed as a GUID; a value
                            ' that is not a valid GUID throws and fails the whole call.
                            WarningModel.ID = Guid.Parse((Reader("ExamSessionApplicant")))
                            ' These assignments rely on implicit conversion, so a DBNull in any
                            ' column throws and is handled by the Catch.
                            WarningModel.LeaveRequestDate = Reader("LeaveRequestDate")
                            WarningModel.PupilFirstName = Reader("FirstName")
                            WarningModel.PupilLastName = Reader("LastName")
                            WarningModel.PupilActivityDsc = Reader("ExamSessionDsc")
                            WarningModel.PupilActivityID = Guid.Parse((Reader("ExamSession")))

                            ReturnObject.ModelList.Add(WarningModel)

                        End While
                    End Using
                    ' Returning inside the Using blocks still disposes the command and connection.
                    Return ReturnObject
                Catch ex As Exception
                    ' Models added before the exception stay in ModelList, so callers should check
                    ' Success before using the list.
                    ReturnObject.Success = False
                    ReturnObject.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ' The command text and parameters are recorded so the failing query can be
                    ' inspected.
                    ReturnObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd)
                End Try
            End Using
        End Using

        ' Reached only when the Catch ran.
        Return ReturnObject


    End Function


    Public Async Function GetExamSessionApplicantModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))

        ' With the defaults this yields "IncludeArchive=False&Offset=0&Take=10000".
        Dim Parameters As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

        Return Await GetModelListAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant/GetExamSessionApplicantModelList", Parameters).ConfigureAwait(False)

    End Function

    Public Async Function GetExamSessionApplicantModelAsync(ExamSessionApplicant As Guid) As Task(Of ServerModelReplyContext(Of ExamSessionApplicantModel))

        Dim Parameters As String = $"ExamSessionApplicant={ExamSessionApplicant}"

        ' Unlike the list lookups, this route has no action segment after the controller name.
        Return Await GetModelAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant", Parameters).ConfigureAwait(False)

    End Function

    Public Async Function GetExamSessionApplicantModelListByBursary1Async(Bursary1 As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))

        ' Each ByX lookup sends its single GUID key under the same name as the method's suffix.
        Dim Parameters As String = $"Bursary1={Bursary1}"

        Return Await GetModelListAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant/GetExamSessionApplicantModelListByBursary1", Parameters).ConfigureAwait(False)

    End Function

    Public Async Function GetExamSessionApplicantModelListByBursary2Async(Bursary2 As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))

        Dim Parameters As String = $"Bursary2={Bursary2}"

        Return Await GetModelListAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant/GetExamSessionApplicantModelListByBursary2", Parameters).ConfigureAwait(False)

    End Function

    Public Async Function GetExamSessionApplicantModelListByBookerAsync(Booker As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))

        ' Same pattern as the bursary lookups, keyed by the booker's GUID.
        Dim Parameters As String = $"Booker={Booker}"

        Return Await GetModelListAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant/GetExamSessionApplicantModelListByBooker", Parameters).ConfigureAwait(False)

    End Function

End Class
