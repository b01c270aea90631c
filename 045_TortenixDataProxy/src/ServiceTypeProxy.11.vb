' Collects, for one user, the withdrawal requests awaiting action across four kinds of activity,
' limited to service types where that user is Manager or AssistantManager. A single UNION query
' over the four applicant and member tables feeds a reader loop. That loop maps each row into a
' ServiceType_WithdrawalRequestTaskModel and appends it to the reply's list. The shared
' LocalDatabase connection is used as it stands, so it must already be open when this runs. Any
' exception during execution or mapping is caught and stored in the reply's ErrorContext.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class ServiceTypeProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Returns the pending withdrawal requests (Status 'R') from the four activity tables on the
    ''' service types the user manages or assists with;
    ''' failures are reported in the reply rather than thrown.
    ''' </summary>
    Public Async Function SelectWithdrawalRequestTaskAsync(UserID As Guid) As Task(Of ServerModelListReplyContext(Of ServiceType_WithdrawalRequestTaskModel))

        Dim Results As New ServerModelListReplyContext(Of ServiceType_WithdrawalRequestTaskModel)
        Dim sql As String
        ' Each branch tags its rows with a fixed ServiceTypeCategory constant, so callers can tell
        ' which table the ID came from. UNION, rather than UNION ALL, drops rows that are
        ' identical in every selected column.
        sql = "Select	5 as ServiceTypeCategory, 		tblAudition.ServiceType, 		tblAuditionApplicant.AuditionApplicant as ID, 		AuditionDsc as ActivityDsc, 		LeaveRequestDate, 		LeaveRequestInfo, 		FirstName, 		LastName 	from tblAuditionApplicant 	inner join tblAudition on tblAudition.Audition=tblAuditionApplicant.Audition 	Inner join tblContact on tblContact.ContactID=tblAuditionApplicant.PupilId 	where tblAuditionApplicant.Status='R' and tblAudition.ServiceType in (select ServiceType from tblServiceType where Manager = @UserID or AssistantManager = @UserID) union 	Select	2, 		tblEvent.ServiceType, 		tblEventDelegate.EventDelegate as ID, 		EventDsc as ActivityDsc, 		LeaveRequestDate, 		LeaveRequestInfo, 		FirstName, 		LastName 	from tblEventDelegate 	inner join tblEvent on tblEvent.EventID=tblEventDelegate.EventID 	Inner join tblContact on tblContact.ContactID=tblEventDelegate.PupilId 	where tblEventDelegate.Status='R' and tblEvent.ServiceType in (select ServiceType from tblServiceType where Manager = @UserID or AssistantManager = @UserID) union 	Select	7, 		tblExamSession.ServiceType, 		tblExamSessionApplicant.ExamSessionApplicant as ID, 		ExamSessionDsc as ActivityDsc, 		LeaveRequestDate, 		LeaveRequestInfo, 		FirstName, 		LastName 	from tblExamSessionApplicant 	inner join tblExamSession on tblExamSession.ExamSession=tblExamSessionApplicant.ExamSession 	Inner join tblContact on tblContact.ContactID=tblExamSessionApplicant.PupilId 	where tblExamSessionApplicant.Status='R' and tblExamSession.ServiceType in (select ServiceType from tblServiceType where Manager = @UserID or AssistantManager = @UserID) union 	Select	9, 		tblStudy.ServiceType, 		tblStudyMember.StudyMember as ID, 		StudyDsc as ActivityDsc, 		LeaveRequestDate, 		LeaveRequestInfo, 		FirstName, 		LastName 	from tblStudyMember 	inner join tblStudy on tblStudy.Study=tblStudyMember.Study 	Inner join tblContact on tblContact.ContactID=tblStudyMember.PupilId 	where tblStudyMember.Status='R' and tblStudy.ServiceType in (select ServiceType from tblServiceType where Manager = @UserID or AssistantManager = @UserID) "

        Using cmd As New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
            ' The Guid is bound in its default text form, lowercase and hyphenated. Matches
            ' therefore rely on Manager and AssistantManager holding the same text.
            cmd.Parameters.AddWithValue("@UserID", UserID.ToString())
            Try
                cmd.CommandType = System.Data.CommandType.Text
                Using rdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                    While rdr.Read
                        Dim m As New ServiceType_WithdrawalRequestTaskModel

                        m.ServiceTypeCategory = CInt(rdr.Item("ServiceTypeCategory"))
                        m.ServiceType = rdr.GetGuid(rdr.GetOrdinal("ServiceType"))
                        m.ID = rdr.GetGuid(rdr.GetOrdinal("ID"))
                        m.ActivityDsc = CStr(rdr.Item("ActivityDsc"))
                        ' A null request date maps to Nothing instead of failing inside
                        ' GetDateTime.
                        If rdr.Item("LeaveRequestDate") Is DBNull.Value Then
                            m.LeaveRequestDate = Nothing
                        Else
                            m.LeaveRequestDate = rdr.GetDateTime(rdr.GetOrdinal("LeaveRequestDate"))
                        End If
                        ' These text columns are cast without a null check. A DBNull here raises
                        ' an exception, which the Catch below turns into a failed reply.
                        m.LeaveRequestInfo = CStr(rdr.Item("LeaveRequestInfo"))
                        m.FirstName = CStr(rdr.Item("FirstName"))
                        m.LastName = CStr(rdr.Item("LastName"))
                        Results.ModelList.Add(m)

                    End While
                End Using
                Return Results
            Catch ex As Exception
                ' Rows mapped before the failure stay in ModelList, so only Success shows that the
                ' list may be incomplete.
                Results.Success = False
                Results.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                ' The failing command itself is passed to the helper so its details travel with
                ' the error.
                Results.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                Return Results
            End Try
        End Using
    End Function

End Class
