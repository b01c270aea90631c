' Gives diary data access in two ways: it keeps a local SQLite diary table in step with a fixed
' model version, and it builds and reads a joined lookup query for diary rows. It also sends diary
' queries to the remote service. The constructors set the UseMasterDatabase and
' UseUnauthorisedAPIService flags. UseMasterDatabase picks the tblDiaryMaster names over tblDiary
' in ValidateLocalTable, LookupSQL and the lookup WHERE clause. ReadLookup expects a reader whose
' columns carry the names and aliases that LookupSQL selects.
Imports System.Data.Common
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite

Partial Public Class DiaryProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Sets no flags itself, so UseMasterDatabase, UseUnauthorisedAPIService and APIKey keep
    ''' whatever values the base class gives them.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True here but to False in the Boolean-only overload
    ''' below, so the overload chosen changes that flag when it is omitted.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False,
                   Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey

    End Sub

    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster

    End Sub

#Region "Local Model"

    ''' <summary>
    ''' ReplyObject is True when the table already exists at the expected version, and False when it
    ''' had to be created or rebuilt. On any failure Success is False. For example, if the stored
    ''' version is 46 and the table exists, the table is dropped and recreated from DiaryModel, and
    ''' the method returns Success with ReplyObject False.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim toReturn As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim tableName As String = "tblDiary"
        ' With the master flag set, every step works on tblDiaryMaster instead.
        If UseMasterDatabase Then
            tableName &= "Master"
        End If

        Using cnn As New DatabaseConnection
            ' The stored version number is compared with this value, so raising it makes the next
            ' call drop and rebuild the table.
            Dim ModelVersionNo As Integer = 47

            Dim sVersionNo As ServerObjectReplyContext(Of Integer) =
                LocalDatabase.GetLocalObjectVersionNo(tableName, cnn.Connection)
            If Not sVersionNo.Success Then
                toReturn = sVersionNo.AsServerObjectReplyContext(False)
                Return toReturn
            Else
                Dim tableExists As ServerObjectReplyContext(Of Boolean) =
                    LocalDatabase.TableExists(tableName, cnn.Connection)
                If Not tableExists.Success Then
                    ' The reply already has the Boolean reply type, so a failed existence check is
                    ' returned unchanged.
                    Return tableExists
                Else
                    ' A rebuild happens when the version differs or the table is missing. If the
                    ' version matches 47 but the table is absent, the drop is skipped and only the
                    ' create statements run.
                    If Not sVersionNo.ReplyObject = ModelVersionNo OrElse Not tableExists.ReplyObject Then

                        ' The drop runs only for an existing table, because a plain DROP TABLE on
                        ' a missing table fails in SQLite and would abort the rebuild.
                        If tableExists.ReplyObject Then
                            Dim dropRS As ServerReplyContext =
                                LocalDatabase.ExecuteLocalSQL("Drop table " & tableName & "", cnn.Connection)
                            If Not dropRS.Success Then
                                toReturn.Success = False
                                toReturn.ErrorContext = dropRS.ErrorContext
                                Return toReturn
                            End If
                        End If

                        ' The statements run in list order and the loop stops at the first
                        ' failure, so statements that ran before it stay applied.
                        Dim lModel As List(Of String) = DiaryModel.GetCreateSQLite(UseMasterDatabase)
                        For Each sql As String In lModel
                            Dim createRS As ServerReplyContext =
                                LocalDatabase.ExecuteLocalSQL(sql, cnn.Connection)
                            If Not createRS.Success Then
                                toReturn.Success = False
                                toReturn.ErrorContext = createRS.ErrorContext
                                Return toReturn
                            End If
                        Next

                        ' False tells the caller that the table was freshly created, so any rows
                        ' it held before are gone.
                        toReturn.ReplyObject = False
                    End If

                End If
            End If
        End Using

        ' ReplyObject is still True here only when the existing table matched the version.
        Return toReturn


    End Function

    ''' <summary>
    ''' Maps one row of the LookupSQL result into an LKDiaryModel by column name. Guid.Parse throws
    ''' if DiaryID or Owner is null or not GUID text. Columns that may be null go through
    ''' ReadSQLiteNullable with a type name. The remaining columns are assigned straight from the
    ''' reader, so a DBNull in them fails the conversion.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKDiaryModel
        Dim toReturn As New LKDiaryModel With {
            .DiaryID = Guid.Parse(sdr("DiaryID")),
            .Owner = Guid.Parse(sdr("Owner")),
            .Subject = sdr("Subject"),
            .Location = sdr("Location"),
            .SubLocation = sdr("SubLocation"),
            .Description = sdr("Description"),
            .ContactCategory = sdr("ContactCategory"),
            .ActivityPlanYear = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ActivityPlanYear"), "Guid"),
            .AcademicYearTerm = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("AcademicYearTerm"), "Guid"),
            .AcademicYear = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("AcademicYear"), "Guid"),
            .SessionNo = sdr("SessionNo"),
            .Duration = sdr("Duration"),
            .StartDateTime = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("StartDateTime"), "DateTime"),
            .PupilOffset = sdr("PupilOffset"),
            .VenueRoom = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("VenueRoom"), "Guid"),
            .TaskResult = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("TaskResult"), "Guid"),
            .DiaryEntryType = sdr("DiaryEntryType"),
            .AllDayEvent = sdr("AllDayEvent"),
            .Reminder = sdr("Reminder"),
            .ReminderMinutesBeforeStart = sdr("ReminderMinutesBeforeStart"),
            .RegisterKey = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("RegisterKey"), "Guid"),
            .Assessment = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Assessment"), "Guid"),
            .TeachingGroup = sdr("TeachingGroup"),
            .Cost = sdr("Cost"),
            .PaymentType = sdr("PaymentType"),
            .TeacherContract = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("TeacherContract"), "Guid"),
            .AdhocPayment = sdr("AdhocPayment"),
            .TravelDistance = sdr("TravelDistance"),
            .TravelAllowance = sdr("TravelAllowance"),
            .BreakAllowance = sdr("BreakAllowance"),
            .LastNotification = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("LastNotification"), "DateTime"),
            .SchoolID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("SchoolID"), "Guid"),
            .CentreID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("CentreID"), "Guid"),
            .TeacherID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("TeacherID"), "Guid"),
            .TuitionApplicant = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("TuitionApplicant"), "Guid"),
            .GroupMemberID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("GroupMemberID"), "Guid"),
            .EventDelegate = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("EventDelegate"), "Guid"),
            .ConsultationEventSession = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ConsultationEventSession"), "Guid"),
            .ConsultationEventBooking = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ConsultationEventBooking"), "Guid"),
            .MadeUp = sdr("MadeUp"),
            .MakeUp = sdr("MakeUp"),
            .CustomerConfirmed = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("CustomerConfirmed"), "DateTime"),
            .CustomerDisputed = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("CustomerDisputed"), "DateTime"),
            .CustomerDisputedReason = sdr("CustomerDisputedReason"),
            .PayClaimProcessed = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("PayClaimProcessed"), "DateTime"),
            .CreditProcessed = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("CreditProcessed"), "DateTime"),
            .ActivityPlan = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ActivityPlan"), "Guid"),
            .FirstName = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("FirstName"), "String"),
            .LastName = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("LastName"), "String"),
            .ContactName = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("ContactName"), "String"),
            .ActivityRateDsc = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("ActivityRateDsc"), "String"),
            .ActivityPlanType = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("ActivityPlanType"), "String"),
            .PupilDuration = CoreFunctions.ReadSQLiteNullable(Of Integer)(sdr("PupilDuration"), "Integer"),
            .ContactTimeEquiv = CoreFunctions.ReadSQLiteNullable(Of Single)(sdr("ContactTimeEquiv"), "Single"),
            .BandTimeEquivType = CoreFunctions.ReadSQLiteNullable(Of Boolean)(sdr("BandTimeEquivType"), "Boolean"),
            .ContactTimeBand1Pupils = CoreFunctions.ReadSQLiteNullable(Of Integer)(sdr("ContactTimeBand1Pupils"), "Integer"),
            .ContactTimeBand1Duration = CoreFunctions.ReadSQLiteNullable(Of Single)(sdr("ContactTimeBand1Duration"), "Single"),
            .ContactTimeBand2Duration = CoreFunctions.ReadSQLiteNullable(Of Single)(sdr("ContactTimeBand2Duration"), "Single"),
            .GroupID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("GroupID"), "Guid"),
            .EventID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("EventID"), "Guid"),
            .SubjectDsc = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("SubjectDsc"), "String")
        }
        Return toReturn
    End Function

    ''' <summary>
    ''' Builds the lookup query against tblDiary names and hands the text and the master flag to
    ''' TransformLookupSQL, which produces the returned string. The joins resolve Owner against
    ''' tuition applicants, event delegates and group members. When ContactCategory is 512, the
    ''' contact is the pupil of the owner row that DiaryEntryType selects: 'S' for the tuition
    ''' applicant, 'E' for the event delegate, 'G' for the group member. Any other category uses
    ''' Owner as the ContactID directly.
    ''' </summary>
    Public Function LookupSQL() As String

        ' FirstName and LastName come from the contact when ContactCategory is 32. Otherwise they
        ' fall back to the tuition applicant's pupil names when no contact row joined. For
        ' example, category 8 with no matching contact yields PupilFirstName. Activity-rate and
        ' subject columns join only through the tuition applicant, so they are null for event and
        ' group owners.
        Dim sql As String = "select
			tblDiary.DiaryID,
			tblDiary.Owner,
			tblDiary.Subject,
			tblDiary.Location,
			tblDiary.SubLocation,
			tblDiary.Description,
			tblDiary.ContactCategory,
			tblDiary.ActivityPlanYear,
			tblDiary.AcademicYearTerm,
			tblDiary.AcademicYear,
			tblDiary.SessionNo,
			tblDiary.Duration,
			tblDiary.StartDateTime,
			tblDiary.PupilOffset,
			tblDiary.VenueRoom,
			tblDiary.TaskResult,
			tblDiary.DiaryEntryType,
			tblDiary.AllDayEvent,
			tblDiary.Reminder,
			tblDiary.ReminderMinutesBeforeStart,
			tblDiary.RegisterKey,
			tblDiary.Assessment,
			tblDiary.TeachingGroup,
			tblDiary.Cost,
			tblDiary.PaymentType,
			tblDiary.TeacherContract,
			tblDiary.AdhocPayment,
			tblDiary.TravelDistance,
			tblDiary.TravelAllowance,
			tblDiary.BreakAllowance,
			tblDiary.LastNotification,
			tblDiary.SchoolID,
			tblDiary.CentreID,
			tblDiary.TeacherID,
			tblDiary.TuitionApplicant,
			tblDiary.GroupMemberID,
			tblDiary.EventDelegate,
			tblDiary.ConsultationEventSession,
			tblDiary.ConsultationEventBooking,
			tblDiary.MadeUp,
			tblDiary.MakeUp,
			tblDiary.CustomerConfirmed,
			tblDiary.CustomerDisputed,
			tblDiary.CustomerDisputedReason,
			tblDiary.PayClaimProcessed,
			tblDiary.CreditProcessed,
			tblActivityPlanYear.ActivityPlan,
			case
			when tblDiary.ContactCategory=32 then tblContact.FirstName
			when tblContact.ContactID is Null then tblTuitionApplicant.PupilFirstName
			else tblContact.FirstName
			end as FirstName,
			case
			when tblDiary.ContactCategory=32 then tblContact.LastName
			when tblContact.ContactID is Null then tblTuitionApplicant.PupilLastName
			else tblContact.LastName
			end as LastName,
			tblContact.ContactName,
			TAR.ActivityRateDsc,
			TAR.ActivityPlanType,
			TAR.Duration PupilDuration,
			TAR.ContactTimeEquiv,
			TAR.BandTimeEquivType,
			TAR.ContactTimeBand1Pupils,
			TAR.ContactTimeBand1Duration,
			TAR.ContactTimeBand2Duration,
			tblActivityPlan.GroupID,
			tblActivityPlan.EventID,
			SubjectDsc
			from tblDiary
			left join tblActivityPlanYear on tblActivityPlanYear.ActivityPlanYear=tblDiary.ActivityPlanYear
			left join tblActivityPlan on tblActivityPlan.ActivityPlan=tblActivityPlanYear.ActivityPlan
			left join tblTuitionApplicant on tblTuitionApplicant.TuitionApplicant=tblDiary.Owner
			left join tblSubject on tblSubject.Subject=tblTuitionApplicant.Subject
			left join tblEventDelegate on tblEventDelegate.EventDelegate=tblDiary.Owner
			left join tblGroupMember on tblGroupMember.GroupMemberID=tblDiary.Owner
			left join tblContact on tblContact.ContactID = Case tblDiary.ContactCategory
			when 512 then
			case DiaryEntryType
			when 'S' then tblTuitionApplicant.PupilID
			when 'E' then tblEventDelegate.PupilID
			when 'G' then tblGroupMember.PupilID
			end
			else tblDiary.Owner
			end
			left join tblActivityRate TAR on TAR.ActivityRate=tblTuitionApplicant.ActivityRate
		"
        ' The master flag is passed along so the transform can adjust the tblDiary-based text for
        ' the master database.
        Return TransformLookupSQL(sql, UseMasterDatabase)

    End Function

    ''' <summary>
    ''' Sends the two values as a query string to the Diary/FindMessageRecipientsForPupils endpoint
    ''' through GetModelListAsync. The Guid is written in its default hyphenated form.
    ''' ConfigureAwait(False) keeps the continuation off the caller's synchronisation context.
    ''' </summary>
    Public Async Function FindMessageRecipientsForPupilsAsync(ActivityplanYear As Guid, SessionNo As Integer) As Task(Of ServerModelListReplyContext(Of Diary_FindMessageRecipientsForPupilsModel))
        Dim args As String = $"ActivityplanYear={ActivityplanYear}&SessionNo={SessionNo}"
        Return Await GetModelListAsync(Of Diary_FindMessageRecipientsForPupilsModel)($"Diary/FindMessageRecipientsForPupils", args).ConfigureAwait(False)
    End Function

    Public Async Function DiaryLookupByActivityPlanYearSessionNoAsync(ActivityPlanYear As Guid, SessionNo As Integer) As Task(Of ServerLKModelListReplyContext(Of LKDiaryModel))
        ' The table prefix must match the table name used in the query, so it follows the master
        ' flag.
        Dim prefix As String = If(UseMasterDatabase, "tblDiaryMaster", "tblDiary")
        ' Both values are written inline as quoted literals. For SessionNo 3 without the master
        ' flag, the clause ends with "tblDiary.SessionNo = '3'". The clause is then passed to
        ' DiaryLookupAsync.
        Dim where As String = $"{prefix}.ActivityPlanYear = '{ActivityPlanYear}' And {prefix}.SessionNo = '{SessionNo}'"
        Return Await DiaryLookupAsync(where).ConfigureAwait(False)
    End Function


#End Region

End Class
