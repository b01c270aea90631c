' Keeps a local SQLite copy of the tuition applicant table in step with a schema version and maps
' lookup rows into models. It also requests applicant data from the server through the inherited
' list and single-item helpers. ValidateLocalTable must run before any local query against the
' table. It rebuilds the table when the version stored in tblSyncTables differs from the one
' hard-coded here, then records that table as validated for the rest of the session. LookupSQL and
' ReadLookup form a pair: every column the query selects or aliases is read back by name in
' ReadLookup.
Imports System.Runtime.CompilerServices
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class TuitionApplicantProxy
  Inherits TortenixBaseProxy
  ''' <summary>
  ''' Gets the ledger entry whose TransID is the given parent invoice, plus every entry pointing to
  ''' it through ParentInvoiceTransID, in date, type and number order. Creator and authoriser names
  ''' are built with SQLite's || operator, which yields NULL if either first or last name is NULL.
  ''' </summary>
  Const sql_TuitionApplicationByDebtor = "Select  vw_DebtorsLedger.*,    UC.FirstName || ' ' || UC.LastName as CreatedByName,   AC.FirstName || ' ' || AC.LastName as AuthorisedByName   from vw_DebtorsLedger    left Join tblContact UC on UC.ContactID=CreatedBy    left Join tblContact AC on AC.ContactID=AuthorisedBy    where ParentInvoiceTransID=@ParentInvoiceTransID or TransID=@ParentInvoiceTransID  	order by TransDate,TransType,TransNo"

  ''' <summary>
  ''' Parameterless constructor, leaving APIKey at whatever the base class sets.
  ''' </summary>
  Sub New()
  End Sub
  ''' <summary>
  ''' Stores the supplied key in the inherited APIKey property.
  ''' </summary>
  Sub New(APIKey As String)
    Me.APIKey = APIKey
  End Sub
  ''' <summary>
  ''' Returns Success False with the error if any step fails. Otherwise ReplyObject is True when the
  ''' table was already current, or False when it had to be created or rebuilt, so callers can tell
  ''' that the local rows were lost.
  ''' </summary>
  Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
    ' ReplyObject starts as True and only becomes False once a rebuild finishes.
    Dim mrc As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
    Dim tableName As String = "tblTuitionApplicant"
    If UseMasterDatabase Then
      ' The master variant is a separate physical table, for example tblTuitionApplicantMaster,
      ' with its own version row and its own validated entry.
      tableName = tableName & "Master"
    End If
    ' Once a name is in ValidatedObjectList the whole check is skipped. A failed attempt returns
    ' before the name is added, so the next call tries again.
    If Not LocalDatabase.ValidatedObjectList.Contains(tableName) Then
      ' The schema version this code builds. It must equal the literal 11 written to tblSyncTables
      ' below, or every session would rebuild the table again.
      Dim cachedLatestVersionNo As Integer = 11
      Dim mrcVersionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(tableName)
      If Not mrcVersionNo.Success Then
        mrc = mrcVersionNo.asServerObjectReplyContext(Of Boolean)(False)
        Return mrc
      End If
      Dim mrcTableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(tableName)
      If Not mrcTableExists.Success Then
        Return mrcTableExists
      End If
      ' Example: a stored version of 10 with an existing table drops and recreates it, then
      ' updates the row to 11. A stored version of 11 with the table missing recreates it without
      ' a drop.
      If mrcVersionNo.ReplyObject <> cachedLatestVersionNo OrElse (Not mrcTableExists.ReplyObject) Then
        If mrcTableExists.ReplyObject Then
          ' Dropping discards all locally held applicant rows. The table is refilled only by
          ' whatever sync later writes to it.
          Dim rc As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & tableName & "")
          If Not rc.Success Then
            mrc.Success = False
            mrc.ErrorContext = rc.ErrorContext
            Return mrc
          End If
        End If
        ' Guid columns are stored as text, and ReadLookup parses them back. The NOT NULL text
        ' columns are the ones ReadLookup reads with Guid.Parse. The RecordDeleted,
        ' ModifiedDateTime and LastSyncDateTime columns are local bookkeeping and are not read by
        ' the lookup.
        Dim sql As New System.Text.StringBuilder
        sql.AppendLine("CREATE TABLE " & tableName & "(")
        sql.AppendLine("  [TuitionApplicant] [text]  Not NULL Primary Key, ")
        sql.AppendLine("  [PupilID] [text]  Not NULL, ")
        sql.AppendLine("  [Booker] [text]  NULL, ")
        sql.AppendLine("  [ServiceType] [text]  Not NULL, ")
        sql.AppendLine("  [VenueContactID] [text]  Not NULL, ")
        sql.AppendLine("  [Debtor] [text]  NULL, ")
        sql.AppendLine("  [InvoiceTransID] [text]  NULL, ")
        sql.AppendLine("  [ActivityPlan] [text]  NULL, ")
        sql.AppendLine("  [ApplicationDateTime] [datetime]  Not NULL, ")
        sql.AppendLine("  [ApplicationRef] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [Status] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [InterestSource] [text]  NULL, ")
        sql.AppendLine("  [ProspectusItem] [text]  NULL, ")
        sql.AppendLine("  [Title] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [PriceDetail] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [StartDate] [datetime]  Not NULL, ")
        sql.AppendLine("  [HireRequired] [bit]  Not NULL, ")
        sql.AppendLine("  [CurrentLevel] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [AdditionalInformationForm] [text]  NULL, ")
        sql.AppendLine("  [AdditionalInformationXML] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [HireInformationForm] [text]  NULL, ")
        sql.AppendLine("  [HireInformationXML] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [TeacherID] [text]  NULL, ")
        sql.AppendLine("  [FinishDate] [datetime]  NULL, ")
        sql.AppendLine("  [LeaveReason] [text]  NULL, ")
        sql.AppendLine("  [Tags] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        Dim crc = LocalDatabase.ExecuteLocalSQL(sql.ToString)
        If Not crc.Success Then
          mrc.Success = False
          mrc.ErrorContext = crc.ErrorContext
          Return mrc
        End If
        sql = New System.Text.StringBuilder
        ' Index names carry the table name as a prefix, so the regular and master tables can both
        ' exist without index name clashes.
        sql.AppendLine("CREATE INDEX " & tableName & "_PupilID On " & tableName & " (PupilID)")
        crc = LocalDatabase.ExecuteLocalSQL(sql.ToString)
        If Not crc.Success Then
          mrc.Success = False
          mrc.ErrorContext = crc.ErrorContext
          Return mrc
        End If
        sql = New System.Text.StringBuilder
        sql.AppendLine("CREATE INDEX " & tableName & "_TeacherID On " & tableName & " (TeacherID)")
        crc = LocalDatabase.ExecuteLocalSQL(sql.ToString)
        If Not crc.Success Then
          mrc.Success = False
          mrc.ErrorContext = crc.ErrorContext
          Return mrc
        End If
        sql = New System.Text.StringBuilder
        sql.AppendLine("CREATE INDEX " & tableName & "_Booker On " & tableName & " (Booker)")
        crc = LocalDatabase.ExecuteLocalSQL(sql.ToString)
        If Not crc.Success Then
          mrc.Success = False
          mrc.ErrorContext = crc.ErrorContext
          Return mrc
        End If
        sql = New System.Text.StringBuilder
        sql.AppendLine("CREATE INDEX " & tableName & "_InterestSource On " & tableName & " (InterestSource)")
        crc = LocalDatabase.ExecuteLocalSQL(sql.ToString)
        If Not crc.Success Then
          mrc.Success = False
          mrc.ErrorContext = crc.ErrorContext
          Return mrc
        End If
        sql = New System.Text.StringBuilder
        sql.AppendLine("CREATE INDEX " & tableName & "_ProspectusItem On " & tableName & " (ProspectusItem)")
        crc = LocalDatabase.ExecuteLocalSQL(sql.ToString)
        If Not crc.Success Then
          mrc.Success = False
          mrc.ErrorContext = crc.ErrorContext
          Return mrc
        End If
        sql = New System.Text.StringBuilder
        sql.AppendLine("CREATE INDEX " & tableName & "_AdditionalInformationForm On " & tableName & " (AdditionalInformationForm)")
        crc = LocalDatabase.ExecuteLocalSQL(sql.ToString)
        If Not crc.Success Then
          mrc.Success = False
          mrc.ErrorContext = crc.ErrorContext
          Return mrc
        End If
        sql = New System.Text.StringBuilder
        sql.AppendLine("CREATE INDEX " & tableName & "_HireInformationForm On " & tableName & " (HireInformationForm)")
        crc = LocalDatabase.ExecuteLocalSQL(sql.ToString)
        If Not crc.Success Then
          mrc.Success = False
          mrc.ErrorContext = crc.ErrorContext
          Return mrc
        End If
        sql = New System.Text.StringBuilder
        sql.AppendLine("CREATE INDEX " & tableName & "_TuitionApplicant On " & tableName & " (TuitionApplicant)")
        crc = LocalDatabase.ExecuteLocalSQL(sql.ToString)
        If Not crc.Success Then
          mrc.Success = False
          mrc.ErrorContext = crc.ErrorContext
          Return mrc
        End If
        sql = New System.Text.StringBuilder
        sql.AppendLine("CREATE INDEX " & tableName & "_LeaveReason On " & tableName & " (LeaveReason)")
        crc = LocalDatabase.ExecuteLocalSQL(sql.ToString)
        If Not crc.Success Then
          mrc.Success = False
          mrc.ErrorContext = crc.ErrorContext
          Return mrc
        End If
        sql = New System.Text.StringBuilder
        sql.AppendLine("CREATE INDEX " & tableName & "_ServiceType On " & tableName & " (ServiceType)")
        crc = LocalDatabase.ExecuteLocalSQL(sql.ToString)
        If Not crc.Success Then
          mrc.Success = False
          mrc.ErrorContext = crc.ErrorContext
          Return mrc
        End If
        sql = New System.Text.StringBuilder
        sql.AppendLine("CREATE INDEX " & tableName & "_Debtor On " & tableName & " (Debtor)")
        crc = LocalDatabase.ExecuteLocalSQL(sql.ToString)
        If Not crc.Success Then
          mrc.Success = False
          mrc.ErrorContext = crc.ErrorContext
          Return mrc
        End If
        sql = New System.Text.StringBuilder
        sql.AppendLine("CREATE INDEX " & tableName & "_InvoiceTransID On " & tableName & " (InvoiceTransID)")
        crc = LocalDatabase.ExecuteLocalSQL(sql.ToString)
        If Not crc.Success Then
          mrc.Success = False
          mrc.ErrorContext = crc.ErrorContext
          Return mrc
        End If
        sql = New System.Text.StringBuilder
        sql.AppendLine("CREATE INDEX " & tableName & "_ActivityPlan On " & tableName & " (ActivityPlan)")
        crc = LocalDatabase.ExecuteLocalSQL(sql.ToString)
        If Not crc.Success Then
          mrc.Success = False
          mrc.ErrorContext = crc.ErrorContext
          Return mrc
        End If
        ' The version row is written only after the table and all indexes succeed. If any step
        ' fails first, the next call sees the old version with an existing table, then drops and
        ' rebuilds from scratch.
        If mrcVersionNo.ReplyObject = -1 Then
          ' A version of -1 is taken to mean tblSyncTables has no row for this table yet, so one
          ' is inserted instead of updated.
          crc = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & tableName & "',11)")
          If Not crc.Success Then
            mrc.Success = False
            mrc.ErrorContext = crc.ErrorContext
            Return mrc
          End If
        Else
          crc = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=11 where TableName = '" & tableName & "'")
          If Not crc.Success Then
            mrc.Success = False
            mrc.ErrorContext = crc.ErrorContext
            Return mrc
          End If
        End If
        mrc.ReplyObject = False
      End If
      LocalDatabase.ValidatedObjectList.Add(tableName & "")
    End If
    Return mrc
  End Function
  ''' <summary>
  ''' Column names must match the aliases in LookupSQL. Guid.Parse and the direct casts throw if a
  ''' column is NULL or unparsable, so only NOT NULL columns are read that way, and nullable columns
  ''' go through ProxyHelper.ReadSQLiteNullable.
  ''' </summary>
  Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKTuitionApplicantModel
    Dim m As New LKTuitionApplicantModel
    m.TuitionApplicant = Guid.Parse(sdr("TuitionApplicant"))
    m.PupilID = Guid.Parse(sdr("PupilID"))
    m.Booker = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Booker"), "Guid")
    m.ServiceType = Guid.Parse(sdr("ServiceType"))
    m.VenueContactID = Guid.Parse(sdr("VenueContactID"))
    ' Relies on the reader's value converting implicitly to the model's date type, so the stored
    ' text must be in a form the conversion accepts.
    m.ApplicationDateTime = sdr("ApplicationDateTime")
    m.ApplicationRef = sdr("ApplicationRef")
    m.Status = sdr("Status")
    m.InterestSource = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("InterestSource"), "Guid")
    m.ProspectusItem = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("ProspectusItem"), "Guid")
    m.Title = sdr("Title")
    m.PriceDetail = sdr("PriceDetail")
    m.StartDate = sdr("StartDate")
    ' HireRequired is declared as bit and read by implicit conversion into the model's property.
    m.HireRequired = sdr("HireRequired")
    m.CurrentLevel = sdr("CurrentLevel")
    m.TeacherID = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("TeacherID"), "Guid")
    m.FinishDate = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("FinishDate"), "DateTime")
    m.LeaveReason = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("LeaveReason"), "Guid")
    m.Tags = sdr("Tags")
    m.Debtor = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Debtor"), "Guid")
    m.InvoiceTransID = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("InvoiceTransID"), "Guid")
    m.ActivityPlan = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("ActivityPlan"), "Guid")
    m.AdditionalInformationForm = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("AdditionalInformationForm"), "Guid")
    m.AdditionalInformationXML = sdr("AdditionalInformationXML")
    m.HireInformationForm = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("HireInformationForm"), "Guid")
    m.HireInformationXML = sdr("HireInformationXML")
    ' ActivityPlanDsc comes from the left join to tblActivityPlan, so it is NULL when the
    ' applicant has no activity plan, and it is read as a nullable string.
    m.ActivityPlanDsc = ProxyHelper.ReadSQLiteNullable(Of String)(sdr("ActivityPlanDsc"), "String")
    ' FirstName, LastName and BlockAllCommunication belong to the pupil's contact row (alias PC),
    ' not to the booker or venue.
    m.FirstName = sdr("FirstName")
    m.LastName = sdr("LastName")
    m.BlockAllCommunication = sdr("BlockAllCommunication")
    m.VenueContactName = sdr("VenueContactName")
    m.ServiceTypeCategory = sdr("ServiceTypeCategory")
    Return m
  End Function
  ''' <summary>
  ''' The UseMasterDatabase flag is passed on to TransformLookupSQL together with the query text.
  ''' </summary>
  Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
    ' The inner joins drop any applicant whose pupil contact, venue contact or service type row is
    ' missing locally. Only the activity plan join is optional.
    Return TransformLookupSQL("select
tblTuitionApplicant.TuitionApplicant,
tblTuitionApplicant.PupilID,
tblTuitionApplicant.Booker,
tblTuitionApplicant.ServiceType,
tblTuitionApplicant.VenueContactID,
tblTuitionApplicant.ApplicationDateTime,
tblTuitionApplicant.ApplicationRef,
tblTuitionApplicant.Status,
tblTuitionApplicant.InterestSource,
tblTuitionApplicant.ProspectusItem,
tblTuitionApplicant.Title,
tblTuitionApplicant.PriceDetail,
tblTuitionApplicant.StartDate,
tblTuitionApplicant.HireRequired,
tblTuitionApplicant.CurrentLevel,
tblTuitionApplicant.TeacherID,
tblTuitionApplicant.FinishDate,
tblTuitionApplicant.LeaveReason,
tblTuitionApplicant.Tags,
tblTuitionApplicant.Debtor,
tblTuitionApplicant.InvoiceTransID,
tblTuitionApplicant.ActivityPlan,
tblTuitionApplicant.AdditionalInformationForm,
tblTuitionApplicant.AdditionalInformationXML,
tblTuitionApplicant.HireInformationForm,
tblTuitionApplicant.HireInformationXML,
tblActivityPlan.ActivityPlanDsc,
PC.FirstName,
PC.LastName,
PC.BlockAllCommunication,
VC.ContactName as VenueContactName,
tblServiceType.ServiceTypeCategory
from tblTuitionApplicant
inner join tblContact PC on PC.ContactID = tblTuitionApplicant.PupilId
inner join tblContact VC on VC.ContactID = VenueContactID
inner join tblServiceType on tblServiceType.ServiceType=tblTuitionApplicant.ServiceType
left join tblActivityPlan on tblActivityPlan.ActivityPlan=tblTuitionApplicant.ActivityPlan", UseMasterDatabase:=UseMasterDatabase)
  End Function
  ''' <summary>
  ''' DebuggerStepThrough makes the debugger step over this wrapper instead of into it.
  ''' </summary>
  <DebuggerStepThrough>
  Public Async Function GetTuitionApplicantListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
    ' Builds the query string by interpolation. The Booleans appear as True or False, and Offset
    ' and Take page through the server-side list.
    Dim Params = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
    ' ConfigureAwait(False) lets the continuation run without returning to the caller's
    ' synchronisation context.
    Return Await GetListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantListAsync", Params, UseMaster).ConfigureAwait(False)
  End Function
  <DebuggerStepThrough>
  Public Async Function GetTuitionApplicantAsync(TuitionApplicant As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of TuitionApplicantModel))
    ' The Guid is formatted in its default hyphenated form. No escaping is applied, since that
    ' format has only hex digits and hyphens.
    Dim Params = $"TuitionApplicant={TuitionApplicant}"
    ' Single-record reads use the plain TuitionApplicant route, while both list calls use routes
    ' named after the method.
    Return Await GetAsync(Of TuitionApplicantModel)("TuitionApplicant", Params, UseMaster).ConfigureAwait(False)
  End Function
  <DebuggerStepThrough>
  Public Async Function GetTuitionApplicantByPupilIDAsync(PupilID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
    ' Can return several applications for one pupil, so the reply is a list context rather than a
    ' single model.
    Dim Params = $"PupilID={PupilID}"
    Return Await GetListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantByPupilIDAsync", Params, UseMaster).ConfigureAwait(False)
  End Function
End Class
