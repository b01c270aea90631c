' Keeps a local SQLite activity plan table at an expected schema version, turns joined lookup rows
' into LKActivityPlanModel objects, and sends two activity plan requests to the remote service
' through the base proxy's GetModelListAsync. UseMasterDatabase is shared by every local step: it
' chooses the table name suffix, the create statements and the lookup SQL transform. The
' constructors set it, together with the API key and the unauthorised-service flag the base class
' reads. ValidateLocalTable creates the table that the lookup query and ReadLookup later read
' from.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite
Partial Public Class ActivityPlanProxy
    Inherits TortenixBaseProxy

	''' <summary>
	''' Leaves UseMasterDatabase, APIKey and UseUnauthorisedAPIService at whatever the base class
	''' gives them.
	''' </summary>
	Sub New()
	End Sub
	''' <summary>
	''' UseUnauthorisedAPIService defaults to True here but to False in the overload without a key,
	''' so picking an overload also changes that flag.
	''' </summary>
	Sub New(ByVal APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
		Me.APIKey = APIKey
	End Sub

	''' <summary>
	''' Sets no API key, so APIKey keeps its base class value.
	''' </summary>
	Sub New(ByVal UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
	End Sub

	''' <summary>
	''' ReplyObject is True when the table already existed at the expected version, and False when
	''' the table was created or rebuilt. Success is False, with the error context copied over, when
	''' any step fails.
	''' </summary>
	Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
		Dim Reply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
		Dim TableName As String = "tblActivityPlan"
		' With the master flag set, the name becomes "tblActivityPlanMaster", so the normal and
		' master tables are versioned and rebuilt separately.
		If UseMasterDatabase Then
			TableName = TableName & "Master"
		End If
		' Raising this number makes every local copy whose stored version differs drop its table
		' and build it again, which discards the rows it held.
		Dim ExpectedVer As Integer = 1
		Using dbconn As New DatabaseConnection
			'First confirm the database is still a usable version
			Dim rLocalVer As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, dbconn.Connection)
			' The failure is converted to a Boolean reply with False, so the caller still gets the
			' original error.
			If Not rLocalVer.Success Then
				Return rLocalVer.AsServerObjectReplyContext(False)
			End If
			Dim rTableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, dbconn.Connection)
			If Not rTableExists.Success Then
				Return rTableExists
			End If
			' For example, a stored version of 0 with the table present means the table is dropped
			' and recreated. A missing table is always created, whatever version is stored.
			If rLocalVer.ReplyObject <> ExpectedVer OrElse Not rTableExists.ReplyObject Then
				' The drop only runs when the table exists, because a plain "Drop table" on a
				' missing table is an SQLite error and would end validation early.
				If rTableExists.ReplyObject Then
					Dim rDropTable As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", dbconn.Connection)
					If Not rDropTable.Success Then
						Reply.Success = False
						Reply.ErrorContext = rDropTable.ErrorContext
						Return Reply
					End If
				End If
				'create the table
				Dim SQLList As List(Of String) = ActivityPlanModel.GetCreateSQLite(UseMasterDatabase)
				' The statements run in list order and the loop stops at the first failure.
				' Statements that already ran are not undone.
				For Each sql As String In SQLList
					Dim rCreate As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sql, dbconn.Connection)
					If Not rCreate.Success Then
						Reply.Success = False
						Reply.ErrorContext = rCreate.ErrorContext
						Return Reply
					End If
				Next
				' False tells the caller the table is new and empty, so any local data has to be
				' loaded again.
				Reply.ReplyObject = False
			End If
		End Using
		Return Reply
    End Function

    ''' <summary>
    ''' The reader must be on a row from the LookupSQL query, because columns are read by their
    ''' alias names. ActivityPlan, ServiceType, Activity and LedgerCode are parsed directly and need
    ''' Guid text. Columns that can be null, including every left-joined one, go through
    ''' ReadSQLiteNullable with a type name.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKActivityPlanModel
        Return New LKActivityPlanModel With {
            .ActivityPlan = Guid.Parse(sdr("ActivityPlan")),
            .ActivityPlanDsc = sdr("ActivityPlanDsc"),
            .ServiceType = Guid.Parse(sdr("ServiceType")),
            .Debtor = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Debtor"), "Guid"),
            .ContactCategory = sdr("ContactCategory"),
            .VenueID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("VenueID"), "Guid"),
            .StartDate = sdr("StartDate"),
            .EndDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("EndDate"), "DateTime"),
            .Activity = Guid.Parse(sdr("Activity")),
            .GroupID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("GroupID"), "Guid"),
            .Audition = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Audition"), "Guid"),
            .EventID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("EventID"), "Guid"),
            .ExamSession = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ExamSession"), "Guid"),
            .LinkedToTerms = sdr("LinkedToTerms"),
            .IgnoreBankHolidays = sdr("IgnoreBankHolidays"),
            .LedgerCode = Guid.Parse(sdr("LedgerCode")),
            .VATCode = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("VATCode"), "Guid"),
            .ActivityDsc = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("ActivityDsc"), "String"),
            .ActivityGroupDsc = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("ActivityGroupDsc"), "String"),
            .ServiceTypeDsc = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("ServiceTypeDsc"), "String"),
            .ServiceTypeCategory = CoreFunctions.ReadSQLiteNullable(Of Byte)(sdr("ServiceTypeCategory"), "Byte"),
            .DebtorIndividual = CoreFunctions.ReadSQLiteNullable(Of Boolean)(sdr("DebtorIndividual"), "Boolean"),
            .DebtorFirstName = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("DebtorFirstName"), "String"),
            .DebtorLastName = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("DebtorLastName"), "String"),
            .DebtorContactName = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("DebtorContactName"), "String"),
            .DebtorAddressLine1 = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("DebtorAddressLine1"), "String"),
            .DebtorAddressLin2 = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("DebtorAddressLin2"), "String"),
            .DebtorTown = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("DebtorTown"), "String"),
            .DebtorPostCode = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("DebtorPostCode"), "String"),
            .DebtorLandLine1 = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("DebtorLandLine1"), "String"),
            .DebtorMobile1 = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("DebtorMobile1"), "String"),
            .DebtorEmail = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("DebtorEmail"), "String"),
            .VenueName = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("VenueName"), "String")
        }
    End Function

    ''' <summary>
    ''' Left joins keep plans that have no matching activity, group, service type, debtor or venue,
    ''' and the joined columns then come back null. Both the debtor and the venue read from
    ''' tblContact, under the aliases DC and VC. The misspelt alias DebtorAddressLin2 has to stay
    ''' the same as the name ReadLookup reads.
    ''' </summary>
    Public Function LookupSQL() As String
        Return TransformLookupSQL("select tblActivityPlan.ActivityPlan,
			tblActivityPlan.ActivityPlanDsc,
			tblActivityPlan.ServiceType,
			tblActivityPlan.Debtor,
			tblActivityPlan.ContactCategory,
			tblActivityPlan.VenueID,
			tblActivityPlan.StartDate,
			tblActivityPlan.EndDate,
			tblActivityPlan.Activity,
			tblActivityPlan.GroupID,
			tblActivityPlan.Audition,
			tblActivityPlan.EventID,
			tblActivityPlan.ExamSession,
			tblActivityPlan.LinkedToTerms,
			tblActivityPlan.IgnoreBankHolidays,
			tblActivityPlan.LedgerCode,
			tblActivityPlan.VATCode,
			tblActivity.ActivityDsc,
			tblActivityGroup.ActivityGroupDsc,
			tblServiceType.ServiceTypeDsc,
			tblServiceType.ServiceTypeCategory,
			DC.Individual as DebtorIndividual,
			DC.FirstName as DebtorFirstName,
			DC.LastName as DebtorLastName,
			DC.ContactName as DebtorContactName,
			DC.AddressLine1 as DebtorAddressLine1,
			DC.AddressLine2 as DebtorAddressLin2,
			DC.Town as DebtorTown,
			DC.PostCode as DebtorPostCode,
			DC.LandLine1 as DebtorLandLine1,
			DC.Mobile1 as DebtorMobile1,
			DC.Email as DebtorEmail,
			VC.ContactName as VenueName
			from tblActivityPlan
			left join tblActivity on tblActivity.Activity=tblActivityPlan.Activity
			left join tblActivityGroup on tblActivityGroup.ActivityGroup=tblActivity.ActivityGroup
			left join tblServiceType on tblServiceType.ServiceType=tblActivityPlan.ServiceType
			left join tblDebtor on tblDebtor.Debtor=tblActivityPlan.Debtor
			left join tblContact DC on DC.ContactID=tblDebtor.Debtor
			left join tblContact VC on VC.ContactID=tblActivityPlan.VenueID
		", UseMasterDatabase)
    End Function

    Public Class ActivityPlanDairySummaryModel
        Property DiaryID As Guid
        Property ActivityPlanYear As Guid
        Property SessionNo As Integer
        Property StartDateTime As Date
        Property Duration As String
        ''' <summary>
        ''' This list is not initialised, so it is Nothing until it is assigned.
        ''' </summary>
        Property TeacherSummaryList As List(Of ITeacherSummary)
        ''' <summary>
        ''' These values are nullable so that a missing teacher or date can be told apart from a
        ''' default value.
        ''' </summary>
        Property PrimaryTeacher As Guid?
        Property MasterOwnerFirstDiaryDate As Date?
        Property MasterOwnerLastDiaryDate As Date?
        Property TeacherFirstDiaryDate As Date?
        Property TeacherLastDiaryDate As Date?
        Property ConfirmedLastDiaryDate As Date?
        Property NoOfSessions As Integer
        Property NoffSessionsToDate As Integer
        Property NoOfSessionsDelivered As Integer
        Property Status As String

    End Class

    ''' <summary>
    ''' The plan Guid goes into the query string in its default hyphenated text form.
    ''' ConfigureAwait(False) means the code after the await does not need the caller's
    ''' synchronisation context.
    ''' </summary>
    Public Async Function DeleteLessonAsync(ActivityPlan As Guid) As Task(Of ServerModelListReplyContext(Of ActivityPlan_DeleteLessonModel))

        Dim ReqStr As String = $"ActivityPlan={ActivityPlan}"
        Return Await Me.GetModelListAsync(Of ActivityPlan_DeleteLessonModel)("ActivityPlan/DeleteLesson", ReqStr).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' The mask is sent as a plain integer and is not checked here. Its meaning depends on the
    ''' service that receives it.
    ''' </summary>
    Public Async Function GetActivityPlanModelListBySchoolIDAsync(SchoolID As Guid, ActivityPlanDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ActivityPlanModel))

        Dim ReqStr As String = $"SchoolID={SchoolID}&ActivityPlanDependantsMask={ActivityPlanDependantsMask}"

        Return Await Me.GetModelListAsync(Of ActivityPlanModel)("ActivityPlan/GetActivityPlanModelListBySchoolID", ReqStr).ConfigureAwait(False)

    End Function

End Class
