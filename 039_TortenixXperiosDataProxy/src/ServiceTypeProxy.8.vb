' Loads service-type data in two ways. One method runs a SQL union against SQLite for pending
' withdrawal requests. The other methods format a query string and hand a route to the inherited
' GetModelListAsync or GetModelAsync helpers. Every method returns a reply context instead of
' throwing. The SQLite method records failures in the reply's Success and ErrorContext fields.
Imports System.Text.Json
Imports System.Text.Json.Serialization
Imports Azure.Storage.Blobs
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ServiceTypeProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Builds one flat list of withdrawal requests from four activity tables. Each row is tagged
    ''' with the numeric category of its source table so callers can tell the rows apart.
    ''' </summary>
    Public Async Function SelectWithdrawalRequestTaskAsync(UserID As Guid) As Task(Of ServerModelListReplyContext(Of ServiceType_WithdrawalRequestTaskModel))
        Dim reply As New ServerModelListReplyContext(Of ServiceType_WithdrawalRequestTaskModel)
        ' Each branch keeps only rows with Status 'R' and carries its own constant category (5, 2,
        ' 7, 9). The result takes its column names from the first branch, so later branches need
        ' no category alias. UNION drops identical rows across branches.
        Dim SQL = "Select	5 as ServiceTypeCategory, 		tblAudition.ServiceType, 		tblAuditionApplicant.AuditionApplicant as ID, 		AuditionDsc as PupilActivityDsc, 		LeaveRequestDate, 		LeaveRequestInfo, 		FirstName, 		LastName 	from tblAuditionApplicant 	inner join tblAudition on tblAudition.Audition=tblAuditionApplicant.Audition 	Inner join tblContact on tblContact.ContactID=tblAuditionApplicant.PupilId 	where tblAuditionApplicant.Status='R' union 	Select	2, 		tblEvent.ServiceType, 		tblEventDelegate.EventDelegate as ID, 		EventDsc as PupilActivityDsc, 		LeaveRequestDate, 		LeaveRequestInfo, 		FirstName, 		LastName 	from tblEventDelegate 	inner join tblEvent on tblEvent.EventID=tblEventDelegate.EventID 	Inner join tblContact on tblContact.ContactID=tblEventDelegate.PupilId 	where tblEventDelegate.Status='R' union 	Select	7, 		tblExamSession.ServiceType, 		tblExamSessionApplicant.ExamSessionApplicant as ID, 		ExamSessionDsc as PupilActivityDsc, 		LeaveRequestDate, 		LeaveRequestInfo, 		FirstName, 		LastName 	from tblExamSessionApplicant 	inner join tblExamSession on tblExamSession.ExamSession=tblExamSessionApplicant.ExamSession 	Inner join tblContact on tblContact.ContactID=tblExamSessionApplicant.PupilId 	where tblExamSessionApplicant.Status='R' union 	Select	9, 		tblStudy.ServiceType, 		tblStudyMember.StudyMember as ID, 		StudyDsc as PupilActivityDsc, 		LeaveRequestDate, 		LeaveRequestInfo, 		FirstName, 		LastName 	from tblStudyMember 	inner join tblStudy on tblStudy.Study=tblStudyMember.Study 	Inner join tblContact on tblContact.ContactID=tblStudyMember.PupilId 	where tblStudyMember.Status='R' "
        ' The nested Using blocks dispose the command and connection on every path, including the
        ' Return statements inside Try and Catch.
        Using DatabaseConnection As New DatabaseConnection
            Using cmm As New SqliteCommand(SQL, DatabaseConnection.Connection)
                Try
                    cmm.CommandType = CommandType.Text
                    ' The rows are read in the order SQLite returns them. The query has no ORDER
                    ' BY, so the order of the four categories is not fixed.
                    Using rdr As SqliteDataReader = Await cmm.ExecuteReaderAsync
                        Do While rdr.Read
                            Dim Data As New ServiceType_WithdrawalRequestTaskModel
                            Data.ServiceTypeCategory = rdr.Item("ServiceTypeCategory")
                            Data.ServiceType = rdr.Item("ServiceType")
                            Data.ID = rdr.Item("ID")
                            Data.ActivityDsc = rdr.Item("PupilActivityDsc")
                            ' Only LeaveRequestDate is checked for DBNull, and a null value
                            ' becomes Nothing. The other columns are assigned directly from the
                            ' reader.
                            If rdr.Item("LeaveRequestDate") Is DBNull.Value Then
                                Data.LeaveRequestDate = Nothing
                            Else
                                Data.LeaveRequestDate = rdr.Item("LeaveRequestDate")
                            End If
                            Data.LeaveRequestInfo = rdr.Item("LeaveRequestInfo")
                            Data.FirstName = rdr.Item("FirstName")
                            Data.LastName = rdr.Item("LastName")

                            ' Rows are appended as they are read. If a later row fails, the rows
                            ' already added stay in ModelList on the failed reply.
                            reply.ModelList.Add(Data)
                        Loop
                    End Using
                    Return reply
                Catch ex As Exception
                    ' Any exception while executing or reading is turned into an unsuccessful
                    ' reply. The error context is built from the exception and the current
                    ' method's signature.
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    ' Attaches the command's own description, built from cmm, so the failing SQL
                    ' can be seen in the error.
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmm)
                    Return reply
                End Try
            End Using
        End Using
    End Function

    Public Async Function GetServiceTypeModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ServiceTypeModel))
        ' Builds a query string, for example "IncludeArchive=False&Offset=0&Take=10000" with the
        ' defaults. The values are Boolean and Integer, so they need no URL encoding.
        Dim Params As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await Me.GetModelListAsync(Of ServiceTypeModel)("ServiceType/GetServiceTypeModelList", Params).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Uses the plain "ServiceType" route to fetch a single model. The dependants mask is passed
    ''' through unchanged as an integer.
    ''' </summary>
    Public Async Function GetServiceTypeModelAsync(ServiceType As Guid, ServiceTypeDependantsMask As Integer) As Task(Of ServerModelReplyContext(Of ServiceTypeModel))
        Dim Params As String = String.Format("ServiceType={0}&ServiceTypeDependantsMask={1}", ServiceType, ServiceTypeDependantsMask)
        Return Await Me.GetModelAsync(Of ServiceTypeModel)("ServiceType", Params).ConfigureAwait(False)
    End Function

    Public Async Function GetServiceTypeModelListByResourceServiceTypeAsync(ResourceServiceType As Guid, ServiceTypeDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ServiceTypeModel))
        ' The Guid is formatted in its default hyphenated form. The request goes to the
        ' resource-service-type route.
        Dim Params As String = String.Format("ResourceServiceType={0}&ServiceTypeDependantsMask={1}", ResourceServiceType, ServiceTypeDependantsMask)
        Return Await Me.GetModelListAsync(Of ServiceTypeModel)("ServiceType/GetServiceTypeModelListByResourceServiceType", Params).ConfigureAwait(False)
    End Function

    Public Async Function GetServiceTypeModelListByAreaAsync(Area As Guid, ServiceTypeDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ServiceTypeModel))
        ' Matches the by-resource variant but filters on the Area Guid through its own route.
        Dim Params As String = String.Format("Area={0}&ServiceTypeDependantsMask={1}", Area, ServiceTypeDependantsMask)
        Return Await Me.GetModelListAsync(Of ServiceTypeModel)("ServiceType/GetServiceTypeModelListByArea", Params).ConfigureAwait(False)
    End Function


End Class
