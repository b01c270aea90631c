' Keeps a local SQLite table of activity plans in step with a remote service and answers lookups
' from that table. The remote methods build query strings or pass models to the base class request
' helpers. The local methods all call ValidateLocalTable first, which creates or rebuilds the
' table when its recorded schema version differs. They then run SQL on the shared LocalDatabase
' connection. Sync writes insert or update one row per model, deletes either remove rows or set
' RecordDeleted, and lookups run LookupSQL and map each row through ReadLookup. The
' UseMasterDatabase flag picks between tblActivityPlan and tblActivityPlanMaster, so callers must
' pass the same flag throughout to work on the same table.
Imports Newtonsoft.Json
Imports Microsoft.Data
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models
Imports System.Text

''' <summary>
''' Remote calls go through the helpers inherited from TortenixBaseProxy (GetListAsync, GetAsync,
''' UpdateAsync, UpdateListAsync, GetToSyncAsync). Local calls go through LocalDatabase and report
''' failures in the returned reply's Success and ErrorContext.
''' </summary>
Public Class ActivityPlanProxy
	Inherits TortenixBaseProxy

	''' <summary>
	''' Initializes a new instance of <see cref="ActivityPlanProxy"/>.
	''' </summary>
	Public Sub New()
		MyBase.New
	End Sub

	''' <summary>
	''' Initializes a new instance of <see cref="ActivityPlanProxy"/> with APIKey.
	''' </summary>
  ''' <param name="APIKey">API Key.</param>
	Public Sub New(APIKey As String)
    ' Only the key is set here; the parameterless base constructor still runs implicitly first, as
    ' Visual Basic inserts that call when none is written.
    Me.APIKey = APIKey
	End Sub

	''' <summary>
	''' ReplyObject is True when the table was already current and False when it had to be created
	''' or rebuilt, which empties it. Success is False, with the failing step's ErrorContext, if any
	''' database step fails. After one successful pass the name sits in ValidatedObjectList, so
	''' later calls skip every check.
	''' </summary>
	Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
		' True is the answer on the paths that find nothing to rebuild, including the cached path
		' that skips all checks.
		Dim ret As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
    Dim TableName As String = "tblActivityPlan"
		If UseMasterDatabase Then
			' With the flag set the name becomes tblActivityPlanMaster. That table has its own
			' tblSyncTables row, its own indexes and its own cache entry.
			TableName = TableName & "Master"
		End If

    ' The version and existence checks run only once per table name while ValidatedObjectList
    ' keeps its entries.
    If Not LocalDatabase.ValidatedObjectList.Contains(TableName) Then
      ' The literal 7 also appears in the tblSyncTables insert and update below; a schema change
      ' must raise all three together, or the table is rebuilt on every validation.
      Dim ModelVersionNo As Integer = 7
      ' The code treats a reply of -1 as meaning tblSyncTables has no row for this table yet (see
      ' the insert branch further down).
      Dim TableVersionNo = LocalDatabase.GetLocalObjectVersionNo(TableName)
      If Not TableVersionNo.Success Then
        ' The failed version reply is converted into this method's reply type, with False as the
        ' reply object.
        Return TableVersionNo.asServerObjectReplyContext(False)
      End If
      ' A version row and the actual table are checked separately, because either can exist
      ' without the other.
      Dim CheckTable = LocalDatabase.TableExists(TableName)
      If Not CheckTable.Success Then
        Return CheckTable
      End If

      ' A rebuild happens on any mismatch. For example, stored version 6 with the table present
      ' means drop and recreate, and stored version 7 with the table missing means create only.
      If TableVersionNo.ReplyObject <> ModelVersionNo OrElse Not CheckTable.ReplyObject Then
        If CheckTable.ReplyObject Then
          ' Dropping discards every local row, including rows whose local changes
          ' (ModifiedDateTime set or RecordDeleted = 1) have not been sent yet.
          Dim DropReply = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName)
          If Not DropReply.Success Then
            ret.Success = False
            ret.ErrorContext = DropReply.ErrorContext
            Return ret
          End If
        End If

        ' GUIDs are kept as text in their ToString form, and dates as text in yyyy-MM-dd HH:mm
        ' form, as written by the sync methods. ActivityPlan is the primary key, so a second
        ' insert of the same id fails.
        Dim sql As New StringBuilder
				sql.AppendLine("CREATE TABLE " & TableName & "(")
				sql.AppendLine("  [ActivityPlan] [text]  Not NULL Primary Key, ")
				sql.AppendLine("  [ActivityPlanDsc] [nvarchar]  Not NULL, ")
				sql.AppendLine("  [ActivityPlanType] [nvarchar]  Not NULL, ")
				sql.AppendLine("  [ServiceType] [text]  NULL, ")
				sql.AppendLine("  [Debtor] [text]  NULL, ")
				sql.AppendLine("  [VenueID] [text]  NULL, ")
				sql.AppendLine("  [StartDate] [datetime]  Not NULL, ")
				sql.AppendLine("  [EndDate] [datetime]  NULL, ")
				sql.AppendLine("  [Activity] [text]  NULL, ")
				sql.AppendLine("  [PupilID] [text]  NULL, ")
				sql.AppendLine("  [GroupID] [text]  NULL, ")
				sql.AppendLine("  [ProgressPupils] [bit]  Not NULL, ")
				sql.AppendLine("  [LinkedToTerms] [bit]  Not NULL, ")
        sql.AppendLine("  [IgnoreBankHolidays] [bit]  Not NULL, ")
        ' A soft-delete flag: every lookup adds RecordDeleted = 0, and the local delete methods
        ' set it to 1 when the record is not yet in sync.
        sql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        ' ModifiedDateTime marks a local change not yet confirmed; a write with RecordInSync True
        ' clears it to NULL and stamps LastSyncDateTime with the current time.
        sql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

				Dim CreateReply = LocalDatabase.ExecuteLocalSQL(sql.ToString)
				If Not CreateReply.Success Then
					ret.Success = False
					ret.ErrorContext = CreateReply.ErrorContext
					Return ret
				End If

 				' Each index is created in its own statement. If one fails, the method returns
 				' before the version row is written and before the cache entry is added, so the
 				' next call sees a mismatch again, drops the partial table and starts over.
 				sql = new StringBuilder
				' Index names carry the table name because SQLite index names must be unique
				' across the whole database, so the Master table's indexes would otherwise clash
				' with the main table's.
				sql.AppendLine("CREATE INDEX " & TableName & "_VenueID On " & TableName & " (VenueID)")
				CreateReply = LocalDatabase.ExecuteLocalSQL(sql.ToString)
				If Not CreateReply.Success Then
					ret.Success = False
					ret.ErrorContext = CreateReply.ErrorContext
					Return ret
				End If

 				sql = new StringBuilder
				sql.AppendLine("CREATE INDEX " & TableName & "_ServiceType On " & TableName & " (ServiceType)")
				CreateReply = LocalDatabase.ExecuteLocalSQL(sql.ToString)
				If Not CreateReply.Success Then
					ret.Success = False
					ret.ErrorContext = CreateReply.ErrorContext
					Return ret
				End If

 				sql = new StringBuilder
				sql.AppendLine("CREATE INDEX " & TableName & "_Debtor On " & TableName & " (Debtor)")
				CreateReply = LocalDatabase.ExecuteLocalSQL(sql.ToString)
				If Not CreateReply.Success Then
					ret.Success = False
					ret.ErrorContext = CreateReply.ErrorContext
					Return ret
				End If

 				sql = new StringBuilder
				sql.AppendLine("CREATE INDEX " & TableName & "_PupilID On " & TableName & " (PupilID)")
				CreateReply = LocalDatabase.ExecuteLocalSQL(sql.ToString)
				If Not CreateReply.Success Then
					ret.Success = False
					ret.ErrorContext = CreateReply.ErrorContext
					Return ret
				End If

 				sql = new StringBuilder
				sql.AppendLine("CREATE INDEX " & TableName & "_GroupID On " & TableName & " (GroupID)")
				CreateReply = LocalDatabase.ExecuteLocalSQL(sql.ToString)
				If Not CreateReply.Success Then
					ret.Success = False
					ret.ErrorContext = CreateReply.ErrorContext
					Return ret
				End If

 				sql = new StringBuilder
				sql.AppendLine("CREATE INDEX " & TableName & "_Activity On " & TableName & " (Activity)")
				CreateReply = LocalDatabase.ExecuteLocalSQL(sql.ToString)
				If Not CreateReply.Success Then
					ret.Success = False
					ret.ErrorContext = CreateReply.ErrorContext
					Return ret
				End If

        ' The version row is written only after the table and all six indexes exist, so a
        ' half-built table is never recorded as current.
        If TableVersionNo.ReplyObject = -1 Then
          ' The insert supplies values by position, so it relies on tblSyncTables having the table
          ' name first and the version second; the update below names these columns TableName and
          ' VersionNo.
          CreateReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "',7)")
          If Not CreateReply.Success Then
            ret.Success = False
            ret.ErrorContext = CreateReply.ErrorContext
            Return ret
          End If
        Else
          CreateReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=7 where TableName = '" & TableName & "'")
          If Not CreateReply.Success Then
            ret.Success = False
            ret.ErrorContext = CreateReply.ErrorContext
            Return ret
          End If
        End If
        ' False tells GetActivityPlanToSyncAsync that the local table was just created or rebuilt,
        ' and that value is passed on to GetToSyncAsync.
        ret.ReplyObject = False
      End If
      ' This point is reached both when the table already matched and after a full rebuild, but
      ' never after a failed step, since each of those returns early.
      LocalDatabase.ValidatedObjectList.Add(TableName)
    End If

    Return ret
  End Function

  ''' <summary>
  ''' Maps one row of the LookupSQL result into a lookup model. Every name read here must match a
  ''' column or alias in LookupSQL, or the reader throws. Columns that are NOT NULL in the plan
  ''' table are converted directly. Nullable plan columns and all joined columns, which left joins
  ''' leave NULL when there is no match, go through ReadSQLiteNullable.
  ''' </summary>
  Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKActivityPlanModel
    Dim lkModel As New LKActivityPlanModel
    ' The key is stored as Guid text by the sync writes, so Guid.Parse turns it back into a Guid.
    lkModel.ActivityPlan = Guid.Parse(sdr("ActivityPlan"))
    lkModel.ActivityPlanDsc = CStr(sdr("ActivityPlanDsc"))
    lkModel.ActivityPlanType = CStr(sdr("ActivityPlanType"))
    lkModel.ServiceType = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("ServiceType"), "Guid")
    lkModel.Debtor = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Debtor"), "Guid")
    lkModel.VenueID = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("VenueID"), "Guid")
    ' StartDate is NOT NULL, so CDate always gets the stored text; seconds were already dropped
    ' when the value was written.
    lkModel.StartDate = CDate(sdr("StartDate"))
    lkModel.EndDate = ProxyHelper.ReadSQLiteNullable(Of Date)(sdr("EndDate"), "DateTime")
    lkModel.Activity = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Activity"), "Guid")
    lkModel.PupilID = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("PupilID"), "Guid")
    lkModel.GroupID = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("GroupID"), "Guid")
    ' The two flags are NOT NULL columns, so CBool is applied to the stored value with no null
    ' check.
    lkModel.ProgressPupils = CBool(sdr("ProgressPupils"))
    lkModel.LinkedToTerms = CBool(sdr("LinkedToTerms"))
    lkModel.ActivityDsc = ProxyHelper.ReadSQLiteNullable(Of String)(sdr("ActivityDsc"), "String")
    lkModel.ActivityGroupDsc = ProxyHelper.ReadSQLiteNullable(Of String)(sdr("ActivityGroupDsc"), "String")
    lkModel.ServiceTypeDsc = ProxyHelper.ReadSQLiteNullable(Of String)(sdr("ServiceTypeDsc"), "String")
    ' ServiceTypeCategory is read as a nullable Byte, so a plan without a service type gives
    ' Nothing rather than 0.
    lkModel.ServiceTypeCategory = ProxyHelper.ReadSQLiteNullable(Of Byte)(sdr("ServiceTypeCategory"), "Byte")
    lkModel.DebtorIndividual = ProxyHelper.ReadSQLiteNullable(Of Boolean)(sdr("DebtorIndividual"), "Boolean")
    lkModel.DebtorFirstName = ProxyHelper.ReadSQLiteNullable(Of String)(sdr("DebtorFirstName"), "String")
    lkModel.DebtorLastName = ProxyHelper.ReadSQLiteNullable(Of String)(sdr("DebtorLastName"), "String")
    lkModel.DebtorContactName = ProxyHelper.ReadSQLiteNullable(Of String)(sdr("DebtorContactName"), "String")
    lkModel.DebtorAddressLine1 = ProxyHelper.ReadSQLiteNullable(Of String)(sdr("DebtorAddressLine1"), "String")
    ' The property and the alias in LookupSQL are both spelled DebtorAddressLin2, and the two must
    ' stay identical.
    lkModel.DebtorAddressLin2 = ProxyHelper.ReadSQLiteNullable(Of String)(sdr("DebtorAddressLin2"), "String")
    lkModel.DebtorTown = ProxyHelper.ReadSQLiteNullable(Of String)(sdr("DebtorTown"), "String")
    lkModel.DebtorPostCode = ProxyHelper.ReadSQLiteNullable(Of String)(sdr("DebtorPostCode"), "String")
    lkModel.DebtorLandLine1 = ProxyHelper.ReadSQLiteNullable(Of String)(sdr("DebtorLandLine1"), "String")
    lkModel.DebtorMobile1 = ProxyHelper.ReadSQLiteNullable(Of String)(sdr("DebtorMobile1"), "String")
    lkModel.DebtorEmail = ProxyHelper.ReadSQLiteNullable(Of String)(sdr("DebtorEmail"), "String")
    lkModel.PupilFirstName = ProxyHelper.ReadSQLiteNullable(Of String)(sdr("PupilFirstName"), "String")
    lkModel.PupilLastName = ProxyHelper.ReadSQLiteNullable(Of String)(sdr("PupilLastName"), "String")
    lkModel.PupilEmail = ProxyHelper.ReadSQLiteNullable(Of String)(sdr("PupilEmail"), "String")
    lkModel.PupilMobile1 = ProxyHelper.ReadSQLiteNullable(Of String)(sdr("PupilMobile1"), "String")
    lkModel.PupilLandLine1 = ProxyHelper.ReadSQLiteNullable(Of String)(sdr("PupilLandLine1"), "String")
    Return lkModel
  End Function

  ''' <summary>
  ''' Returns the select with no WHERE or ORDER BY; each lookup appends its own. Left joins keep one
  ''' row per plan even when it has no activity, service type, debtor or pupil. tblContact is joined
  ''' twice, as DC keyed by the debtor id and as PC keyed by the pupil id. When the flag is set, the
  ''' callers' appended clauses name tblActivityPlanMaster, so they rely on TransformLookupSQL
  ''' producing text that uses that table name.
  ''' </summary>
  Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
		Return TransformLookupSQL(
			"select "& 
				"tblActivityPlan.ActivityPlan," & vbNewLine &
				"tblActivityPlan.ActivityPlanDsc," & vbNewLine &
				"tblActivityPlan.ActivityPlanType," & vbNewLine &
				"tblActivityPlan.ServiceType," & vbNewLine &
				"tblActivityPlan.Debtor," & vbNewLine &
				"tblActivityPlan.VenueID," & vbNewLine &
				"tblActivityPlan.StartDate," & vbNewLine &
				"tblActivityPlan.EndDate," & vbNewLine &
				"tblActivityPlan.Activity," & vbNewLine &
    "tblActivityPlan.PupilID," & vbNewLine &
				"tblActivityPlan.GroupID," & vbNewLine &
    "tblActivityPlan.ProgressPupils," & vbNewLine &
    "tblActivityPlan.LinkedToTerms," & vbNewLine &
    "tblActivity.ActivityDsc," & vbNewLine &
    "tblActivityGroup.ActivityGroupDsc," & vbNewLine &
				"tblServiceType.ServiceTypeDsc," & vbNewLine &
				"tblServiceType.ServiceTypeCategory," & vbNewLine &
				"DC.Individual as DebtorIndividual," & vbNewLine &
				"DC.FirstName as DebtorFirstName," & vbNewLine &
				"DC.LastName as DebtorLastName," & vbNewLine &
				"DC.ContactName as DebtorContactName," & vbNewLine &
				"DC.AddressLine1 as DebtorAddressLine1," & vbNewLine &
				"DC.AddressLine2 as DebtorAddressLin2," & vbNewLine &
				"DC.Town as DebtorTown," & vbNewLine &
				"DC.PostCode as DebtorPostCode," & vbNewLine &
				"DC.LandLine1 as DebtorLandLine1," & vbNewLine &
				"DC.Mobile1 as DebtorMobile1," & vbNewLine &
				"DC.Email as DebtorEmail," & vbNewLine &
				"PC.FirstName as PupilFirstName," & vbNewLine &
				"PC.LastName as PupilLastName," & vbNewLine &
				"PC.Email as PupilEmail," & vbNewLine &
				"PC.Mobile1 as PupilMobile1," & vbNewLine &
				"PC.LandLine1 as PupilLandLine1" & vbNewLine &
			"from tblActivityPlan"  & vbNewLine &
      "left join tblActivity on tblActivity.Activity=tblActivityPlan.Activity" & vbNewLine &
      "left join tblActivityGroup on tblActivityGroup.ActivityGroup=tblActivity.ActivityGroup" & vbNewLine &
      "left join tblServiceType on tblServiceType.ServiceType=tblActivityPlan.ServiceType" & vbNewLine &
      "left join tblDebtor on tblDebtor.Debtor=tblActivityPlan.Debtor" & vbNewLine &
			"left join tblContact DC on DC.ContactID=tblDebtor.Debtor" & vbNewLine &
			"left join tblPupil on tblPupil.PupilID=tblActivityPlan.PupilID" & vbNewLine &
			"left join tblContact PC on PC.ContactID=tblPupil.PupilID", UseMasterDatabase)
	End Function

	''' <summary>
	''' Offset and Take page the server list. A Boolean formats as True or False in the query
	''' string, and the string goes to the named route with the UseMaster choice.
	''' </summary>
	Public Async Function GetActivityPlanListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ActivityPlanModel))
		Dim args As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
		Return Await MyBase.GetListAsync(Of ActivityPlanModel)("ActivityPlan/GetActivityPlanListAsync", args, UseMaster).ConfigureAwait(False)
	End Function

	''' <summary>
	''' This single fetch uses the bare "ActivityPlan" route, unlike the list routes, which name the
	''' method. The dependants mask is forwarded as an integer without being checked here.
	''' </summary>
	Public Async Function GetActivityPlanAsync(ActivityPlan As Guid, ActivityPlanDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ActivityPlanModel))
		Dim args As String = String.Format("ActivityPlan={0}&ActivityPlanDependantsMask={1}", ActivityPlan, ActivityPlanDependantsMask)
		Return Await MyBase.GetAsync(Of ActivityPlanModel)("ActivityPlan", args, UseMaster).ConfigureAwait(False)
	End Function

	''' <summary>
	''' A Guid formats in String.Format as hyphenated hex digits with no braces, which is the form
	''' the server receives for VenueID.
	''' </summary>
	Public Async Function GetActivityPlanByVenueIDAsync(VenueID As Guid, ActivityPlanDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ActivityPlanModel))
		Dim args As String = String.Format("VenueID={0}&ActivityPlanDependantsMask={1}", VenueID, ActivityPlanDependantsMask)
		Return Await MyBase.GetListAsync(Of ActivityPlanModel)("ActivityPlan/GetActivityPlanByVenueIDAsync", args, UseMaster).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Same query shape as the venue filter, with ServiceType as the key and its own route.
	''' </summary>
	Public Async Function GetActivityPlanByServiceTypeAsync(ServiceType As Guid, ActivityPlanDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ActivityPlanModel))
		Dim args As String = String.Format("ServiceType={0}&ActivityPlanDependantsMask={1}", ServiceType, ActivityPlanDependantsMask)
		Return Await MyBase.GetListAsync(Of ActivityPlanModel)("ActivityPlan/GetActivityPlanByServiceTypeAsync", args, UseMaster).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Same query shape, filtering the server list by Debtor.
	''' </summary>
	Public Async Function GetActivityPlanByDebtorAsync(Debtor As Guid, ActivityPlanDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ActivityPlanModel))
		Dim args As String = String.Format("Debtor={0}&ActivityPlanDependantsMask={1}", Debtor, ActivityPlanDependantsMask)
		Return Await MyBase.GetListAsync(Of ActivityPlanModel)("ActivityPlan/GetActivityPlanByDebtorAsync", args, UseMaster).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Same query shape, filtering the server list by PupilID.
	''' </summary>
	Public Async Function GetActivityPlanByPupilIDAsync(PupilID As Guid, ActivityPlanDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ActivityPlanModel))
		Dim args As String = String.Format("PupilID={0}&ActivityPlanDependantsMask={1}", PupilID, ActivityPlanDependantsMask)
		Return Await MyBase.GetListAsync(Of ActivityPlanModel)("ActivityPlan/GetActivityPlanByPupilIDAsync", args, UseMaster).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Same query shape, filtering the server list by GroupID.
	''' </summary>
	Public Async Function GetActivityPlanByGroupIDAsync(GroupID As Guid, ActivityPlanDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ActivityPlanModel))
		Dim args As String = String.Format("GroupID={0}&ActivityPlanDependantsMask={1}", GroupID, ActivityPlanDependantsMask)
		Return Await MyBase.GetListAsync(Of ActivityPlanModel)("ActivityPlan/GetActivityPlanByGroupIDAsync", args, UseMaster).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Same query shape, filtering the server list by Activity.
	''' </summary>
	Public Async Function GetActivityPlanByActivityAsync(Activity As Guid, ActivityPlanDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ActivityPlanModel))
		Dim args As String = String.Format("Activity={0}&ActivityPlanDependantsMask={1}", Activity, ActivityPlanDependantsMask)
		Return Await MyBase.GetListAsync(Of ActivityPlanModel)("ActivityPlan/GetActivityPlanByActivityAsync", args, UseMaster).ConfigureAwait(False)
	End Function

	''' <summary>
	''' AcceptAllChanges runs only after a successful reply, so a failed save leaves the model's
	''' change state in place and a retry sends it again.
	''' </summary>
	Public Async Function UpdateActivityPlanAsync(ActivityPlanModel As ActivityPlanModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
		Dim _ret = Await MyBase.UpdateAsync(Of ActivityPlanModel)("ActivityPlan", ActivityPlanModel, UseMaster).ConfigureAwait(False)
		If _ret.Success Then
			ActivityPlanModel.AcceptAllChanges()
		End If
		Return _ret
	End Function

	''' <summary>
	''' An empty input list returns a new ServerReplyContext with its default values and makes no
	''' remote call.
	''' </summary>
	Public Async Function UpdateActivityPlanListAsync(ActivityPlanModels As List(Of ActivityPlanModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
		If ActivityPlanModels.Count > 0 Then
 			' Only added, modified or deleted models are sent. Unchanged ones are left out and
 			' keep their state. If none qualify, an empty list is still sent.
 			Dim _models As List(Of ActivityPlanModel) = ActivityPlanModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
			Dim _ret = Await MyBase.UpdateListAsync(Of ActivityPlanModel)("ActivityPlan", _models, UseMaster).ConfigureAwait(False)
			If _ret.Success Then
				' Changes are accepted only on the models that were actually sent, and only after
				' the whole list call succeeded.
				For Each _model In _models
					_model.AcceptAllChanges()
				Next
			End If
			Return _ret
		Else
      Return New ServerReplyContext
    End If

	End Function

	''' <summary>
	''' Validation runs first so the local table exists before any synced rows are written into it.
	''' Its True or False answer, meaning whether the table was already current, is passed to
	''' GetToSyncAsync with the last sync time and the paging values.
	''' </summary>
	Public Async Function GetActivityPlanToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncActivityPlanModel))
    Dim ValidateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If ValidateReply.Success Then
      Return Await MyBase.GetToSyncAsync(Of syncActivityPlanModel)("ActivityPlan", ValidateReply.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
    Else
      Dim _ret As New ServerLKModelListReplyContext(Of syncActivityPlanModel)
      ' A validation failure is returned as an error reply with an empty second argument to
      ' SetError, and no remote call is made.
      _ret.SetError(ValidateReply.ErrorContext, "")
      Return _ret
    End If
	End Function

  ''' <summary>
  ''' Wraps the single model in a one-item list so both entry points share the same insert-or-update
  ''' logic.
  ''' </summary>
  Public Async Function UpdateActivityPlanToSyncAsync(RecordInSync As Boolean, syncActivityPlanModel As syncActivityPlanModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Return Await UpdateActivityPlanListToSyncAsync(RecordInSync, New List(Of syncActivityPlanModel) From {syncActivityPlanModel}, UseMasterDatabase)
  End Function


  ''' <summary>
  ''' Inserts or updates each model by its key. RecordInSync decides the timestamps: True clears
  ''' ModifiedDateTime and stamps LastSyncDateTime with the current time, while False stamps
  ''' ModifiedDateTime with the current time and keeps the model's LastSyncDateTime. The three
  ''' commands are built once and reused, with parameters cleared for each model. The first failure
  ''' stops the loop, and rows already written stay written.
  ''' </summary>
  Public Async Function UpdateActivityPlanListToSyncAsync(RecordInSync As Boolean, syncActivityPlanModels As List(Of syncActivityPlanModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim ValidatedReply = ValidateLocalTable(UseMasterDatabase)
    If Not ValidatedReply.Success Then
      Return ValidatedReply.ToServerReplyContext
    End If

    Dim TableName As String = "tblActivityPlan"

    If UseMasterDatabase Then
      TableName = TableName & "Master"
    End If

 		' Looks up the row by its primary key to choose between update and insert.
 		Dim ChkSQL As String = "Select [ActivityPlan] from " & TableName & " where ActivityPlan = @ActivityPlan"
    Dim chkCMD = New SqliteCommand(ChkSQL, LocalDatabase.LocalDatabaseConnection)
    chkCMD.CommandType = CommandType.Text

    ' The update sets every data column but leaves RecordDeleted untouched, so a row already
    ' flagged as deleted stays flagged after an update.
    Dim UpdtSQL As String = "Update " & TableName & " Set [ActivityPlan] = @ActivityPlan,[ActivityPlanDsc] = @ActivityPlanDsc,[ActivityPlanType] = @ActivityPlanType,[ServiceType] = @ServiceType,[Debtor] = @Debtor,[VenueID] = @VenueID,[StartDate] = @StartDate,[EndDate] = @EndDate,[Activity] = @Activity,[PupilID] = @PupilID,[GroupID] = @GroupID,[ProgressPupils] = @ProgressPupils,[LinkedToTerms] = @LinkedToTerms,[IgnoreBankHolidays] = @IgnoreBankHolidays,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ActivityPlan]= @ActivityPlan"
    Dim updtCMD = New SqliteCommand(UpdtSQL, LocalDatabase.LocalDatabaseConnection)
    updtCMD.CommandType = CommandType.Text

    ' New rows always start with RecordDeleted = 0, set as a literal instead of a parameter.
    Dim InsSQL As String = "Insert into " & TableName & "([ActivityPlan],[ActivityPlanDsc],[ActivityPlanType],[ServiceType],[Debtor],[VenueID],[StartDate],[EndDate],[Activity],[PupilID],[GroupID],[ProgressPupils],[LinkedToTerms],[IgnoreBankHolidays],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ActivityPlan,@ActivityPlanDsc,@ActivityPlanType,@ServiceType,@Debtor,@VenueID,@StartDate,@EndDate,@Activity,@PupilID,@GroupID,@ProgressPupils,@LinkedToTerms,@IgnoreBankHolidays,@ModifiedDateTime,@LastSyncDateTime,0)"
    Dim inscmd = New SqliteCommand(InsSQL, LocalDatabase.LocalDatabaseConnection)
    inscmd.CommandType = CommandType.Text

    Dim ret As New ServerReplyContext
    Try
      For Each mdl In syncActivityPlanModels
        Dim DoesRecordExist As Boolean = False
        ' On a new database every model is inserted without a check. A key that appears twice in
        ' the list then breaks the primary key on the second insert and stops the loop.
        If LocalDatabase.IsNewDatabase Then
          DoesRecordExist = False
        Else
          chkCMD.Parameters.Clear()
 					' The key is bound as the same Guid text used when writing, so the comparison
 					' matches the stored form.
 					chkCMD.Parameters.AddWithValue("@ActivityPlan", mdl.ActivityPlan.ToString)

          Try
            Using sdr As SqliteDataReader = Await chkCMD.ExecuteReaderAsync
              ' Any returned row means the key exists; the loop simply drains the reader.
              While sdr.Read
                DoesRecordExist = True
              End While
            End Using
          Catch ex As Exception
            ret.Success = False
            ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(chkCMD)
            ' An existence check that fails stops the whole batch; the Finally block still
            ' disposes all three commands.
            Return ret
          End Try
        End If

        If DoesRecordExist Then
          updtCMD.Parameters.Clear()
          Try
 					updtCMD.Parameters.AddWithValue("@ActivityPlan", mdl.ActivityPlan.ToString)
					updtCMD.Parameters.AddWithValue("@ActivityPlanDsc", mdl.ActivityPlanDsc)
					updtCMD.Parameters.AddWithValue("@ActivityPlanType", mdl.ActivityPlanType)
					' Nullable Guid and date values pass through SetSQLiteNullable, the write-side
					' counterpart of ReadSQLiteNullable used in ReadLookup.
					updtCMD.Parameters.AddWithValue("@ServiceType", ProxyHelper.SetSQLiteNullable(mdl.ServiceType, "Guid"))
					updtCMD.Parameters.AddWithValue("@Debtor", ProxyHelper.SetSQLiteNullable(mdl.Debtor, "Guid"))
					updtCMD.Parameters.AddWithValue("@VenueID", ProxyHelper.SetSQLiteNullable(mdl.VenueID, "Guid"))
					' StartDate is written as text to the minute, so seconds and fractions of a
					' second are lost; CDate reads this form back in ReadLookup.
					updtCMD.Parameters.AddWithValue("@StartDate", String.Format("{0:yyyy-MM-dd HH:mm}", mdl.StartDate))
					updtCMD.Parameters.AddWithValue("@EndDate", ProxyHelper.SetSQLiteNullable(mdl.EndDate, "DateTime"))
					updtCMD.Parameters.AddWithValue("@Activity", ProxyHelper.SetSQLiteNullable(mdl.Activity, "Guid"))
					updtCMD.Parameters.AddWithValue("@PupilID", ProxyHelper.SetSQLiteNullable(mdl.PupilID, "Guid"))
					updtCMD.Parameters.AddWithValue("@GroupID", ProxyHelper.SetSQLiteNullable(mdl.GroupID, "Guid"))
					updtCMD.Parameters.AddWithValue("@ProgressPupils", mdl.ProgressPupils)
					updtCMD.Parameters.AddWithValue("@LinkedToTerms", mdl.LinkedToTerms)
					updtCMD.Parameters.AddWithValue("@IgnoreBankHolidays", mdl.IgnoreBankHolidays)
            ' The server already holds this state, so the row is marked clean and LastSyncDateTime
            ' takes the local current time.
            If RecordInSync Then
              updtCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
              updtCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
            Else
              ' A local change: ModifiedDateTime marks the row as pending, and the model's own
              ' LastSyncDateTime is kept.
              updtCMD.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
              updtCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", mdl.LastSyncDateTime))
            End If
            ' Awaited without ConfigureAwait, unlike the remote calls, so execution resumes on the
            ' captured context.
            Await updtCMD.ExecuteNonQueryAsync
          Catch ex As Exception
            ret.Success = False
            ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updtCMD)
            Return ret
          End Try
        Else
          Try
            ' Parameters are cleared before each model, because AddWithValue would otherwise add
            ' duplicates to the reused command.
            inscmd.Parameters.Clear()
            inscmd.Parameters.AddWithValue("@ActivityPlan", mdl.ActivityPlan.ToString)
					inscmd.Parameters.AddWithValue("@ActivityPlanDsc", mdl.ActivityPlanDsc)
					inscmd.Parameters.AddWithValue("@ActivityPlanType", mdl.ActivityPlanType)
					inscmd.Parameters.AddWithValue("@ServiceType", ProxyHelper.SetSQLiteNullable(mdl.ServiceType, "Guid"))
					inscmd.Parameters.AddWithValue("@Debtor", ProxyHelper.SetSQLiteNullable(mdl.Debtor, "Guid"))
					inscmd.Parameters.AddWithValue("@VenueID", ProxyHelper.SetSQLiteNullable(mdl.VenueID, "Guid"))
					inscmd.Parameters.AddWithValue("@StartDate", String.Format("{0:yyyy-MM-dd HH:mm}", mdl.StartDate))
					inscmd.Parameters.AddWithValue("@EndDate", ProxyHelper.SetSQLiteNullable(mdl.EndDate, "DateTime"))
					inscmd.Parameters.AddWithValue("@Activity", ProxyHelper.SetSQLiteNullable(mdl.Activity, "Guid"))
					inscmd.Parameters.AddWithValue("@PupilID", ProxyHelper.SetSQLiteNullable(mdl.PupilID, "Guid"))
					inscmd.Parameters.AddWithValue("@GroupID", ProxyHelper.SetSQLiteNullable(mdl.GroupID, "Guid"))
					inscmd.Parameters.AddWithValue("@ProgressPupils", mdl.ProgressPupils)
					inscmd.Parameters.AddWithValue("@LinkedToTerms", mdl.LinkedToTerms)
					inscmd.Parameters.AddWithValue("@IgnoreBankHolidays", mdl.IgnoreBankHolidays)
            ' The timestamps follow the same RecordInSync rule as the update branch, so inserted
            ' and updated rows end up with matching sync columns.
            If RecordInSync Then
              inscmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
              inscmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
            Else
              inscmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
              inscmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", mdl.LastSyncDateTime))
            End If
            Await inscmd.ExecuteNonQueryAsync
          Catch ex As Exception
            ret.Success = False
            ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(inscmd)
            ' Leaving the loop skips the remaining models; the method then returns ret with
            ' Success False after the commands are disposed.
            Exit For
          End Try
        End If
      Next
    Catch ex As Exception
      ' Catches anything the inner handlers do not cover. The connection's data source is recorded
      ' instead of a command text, because no single command is known here.
      ret.Success = False
      ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
      ret.ErrorContext.AdditionalInformation = "Data Source : " & LocalDatabase.LocalDatabaseConnection.DataSource
    Finally
      ' These run on every exit, including the early Returns inside the inner catch blocks.
      chkCMD.Dispose()
      updtCMD.Dispose()
      inscmd.Dispose()
    End Try
    Return ret
  End Function

  ''' <summary>
  ''' When RecordInSync is True the row is removed outright. Otherwise only RecordDeleted is set to
  ''' 1, which hides the row from every lookup while keeping it in the table. A key with no matching
  ''' row affects nothing and is not reported as an error.
  ''' </summary>
  Public Async Function DeleteActivityPlanToSyncAsync(RecordInSync As Boolean, ActivityPlan As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim ValidatedReply = ValidateLocalTable(UseMasterDatabase)
    If Not ValidatedReply.Success Then
      Return ValidatedReply.ToServerReplyContext
    End If

    Dim TableName As String = "tblActivityPlan"

    If UseMasterDatabase Then
      TableName = TableName & "Master"
    End If

    Dim _ret As New ServerReplyContext
 		If RecordInSync Then
			' The key is bound as a parameter in Guid text form, matching how the sync writes
			' store it.
			Using cmd As New SqliteCommand("Delete from " & TableName & " where [ActivityPlan] = @ActivityPlan", LocalDatabase.LocalDatabaseConnection)
        cmd.CommandType = CommandType.Text
				Try
				cmd.Parameters.AddWithValue("@ActivityPlan", ActivityPlan.ToString)
          Await cmd.ExecuteNonQueryAsync
				Catch ex As Exception
					_ret.Success = False
					_ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
          _ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
				End Try
			End Using
		Else
   		' A soft delete: the row stays, and its other columns, including ModifiedDateTime, are not
   		' changed here.
   		Using cmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ActivityPlan] = @ActivityPlan", LocalDatabase.LocalDatabaseConnection)
      cmd.CommandType = CommandType.Text
      Try
        cmd.Parameters.AddWithValue("@ActivityPlan", ActivityPlan.ToString)
        Await cmd.ExecuteNonQueryAsync
      Catch ex As Exception
        _ret.Success = False
        _ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
        _ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
      End Try
    End Using
   End If
		Return _ret
	End Function

	''' <summary>
	''' The batch form of the delete: it builds one IN list from the keys and runs either a single
	''' DELETE or a single RecordDeleted update. An empty key list yields In (), which SQLite
	''' accepts and which matches no rows.
	''' </summary>
	Public Async Function DeleteActivityPlanListToSyncAsync(RecordInSync As Boolean, syncActivityPlanGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim ValidatedReply = ValidateLocalTable(UseMasterDatabase)
    If Not ValidatedReply.Success Then
      Return ValidatedReply.ToServerReplyContext
    End If

    Dim TableName As String = "tblActivityPlan"

    If UseMasterDatabase Then
      TableName = TableName & "Master"
    End If

    ' For two keys the finished text reads 'id1','id2': a comma is added before every value except
    ' the first.
    Dim GuidList As String = ""
    For Each _Guid In syncActivityPlanGuids
      If GuidList <> "" Then
        GuidList = GuidList & ","
      End If
      ' Guid.ToString yields only hex digits and hyphens, so each value sits inside its quotes
      ' as-is.
      GuidList = GuidList & "'" & _Guid.ToString & "'"
    Next

    Dim _ret As New ServerReplyContext
    If RecordInSync Then
			' One statement covers the whole list, so the keys are removed together or not at all.
			Using cmd As New SqliteCommand("Delete from " & TableName & " where [ActivityPlan] In (" & GuidList & ")", LocalDatabase.LocalDatabaseConnection)
        cmd.CommandType = CommandType.Text
        Try
          Await cmd.ExecuteNonQueryAsync
        Catch ex As Exception
          _ret.Success = False
					_ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
					_ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
        End Try
			End Using
		Else
   		' Same IN list, used to flag the rows as deleted instead of removing them.
   		Using cmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ActivityPlan] In (" & GuidList & ")", LocalDatabase.LocalDatabaseConnection)
      cmd.CommandType = CommandType.Text
      Try
        Await cmd.ExecuteNonQueryAsync
      Catch ex As Exception
        _ret.Success = False
        _ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
        _ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
      End Try
    End Using
    End If
		Return _ret
	End Function

  ''' <summary>
  ''' Predicate is raw SQL, wrapped in parentheses and ANDed with the RecordDeleted filter, so it
  ''' must use the table and column names of the LookupSQL text. Predicate "X" gives: where (X) and
  ''' tblActivityPlan.RecordDeleted = 0 order by tblActivityPlan.ActivityPlanDsc.
  ''' </summary>
  Public Async Function ActivityPlanLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKActivityPlanModel))
    Dim ret As New ServerLKModelListReplyContext(Of LKActivityPlanModel)
    ' Validation runs before the query so the plan table exists; a validation failure skips the
    ' query and is returned as this reply's error.
    Dim ValidatedReply = ValidateLocalTable(UseMasterDatabase)
    Dim TableName As String = "tblActivityPlan"
    If UseMasterDatabase Then
      TableName = TableName & "Master"
    End If
    If ValidatedReply.Success Then
      Dim SQL As String = ""
      ' The base class may supply a sort clause; it is appended as-is, so it must contain its own
      ' "order by", as the default does.
      Dim SortOrder As String = GetLookupListSortOrder()
      If SortOrder = "" Then
        SortOrder = "order by " & TableName & ".ActivityPlanDsc"
      End If
      SQL = LookupSQL(UseMasterDatabase)
      If Predicate = "" Then
        SQL = SQL & " where " & TableName & ".RecordDeleted = 0 " & SortOrder
      Else
        ' The parentheses keep an OR inside the predicate from bypassing the RecordDeleted filter.
        SQL = SQL & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
      End If
      Using LookupCMD As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
        Try
          LookupCMD.CommandType = CommandType.Text
          Using sdr As SqliteDataReader = Await LookupCMD.ExecuteReaderAsync
            While sdr.Read
              ' Each row is mapped by ReadLookup, so every column it reads must be present in the
              ' select.
              ret.ModelList.Add(ReadLookup(sdr))
            End While
          End Using
          ' Returning inside the Using blocks still disposes the reader and the command.
          Return ret
        Catch ex As Exception
          ret.Success = False
          ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
          ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LookupCMD)
          Return ret
        End Try
      End Using
    Else
      ret.Success = False
      ret.ErrorContext = ValidatedReply.ErrorContext
      Return ret
    End If
  End Function

  ''' <summary>
  ''' Fetches one plan by key, skipping rows marked as deleted. If no row matches, Model is left
  ''' unset and Success is not changed. The loop keeps the last row read, though the primary key
  ''' allows at most one.
  ''' </summary>
  Public Async Function ActivityPlanLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKActivityPlanModel))
    Dim ValidatedReply = ValidateLocalTable(UseMasterDatabase)
    Dim TableName As String = "tblActivityPlan"
    If UseMasterDatabase Then
      TableName = TableName & "Master"
    End If
    If ValidatedReply.Success Then
      Dim ret As New ServerLKModelReplyContext(Of LKActivityPlanModel)
      ' The whole SQL passes through String.Format, so LookupSQL must contain no braces other than
      ' the {0} placeholder for the key.
      Using LookupCMD As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where ActivityPlan = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
        Try
          LookupCMD.CommandType = CommandType.Text
          Using sdr As SqliteDataReader = Await LookupCMD.ExecuteReaderAsync
            While sdr.Read
              ret.Model = ReadLookup(sdr)
            End While
          End Using
          Return ret
        Catch ex As Exception
          ret.Success = False
          ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
          ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LookupCMD)
          Return ret
        End Try
      End Using
    Else
      ' A validation failure skips the query and returns the validation error.
      Return New ServerLKModelReplyContext(Of LKActivityPlanModel) With {.Success = False, .ErrorContext = ValidatedReply.ErrorContext}
    End If
  End Function

  ''' <summary>
  ''' Lists non-deleted plans for one venue, sorted like the general lookup. The SortOrder text also
  ''' passes through String.Format, so it must contain no braces. The reply type is
  ''' ServerModelListReplyContext, unlike the general lookup.
  ''' </summary>
  Public Async Function ActivityPlanLookupByVenueIDAsync(VenueID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKActivityPlanModel))
    Dim ret As New ServerModelListReplyContext(Of LKActivityPlanModel)
    Dim ValidatedReply = ValidateLocalTable(UseMasterDatabase)
    Dim TableName As String = "tblActivityPlan"
    If UseMasterDatabase Then
      TableName = TableName & "Master"
    End If
    If ValidatedReply.Success Then
      Dim SQL As String = ""
      Dim SortOrder As String = GetLookupListSortOrder()
      If SortOrder = "" Then
        SortOrder = "order by " & TableName & ".ActivityPlanDsc"
      End If
      SQL = LookupSQL(UseMasterDatabase)
      ' The {0} placeholder sits inside quotes and takes the Guid text form, matching the stored
      ' VenueID text.
      SQL = SQL & " where " & TableName & ".VenueID = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder
      Using LookupCMD As New SqliteCommand(String.Format(SQL, VenueID), LocalDatabase.LocalDatabaseConnection)
        Try
          LookupCMD.CommandType = CommandType.Text
          Using sdr As SqliteDataReader = Await LookupCMD.ExecuteReaderAsync
            While sdr.Read
              ret.ModelList.Add(ReadLookup(sdr))
            End While
          End Using
          Return ret
        Catch ex As Exception
          ret.Success = False
          ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
          ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LookupCMD)
          Return ret
        End Try
      End Using
    Else
      ret.Success = False
      ret.ErrorContext = ValidatedReply.ErrorContext
      Return ret
    End If
  End Function

  ''' <summary>
  ''' The same filtered lookup, keyed on ServiceType.
  ''' </summary>
  Public Async Function ActivityPlanLookupByServiceTypeAsync(ServiceType As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKActivityPlanModel))
    Dim ret As New ServerModelListReplyContext(Of LKActivityPlanModel)
    Dim ValidatedReply = ValidateLocalTable(UseMasterDatabase)
    Dim TableName As String = "tblActivityPlan"
    If UseMasterDatabase Then
      TableName = TableName & "Master"
    End If
    If ValidatedReply.Success Then
      Dim SQL As String = ""
      Dim SortOrder As String = GetLookupListSortOrder()
      If SortOrder = "" Then
        SortOrder = "order by " & TableName & ".ActivityPlanDsc"
      End If
      SQL = LookupSQL(UseMasterDatabase)
      ' ServiceType is indexed by ValidateLocalTable, so this filter can use the index.
      SQL = SQL & " where " & TableName & ".ServiceType = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder
      Using LookupCMD As New SqliteCommand(String.Format(SQL, ServiceType), LocalDatabase.LocalDatabaseConnection)
        Try
          LookupCMD.CommandType = CommandType.Text
          Using sdr As SqliteDataReader = Await LookupCMD.ExecuteReaderAsync
            While sdr.Read
              ret.ModelList.Add(ReadLookup(sdr))
            End While
          End Using
          Return ret
        Catch ex As Exception
          ret.Success = False
          ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
          ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LookupCMD)
          Return ret
        End Try
      End Using
    Else
      ret.Success = False
      ret.ErrorContext = ValidatedReply.ErrorContext
      Return ret
    End If
  End Function

  ''' <summary>
  ''' The same filtered lookup, keyed on Debtor.
  ''' </summary>
  Public Async Function ActivityPlanLookupByDebtorAsync(Debtor As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKActivityPlanModel))
    Dim ret As New ServerModelListReplyContext(Of LKActivityPlanModel)
    Dim ValidatedReply = ValidateLocalTable(UseMasterDatabase)
    Dim TableName As String = "tblActivityPlan"
    If UseMasterDatabase Then
      TableName = TableName & "Master"
    End If
    If ValidatedReply.Success Then
      Dim SQL As String = ""
      Dim SortOrder As String = GetLookupListSortOrder()
      If SortOrder = "" Then
        SortOrder = "order by " & TableName & ".ActivityPlanDsc"
      End If
      SQL = LookupSQL(UseMasterDatabase)
      ' The debtor details in each row come from the DC contact join, so a debtor with no contact
      ' row gives NULL debtor fields.
      SQL = SQL & " where " & TableName & ".Debtor = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder
      Using LookupCMD As New SqliteCommand(String.Format(SQL, Debtor), LocalDatabase.LocalDatabaseConnection)
        Try
          LookupCMD.CommandType = CommandType.Text
          Using sdr As SqliteDataReader = Await LookupCMD.ExecuteReaderAsync
            While sdr.Read
              ret.ModelList.Add(ReadLookup(sdr))
            End While
          End Using
          Return ret
        Catch ex As Exception
          ret.Success = False
          ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
          ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LookupCMD)
          Return ret
        End Try
      End Using
    Else
      ret.Success = False
      ret.ErrorContext = ValidatedReply.ErrorContext
      Return ret
    End If
  End Function

  ''' <summary>
  ''' The same filtered lookup, keyed on PupilID.
  ''' </summary>
  Public Async Function ActivityPlanLookupByPupilIDAsync(PupilID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKActivityPlanModel))
    Dim ret As New ServerModelListReplyContext(Of LKActivityPlanModel)
    Dim ValidatedReply = ValidateLocalTable(UseMasterDatabase)
    Dim TableName As String = "tblActivityPlan"
    If UseMasterDatabase Then
      TableName = TableName & "Master"
    End If
    If ValidatedReply.Success Then
      Dim SQL As String = ""
      Dim SortOrder As String = GetLookupListSortOrder()
      If SortOrder = "" Then
        SortOrder = "order by " & TableName & ".ActivityPlanDsc"
      End If
      SQL = LookupSQL(UseMasterDatabase)
      ' Pupil contact fields come from the PC join, which also goes through tblPupil, so both rows
      ' must exist for them to be filled.
      SQL = SQL & " where " & TableName & ".PupilID = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder
      Using LookupCMD As New SqliteCommand(String.Format(SQL, PupilID), LocalDatabase.LocalDatabaseConnection)
        Try
          LookupCMD.CommandType = CommandType.Text
          Using sdr As SqliteDataReader = Await LookupCMD.ExecuteReaderAsync
            While sdr.Read
              ret.ModelList.Add(ReadLookup(sdr))
            End While
          End Using
          Return ret
        Catch ex As Exception
          ret.Success = False
          ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
          ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LookupCMD)
          Return ret
        End Try
      End Using
    Else
      ret.Success = False
      ret.ErrorContext = ValidatedReply.ErrorContext
      Return ret
    End If
  End Function

  ''' <summary>
  ''' The same filtered lookup, keyed on GroupID.
  ''' </summary>
  Public Async Function ActivityPlanLookupByGroupIDAsync(GroupID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKActivityPlanModel))
    Dim ret As New ServerModelListReplyContext(Of LKActivityPlanModel)
    Dim ValidatedReply = ValidateLocalTable(UseMasterDatabase)
    Dim TableName As String = "tblActivityPlan"
    If UseMasterDatabase Then
      TableName = TableName & "Master"
    End If
    If ValidatedReply.Success Then
      Dim SQL As String = ""
      Dim SortOrder As String = GetLookupListSortOrder()
      If SortOrder = "" Then
        SortOrder = "order by " & TableName & ".ActivityPlanDsc"
      End If
      SQL = LookupSQL(UseMasterDatabase)
      SQL = SQL & " where " & TableName & ".GroupID = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder
      Using LookupCMD As New SqliteCommand(String.Format(SQL, GroupID), LocalDatabase.LocalDatabaseConnection)
        Try
          LookupCMD.CommandType = CommandType.Text
          Using sdr As SqliteDataReader = Await LookupCMD.ExecuteReaderAsync
            While sdr.Read
              ret.ModelList.Add(ReadLookup(sdr))
            End While
          End Using
          Return ret
        Catch ex As Exception
          ret.Success = False
          ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
          ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LookupCMD)
          Return ret
        End Try
      End Using
    Else
      ret.Success = False
      ret.ErrorContext = ValidatedReply.ErrorContext
      Return ret
    End If
  End Function

  ''' <summary>
  ''' The same filtered lookup, keyed on Activity.
  ''' </summary>
  Public Async Function ActivityPlanLookupByActivityAsync(Activity As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKActivityPlanModel))
    Dim ret As New ServerModelListReplyContext(Of LKActivityPlanModel)
    Dim ValidatedReply = ValidateLocalTable(UseMasterDatabase)
    Dim TableName As String = "tblActivityPlan"
    If UseMasterDatabase Then
      TableName = TableName & "Master"
    End If
    If ValidatedReply.Success Then
      Dim SQL As String = ""
      Dim SortOrder As String = GetLookupListSortOrder()
      If SortOrder = "" Then
        SortOrder = "order by " & TableName & ".ActivityPlanDsc"
      End If
      SQL = LookupSQL(UseMasterDatabase)
      ' ActivityDsc and ActivityGroupDsc in each row come from the two chained left joins on
      ' tblActivity and tblActivityGroup.
      SQL = SQL & " where " & TableName & ".Activity = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder
      Using LookupCMD As New SqliteCommand(String.Format(SQL, Activity), LocalDatabase.LocalDatabaseConnection)
        Try
          LookupCMD.CommandType = CommandType.Text
          Using sdr As SqliteDataReader = Await LookupCMD.ExecuteReaderAsync
            While sdr.Read
              ret.ModelList.Add(ReadLookup(sdr))
            End While
          End Using
          Return ret
        Catch ex As Exception
          ret.Success = False
          ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
          ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LookupCMD)
          Return ret
        End Try
      End Using
    Else
      ret.Success = False
      ret.ErrorContext = ValidatedReply.ErrorContext
      Return ret
    End If
  End Function

End Class
