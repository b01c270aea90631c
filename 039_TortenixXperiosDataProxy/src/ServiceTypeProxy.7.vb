' Adds lookups and one query to the service type proxy. Three lookup methods each build a WHERE
' clause that filters service types by manager, assistant manager or category, then pass it to
' ServiceTypeLookupAsync. On each call, UseMasterDatabase decides which table name qualifies the
' column. A fourth method runs a fixed union query over four applicant or member tables and turns
' every row with status 'M' into a change request task model. Errors come back inside the reply
' rather than as exceptions.
Option Strict On
Option Explicit On
Option Infer Off
Imports System.Reflection
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite
Imports System.Threading.Tasks

Partial Public Class ServiceTypeProxy
    Inherits TortenixBaseProxy

    Public Async Function ServiceTypeLookupByManagerAsync(ByVal Manager As Guid) As Task(Of ServerLKModelListReplyContext(Of LKServiceTypeModel))

        Dim Where As String
        ' The column is qualified with the master or normal table name, chosen fresh from
        ' UseMasterDatabase on every call.
        Dim Table As String = If(UseMasterDatabase, "tblServiceTypeMaster", "tblServiceType")
        ' The Guid is written in its default lowercase hyphenated form inside quotes, so only text
        ' stored in that same form will match.
        Where = String.Format("{0}.Manager = '{1}'", Table, Manager)
        Return Await ServiceTypeLookupAsync(Where)

    End Function

    Public Async Function ServiceTypeLookupByAssistantManagerAsync(ByVal AssistantManager As Guid) As Task(Of ServerLKModelListReplyContext(Of LKServiceTypeModel))

        Dim Where As String
        Dim Table As String = If(UseMasterDatabase, "tblServiceTypeMaster", "tblServiceType")
        Where = String.Format("{0}.AssistantManager = '{1}'", Table, AssistantManager)
        Return Await ServiceTypeLookupAsync(Where)

    End Function

    Public Async Function ServiceTypeLookupByServiceTypeCategoryAsync(ByVal ServiceTypeCategory As Byte) As Task(Of ServerLKModelListReplyContext(Of LKServiceTypeModel))

        Dim Where As String
        Dim Table As String = If(UseMasterDatabase, "tblServiceTypeMaster", "tblServiceType")
        ' The Byte becomes decimal text inside quotes, so category 3 gives
        ' "tblServiceType.ServiceTypeCategory = '3'". Here the table name is joined into the
        ' format string rather than passed as a placeholder.
        Where = String.Format(Table & ".ServiceTypeCategory = '{0}'", ServiceTypeCategory)
        Return Await ServiceTypeLookupAsync(Where)

    End Function

    Public Async Function SelectChangeRequestTaskAsync(ByVal UserID As Guid) As Task(Of ServerModelListReplyContext(Of ServiceType_ChangeRequestTaskModel))

        Dim SQL As String
        Dim Reply As New ServerModelListReplyContext(Of ServiceType_ChangeRequestTaskModel)

        ' Each union branch puts a literal category number in its first column and aliases its key
        ' and description to ID and PupilActivityDsc, so all four result shapes line up. UNION
        ' also drops duplicate rows across branches.
        SQL = "Select	5 as ServiceTypeCategory, 		tblAudition.ServiceType, 		tblAuditionApplicant.AuditionApplicant as ID, 		AuditionDsc as PupilActivityDsc, 		ChangeRequestDate, 		ChangeRequestInfo, 		FirstName, 		LastName 	from tblAuditionApplicant 	inner join tblAudition on tblAudition.Audition=tblAuditionApplicant.Audition 	Inner join tblContact on tblContact.ContactID=tblAuditionApplicant.PupilId 	where tblAuditionApplicant.Status='M' union 	Select	2, 		tblEvent.ServiceType, 		tblEventDelegate.EventDelegate as ID, 		EventDsc as PupilActivityDsc, 		ChangeRequestDate, 		ChangeRequestInfo, 		FirstName, 		LastName 	from tblEventDelegate 	inner join tblEvent on tblEvent.EventID=tblEventDelegate.EventID 	Inner join tblContact on tblContact.ContactID=tblEventDelegate.PupilId 	where tblEventDelegate.Status='M' union 	Select	7, 		tblExamSession.ServiceType, 		tblExamSessionApplicant.ExamSessionApplicant as ID, 		ExamSessionDsc as PupilActivityDsc, 		ChangeRequestDate, 		ChangeRequestInfo, 		FirstName, 		LastName 	from tblExamSessionApplicant 	inner join tblExamSession on tblExamSession.ExamSession=tblExamSessionApplicant.ExamSession 	Inner join tblContact on tblContact.ContactID=tblExamSessionApplicant.PupilId 	where tblExamSessionApplicant.Status='M' union 	Select	9, 		tblStudy.ServiceType, 		tblStudyMember.StudyMember as ID, 		StudyDsc as PupilActivityDsc, 		ChangeRequestDate, 		ChangeRequestInfo, 		FirstName, 		LastName 	from tblStudyMember 	inner join tblStudy on tblStudy.Study=tblStudyMember.Study 	Inner join tblContact on tblContact.ContactID=tblStudyMember.PupilId 	where tblStudyMember.Status='M' "

        Using db As New DatabaseConnection

            Using cmd As New Microsoft.Data.Sqlite.SqliteCommand(SQL, db.Connection)

                Try
                    cmd.CommandType = CommandType.Text

                    Dim dr As Microsoft.Data.Sqlite.SqliteDataReader = Await cmd.ExecuteReaderAsync

                    Using dr

                        While dr.Read
                            Dim m As New ServiceType_ChangeRequestTaskModel

                            ' The literal category is read as a boxed integer and narrowed to
                            ' Integer.
                            m.ServiceTypeCategory = CType(dr("ServiceTypeCategory"), Integer)
                            ' ServiceType and ID are stored as text and parsed here. A null or
                            ' malformed value throws, and the catch then fails the whole reply
                            ' instead of skipping the row.
                            m.ServiceType = Guid.Parse(CType(dr("ServiceType"), String))
                            m.ID = Guid.Parse(CType(dr("ID"), String))
                            m.ActivityDsc = CType(dr("PupilActivityDsc"), String)
                            ' Only the date is checked for DBNull. A null in the other text
                            ' columns is cast directly and ends up in the catch.
                            If dr("ChangeRequestDate") Is DBNull.Value Then
                                m.ChangeRequestDate = Nothing
                            Else
                                m.ChangeRequestDate = CType(dr("ChangeRequestDate"), Date?)
                            End If
                            m.ChangeRequestInfo = CType(dr("ChangeRequestInfo"), String)
                            m.FirstName = CType(dr("FirstName"), String)
                            m.LastName = CType(dr("LastName"), String)

                            Reply.ModelList.Add(m)

                        End While

                    End Using
                    ' Success keeps its default value here; only the catch sets it to False.
                    Return Reply

                Catch ex As Exception
                    Reply.Success = False
                    ' The error context is tagged with this method's signature, taken by
                    ' reflection.
                    Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ' cmd is still in scope because the Try sits inside its Using, so the failing
                    ' command can be described alongside the error.
                    Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return Reply
                End Try

            End Using
        End Using

    End Function

End Class
