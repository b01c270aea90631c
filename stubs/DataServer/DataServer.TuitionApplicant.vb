' Part of the data server stand-in (DataServer.vb), which stands in for the program's REST data
' server: the tuition applications' named service that 039's HttpRestClientParameters posts to
' ("Service/SaveTuitionApplicantService", a TuitionApplicantSaveRequest), for the diary steps of a
' start date change (TuitionApplicantViewModel.52.2 DefineEditStartDateAsync and
' ReschedulePupilDiaryAsync).
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json.Linq

Partial Public Class DataServer

    ''' <summary>
    ''' A DiaryDefineEditStartDate_Request sets the start date of the application it names; a
    ''' DiaryReschedulePupilDiary_Request after a start change deletes that application's diary
    ''' entries that begin before the new start (the deletes logged for the caches).
    ''' </summary>
    Private Function SaveTuitionApplicantService(Db As SqliteConnection, Body As String) As ServerReplyContext
        Dim Request = JObject.Parse(Body)
        Dim Define = TryCast(Request("DiaryDefineEditStartDate_Request"), JObject)
        If Define IsNot Nothing AndAlso Define("PupilActivity_ApplicationID")?.Type = JTokenType.String Then
            Dim Applicants = GetModelTable("TuitionApplicant")
            EnsureTable(Db, Applicants)
            Using Cmd As New SqliteCommand($"Update [{Applicants.TableName}] set StartDate = @Start, ModifiedDateTime = @Stamp, LastSyncDateTime = @Stamp where TuitionApplicant = @ID", Db)
                Cmd.Parameters.AddWithValue("@Start", ToDb(Define("PupilActivity_Start").ToObject(Of Date?)()))
                Cmd.Parameters.AddWithValue("@Stamp", ToDb(Date.Now))
                Cmd.Parameters.AddWithValue("@ID", ToDb(Define("PupilActivity_ApplicationID").ToObject(Of Guid)()))
                Cmd.ExecuteNonQuery()
            End Using
        End If

        Dim Reschedule = TryCast(Request("DiaryReschedulePupilDiary_Request"), JObject)
        If Reschedule IsNot Nothing AndAlso Reschedule("RescheduleAfterChangeStart")?.ToObject(Of Boolean)() AndAlso
            Reschedule("PupilActivity_ApplicationID")?.Type = JTokenType.String AndAlso Reschedule("PupilActivity_Start")?.Type = JTokenType.Date Then
            Dim Diaries = GetModelTable("Diary")
            EnsureTable(Db, Diaries)
            Dim Stamp = ToDb(Date.Now)
            Using Tx = Db.BeginTransaction()
                For Each Statement In {$"Insert into tblDeleteLog (TableName, RecordID, DeletedDateTime) Select '{Diaries.TableName}', DiaryID, @Stamp from [{Diaries.TableName}] where TuitionApplicant = @ID and StartDateTime < @Start",
                                 $"Delete from [{Diaries.TableName}] where TuitionApplicant = @ID and StartDateTime < @Start"}
                    Using Cmd As New SqliteCommand(Statement, Db, Tx)
                        Cmd.Parameters.AddWithValue("@Stamp", Stamp)
                        Cmd.Parameters.AddWithValue("@ID", ToDb(Reschedule("PupilActivity_ApplicationID").ToObject(Of Guid)()))
                        Cmd.Parameters.AddWithValue("@Start", ToDb(Reschedule("PupilActivity_Start").ToObject(Of Date)()))
                        Cmd.ExecuteNonQuery()
                    End Using
                Next
                Tx.Commit()
            End Using
        End If

        Return New ServerReplyContext
    End Function

End Class
