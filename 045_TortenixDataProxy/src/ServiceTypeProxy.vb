' Keeps a local SQLite copy of the service type table current and sends two list queries to the
' remote service through the base proxy. ValidateLocalTable checks the table, or its "Master"
' variant, against a schema version kept in tblSyncTables. When the version differs or the table
' is missing, it drops and rebuilds the table. It then records the table name in a shared list so
' later calls return at once. LookupSQL supplies the select statement whose rows ReadLookup turns
' into models, so the table must have been validated before those rows are read.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
Imports SQLLocalDB = Tortenix.DataProxy.LocalDatabase

Partial Public Class ServiceTypeProxy
  Inherits Tortenix.DataProxy.TortenixBaseProxy

  ''' <summary>
  ''' Sets no APIKey of its own, so the base proxy keeps whatever value it starts with.
  ''' </summary>
  Public Sub New()
  End Sub

  ''' <summary>
  ''' Stores the key on the base proxy, which the remote list calls in this class run through.
  ''' </summary>
  Public Sub New(ByVal APIKey As String)
    MyBase.APIKey = APIKey
  End Sub




#Region "Validate Local Database Table"

  ''' <summary>
  ''' ReplyObject is True when the table already matched the current version. It is False when the
  ''' table was just created or recreated. Success is False when the version lookup, existence
  ''' check, drop or create fails, and then ErrorContext carries the cause.
  ''' </summary>
  Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As Tortenix.Xperios.Core.ServerObjectReplyContext(Of Boolean)
    Dim ReplyContext As Tortenix.Xperios.Core.ServerObjectReplyContext(Of Boolean)
    ReplyContext = New Tortenix.Xperios.Core.ServerObjectReplyContext(Of Boolean)

    ReplyContext.ReplyObject = True

    Dim TableName As String = "tblServiceType"

    ' The master variant is a separate table, "tblServiceTypeMaster", with its own version row and
    ' its own entry in the validated list.
    If UseMasterDatabase = True Then
      TableName = TableName & "Master"
    End If

    ' ValidatedObjectList is shared, so each table name goes through the checks below at most once
    ' until that list is cleared. Failed attempts are never added, so they are retried on the next
    ' call.
    If Tortenix.DataProxy.LocalDatabase.ValidatedObjectList.Contains(TableName) = True Then
      Return ReplyContext
    End If

    '===========================================================================
    Dim LatestVersionNo As Integer = 19
    '===========================================================================

    Dim VersionRC As Tortenix.Xperios.Core.ServerObjectReplyContext(Of Integer)
    ' The version comes from tblSyncTables. A reply of -1 is handled further down as having no
    ' sync row yet, which leads to an insert instead of an update.
    VersionRC = Tortenix.DataProxy.LocalDatabase.GetLocalObjectVersionNo(TableName)

    If VersionRC.Success = False Then
      ' Carries the failure over into a Boolean-typed reply with ReplyObject False, so callers see
      ' one reply type.
      ReplyContext = VersionRC.asServerObjectReplyContext(Of Boolean)(False)
      Return ReplyContext
    End If

    Dim TableExistanceRC As Tortenix.Xperios.Core.ServerObjectReplyContext(Of Boolean)
    TableExistanceRC = Tortenix.DataProxy.LocalDatabase.TableExists(TableName)
    If TableExistanceRC.Success = False Then
      ' The existence reply is already Boolean-typed, so it is returned as it stands on failure.
      Return TableExistanceRC
    End If


    ' Any mismatch triggers a rebuild, including a stored version higher than 19. Example: stored
    ' 18 with the table present means drop, create, update the sync row to 19, return False.
    ' Stored 19 with the table missing means create, update, return False.
    If VersionRC.ReplyObject <> LatestVersionNo OrElse TableExistanceRC.ReplyObject = False Then
      If TableExistanceRC.ReplyObject = True Then
        Dim ReplyContext1 As Tortenix.Xperios.Core.ServerReplyContext
        ' The drop is needed because CREATE TABLE fails on an existing name. It also discards
        ' every locally cached row, so a rebuilt table always starts empty.
        ReplyContext1 = Tortenix.DataProxy.LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
        If ReplyContext1.Success = False Then
          ReplyContext.Success = False
          ReplyContext.ErrorContext = ReplyContext1.ErrorContext
          Return ReplyContext
        End If
      End If

      Dim sSQL As System.Text.StringBuilder
      sSQL = New System.Text.StringBuilder
      ' SQLite accepts these bracketed declared types as names only and applies its loose type
      ' affinity. Guid columns are kept as text, which ReadLookup later parses back to Guid, and
      ' bit columns hold integers.
      sSQL.AppendLine("CREATE TABLE " & TableName & "(")
      sSQL.AppendLine("  [ServiceType] [text]  Not NULL Primary Key, ")
      sSQL.AppendLine("  [ServiceTypeDsc] [nvarchar]  Not NULL, ")
      sSQL.AppendLine("  [ServiceTypeCategory] [tinyint]  Not NULL, ")
      sSQL.AppendLine("  [Department] [text]  NULL, ")
      sSQL.AppendLine("  [TermsAndConditionsURL] [nvarchar]  Not NULL, ")
      sSQL.AppendLine("  [TermsAndConditions] [nvarchar]  Not NULL, ")
      sSQL.AppendLine("  [FromEmail] [nvarchar]  Not NULL, ")
      sSQL.AppendLine("  [ReplyEmail] [nvarchar]  Not NULL, ")
      sSQL.AppendLine("  [EnquiryTelNo] [nvarchar]  Not NULL, ")
      sSQL.AppendLine("  [OfferDiscountCodes] [bit]  Not NULL, ")
      sSQL.AppendLine("  [OfferBursary] [bit]  Not NULL, ")
      sSQL.AppendLine("  [Require2ndContact] [bit]  Not NULL, ")
      sSQL.AppendLine("  [EmailTemplateApplicationSuccess] [text]  NULL, ")
      sSQL.AppendLine("  [EmailTemplateWelcomeMessage] [text]  NULL, ")
      sSQL.AppendLine("  [EmailTemplateWithdrawalProcessed] [text]  NULL, ")
      sSQL.AppendLine("  [EmailTemplateApplicationAccepted] [text]  NULL, ")
      sSQL.AppendLine("  [EmailTemplateApplicationForApprovalSucesss] [text]  NULL, ")
      sSQL.AppendLine("  [EmailTemplateApplicationRejected] [text]  NULL, ")
      sSQL.AppendLine("  [EmailTemplateWaitingList] [text]  NULL, ")
      sSQL.AppendLine("  [EmailTemplateWaitingListInvitation] [text]  NULL, ")
      sSQL.AppendLine("  [EmailTemplateStudyOffer] [text]  NULL, ")
      sSQL.AppendLine("  [EmailTemplateStudyAccepted] [text]  NULL, ")
      sSQL.AppendLine("  [DaysEvaluationOffersOpen] [tinyint]  Not NULL, ")
      sSQL.AppendLine("  [DaysWaitingListInvitesOpen] [tinyint]  Not NULL, ")
      sSQL.AppendLine("  [InviteOpenPeriodText] [nvarchar]  Not NULL, ")
      sSQL.AppendLine("  [Manager] [text]  NULL, ")
      sSQL.AppendLine("  [AssistantManager] [text]  NULL, ")
      sSQL.AppendLine("  [BookingType] [int]  Not NULL, ")
      sSQL.AppendLine("  [RequestMedicalNotes] [bit]  Not NULL, ")
      sSQL.AppendLine("  [RequestSpecialAccess] [bit]  Not NULL, ")
      sSQL.AppendLine("  [RequestPupilConsents] [bit]  Not NULL, ")
      sSQL.AppendLine("  [RequestShareInfo] [bit]  Not NULL, ")
      sSQL.AppendLine("  [RequestEthnicity] [bit]  Not NULL, ")
      sSQL.AppendLine("  [RequestFSM] [bit]  Not NULL, ")
      sSQL.AppendLine("  [RequestLAC] [bit]  Not NULL, ")
      sSQL.AppendLine("  [RequestSEN] [bit]  Not NULL, ")
      sSQL.AppendLine("  [RequestPupilSchool] [bit]  Not NULL, ")
      sSQL.AppendLine("  [RequestHasBeenInCare] [bit]  Not NULL, ")
      sSQL.AppendLine("  [RequestIsCarer] [bit]  Not NULL, ")
      sSQL.AppendLine("  [RequestInterest] [bit]  Not NULL, ")
      sSQL.AppendLine("  [RequestNationality] [bit]  Not NULL, ")
      sSQL.AppendLine("  [DelegateType1] [nvarchar]  Not NULL, ")
      sSQL.AppendLine("  [DelegateType2] [nvarchar]  Not NULL, ")
      sSQL.AppendLine("  [DelegateType3] [nvarchar]  Not NULL, ")
      sSQL.AppendLine("  [DelegateType4] [nvarchar]  Not NULL, ")
      sSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
      ' ReadLookup does not map RecordDeleted, ModifiedDateTime or LastSyncDateTime, so changes to
      ' these three columns affect only the table, not the model.
      sSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
      sSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
      sSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
      Dim CreateRC As Tortenix.Xperios.Core.ServerReplyContext
      ' A failed create returns before the indexes and the sync row are written. The stored
      ' version stays old and the name is not marked validated, so the next call tries the rebuild
      ' again.
      CreateRC = Tortenix.DataProxy.LocalDatabase.ExecuteLocalSQL(sSQL.ToString())
      If CreateRC.Success = False Then
        ReplyContext.Success = False
        ReplyContext.ErrorContext = CreateRC.ErrorContext
        Return ReplyContext
      End If

      sSQL = New System.Text.StringBuilder
      ' Index outcomes are not inspected. Each statement runs whatever the result, and validation
      ' goes on to the sync row either way.
      sSQL.AppendLine("CREATE INDEX " & TableName & "_ServiceTypeCategory On " & TableName & " (ServiceTypeCategory)")
      Tortenix.DataProxy.LocalDatabase.ExecuteLocalSQL(sSQL.ToString())

      sSQL = New System.Text.StringBuilder
      sSQL.AppendLine("CREATE INDEX " & TableName & "_Department On " & TableName & " (Department)")
      Tortenix.DataProxy.LocalDatabase.ExecuteLocalSQL(sSQL.ToString())

      sSQL = New System.Text.StringBuilder
      sSQL.AppendLine("CREATE INDEX " & TableName & "_EmailTemplateApplicationSuccess On " & TableName & " (EmailTemplateApplicationSuccess)")
      Tortenix.DataProxy.LocalDatabase.ExecuteLocalSQL(sSQL.ToString())

      sSQL = New System.Text.StringBuilder
      sSQL.AppendLine("CREATE INDEX " & TableName & "_EmailTemplateWelcomeMessage On " & TableName & " (EmailTemplateWelcomeMessage)")
      Tortenix.DataProxy.LocalDatabase.ExecuteLocalSQL(sSQL.ToString())

      sSQL = New System.Text.StringBuilder
      sSQL.AppendLine("CREATE INDEX " & TableName & "_EmailTemplateWithdrawalProcessed On " & TableName & " (EmailTemplateWithdrawalProcessed)")
      Tortenix.DataProxy.LocalDatabase.ExecuteLocalSQL(sSQL.ToString())

      sSQL = New System.Text.StringBuilder
      sSQL.AppendLine("CREATE INDEX " & TableName & "_EmailTemplateApplicationAccepted On " & TableName & " (EmailTemplateApplicationAccepted)")
      Tortenix.DataProxy.LocalDatabase.ExecuteLocalSQL(sSQL.ToString())

      sSQL = New System.Text.StringBuilder
      sSQL.AppendLine("CREATE INDEX " & TableName & "_EmailTemplateApplicationForApprovalSucesss On " & TableName & " (EmailTemplateApplicationForApprovalSucesss)")
      Tortenix.DataProxy.LocalDatabase.ExecuteLocalSQL(sSQL.ToString())

      sSQL = New System.Text.StringBuilder
      sSQL.AppendLine("CREATE INDEX " & TableName & "_EmailTemplateApplicationRejected On " & TableName & " (EmailTemplateApplicationRejected)")
      Tortenix.DataProxy.LocalDatabase.ExecuteLocalSQL(sSQL.ToString())

      sSQL = New System.Text.StringBuilder
      sSQL.AppendLine("CREATE INDEX " & TableName & "_EmailTemplateWaitingList On " & TableName & " (EmailTemplateWaitingList)")
      Tortenix.DataProxy.LocalDatabase.ExecuteLocalSQL(sSQL.ToString())

      sSQL = New System.Text.StringBuilder
      sSQL.AppendLine("CREATE INDEX " & TableName & "_EmailTemplateWaitingListInvitation On " & TableName & " (EmailTemplateWaitingListInvitation)")
      Tortenix.DataProxy.LocalDatabase.ExecuteLocalSQL(sSQL.ToString())

      sSQL = New System.Text.StringBuilder
      sSQL.AppendLine("CREATE INDEX " & TableName & "_EmailTemplateStudyOffer On " & TableName & " (EmailTemplateStudyOffer)")
      Tortenix.DataProxy.LocalDatabase.ExecuteLocalSQL(sSQL.ToString())

      sSQL = New System.Text.StringBuilder
      sSQL.AppendLine("CREATE INDEX " & TableName & "_EmailTemplateStudyAccepted On " & TableName & " (EmailTemplateStudyAccepted)")
      Tortenix.DataProxy.LocalDatabase.ExecuteLocalSQL(sSQL.ToString())

      sSQL = New System.Text.StringBuilder
      sSQL.AppendLine("CREATE INDEX " & TableName & "_Manager On " & TableName & " (Manager)")
      Tortenix.DataProxy.LocalDatabase.ExecuteLocalSQL(sSQL.ToString())

      sSQL = New System.Text.StringBuilder
      sSQL.AppendLine("CREATE INDEX " & TableName & "_AssistantManager On " & TableName & " (AssistantManager)")
      Tortenix.DataProxy.LocalDatabase.ExecuteLocalSQL(sSQL.ToString())


      ' -1 means tblSyncTables has no row for this table, so one is inserted; otherwise the
      ' existing row's VersionNo is set to 19. Either way, the next check finds version 19 and
      ' skips the rebuild as long as the table exists.
      If VersionRC.ReplyObject = -1 Then
        Tortenix.DataProxy.LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "'," & LatestVersionNo & ")")
      Else
        Tortenix.DataProxy.LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & LatestVersionNo & " where TableName = '" & TableName & "'")
      End If

      ' Tells the caller that the table was just built and holds no rows.
      ReplyContext.ReplyObject = False
    End If
    ' Reached both on an up-to-date table and after a successful rebuild, never on a failure path.
    ' TableName is never Nothing here, so the If fallback does not change the name added.
    Tortenix.DataProxy.LocalDatabase.ValidatedObjectList.Add(If(TableName, ""))

    Return ReplyContext
  End Function

  ''' <summary>
  ''' Maps the reader's current row into a new model by column name, so column order does not
  ''' matter. Direct conversions throw on DBNull, so a NULL in a Not NULL column, or a row without
  ''' one of these columns, raises an exception instead of returning a model.
  ''' </summary>
  Public Shared Function ReadLookup(ByVal sdr As Microsoft.Data.Sqlite.SqliteDataReader) As Tortenix.Models.LKServiceTypeModel
    Dim o As Tortenix.Models.LKServiceTypeModel
    o = New Tortenix.Models.LKServiceTypeModel

    ' The text primary key must be in a form Guid.Parse accepts; any other text throws
    ' FormatException.
    o.ServiceType = System.Guid.Parse(CStr(sdr.Item("ServiceType")))
    o.ServiceTypeDsc = CStr(sdr.Item("ServiceTypeDsc"))
    ' SQLite hands integers back as Int64. CByte therefore throws OverflowException for values
    ' outside 0 to 255, for example 300.
    o.ServiceTypeCategory = CByte(sdr.Item("ServiceTypeCategory"))
    ' Nullable columns go through ProxyHelper.ReadSQLiteNullable instead of a direct cast, because
    ' a cast such as CStr fails on DBNull.
    o.Department = ProxyHelper.ReadSQLiteNullable(Of System.Guid)(sdr.Item("Department"), "Guid")
    o.TermsAndConditionsURL = CStr(sdr.Item("TermsAndConditionsURL"))
    o.TermsAndConditions = CStr(sdr.Item("TermsAndConditions"))
    o.FromEmail = CStr(sdr.Item("FromEmail"))
    o.ReplyEmail = CStr(sdr.Item("ReplyEmail"))
    o.EnquiryTelNo = CStr(sdr.Item("EnquiryTelNo"))
    ' Bit columns come back as integers, and CBool maps 0 to False and any other value, such as 1,
    ' to True.
    o.OfferDiscountCodes = CBool(sdr.Item("OfferDiscountCodes"))
    o.OfferBursary = CBool(sdr.Item("OfferBursary"))
    o.Require2ndContact = CBool(sdr.Item("Require2ndContact"))
    o.EmailTemplateApplicationSuccess = ProxyHelper.ReadSQLiteNullable(Of System.Guid)(sdr.Item("EmailTemplateApplicationSuccess"), "Guid")
    o.EmailTemplateWelcomeMessage = ProxyHelper.ReadSQLiteNullable(Of System.Guid)(sdr.Item("EmailTemplateWelcomeMessage"), "Guid")
    o.EmailTemplateWithdrawalProcessed = ProxyHelper.ReadSQLiteNullable(Of System.Guid)(sdr.Item("EmailTemplateWithdrawalProcessed"), "Guid")
    o.EmailTemplateApplicationAccepted = ProxyHelper.ReadSQLiteNullable(Of System.Guid)(sdr.Item("EmailTemplateApplicationAccepted"), "Guid")
    o.EmailTemplateApplicationForApprovalSucesss = ProxyHelper.ReadSQLiteNullable(Of System.Guid)(sdr.Item("EmailTemplateApplicationForApprovalSucesss"), "Guid")
    o.EmailTemplateApplicationRejected = ProxyHelper.ReadSQLiteNullable(Of System.Guid)(sdr.Item("EmailTemplateApplicationRejected"), "Guid")
    o.EmailTemplateWaitingList = ProxyHelper.ReadSQLiteNullable(Of System.Guid)(sdr.Item("EmailTemplateWaitingList"), "Guid")
    o.EmailTemplateWaitingListInvitation = ProxyHelper.ReadSQLiteNullable(Of System.Guid)(sdr.Item("EmailTemplateWaitingListInvitation"), "Guid")
    o.EmailTemplateStudyOffer = ProxyHelper.ReadSQLiteNullable(Of System.Guid)(sdr.Item("EmailTemplateStudyOffer"), "Guid")
    o.EmailTemplateStudyAccepted = ProxyHelper.ReadSQLiteNullable(Of System.Guid)(sdr.Item("EmailTemplateStudyAccepted"), "Guid")
    ' Same byte range rule as ServiceTypeCategory: a stored value above 255 throws during
    ' conversion.
    o.DaysEvaluationOffersOpen = CByte(sdr.Item("DaysEvaluationOffersOpen"))
    o.DaysWaitingListInvitesOpen = CByte(sdr.Item("DaysWaitingListInvitesOpen"))
    o.InviteOpenPeriodText = CStr(sdr.Item("InviteOpenPeriodText"))
    o.Manager = ProxyHelper.ReadSQLiteNullable(Of System.Guid)(sdr.Item("Manager"), "Guid")
    o.AssistantManager = ProxyHelper.ReadSQLiteNullable(Of System.Guid)(sdr.Item("AssistantManager"), "Guid")
    ' CInt throws OverflowException if the stored Int64 falls outside the Int32 range.
    o.BookingType = CInt(sdr.Item("BookingType"))
    o.RequestMedicalNotes = CBool(sdr.Item("RequestMedicalNotes"))
    o.RequestSpecialAccess = CBool(sdr.Item("RequestSpecialAccess"))
    o.RequestPupilConsents = CBool(sdr.Item("RequestPupilConsents"))
    o.RequestShareInfo = CBool(sdr.Item("RequestShareInfo"))
    o.RequestEthnicity = CBool(sdr.Item("RequestEthnicity"))
    o.RequestFSM = CBool(sdr.Item("RequestFSM"))
    o.RequestLAC = CBool(sdr.Item("RequestLAC"))
    o.RequestSEN = CBool(sdr.Item("RequestSEN"))
    o.RequestPupilSchool = CBool(sdr.Item("RequestPupilSchool"))
    o.RequestHasBeenInCare = CBool(sdr.Item("RequestHasBeenInCare"))
    o.RequestIsCarer = CBool(sdr.Item("RequestIsCarer"))
    o.RequestInterest = CBool(sdr.Item("RequestInterest"))
    o.RequestNationality = CBool(sdr.Item("RequestNationality"))
    ' The four delegate type columns are Not NULL text and are read directly, so an empty string
    ' comes through as empty rather than Nothing.
    o.DelegateType1 = CStr(sdr.Item("DelegateType1"))
    o.DelegateType2 = CStr(sdr.Item("DelegateType2"))
    o.DelegateType3 = CStr(sdr.Item("DelegateType3"))
    o.DelegateType4 = CStr(sdr.Item("DelegateType4"))
    o.Archive = CBool(sdr.Item("Archive"))
    Return o
  End Function

  ''' <summary>
  ''' Chooses the table name by the same rule as ValidateLocalTable, so both methods must keep the
  ''' "tblServiceType" base name and "Master" suffix in step. The select returns every column,
  ''' including the three that ReadLookup skips.
  ''' </summary>
  Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
    Dim TableName As String = "tblServiceType"

    If UseMasterDatabase = True Then
      TableName = TableName & "Master"
    End If

    Return "Select * from " & TableName & ""

  End Function


#End Region


#Region "Change Request"

  ''' <summary>
  ''' Formatting a Guid this way uses its default hyphenated 36-character form, giving "UserID="
  ''' followed by that text as the criteria. ConfigureAwait(False) lets the continuation run without
  ''' returning to the caller's synchronization context.
  ''' </summary>
  Public Async Function SelectChangeRequestTasksAsync(ByVal UserID As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Models.ServiceType_SelectChangeRequestTasksModel))
    Dim criteria As String = String.Format("UserID={0}", UserID)
    Return Await MyBase.GetListAsync(Of Tortenix.Models.ServiceType_SelectChangeRequestTasksModel)("ServiceType/SelectChangeRequestTasksAsync", criteria, UseMaster).ConfigureAwait(False)

  End Function

#End Region

#Region "Books On Line Availability"

  ''' <summary>
  ''' String.Format("") yields an empty string, so this request sends no criteria. The route and the
  ''' UseMaster choice alone decide the result.
  ''' </summary>
  Public Async Function SelectOnLineAvailabilityAsync(Optional ByVal UseMaster As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Models.ServiceType_SelectOnLineAvailabilityModel))
    Dim criteria As String = String.Format("")
    Return Await MyBase.GetListAsync(Of Tortenix.Models.ServiceType_SelectOnLineAvailabilityModel)("ServiceType/SelectOnLineAvailabilityAsync", criteria, UseMaster).ConfigureAwait(False)

  End Function

#End Region

End Class
