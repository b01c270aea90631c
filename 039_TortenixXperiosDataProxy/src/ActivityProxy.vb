' Gives the application access to activity data in two ways: it forwards requests to a remote
' service, and it keeps a local SQLite copy of the activity table. Remote calls format their
' arguments into a query string and pass it, with a route name, to inherited helpers. Local work
' uses "tblActivity", or "tblActivityMaster" when UseMasterDatabase is set by the constructor, so
' every local method on one instance reads and writes the same table. ValidateLocalTable rebuilds
' that table when its schema version is out of date. The sync methods then upsert, delete or flag
' rows inside a transaction. The lookup methods append filters to LookupSQL and map each row
' through ReadLookup. Errors come back as reply contexts with Success set to False, not as
' exceptions.
Imports System.Data.Common
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ActivityProxy
	Inherits TortenixBaseProxy

	''' <summary>
	''' Six branches joined by UNION ALL. Each branch yields the same 18 columns in the same order,
	''' because UNION ALL pairs columns by position and SelectLookupActivityAsync reads them by
	''' name. Where a source table lacks a column, a literal fills it: '', null, 0 or 'L'. A row
	''' matches when the contact is its booker, pupil or debtor, or is the pupil's first or second
	''' contact with a relationship type flagged ParentGuardianCarer=1. The relationship joins are
	''' left outer joins, so pupils without a relationship type can still match by the other
	''' conditions. Every fragment starts with spaces or tabs so tokens never run together when the
	''' pieces are concatenated.
	''' </summary>
	Private Const sql_Activity_SelectByContactIDModel As String = "      Select tblServiceType.ServiceTypeCategory AS ServiceTypeCategory," &
		"             Booker," &
		"             Debtor," &
		"             tblServiceType.ServiceType As ServiceType," &
		"             TuitionApplicant AS ActivityID," &
		"             ApplicationDateTime AS ApplicationDateTime," &
		"             ApplicationRef AS ApplicationRef," &
		"             Status as ActivityStatus," &
		"             '' AS LeaveReasonInfo," &
		"             p.FirstName as PupilFirstName," &
		"             p.LastName as PupilLastName," &
		"             T.PupilID AS PupilID," &
		"             null AS InvoiceTransID," &
		"             D.Title as ActivityDsc," &
		"             'L' as ParentStatus," &
		"             null as StartDate," &
		"             0 as ParentArchive," &
		"             0 AS ApplicantsRequireApproval" &
		"   from tblTuitionApplicant T" &
		"   inner join tblContact p On p.ContactID=T.PupilID" &
		"   inner join tblPupil PU On PU.PupilID = T.PupilID" &
		"   inner join tblProspectusItem PRI On PRI.ProspectusItem = T.ProspectusItem" &
		"   inner join tblProspectus PR On PR.Prospectus = PRI.Prospectus" &
		"   inner join tblServiceType On tblServiceType.ServiceType = PR.ServiceType" &
		"   left outer join tblRelationshipType R1 On R1.RelationshipType=PU.Contact1RelationshipType" &
		"   left outer join tblRelationshipType R2 On R2.RelationshipType=PU.Contact2RelationshipType" &
		"   inner join tblProspectusItemLanguage D On D.ProspectusItem = T.ProspectusItem And Language=@Language" &
		"   Where Booker = @ContactID" &
		"   Or  T.PupilID = @ContactID" &
		"   Or Debtor = @ContactID" &
		"   Or (PU.Contact1ID = @ContactID And R1.ParentGuardianCarer=1)" &
		"   Or (PU.Contact2ID = @ContactID And R2.ParentGuardianCarer=1) union all Select 2 As ServiceTypeCategory," &
		"   " & vbTab & vbTab & vbTab & " Booker," &
		vbTab & vbTab & vbTab & " Debtor," &
		vbTab & vbTab & vbTab & " ServiceType as ServiceType," &
		"             EventDelegate AS ActivityID," &
		"             ApplicationDateTime AS ApplicationDateTime," &
		"             ApplicationRef AS ApplicationRef," &
		"             Status as ActivityStatus," &
		"             LeaveReasonInfo AS LeaveReasonInfo," &
		"             p.FirstName as PupilFirstName," &
		"             p.LastName as PupilLastName," &
		"             D.PupilID AS PupilID," &
		"             InvoiceTransID AS InvoiceTransID," &
		"             tblEvent.EventDsc as ActivityDsc," &
		"             tblEvent.EventStatus as ParentStatus," &
		"             tblEvent.StartDate as StartDate," &
		"             tblEvent.Archive as ParentArchive," &
		"             tblEvent.ApplicantsRequireApproval AS ApplicantsRequireApproval" &
		"   from tblEventDelegate D" &
		"   inner join tblEvent On tblEvent.EventID=D.EventID" &
		"   inner join tblContact p On p.ContactID=D.PupilID" &
		"   inner join tblPupil PU On PU.PupilID = D.PupilID" &
		"   left outer join tblRelationshipType R1 On R1.RelationshipType=PU.Contact1RelationshipType" &
		"   left outer join tblRelationshipType R2 On R2.RelationshipType=PU.Contact2RelationshipType" &
		"   Where Booker = @ContactID" &
		"   Or  D.PupilID = @ContactID" &
		"   Or Debtor = @ContactID" &
		"   Or (PU.Contact1ID = @ContactID And R1.ParentGuardianCarer=1)" &
		"   Or (PU.Contact2ID = @ContactID And R2.ParentGuardianCarer=1) union all Select 4 As ServiceTypeCategory," &
		"   " & vbTab & vbTab & vbTab & " Booker," &
		vbTab & vbTab & vbTab & " Booker as Debtor," &
		vbTab & vbTab & vbTab & " ServiceType as ServiceType," &
		"             GroupMemberID AS ActivityID," &
		"             ApplicationDateTime AS ApplicationDateTime," &
		"             ApplicationRef AS ApplicationRef," &
		"             Status as ActivityStatus," &
		"             '' AS LeaveReasonInfo," &
		"             p.FirstName as PupilFirstName," &
		"             p.LastName as PupilLastName," &
		"             G.PupilID AS PupilID," &
		"             null AS InvoiceTransID," &
		"             tblGroup.GroupDsc as ActivityDsc," &
		"             'L' as ParentStatus," &
		"             G.StartDate as StartDate," &
		"             tblGroup.Archive as ParentArchive," &
		"             0 AS ApplicantsRequireApproval" &
		"   from tblGroupMember G" &
		"   inner join tblGroup On tblGroup.GroupID=G.GroupID" &
		"   inner join tblContact p On p.ContactID=G.PupilID" &
		"   inner join tblPupil PU On PU.PupilID = G.PupilID" &
		"   left outer join tblRelationshipType R1 On R1.RelationshipType=PU.Contact1RelationshipType" &
		"   left outer join tblRelationshipType R2 On R2.RelationshipType=PU.Contact2RelationshipType" &
		"   Where Booker = @ContactID" &
		"   Or  G.PupilID = @ContactID" &
		"   Or (PU.Contact1ID = @ContactID And R1.ParentGuardianCarer=1)" &
		"   Or (PU.Contact2ID = @ContactID And R2.ParentGuardianCarer=1) union all Select 5 As ServiceTypeCategory," &
		"   " & vbTab & vbTab & vbTab & " Booker," &
		vbTab & vbTab & vbTab & " Debtor," &
		vbTab & vbTab & vbTab & " ServiceType as ServiceType," &
		"             AuditionApplicant AS ActivityID," &
		"             ApplicationDateTime AS ApplicationDateTime," &
		"             ApplicationRef AS ApplicationRef," &
		"             Status as ActivityStatus," &
		"             LeaveReasonInfo AS LeaveReasonInfo," &
		"             p.FirstName as PupilFirstName," &
		"             p.LastName as PupilLastName," &
		"             A.PupilID AS PupilID," &
		"             InvoiceTransID AS InvoiceTransID," &
		"             tblAudition.AuditionDsc as ActivityDsc," &
		"             tblAudition.AuditionStatus as ParentStatus," &
		"             tblAudition.StartDate as StartDate," &
		"             tblAudition.Archive as ParentArchive," &
		"             0 AS ApplicantsRequireApproval" &
		"   from tblAuditionApplicant A" &
		"   inner join tblAudition On tblAudition.Audition=A.Audition" &
		"   inner join tblContact p On p.ContactID=A.PupilID" &
		"   inner join tblPupil PU On PU.PupilID = A.PupilID" &
		"   left outer join tblRelationshipType R1 On R1.RelationshipType=PU.Contact1RelationshipType" &
		"   left outer join tblRelationshipType R2 On R2.RelationshipType=PU.Contact2RelationshipType" &
		"   Where Booker = @ContactID" &
		"   Or  A.PupilID = @ContactID" &
		"   Or Debtor = @ContactID" &
		"   Or (PU.Contact1ID = @ContactID And R1.ParentGuardianCarer=1)" &
		"   Or (PU.Contact2ID = @ContactID And R2.ParentGuardianCarer=1) union all Select 7 As ServiceTypeCategory," &
		"   " & vbTab & vbTab & vbTab & " Booker," &
		vbTab & vbTab & vbTab & " Debtor," &
		vbTab & vbTab & vbTab & " ServiceType as ServiceType," &
		"             ExamSessionApplicant AS ActivityID," &
		"             ApplicationDateTime AS ApplicationDateTime," &
		"             ApplicationRef AS ApplicationRef," &
		"             Status as ActivityStatus," &
		"             LeaveReasonInfo AS LeaveReasonInfo," &
		"             p.FirstName as PupilFirstName," &
		"             p.LastName as PupilLastName," &
		"             A.PupilID AS PupilID," &
		"             InvoiceTransID AS InvoiceTransID," &
		"             tblExamSession.ExamSessionDsc as ActivityDsc," &
		"             tblExamSession.ExamSessionStatus as ParentStatus," &
		"             tblExamSession.StartDate as StartDate," &
		"             tblExamSession.Archive as ParentArchive," &
		"             0 AS ApplicantsRequireApproval" &
		"   from tblExamSessionApplicant A" &
		"   inner join tblExamSession On tblExamSession.ExamSession=A.ExamSession" &
		"   inner join tblContact p On p.ContactID=A.PupilID" &
		"   inner join tblPupil PU On PU.PupilID = A.PupilID" &
		"   left outer join tblRelationshipType R1 On R1.RelationshipType=PU.Contact1RelationshipType" &
		"   left outer join tblRelationshipType R2 On R2.RelationshipType=PU.Contact2RelationshipType" &
		"   Where Booker = @ContactID" &
		"   Or  A.PupilID = @ContactID" &
		"   Or Debtor = @ContactID" &
		"   Or (PU.Contact1ID = @ContactID And R1.ParentGuardianCarer=1)" &
		"   Or (PU.Contact2ID = @ContactID And R2.ParentGuardianCarer=1) union all Select 9 As ServiceTypeCategory," &
		vbTab & vbTab & vbTab & " null as Booker," &
		vbTab & vbTab & vbTab & " Debtor," &
		vbTab & vbTab & vbTab & " ServiceType as ServiceType," &
		"            StudyMember AS ActivityID," &
		"            OfferDate AS ApplicationDateTime," &
		"            ApplicationRef AS ApplicationRef," &
		"            Status as ActivityStatus," &
		"            LeaveReasonInfo AS LeaveReasonInfo," &
		"            p.FirstName as PupilFirstName," &
		"            p.LastName as PupilLastName," &
		"            S.PupilID AS PupilID," &
		"            InvoiceTransID AS InvoiceTransID," &
		"            tblStudy.StudyDsc as ActivityDsc," &
		"            tblStudy.StudyStatus as ParentStatus," &
		"            tblStudy.StartDate as StartDate," &
		"            tblStudy.Archive as ParentArchive," &
		"            0 AS ApplicantsRequireApproval" &
		"  from tblStudyMember S" &
		"  inner join tblStudy On tblStudy.Study=S.Study" &
		"  inner join tblContact p On p.ContactID=S.PupilID" &
		"  inner join tblPupil PU On PU.PupilID = S.PupilID" &
		"  left outer join tblRelationshipType R1 On R1.RelationshipType=PU.Contact1RelationshipType" &
		"  left outer join tblRelationshipType R2 On R2.RelationshipType=PU.Contact2RelationshipType" &
		"  Where S.PupilID = @ContactID" &
		"  Or Debtor = @ContactID" &
		"  Or (PU.Contact1ID = @ContactID And R1.ParentGuardianCarer=1)" &
		"  Or (PU.Contact2ID = @ContactID And R2.ParentGuardianCarer=1)"

	''' <summary>
	''' Leaves UseMasterDatabase, UseUnauthorisedAPIService and APIKey at the values the base
	''' constructor gives them.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' UseUnauthorisedAPIService defaults to True in this overload but to False in the Boolean-only
	''' overload below. Callers that omit it therefore get different behaviour depending on whether
	''' they pass an API key.
	''' </summary>
	Public Sub New(ByVal APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
		MyBase.New()
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
		Me.APIKey = APIKey
	End Sub

	Public Sub New(ByVal UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
		MyBase.New()
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
	End Sub

	''' <summary>
	''' ReplyObject stays True when the local table already exists at the expected version. It
	''' becomes False when the table had to be dropped and recreated, which means it now holds no
	''' rows. On any failed step, Success is False and the error context of that step is returned.
	''' </summary>
	Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
		Dim asr = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
		Dim TableName = "tblActivity"
		' The "Master" suffix picks a separate local table, so master and ordinary data never
		' share rows.
		If UseMasterDatabase Then
			TableName &= "Master"
		End If

		Using ldc = New DatabaseConnection()

			Dim CurrentVersion = 0

			' The expected schema version. The table is rebuilt only when the stored version
			' differs from this number or the table is missing. Example: stored version 4 with the
			' table present leads to a drop and a recreate, and ReplyObject is False.
			CurrentVersion = 5
			Dim srcGetObjectVersionNo = LocalDatabase.GetLocalObjectVersionNo(TableName, ldc.Connection)

			If srcGetObjectVersionNo.Success = False Then
				asr = srcGetObjectVersionNo.AsServerObjectReplyContext(False)

				Return asr

			End If

			Dim LocalVersion = srcGetObjectVersionNo.ReplyObject
			Dim srcGetTableExistence = LocalDatabase.TableExists(TableName, ldc.Connection)

			If srcGetTableExistence.Success = False Then
				' Returned as it is, so the caller sees the error context exactly as the existence
				' check produced it.
				Return srcGetTableExistence

			End If

			Dim LocalTableExists = srcGetTableExistence.ReplyObject

			If LocalVersion <> CurrentVersion OrElse LocalTableExists = False Then
				' A plain DROP TABLE fails in SQLite when the table does not exist, so the drop
				' runs only when the existence check found it.
				If LocalTableExists Then
					Dim srcDrop = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", ldc.Connection)

					If srcDrop.Success = False Then
						asr.Success = False
						asr.ErrorContext = srcDrop.ErrorContext

						Return asr

					End If

				End If

				' The model supplies a list of statements that are executed in order. The first
				' failure stops the loop and returns. No transaction wraps these statements, so
				' any that already ran stay applied.
				Dim SQLToCreateTable = Models.ActivityModel.GetCreateSQLite(UseMasterDatabase)

				For Each SQL In SQLToCreateTable
					Dim srcCreate = LocalDatabase.ExecuteLocalSQL(SQL, ldc.Connection)
					If srcCreate.Success = False Then
						asr.Success = False
						asr.ErrorContext = srcCreate.ErrorContext

						Return asr

					End If

				Next
				' Tells the caller the table is new and empty.
				asr.ReplyObject = False

			End If
		End Using

		Return asr

	End Function

	''' <summary>
	''' Reads columns by the names in LookupSQL's select list. Activity and ActivityGroup go through
	''' Guid.Parse, so they must be non-null GUID text; a NULL or malformed value throws, and
	''' ActivityLookupAsync's catch handles it. ResourceGroup and ReportDiscipline go through
	''' ReadSQLiteNullable, so NULL there becomes an empty nullable.
	''' </summary>
	Public Shared Function ReadLookup(ByVal sdr As Microsoft.Data.Sqlite.SqliteDataReader) As Models.LKActivityModel
		Return New Models.LKActivityModel() With {.Activity = Guid.Parse(sdr("Activity")), .ActivityDsc = sdr("ActivityDsc"), .ActivityGroup = Guid.Parse(sdr("ActivityGroup")), .ResourceGroup = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ResourceGroup"), "Guid"), .RequiresSubjects = sdr("RequiresSubjects"), .ReportDiscipline = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ReportDiscipline"), "Guid"), .Archive = sdr("Archive"), .ActivityGroupDsc = sdr("ActivityGroupDsc"), .TeacherActivityTypeDsc = sdr("TeacherActivityTypeDsc"), .TeacherActivityCategory = sdr("TeacherActivityCategory")}

	End Function

	''' <summary>
	''' Builds the base lookup query without WHERE or ORDER BY clauses, because ActivityLookupAsync
	''' appends them. The inner joins drop any activity whose group, or whose group's teacher
	''' activity type, has no matching row. TransformLookupSQL receives the same UseMasterDatabase
	''' flag that ActivityLookupAsync uses to qualify its appended column names.
	''' </summary>
	Public Function LookupSQL() As String
		Return TransformLookupSQL("Select Activity,
			tblActivity.ActivityDsc,
			tblActivity.ActivityGroup,
			tblActivity.ResourceGroup,
			tblActivity.RequiresSubjects,
			tblActivity.ReportDiscipline,
			tblActivity.Archive,
			tblActivityGroup.ActivityGroupDsc,
			tblTeacherActivityType.TeacherActivityTypeDsc,
			tblTeacherActivityType.TeacherActivityCategory
			From tblActivity
			inner join tblActivityGroup on tblActivityGroup.ActivityGroup=tblActivity.ActivityGroup
			inner join tblTeacherActivityType on tblTeacherActivityType.TeacherActivityType=tblActivityGroup.TeacherActivityType
		", UseMasterDatabase)

	End Function

	''' <summary>
	''' The remote methods below all follow one pattern. They format the arguments into a query
	''' string and pass it with a route to the inherited GetModelListAsync or GetModelAsync, then
	''' return its reply unchanged. Guids are formatted in the default hyphenated form.
	''' </summary>
	Public Async Function SelectActivitiesByContactAsync(ByVal ContactID As Guid) As Task(Of ServerModelListReplyContext(Of Models.Activity_SelectActivitiesByContactModel))
		Dim QueryString = String.Format("ContactID={0}", ContactID)
		Return Await GetModelListAsync(Of Models.Activity_SelectActivitiesByContactModel)("Activity/SelectActivitiesByContact", QueryString).ConfigureAwait(False)

	End Function

	''' <summary>
	''' Booleans format as "True" or "False". With all defaults the query string is
	''' "IncludeArchive=False&amp;Offset=0&amp;Take=10000", which asks for the first 10000 rows
	''' without archived ones.
	''' </summary>
	Public Async Function GetActivityModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of Models.ActivityModel))
		Dim QueryString = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
		Return Await GetModelListAsync(Of Models.ActivityModel)("Activity/GetActivityModelList", QueryString).ConfigureAwait(False)

	End Function

	''' <summary>
	''' Uses the single-model helper with the bare "Activity" route rather than a list route.
	''' </summary>
	Public Async Function GetActivityModelAsync(ByVal Activity As Guid) As Task(Of ServerModelReplyContext(Of Models.ActivityModel))
		Dim QueryString = String.Format("Activity={0}", Activity)
		Return Await GetModelAsync(Of Models.ActivityModel)("Activity", QueryString).ConfigureAwait(False)

	End Function

	''' <summary>
	''' The next three methods differ only in the filter key and route. Each asks the service for
	''' the activities linked to one group, report discipline or resource group.
	''' </summary>
	Public Async Function GetActivityModelListByActivityGroupAsync(ByVal ActivityGroup As Guid) As Task(Of ServerModelListReplyContext(Of Models.ActivityModel))
		Dim QueryString = String.Format("ActivityGroup={0}", ActivityGroup)
		Return Await GetModelListAsync(Of Models.ActivityModel)("Activity/GetActivityModelListByActivityGroup", QueryString).ConfigureAwait(False)

	End Function

	Public Async Function GetActivityModelListByReportDisciplineAsync(ByVal ReportDiscipline As Guid) As Task(Of ServerModelListReplyContext(Of Models.ActivityModel))
		Dim QueryString = String.Format("ReportDiscipline={0}", ReportDiscipline)
		Return Await GetModelListAsync(Of Models.ActivityModel)("Activity/GetActivityModelListByReportDiscipline", QueryString).ConfigureAwait(False)

	End Function

	Public Async Function GetActivityModelListByResourceGroupAsync(ByVal ResourceGroup As Guid) As Task(Of ServerModelListReplyContext(Of Models.ActivityModel))
		Dim QueryString = String.Format("ResourceGroup={0}", ResourceGroup)
		Return Await GetModelListAsync(Of Models.ActivityModel)("Activity/GetActivityModelListByResourceGroup", QueryString).ConfigureAwait(False)

	End Function

	''' <summary>
	''' The model's change tracking is reset only after a successful update. A failed call leaves
	''' the model marked as changed, so it can be sent again.
	''' </summary>
	Public Async Function UpdateActivityModelAsync(ByVal ActivityModel As Models.ActivityModel) As Task(Of ServerReplyContext)
		Dim src = Await UpdateModelAsync(Of Models.ActivityModel)("Activity", ActivityModel).ConfigureAwait(False)
		If src.Success Then
			ActivityModel.AcceptAllChanges()
		End If
		Return src

	End Function

	''' <summary>
	''' An empty list returns a fresh reply without calling the service. Otherwise only added,
	''' modified or deleted models are sent, and those models alone have their changes accepted on
	''' success. Example: three models, one modified and one deleted, means two are sent and two are
	''' accepted. If none changed, an empty list is still sent.
	''' </summary>
	Public Async Function UpdateActivityModelListAsync(ByVal ActivityModels As List(Of Models.ActivityModel)) As Task(Of ServerReplyContext)
		If ActivityModels.Count > 0 Then
			Dim ChangedModels = ActivityModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList()
			Dim src = Await UpdateModelListAsync(Of Models.ActivityModel)("Activity", ChangedModels).ConfigureAwait(False)
			If src.Success Then
				For Each ChangedModel In ChangedModels
					ChangedModel.AcceptAllChanges()
				Next
			End If
			Return src
		Else
			Return New ServerReplyContext()
		End If

	End Function

	Public Async Function SelectActivityByContactAsync(ByVal ContactID As Guid) As Task(Of ServerModelListReplyContext(Of Models.Activity_SelectActivityByContactModel))
		Dim QueryString = String.Format("ContactID={0}", ContactID)
		Return Await GetModelListAsync(Of Models.Activity_SelectActivityByContactModel)("Activity/SelectActivityByContact", QueryString).ConfigureAwait(False)

	End Function

	''' <summary>
	''' Passes the paging window, the last sync time and the customer, owner and split-mode values
	''' straight to the inherited GetToSyncAsync under the "Activity" route.
	''' </summary>
	Public Async Function GetActivityToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, ByVal Owner As Guid, ByVal SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of Models.ActivityModel))
		Return Await GetToSyncAsync(Of Models.ActivityModel)("Activity", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

	End Function

	''' <summary>
	''' Wraps the single model in a one-item list, so it takes the same transactional upsert path as
	''' a batch.
	''' </summary>
	Public Async Function UpdateActivityToSyncAsync(ByVal RecordInSync As Boolean, ByVal ActivityModel As Models.ActivityModel) As Task(Of ServerReplyContext)
		Return Await UpdateActivityListToSyncAsync(RecordInSync, New List(Of Models.ActivityModel) From {ActivityModel})

	End Function

	''' <summary>
	''' Upserts each model into the local table inside one transaction. The transaction is committed
	''' only after the whole loop succeeds. Every failure returns before the Commit call, so
	''' disposing the uncommitted transaction rolls back the rows already written and the batch is
	''' all-or-nothing. BeginTransaction(True) asks Microsoft.Data.Sqlite for a deferred
	''' transaction.
	''' </summary>
	Public Async Function UpdateActivityListToSyncAsync(ByVal RecordInSync As Boolean, ByVal ActivityModels As List(Of Models.ActivityModel)) As Task(Of ServerReplyContext)
		Dim src As New ServerReplyContext()
		Dim TableName = "tblActivity"
		If UseMasterDatabase Then
			TableName &= "Master"
		End If

		Using ldc = New DatabaseConnection()
			Using trans = ldc.Connection.BeginTransaction(True)
				' All three commands are built once and reused across the loop. Their parameters
				' are cleared at each step, so values never leak from one model to the next. Guids
				' are bound as strings to match how the table stores them and how ReadLookup
				' parses them.
				Dim cmdSelect = New SqliteCommand("Select [Activity] from " & TableName & " where Activity = @Activity", ldc.Connection, trans)
				cmdSelect.CommandType = CommandType.Text
				Dim cmdUpdate = New SqliteCommand("Update " & TableName & " Set [Activity] = @Activity,[ActivityDsc] = @ActivityDsc,[ActivityGroup] = @ActivityGroup,[ResourceGroup] = @ResourceGroup,[RequiresSubjects] = @RequiresSubjects,[ReportDiscipline] = @ReportDiscipline,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [Activity]= @Activity", ldc.Connection, trans)
				cmdUpdate.CommandType = CommandType.Text
				Dim cmdInsert = New SqliteCommand("Insert into " & TableName & "([Activity],[ActivityDsc],[ActivityGroup],[ResourceGroup],[RequiresSubjects],[ReportDiscipline],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@Activity,@ActivityDsc,@ActivityGroup,@ResourceGroup,@RequiresSubjects,@ReportDiscipline,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", ldc.Connection, trans)
				cmdInsert.CommandType = CommandType.Text

				Try
					For Each ActivityModel In ActivityModels
						Dim RecordExists = False
						cmdSelect.Parameters.Clear()
						cmdSelect.Parameters.AddWithValue("@Activity", ActivityModel.Activity.ToString())

						Try
							Using sdr = Await cmdSelect.ExecuteReaderAsync()
								' Any returned row counts as a match, so the choice between update
								' and insert depends only on whether the key is present.
								While sdr.Read()
									RecordExists = True
								End While
							End Using
						Catch ex As Exception
							src.Success = False
							src.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString())
							src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdSelect)
							Return src
						End Try

						' The update leaves RecordDeleted untouched, so a row already flagged as
						' deleted stays hidden from lookups even after fresh data arrives.
						If RecordExists Then
							cmdUpdate.Parameters.Clear()
							Try
								cmdUpdate.Parameters.AddWithValue("@Activity", ActivityModel.Activity.ToString())
								cmdUpdate.Parameters.AddWithValue("@ActivityDsc", ActivityModel.ActivityDsc)
								cmdUpdate.Parameters.AddWithValue("@ActivityGroup", ActivityModel.ActivityGroup.ToString())
								cmdUpdate.Parameters.AddWithValue("@ResourceGroup", CoreFunctions.SetSQLiteNullable(ActivityModel.ResourceGroup, "Guid"))
								cmdUpdate.Parameters.AddWithValue("@RequiresSubjects", ActivityModel.RequiresSubjects)
								cmdUpdate.Parameters.AddWithValue("@ReportDiscipline", CoreFunctions.SetSQLiteNullable(ActivityModel.ReportDiscipline, "Guid"))
								cmdUpdate.Parameters.AddWithValue("@Archive", ActivityModel.Archive)
								' RecordInSync True clears ModifiedDateTime and stamps
								' LastSyncDateTime with the current local time, marking the row as
								' matching the server. False stamps ModifiedDateTime with now and
								' keeps the model's own LastSyncDateTime, marking a pending local
								' change. Both are written as text in the yyyy-MM-dd HH:mm:ss.fff
								' pattern, so they sort as strings in time order.
								If RecordInSync Then
									cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
									cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
								Else
									cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
									cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ActivityModel.LastSyncDateTime))
								End If
								Await cmdUpdate.ExecuteNonQueryAsync()
							Catch ex As Exception
								src.Success = False
								src.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString())
								src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
								Return src
							End Try
						Else
							' New rows always start with RecordDeleted set to 0, so they are
							' visible to ActivityLookupAsync immediately.
							Try
								cmdInsert.Parameters.Clear()
								cmdInsert.Parameters.AddWithValue("@Activity", ActivityModel.Activity.ToString())
								cmdInsert.Parameters.AddWithValue("@ActivityDsc", ActivityModel.ActivityDsc)
								cmdInsert.Parameters.AddWithValue("@ActivityGroup", ActivityModel.ActivityGroup.ToString())
								cmdInsert.Parameters.AddWithValue("@ResourceGroup", CoreFunctions.SetSQLiteNullable(ActivityModel.ResourceGroup, "Guid"))
								cmdInsert.Parameters.AddWithValue("@RequiresSubjects", ActivityModel.RequiresSubjects)
								cmdInsert.Parameters.AddWithValue("@ReportDiscipline", CoreFunctions.SetSQLiteNullable(ActivityModel.ReportDiscipline, "Guid"))
								cmdInsert.Parameters.AddWithValue("@Archive", ActivityModel.Archive)
								If RecordInSync Then
									cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
									cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
								Else
									cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
									cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ActivityModel.LastSyncDateTime))
								End If
								Await cmdInsert.ExecuteNonQueryAsync()
							Catch ex As Exception
								src.Success = False
								src.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString())
								src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdInsert)
								Return src
							End Try
						End If
					Next
				Catch ex As Exception
					src.Success = False
					src.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString())
					src.ErrorContext.AdditionalInformation = "Connection String : " & ldc.Connection.ConnectionString
					Return src
				End Try

				trans.Commit()
			End Using
		End Using

		Return src

	End Function

	''' <summary>
	''' RecordInSync True removes the row outright. False only sets RecordDeleted to 1, which keeps
	''' the row but hides it from ActivityLookupAsync, whose query filters on RecordDeleted = 0. A
	''' failed command sets Success to False, but the transaction is still committed and the method
	''' returns normally, so Success is the caller's only signal.
	''' </summary>
	Public Async Function DeleteActivityToSyncAsync(ByVal RecordInSync As Boolean, ByVal Activity As Guid) As Task(Of ServerReplyContext)
		Dim src As New ServerReplyContext()
		Dim TableName = "tblActivity"
		If UseMasterDatabase Then
			TableName &= "Master"
		End If

		Using ldc = New DatabaseConnection()
			Using trans = ldc.Connection.BeginTransaction(True)
				If RecordInSync Then
					Using cmd = New SqliteCommand("Delete from " & TableName & " where [Activity] = @Activity", ldc.Connection, trans)
						cmd.CommandType = CommandType.Text
						Try
							cmd.Parameters.AddWithValue("@Activity", Activity.ToString())
							Await cmd.ExecuteNonQueryAsync()
						Catch ex As Exception
							src.Success = False
							src.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString())
							src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
						End Try
					End Using
				Else
					Using cmd = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [Activity] = @Activity", ldc.Connection, trans)
						cmd.CommandType = CommandType.Text
						Try
							cmd.Parameters.AddWithValue("@Activity", Activity.ToString())
							Await cmd.ExecuteNonQueryAsync()
						Catch ex As Exception
							src.Success = False
							src.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString())
							src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
						End Try
					End Using
				End If

				trans.Commit()
			End Using
		End Using

		Return src

	End Function

	Public Async Function DeleteActivityListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncActivityGuids As List(Of Guid)) As Task(Of ServerReplyContext)
		Dim src As New ServerReplyContext()
		Dim TableName = "tblActivity"
		If UseMasterDatabase Then
			TableName &= "Master"
		End If

		' Builds a quoted, comma-separated key list for the IN clause. Example: two Guids give
		' "'<first>','<second>'", and the comma goes before every entry except the first. The
		' values are written into the SQL text, not bound as parameters, so each command runs
		' without parameters.
		Dim ActivityList = ""
		For Each ActivityGuid In syncActivityGuids
			If ActivityList <> "" Then
				ActivityList &= ","
			End If
			ActivityList = ActivityList & "'" & ActivityGuid.ToString() & "'"
		Next

		Using ldc = New DatabaseConnection()
			Using trans = ldc.Connection.BeginTransaction(True)
				' The same hard-delete versus soft-delete choice as DeleteActivityToSyncAsync,
				' applied to every listed key in a single statement.
				If RecordInSync Then
					Using cmd = New SqliteCommand("Delete from " & TableName & " where [Activity] In (" & ActivityList & ")", ldc.Connection, trans)
						cmd.CommandType = CommandType.Text
						Try
							Await cmd.ExecuteNonQueryAsync()
						Catch ex As Exception
							src.Success = False
							src.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString())
							src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
						End Try
					End Using
				Else
					Using cmd = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [Activity] In (" & ActivityList & ")", ldc.Connection, trans)
						cmd.CommandType = CommandType.Text
						Try
							Await cmd.ExecuteNonQueryAsync()
						Catch ex As Exception
							src.Success = False
							src.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString())
							src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
						End Try
					End Using
				End If

				trans.Commit()
			End Using
		End Using

		Return src

	End Function

	''' <summary>
	''' Appends a filter and sort order to LookupSQL and maps each row through ReadLookup. A sort
	''' order from GetLookupListSortOrder wins; when that is empty, rows are ordered by ActivityDsc.
	''' The caller's predicate is wrapped in parentheses so an OR inside it cannot escape the
	''' RecordDeleted filter. Example: with predicate "tblActivity.Archive = 0" the query ends
	''' "where (tblActivity.Archive = 0) and tblActivity.RecordDeleted = 0 order by
	''' tblActivity.ActivityDsc".
	''' </summary>
	Public Async Function ActivityLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of Models.LKActivityModel))
		Dim src As New ServerLKModelListReplyContext(Of Models.LKActivityModel)()
		Dim Lookups As New List(Of Models.LKActivityModel)()
		Dim TableName = "tblActivity"
		If UseMasterDatabase Then
			TableName &= "Master"
		End If

		Dim SQL As String = ""
		Dim SortOrder = GetLookupListSortOrder()
		If SortOrder = "" Then
			SortOrder = "order by " & TableName & ".ActivityDsc"
		End If

		SQL = LookupSQL()
		If Predicate = "" Then
			SQL = SQL & " where " & TableName & ".RecordDeleted = 0 " & SortOrder
		Else
			SQL = SQL & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
		End If

		Using ldc = New DatabaseConnection()
			Using cmd = New SqliteCommand(SQL, ldc.Connection)
				Try
					cmd.CommandType = CommandType.Text
					Using sdr = Await cmd.ExecuteReaderAsync()
						While sdr.Read()
							Lookups.Add(ReadLookup(sdr))
						End While
					End Using
					' An empty result is still a success, with an empty ModelList.
					src.ModelList = Lookups
					Return src
				Catch ex As Exception
					src.Success = False
					src.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString())
					src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
					Return src
				End Try
			End Using
		End Using

	End Function

	''' <summary>
	''' Reuses the list lookup with a key predicate and takes the first row. Model is Nothing when
	''' the key is absent or soft-deleted. On failure the inner error context is copied across
	''' through SetError.
	''' </summary>
	Public Async Function ActivityLookupItemAsync(ByVal Activity As Guid) As Task(Of ServerLKModelReplyContext(Of Models.LKActivityModel))
		Dim src As New ServerLKModelReplyContext(Of Models.LKActivityModel)()
		Dim TableName = If(UseMasterDatabase, "tblActivityMaster", "tblActivity")
		Dim srcLookup = Await ActivityLookupAsync(String.Format(TableName & ".Activity = '{0}'", Activity))
		If srcLookup.Success Then
			src.Model = srcLookup.ModelList.FirstOrDefault()
		Else
			src.SetError(srcLookup.ErrorContext, "")
		End If
		Return src

	End Function

	''' <summary>
	''' This method and the two below it filter the same lookup query on one foreign key. Each
	''' qualifies the column with the table name chosen from UseMasterDatabase, so the predicate
	''' matches the table the base query reads.
	''' </summary>
	Public Async Function ActivityLookupByActivityGroupAsync(ByVal ActivityGroup As Guid) As Task(Of ServerLKModelListReplyContext(Of Models.LKActivityModel))
		Dim TableName = If(UseMasterDatabase, "tblActivityMaster", "tblActivity")
		Return Await ActivityLookupAsync(String.Format("{0}.ActivityGroup = '{1}'", TableName, ActivityGroup))

	End Function

	Public Async Function ActivityLookupByReportDisciplineAsync(ByVal ReportDiscipline As Guid) As Task(Of ServerLKModelListReplyContext(Of Models.LKActivityModel))
		Dim TableName = If(UseMasterDatabase, "tblActivityMaster", "tblActivity")
		Return Await ActivityLookupAsync(String.Format("{0}.ReportDiscipline = '{1}'", TableName, ReportDiscipline))

	End Function

	''' <summary>
	''' This and the next remote method take the same query-string route as the methods above. The
	''' venue summary also passes an academic-year Guid.
	''' </summary>
	Public Async Function SelectApplicationsByContactAsync(ByVal ContactID As Guid) As Task(Of ServerModelListReplyContext(Of Models.Activity_SelectApplicationsByContactModel))
		Dim QueryString = String.Format("ContactID={0}", ContactID)
		Return Await GetModelListAsync(Of Models.Activity_SelectApplicationsByContactModel)("Activity/SelectApplicationsByContact", QueryString).ConfigureAwait(False)

	End Function

	Public Async Function ActivityLookupByResourceGroupAsync(ByVal ResourceGroup As Guid) As Task(Of ServerLKModelListReplyContext(Of Models.LKActivityModel))
		Dim TableName = If(UseMasterDatabase, "tblActivityMaster", "tblActivity")
		Return Await ActivityLookupAsync(String.Format("{0}.ResourceGroup = '{1}'", TableName, ResourceGroup))

	End Function

	Public Async Function SelectApplicationSummaryByVenueAsync(ByVal VenueID As Guid, ByVal AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of Models.Activity_SelectApplicationSummaryByVenueModel))
		Dim QueryString = String.Format("VenueID={0}&AcademicYear={1}", VenueID, AcademicYear)
		Return Await GetModelListAsync(Of Models.Activity_SelectApplicationSummaryByVenueModel)("Activity/SelectApplicationSummaryByVenue", QueryString).ConfigureAwait(False)

	End Function

	''' <summary>
	''' The remote form of the query. SelectLookupActivityAsync below fills the same model from the
	''' local database instead.
	''' </summary>
	Public Async Function SelectByContactIDAsync(ByVal ContactID As Guid, ByVal Language As Guid) As Task(Of ServerModelListReplyContext(Of Models.Activity_SelectByContactIDModel))
		Dim QueryString = String.Format("ContactID={0}&Language={1}", ContactID, Language)
		Return Await GetModelListAsync(Of Models.Activity_SelectByContactIDModel)("Activity/SelectByContactID", QueryString).ConfigureAwait(False)

	End Function

	''' <summary>
	''' Runs the union query against the local database and maps each row by column name. Only
	''' Booker, Debtor, ApplicationDateTime, InvoiceTransID and StartDate are checked for DBNull,
	''' because some union branches emit null literals for them. Every other column is converted
	''' directly. A NULL in any other column, for example ApplicationRef, raises a cast exception;
	''' the catch turns it into Success False and keeps the rows read before it.
	''' </summary>
	Public Async Function SelectLookupActivityAsync(ByVal ContactID As Guid, ByVal Language As Guid) As Task(Of ServerModelListReplyContext(Of Models.Activity_SelectByContactIDModel))
		Dim src As New ServerModelListReplyContext(Of Models.Activity_SelectByContactIDModel)()
		src.ModelList = New List(Of Models.Activity_SelectByContactIDModel)()

		Using ldc = New DatabaseConnection()
			Using cmd = New SqliteCommand(sql_Activity_SelectByContactIDModel, ldc.Connection)
				Try
					cmd.CommandType = CommandType.Text
					cmd.Parameters.AddWithValue("@ContactID", ContactID.ToString())
					cmd.Parameters.AddWithValue("@Language", Language.ToString())
					Using sdr = Await cmd.ExecuteReaderAsync()
						While sdr.Read()
							Dim Model As New Models.Activity_SelectByContactIDModel()
							' SQLite returns integers as 64-bit values, so CInt narrows them. The
							' category literals and the 0 or archive flags all fit in that range.
							Model.ServiceTypeCategory = CInt(sdr("ServiceTypeCategory"))
							If sdr("Booker") Is DBNull.Value Then
								Model.Booker = Nothing
							Else
								Model.Booker = Guid.Parse(CStr(sdr("Booker")))
							End If
							If sdr("Debtor") Is DBNull.Value Then
								Model.Debtor = Nothing
							Else
								Model.Debtor = Guid.Parse(CStr(sdr("Debtor")))
							End If
							Model.ServiceType = Guid.Parse(CStr(sdr("ServiceType")))
							Model.ActivityID = Guid.Parse(CStr(sdr("ActivityID")))
							If sdr("ApplicationDateTime") Is DBNull.Value Then
								Model.ApplicationDateTime = Nothing
							Else
								Model.ApplicationDateTime = CDate(sdr("ApplicationDateTime"))
							End If
							Model.ApplicationRef = CStr(sdr("ApplicationRef"))
							Model.ActivityStatus = CStr(sdr("ActivityStatus"))
							' The tuition and group branches return '' for LeaveReasonInfo rather
							' than null, so they pass the unguarded CStr.
							Model.LeaveReasonInfo = CStr(sdr("LeaveReasonInfo"))
							Model.PupilFirstName = CStr(sdr("PupilFirstName"))
							Model.PupilLastName = CStr(sdr("PupilLastName"))
							Model.PupilID = Guid.Parse(CStr(sdr("PupilID")))
							If sdr("InvoiceTransID") Is DBNull.Value Then
								Model.InvoiceTransID = Nothing
							Else
								Model.InvoiceTransID = Guid.Parse(CStr(sdr("InvoiceTransID")))
							End If
							Model.ActivityDsc = CStr(sdr("ActivityDsc"))
							Model.ParentStatus = CStr(sdr("ParentStatus"))
							If sdr("StartDate") Is DBNull.Value Then
								Model.StartDate = Nothing
							Else
								' CDate parses the stored text value through the current culture's
								' conversion rules.
								Model.StartDate = CDate(sdr("StartDate"))
							End If
							Model.ParentArchive = CInt(sdr("ParentArchive"))
							Model.ApplicantsRequireApproval = CInt(sdr("ApplicantsRequireApproval"))
							src.ModelList.Add(Model)
						End While
					End Using
				Catch ex As Exception
					' ModelList was created before the query ran, so callers get a non-null list
					' even when the read fails partway.
					src.Success = False
					src.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString())
					src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
				End Try
			End Using
		End Using

		Return src

	End Function

	''' <summary>
	''' The remaining remote methods follow the same query-string pattern. The pupil summary also
	''' sends an academic-year Guid.
	''' </summary>
	Public Async Function SelectSummaryByContactAsync(ByVal ContactID As Guid) As Task(Of ServerModelListReplyContext(Of Models.Activity_SelectSummaryByContactModel))
		Dim QueryString = String.Format("ContactID={0}", ContactID)
		Return Await GetModelListAsync(Of Models.Activity_SelectSummaryByContactModel)("Activity/SelectSummaryByContact", QueryString).ConfigureAwait(False)

	End Function

	Public Async Function SelectSummaryByPupilAcademicYearAsync(ByVal PupilID As Guid, ByVal AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of Models.Activity_SelectSummaryByPupilAcademicYearModel))
		Dim QueryString = String.Format("PupilID={0}&AcademicYear={1}", PupilID, AcademicYear)
		Return Await GetModelListAsync(Of Models.Activity_SelectSummaryByPupilAcademicYearModel)("Activity/SelectSummaryByPupilAcademicYear", QueryString).ConfigureAwait(False)

	End Function

	Public Async Function SelectWaitingApplicationsByContactAsync(ByVal ContactID As Guid) As Task(Of ServerModelListReplyContext(Of Models.Activity_SelectWaitingApplicationsByContactModel))
		Dim QueryString = String.Format("ContactID={0}", ContactID)
		Return Await GetModelListAsync(Of Models.Activity_SelectWaitingApplicationsByContactModel)("Activity/SelectWaitingApplicationsByContact", QueryString).ConfigureAwait(False)

	End Function

    End Class
