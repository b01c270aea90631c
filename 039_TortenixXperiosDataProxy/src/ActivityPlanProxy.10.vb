' Finds one diary session for an activity plan relative to today and the academic year, then fills
' it with the session's teachers and summary counts. The async method runs up to three lookups
' against one shared SQL template: a forward search, a backward search and a forward retry,
' stopping once any of them returns a row. It then reads the session's teachers, the totals for
' the session owner within that plan year, and, for teacher-owned schedules, that teacher's first
' and last dates. Each lookup opens its own DatabaseConnection except the last two, which share
' one. Any exception ends the method at once with an error reply; otherwise the reply carries the
' found session or Nothing.
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Partial Public Class ActivityPlanProxy
    Inherits TortenixBaseProxy

#Region "LoadActivityPlanSummary"
    ''' <summary>
    ''' Only the first session found is returned; StartAcademicYear sets the one-year window that
    ''' the searches use, and ScheduleOwnerID is read only when ScheduleOwnerType is Teacher.
    ''' </summary>
    Public Async Function LoadActivityPlanSummary(ActivityPlan As Guid, StartAcademicYear As Date, ServiceTypeCategory As ServiceTypeModel.ServiceTypeCategoryEnum, ScheduleOwnerType As XperiosEnums.ScheduleOwnerTypeEnum, ScheduleOwnerID As Guid) As Task(Of ServerObjectReplyContext(Of ActivityPlanDairySummaryModel))
        Dim oReply As New ServerObjectReplyContext(Of ActivityPlanDairySummaryModel)
        Dim sql As String
        ' Totals for one plan year and owner. A diary counts as a session when it has no task
        ' result, or when its result's MakeupRequired is not 1; delivered counts need a result
        ' with MarkAsDelivered = 1. Example: diaries with no result, with a MakeupRequired 1
        ' result, and with a MakeupRequired 0 / MarkAsDelivered 1 result give NoOfSessions 2 and
        ' NoOfSessionsDelivered 1. ConfirmedLastDiaryDate is the latest start among diaries that
        ' have a result. Date('Now') in SQLite is the UTC date. The left join keeps diaries that
        ' have no task result.
        sql = "select  
                                    min(StartDateTime) As FirstDiaryDate,
                                    max(StartDateTime) As LastDiaryDate,
                                    max(
			                            Case 
				                            when tblDiary.TaskResult is Null then Null
				                            else tblDiary.StartDateTime
			                            end) as ConfirmedLastDiaryDate,
		                            Sum(Case 
			                            when tblDiary.TaskResult is Null then 1
			                            else 
				                            case MakeupRequired
					                            when 1 then 0
					                            else 1
				                            end
			                            end) NoOfSessions,
		                            Sum(Case 
			                            When Date(StartDateTime)<=Date('Now') then
				                            Case 
					                            when tblDiary.TaskResult is Null then 1
					                            else 
						                            case MakeupRequired
							                            when 1 then 0
							                            else 1
						                            end
				                            end
			                            else 0
		                            end) NoffSessionsToDate, 
		                            Sum(Case 
			                            when tblDiary.TaskResult is Null then 0
			                            else 
				                            case MarkAsDelivered
					                            when 1 then 1
					                            else 0
				                            end
		                            end) as NoOfSessionsDelivered 
                                        from tblDiary
                                        left join tblTaskResult on tblTaskResult.TaskResult=tblDiary.TaskResult
                                    where ActivityPlanYear = {0}
                                    and Owner = {1}"
        ' First and last start dates only, used for the schedule owner when that owner is a
        ' teacher.
        Dim sqlFirstLastNoDates As String = "select  min(StartDateTime) As FirstDiaryDate,
                               max(StartDateTime) As LastDiaryDate
                               from tblDiary
                               where ActivityPlanYear = {0}
                               and Owner = {1}"
        Dim findNextDiarysql As String
        ' Placeholders in the search template: {0} plan parameter, {1} and {4} comparison
        ' operators, {2} and {5} date parameters, {3} sort direction. Allowance service types
        ' search contact category 32; the others search categories 8 and 16.
        If ServiceTypeModel.IsAllowanceServiceType(ServiceTypeCategory) Then
            findNextDiarysql = "select 	tblDiary.DiaryID,
											tblDiary.Duration,
											tblDiary.StartDateTime,
											tblDiary.ActivityPlanYear,
											tblDiary.SessionNo,
                                            tblDiary.Owner,
                                            tblActivityPlanYear.Status
										from tblActivityPlan
										inner join tblActivityPlanYear on tblActivityPlanYear.ActivityPlan=tblActivityPlan.ActivityPlan
										inner join tblDiary on tblDiary.ActivityPlanYear=tblActivityPlanYear.ActivityPlanYear
										Where tblActivityPlan.ActivityPlan ={0}
										and StartDateTime {1} {2}
										and StartDateTime {4} {5}
										and tblDiary.ContactCategory = 32
										Order by StartDateTime {3}
										limit 1	"
        Else
            findNextDiarysql = "select 	tblDiary.DiaryID,
											tblDiary.Duration,
											tblDiary.StartDateTime,
											tblDiary.ActivityPlanYear,
											tblDiary.SessionNo,
                                            tblDiary.Owner,
                                            tblActivityPlanYear.Status
										from tblActivityPlan
										inner join tblActivityPlanYear on tblActivityPlanYear.ActivityPlan=tblActivityPlan.ActivityPlan
										inner join tblDiary on tblDiary.ActivityPlanYear=tblActivityPlanYear.ActivityPlanYear
										Where tblActivityPlan.ActivityPlan ={0}
										and StartDateTime {1} {2}
										and StartDateTime {4} {5}
										and tblDiary.ContactCategory in (8,16)
										Order by StartDateTime {3}
										limit 1	"
        End If
        ' Holds the single matched session; it stays Nothing until one of the searches returns a
        ' row.
        Dim NextDiaryStartDate As ActivityPlanDairySummaryModel
        NextDiaryStartDate = Nothing
        ' Owner of the matched diary, captured with it and later passed to the summary query as
        ' @Owner.
        Dim MasterOwnerID As Guid
        Dim FromDateValid As Boolean = True
        ' Default window is from today to twelve months after the academic year start, so the
        ' forward search looks for the next session still to come in that year.
        Dim FromDate As Date = Date.Now.Date
        Dim ToDate As Date = StartAcademicYear.AddMonths(12)
        Dim CheckYearAfterUntilNoDiarysFound As Boolean = False
        ' A year that starts in the future searches forward from its start date.
        If StartAcademicYear >= FromDate Then
            FromDate = StartAcademicYear
        ElseIf StartAcademicYear.AddMonths(12) < FromDate Then
            ' A year that ended more than twelve months after its start skips the forward search;
            ' the backward search then uses start plus twelve months as its upper bound and start
            ' minus one year as its lower bound.
            FromDate = StartAcademicYear.AddMonths(12)
            FromDateValid = False
            ToDate = StartAcademicYear
        Else
            ' Today falls within the year, so a third forward search is allowed if the first two
            ' find nothing.
            CheckYearAfterUntilNoDiarysFound = True
        End If
        If FromDateValid Then
            Using cnn As New DatabaseConnection
                ' Forward search: StartDateTime >= FromDate and < ToDate, in ascending order
                ' (empty {3}) with limit 1, so it returns the earliest matching session.
                Using cmd = New SqliteCommand(String.Format(findNextDiarysql, "@ActivityPlan", ">=", "@FromDate", "", "<", "@ToDate"), cnn.Connection)
                    Try
                        cmd.CommandType = CommandType.Text
                        cmd.Parameters.AddWithValue("@ActivityPlan", ActivityPlan.ToString)
                        cmd.Parameters.AddWithValue("@FromDate", FromDate.ToString("yyyy-MM-dd"))
                        cmd.Parameters.AddWithValue("@ToDate", ToDate.ToString("yyyy-MM-dd"))
                        Using dr = Await cmd.ExecuteReaderAsync
                            ' Because of limit 1 this loop runs at most once.
                            While dr.Read
                                Dim oDia As New ActivityPlanDairySummaryModel
                                oDia.DiaryID = Guid.Parse(dr("DiaryID"))
                                oDia.ActivityPlanYear = Guid.Parse(dr("ActivityPlanYear"))
                                oDia.SessionNo = dr("SessionNo")
                                oDia.StartDateTime = dr("StartDateTime")
                                oDia.Duration = CInt(dr("Duration"))
                                oDia.Status = dr("Status")
                                NextDiaryStartDate = oDia
                                MasterOwnerID = Guid.Parse(dr("Owner"))
                            End While
                        End Using
                    Catch ex As Exception
                        ' The error reply records the exception and the command text; ReplyObject
                        ' is left unset.
                        oReply.Success = False
                        oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        Return oReply
                    End Try
                End Using
            End Using
        End If
        ' Runs when the forward search found nothing or was skipped. It takes the latest session
        ' on or before FromDate and on or after the lower bound.
        If NextDiaryStartDate Is Nothing Then

            Using cnn As New DatabaseConnection
                ' Here {3} becomes Desc, so limit 1 returns the most recent session in the window
                ' rather than the earliest.
                Using cmd = New SqliteCommand(String.Format(findNextDiarysql, "@ActivityPlan", "<=", "@FromDate", "Desc", ">=", "@ToDate"), cnn.Connection)
                    Try
                        cmd.CommandType = CommandType.Text
                        cmd.Parameters.AddWithValue("@ActivityPlan", ActivityPlan.ToString)
                        cmd.Parameters.AddWithValue("@FromDate", FromDate.ToString("yyyy-MM-dd"))
                        ' The lower bound is ToDate minus a year. Example: in the in-year case
                        ' ToDate is start plus twelve months, so the window runs from the year
                        ' start to today. In the ended-year case ToDate was set to the start, so
                        ' the bound is one year before it.
                        cmd.Parameters.AddWithValue("@ToDate", ToDate.AddYears(-1).ToString("yyyy-MM-dd"))
                        Using dr = Await cmd.ExecuteReaderAsync
                            While dr.Read
                                Dim oDia As New ActivityPlanDairySummaryModel
                                oDia.DiaryID = Guid.Parse(dr("DiaryID"))
                                oDia.ActivityPlanYear = Guid.Parse(dr("ActivityPlanYear"))
                                oDia.SessionNo = dr("SessionNo")
                                oDia.StartDateTime = dr("StartDateTime")
                                oDia.Duration = CInt(dr("Duration"))
                                oDia.Status = dr("Status")
                                NextDiaryStartDate = oDia
                                MasterOwnerID = Guid.Parse(dr("Owner"))
                            End While
                        End Using
                    Catch ex As Exception
                        oReply.Success = False
                        oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        Return oReply
                    End Try
                End Using
            End Using
        End If
        ' A third search is reached only in the in-year case when neither earlier search matched.
        If NextDiaryStartDate Is Nothing Then
            If CheckYearAfterUntilNoDiarysFound Then
                ' Resets ToDate to twelve months after the start; FromDate is still today, so this
                ' runs the forward window from today again.
                ToDate = StartAcademicYear.AddMonths(12)
                Using cnn As New DatabaseConnection
                    Using cmd = New SqliteCommand(String.Format(findNextDiarysql, "@ActivityPlan", ">=", "@FromDate", "", "<", "@ToDate"), cnn.Connection)
                        Try
                            cmd.CommandType = CommandType.Text
                            cmd.Parameters.AddWithValue("@ActivityPlan", ActivityPlan.ToString)
                            cmd.Parameters.AddWithValue("@FromDate", FromDate.ToString("yyyy-MM-dd"))
                            cmd.Parameters.AddWithValue("@ToDate", ToDate.ToString("yyyy-MM-dd"))
                            Using dr = Await cmd.ExecuteReaderAsync
                                While dr.Read
                                    Dim oDia As New ActivityPlanDairySummaryModel
                                    oDia.DiaryID = Guid.Parse(dr("DiaryID"))
                                    oDia.ActivityPlanYear = Guid.Parse(dr("ActivityPlanYear"))
                                    oDia.SessionNo = dr("SessionNo")
                                    oDia.StartDateTime = dr("StartDateTime")
                                    oDia.Duration = CInt(dr("Duration"))
                                    oDia.Status = dr("Status")
                                    NextDiaryStartDate = oDia
                                    MasterOwnerID = Guid.Parse(dr("Owner"))
                                End While
                            End Using
                        Catch ex As Exception
                            oReply.Success = False
                            oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                            Return oReply
                        End Try
                    End Using
                End Using
            End If
        End If
        ' The remaining queries run only once a session has been found; each one keys on the
        ' ActivityPlanYear and SessionNo of that session.
        If NextDiaryStartDate IsNot Nothing Then
            ' Cleared so that the first qualifying row read below becomes the primary teacher.
            NextDiaryStartDate.PrimaryTeacher = Nothing
            NextDiaryStartDate.TeacherSummaryList = New List(Of Models.ITeacherSummary)
            ' Reuses the variable for the teacher query: every category 32 diary owner sharing
            ' this plan year and session number, joined to their contact details.
            findNextDiarysql = "Select Owner,FirstName,LastName,WorkEmail 
						from tblDiary 
						inner join tblContact on ContactID=Owner
						where ActivityPlanYear={0}
						and SessionNo={1}
						and tblDiary.ContactCategory=32"
            Using cnn As New DatabaseConnection
                Using cmd = New SqliteCommand(String.Format(findNextDiarysql, "@ActivityPlanYear", "@SessionNo"), cnn.Connection)
                    Try
                        cmd.CommandType = CommandType.Text
                        cmd.Parameters.AddWithValue("@ActivityPlanYear", NextDiaryStartDate.ActivityPlanYear.ToString)
                        cmd.Parameters.AddWithValue("@SessionNo", NextDiaryStartDate.SessionNo)
                        Using dr = Await cmd.ExecuteReaderAsync
                            While dr.Read
                                ' The query has no ORDER BY, so which teacher is primary depends
                                ' on the order SQLite returns rows. Rows whose owner is an empty
                                ' string are skipped here.
                                If NextDiaryStartDate.PrimaryTeacher Is Nothing AndAlso CStr(dr("Owner")) <> "" Then
                                    NextDiaryStartDate.PrimaryTeacher = Guid.Parse(dr("Owner"))
                                End If
                                ' Each returned row is added to the list, including the row picked
                                ' as primary.
                                NextDiaryStartDate.TeacherSummaryList.Add(New Models.TeacherSummaryModel With {
                                    .TeacherID = Guid.Parse(dr("Owner")),
                                    .FirstName = dr("FirstName"),
                                    .LastName = dr("LastName"),
                                    .WorkEmail = dr("WorkEmail")
                                })
                            End While
                        End Using
                    Catch ex As Exception
                        oReply.Success = False
                        oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        Return oReply
                    End Try
                End Using
            End Using
        End If
        If NextDiaryStartDate IsNot Nothing Then
            Using cnn As New DatabaseConnection
                ' Totals for the owner of the matched diary. That diary itself meets both
                ' conditions, so the aggregate covers at least one row and the SUM columns have
                ' values.
                Using cmd As New SqliteCommand(String.Format(sql, "@ActivityPlanYear", "@Owner"), cnn.Connection)
                    Try
                        cmd.CommandType = CommandType.Text
                        cmd.Parameters.AddWithValue("@ActivityPlanYear", NextDiaryStartDate.ActivityPlanYear.ToString)
                        cmd.Parameters.AddWithValue("@Owner", MasterOwnerID.ToString)
                        Using dr = Await cmd.ExecuteReaderAsync
                            While dr.Read
                                ' ReadSQLiteNullable converts the SQLite aggregate values into
                                ' nullable dates.
                                NextDiaryStartDate.MasterOwnerFirstDiaryDate = CoreFunctions.ReadSQLiteNullable(Of Date)(dr("FirstDiaryDate"), "DateTime")
                                NextDiaryStartDate.MasterOwnerLastDiaryDate = CoreFunctions.ReadSQLiteNullable(Of Date)(dr("LastDiaryDate"), "DateTime")
                                NextDiaryStartDate.ConfirmedLastDiaryDate = CoreFunctions.ReadSQLiteNullable(Of Date)(dr("ConfirmedLastDiaryDate"), "DateTime")
                                ' The counts are assigned directly from the reader, relying on the
                                ' SUM values described above.
                                NextDiaryStartDate.NoOfSessions = dr("NoOfSessions")
                                NextDiaryStartDate.NoffSessionsToDate = dr("NoffSessionsToDate")
                                NextDiaryStartDate.NoOfSessionsDelivered = dr("NoOfSessionsDelivered")
                            End While
                        End Using
                    Catch ex As Exception
                        oReply.Success = False
                        oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        Return oReply
                    End Try
                End Using
                ' For a teacher-owned schedule, the same open connection runs a second query for
                ' that teacher's dates in the matched plan year.
                If ScheduleOwnerType = XperiosEnums.ScheduleOwnerTypeEnum.Teacher Then
                    Using cmd As New SqliteCommand(String.Format(sqlFirstLastNoDates, "@ActivityPlanYear", "@Owner"), cnn.Connection)
                        Try
                            cmd.CommandType = CommandType.Text
                            cmd.Parameters.AddWithValue("@ActivityPlanYear", NextDiaryStartDate.ActivityPlanYear.ToString)
                            ' The filter uses the caller's ScheduleOwnerID rather than
                            ' MasterOwnerID, so the teacher's dates can differ from the master
                            ' owner's dates read above.
                            cmd.Parameters.AddWithValue("@Owner", ScheduleOwnerID.ToString)
                            Using dr = Await cmd.ExecuteReaderAsync
                                While dr.Read
                                    ' When the teacher has no diaries in this plan year, MIN and
                                    ' MAX return NULL, so these fields may stay empty.
                                    NextDiaryStartDate.TeacherFirstDiaryDate = CoreFunctions.ReadSQLiteNullable(Of Date)(dr("FirstDiaryDate"), "DateTime")
                                    NextDiaryStartDate.TeacherLastDiaryDate = CoreFunctions.ReadSQLiteNullable(Of Date)(dr("LastDiaryDate"), "DateTime")
                                End While
                            End Using
                        Catch ex As Exception
                            oReply.Success = False
                            oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                            Return oReply
                        End Try
                    End Using
                End If
            End Using
        End If
        ' On the normal path ReplyObject is the matched session, or Nothing when no search found
        ' one; Success is not set on this path.
        oReply.ReplyObject = NextDiaryStartDate
        Return oReply
    End Function

#End Region

End Class
