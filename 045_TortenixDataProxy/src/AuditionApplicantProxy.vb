' Keeps a local SQLite table of audition applicants matched to a schema version held in code,
' turns rows from a joined lookup query into models, and passes list queries on to a remote
' endpoint. ValidateLocalTable first checks LocalDatabase.ValidatedObjectList. On a version
' mismatch or a missing table it drops the table, recreates it, adds its indexes and records the
' new version in tblSyncTables. ReadLookup expects a reader positioned on a row from the query
' that LookupSQL builds, because it also reads columns from the joined audition, contact and
' invoice tables. The two async methods build a query string and hand it to the inherited
' GetListAsync.
Imports System.Text
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class AuditionApplicantProxy
    Inherits TortenixBaseProxy
    ''' <summary>
    ''' Parameterless constructor; APIKey is left as the base class provides it.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Sets the inherited APIKey property and does nothing else.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Replies True when the table was already current, or was already validated earlier through
    ''' the shared list. Replies False when the table was just built, so it is empty. On any failed
    ''' step, Success is False and ErrorContext comes from the step that failed.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim retval As New ServerObjectReplyContext(Of Boolean)() With {
            .ReplyObject = True}
        ' The master variant uses the name "tblAuditionApplicantMaster". That one name is used for
        ' the table, every index name and the tblSyncTables row, so the two variants never
        ' collide.
        Dim TableName = "tblAuditionApplicant"
        If UseMasterDatabase Then TableName &= "Master"
        ' Once a name is in the list, later calls return True at once without touching the
        ' database. The name is added only at the end of a fully successful pass, so any early
        ' failure leaves it out and the next call retries.
        If Not LocalDatabase.ValidatedObjectList.Contains(TableName) Then
            ' Raise this number whenever the column list below changes. For example, if the stored
            ' version is 15 and this is 16, the existing table is dropped and rebuilt and the
            ' stored row is updated to 16.
            Dim NewVersionNo As Integer = 16
            ' The stored version for this table name. The branch further down treats -1 as meaning
            ' there is no tblSyncTables row yet.
            Dim OldResult = LocalDatabase.GetLocalObjectVersionNo(TableName)
            If Not OldResult.Success Then
                ' Turns the failed version lookup into a Boolean reply whose ReplyObject is False
                ' and returns it.
                retval = OldResult.asServerObjectReplyContext(False)
                Return retval
            End If
            Dim TableExists = LocalDatabase.TableExists(TableName)
            ' If the existence check itself fails, its own reply is returned as it is.
            If Not TableExists.Success Then Return TableExists
            ' Rebuilds when the version differs, and also when the version matches but the table
            ' is gone. For example, stored 16 with no table means the table is created and the
            ' existing row is updated, because 16 is not -1.
            If OldResult.ReplyObject <> NewVersionNo OrElse Not TableExists.ReplyObject Then
                If TableExists.ReplyObject Then
                    ' Dropping removes every row held locally for this table. It runs only when
                    ' the table exists, so a missing table goes straight to creation.
                    Dim TableDropped = LocalDatabase.ExecuteLocalSQL($"Drop table {TableName}")
                    If Not TableDropped.Success Then
                        retval.Success = False
                        retval.ErrorContext = TableDropped.ErrorContext
                        Return retval
                    End If
                End If
                Dim builder As New StringBuilder
                ' The type names are written in SQL Server style. SQLite accepts them and picks
                ' storage affinity from the name: [text] and [nvarchar] give TEXT, [real] gives
                ' REAL, and [money], [datetime] and [boolean] give NUMERIC. Guids are therefore
                ' stored as text, which ReadLookup parses back.
                builder.AppendLine($"CREATE TABLE {TableName}(")
                ' The applicant Guid, stored as text, is the primary key, so inserting a duplicate
                ' applicant fails.
                builder.AppendLine("  [AuditionApplicant] [text]  Not NULL Primary Key, ")
                builder.AppendLine("  [Audition] [text]  Not NULL, ")
                builder.AppendLine("  [PupilID] [text]  Not NULL, ")
                builder.AppendLine("  [Debtor] [text]  Not NULL, ")
                builder.AppendLine("  [Booker] [text]  Not NULL, ")
                builder.AppendLine("  [InvoiceTransID] [text]  NULL, ")
                builder.AppendLine("  [Status] [nvarchar]  Not NULL, ")
                builder.AppendLine("  [Experience] [nvarchar]  Not NULL, ")
                builder.AppendLine("  [Reason] [nvarchar]  Not NULL, ")
                builder.AppendLine("  [ApplicationDateTime] [datetime]  Not NULL, ")
                builder.AppendLine("  [ApplicationRef] [nvarchar]  Not NULL, ")
                builder.AppendLine("  [Fee] [money]  Not NULL, ")
                builder.AppendLine("  [DiscountCodeID] [text]  NULL, ")
                builder.AppendLine("  [DiscountCodeAmt] [money]  Not NULL, ")
                builder.AppendLine("  [Bursary1] [text]  NULL, ")
                builder.AppendLine("  [Bursary2] [text]  NULL, ")
                builder.AppendLine("  [Bursary1Amt] [money]  Not NULL, ")
                builder.AppendLine("  [Bursary2Amt] [money]  Not NULL, ")
                builder.AppendLine("  [VATCode] [text]  Not NULL, ")
                builder.AppendLine("  [VATRate] [real]  Not NULL, ")
                builder.AppendLine("  [GoodsValue] [money]  Not NULL, ")
                builder.AppendLine("  [VATValue] [money]  Not NULL, ")
                builder.AppendLine("  [InterestSource] [text]  NULL, ")
                builder.AppendLine("  [AdditionalInformationForm] [text]  NULL, ")
                builder.AppendLine("  [AdditionalInformationXML] [nvarchar]  Not NULL, ")
                builder.AppendLine("  [AuditionResultXML] [nvarchar]  Not NULL, ")
                builder.AppendLine("  [LeaveRequestDate] [datetime]  NULL, ")
                builder.AppendLine("  [LeaveRequestInfo] [nvarchar]  Not NULL, ")
                builder.AppendLine("  [LeaveReason] [text]  NULL, ")
                builder.AppendLine("  [LeaveReasonInfo] [nvarchar]  Not NULL, ")
                builder.AppendLine("  [FinishDate] [datetime]  NULL, ")
                builder.AppendLine("  [ChangeRequestDate] [datetime]  NULL, ")
                builder.AppendLine("  [ChangeRequestInfo] [nvarchar]  Not NULL, ")
                builder.AppendLine("  [Tags] [nvarchar]  Not NULL, ")
                ' These last three columns are kept in the table, but ReadLookup does not read
                ' them.
                builder.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                builder.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                builder.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim TableCreated = LocalDatabase.ExecuteLocalSQL(builder.ToString)
                If Not TableCreated.Success Then
                    retval.Success = False
                    retval.ErrorContext = TableCreated.ErrorContext
                    Return retval
                End If
                builder = New StringBuilder
                ' Each index is created by its own statement, and each failure returns at once.
                ' That leaves the table partly indexed with the version row unchanged, so the next
                ' call finds a mismatch or no row and rebuilds the table from scratch.
                builder.AppendLine($"CREATE INDEX {TableName}_PupilID On {TableName} (PupilID)")
                TableCreated = LocalDatabase.ExecuteLocalSQL(builder.ToString)
                If Not TableCreated.Success Then
                    retval.Success = False
                    retval.ErrorContext = TableCreated.ErrorContext
                    Return retval
                End If
                builder = New StringBuilder
                builder.AppendLine($"CREATE INDEX {TableName}_Audition On {TableName} (Audition)")
                TableCreated = LocalDatabase.ExecuteLocalSQL(builder.ToString)
                If Not TableCreated.Success Then
                    retval.Success = False
                    retval.ErrorContext = TableCreated.ErrorContext
                    Return retval
                End If
                builder = New StringBuilder
                builder.AppendLine($"CREATE INDEX {TableName}_Booker On {TableName} (Booker)")
                TableCreated = LocalDatabase.ExecuteLocalSQL(builder.ToString)
                If Not TableCreated.Success Then
                    retval.Success = False
                    retval.ErrorContext = TableCreated.ErrorContext
                    Return retval
                End If
                builder = New StringBuilder
                builder.AppendLine($"CREATE INDEX {TableName}_InterestSource On {TableName} (InterestSource)")
                TableCreated = LocalDatabase.ExecuteLocalSQL(builder.ToString)
                If Not TableCreated.Success Then
                    retval.Success = False
                    retval.ErrorContext = TableCreated.ErrorContext
                    Return retval
                End If
                builder = New StringBuilder
                builder.AppendLine($"CREATE INDEX {TableName}_LeaveReason On {TableName} (LeaveReason)")
                TableCreated = LocalDatabase.ExecuteLocalSQL(builder.ToString)
                If Not TableCreated.Success Then
                    retval.Success = False
                    retval.ErrorContext = TableCreated.ErrorContext
                    Return retval
                End If
                builder = New StringBuilder
                builder.AppendLine($"CREATE INDEX {TableName}_VATCode On {TableName} (VATCode)")
                TableCreated = LocalDatabase.ExecuteLocalSQL(builder.ToString)
                If Not TableCreated.Success Then
                    retval.Success = False
                    retval.ErrorContext = TableCreated.ErrorContext
                    Return retval
                End If
                builder = New StringBuilder
                builder.AppendLine($"CREATE INDEX {TableName}_DiscountCodeID On {TableName} (DiscountCodeID)")
                TableCreated = LocalDatabase.ExecuteLocalSQL(builder.ToString)
                If Not TableCreated.Success Then
                    retval.Success = False
                    retval.ErrorContext = TableCreated.ErrorContext
                    Return retval
                End If
                builder = New StringBuilder
                builder.AppendLine($"CREATE INDEX {TableName}_Bursary1 On {TableName} (Bursary1)")
                TableCreated = LocalDatabase.ExecuteLocalSQL(builder.ToString)
                If Not TableCreated.Success Then
                    retval.Success = False
                    retval.ErrorContext = TableCreated.ErrorContext
                    Return retval
                End If
                builder = New StringBuilder
                builder.AppendLine($"CREATE INDEX {TableName}_InvoiceTransID On {TableName} (InvoiceTransID)")
                TableCreated = LocalDatabase.ExecuteLocalSQL(builder.ToString)
                If Not TableCreated.Success Then
                    retval.Success = False
                    retval.ErrorContext = TableCreated.ErrorContext
                    Return retval
                End If
                builder = New StringBuilder
                builder.AppendLine($"CREATE INDEX {TableName}_Bursary2 On {TableName} (Bursary2)")
                TableCreated = LocalDatabase.ExecuteLocalSQL(builder.ToString)
                If Not TableCreated.Success Then
                    retval.Success = False
                    retval.ErrorContext = TableCreated.ErrorContext
                    Return retval
                End If
                builder = New StringBuilder
                builder.AppendLine($"CREATE INDEX {TableName}_AdditionalInformationForm On {TableName} (AdditionalInformationForm)")
                TableCreated = LocalDatabase.ExecuteLocalSQL(builder.ToString)
                If Not TableCreated.Success Then
                    retval.Success = False
                    retval.ErrorContext = TableCreated.ErrorContext
                    Return retval
                End If
                builder = New StringBuilder
                builder.AppendLine($"CREATE INDEX {TableName}_Debtor On {TableName} (Debtor)")
                TableCreated = LocalDatabase.ExecuteLocalSQL(builder.ToString)
                If Not TableCreated.Success Then
                    retval.Success = False
                    retval.ErrorContext = TableCreated.ErrorContext
                    Return retval
                End If
                ' -1 means no tblSyncTables row exists yet, so one is inserted. Any other old
                ' value means a row exists and only its VersionNo is updated.
                If OldResult.ReplyObject = -1 Then
                    TableCreated = LocalDatabase.ExecuteLocalSQL($"Insert into tblSyncTables values ('{TableName}',{NewVersionNo})")
                    If Not TableCreated.Success Then
                        retval.Success = False
                        retval.ErrorContext = TableCreated.ErrorContext
                        Return retval
                    End If
                Else
                    TableCreated = LocalDatabase.ExecuteLocalSQL($"Update tblSyncTables Set VersionNo={NewVersionNo} where TableName = '{TableName}'")
                    If Not TableCreated.Success Then
                        retval.Success = False
                        retval.ErrorContext = TableCreated.ErrorContext
                        Return retval
                    End If
                End If
                ' Marks that the table was just created rather than found current.
                retval.ReplyObject = False
            End If
            ' Reached only when the table was already current or every build step succeeded.
            LocalDatabase.ValidatedObjectList.Add($"{TableName}")
        End If
        Return retval
    End Function


    ''' <summary>
    ''' The reader must come from the LookupSQL query, because AuditionDsc, ServiceType, the contact
    ''' names, BlockAllCommunication, TransValue and PaidValue exist only there. Not-null Guid
    ''' columns go through Guid.Parse, which throws on malformed text. Nullable columns go through
    ''' ProxyHelper.ReadSQLiteNullable with a type name. A DBNull in a column read with CStr, CDec
    ''' or CDate raises an InvalidCastException.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKAuditionApplicantModel
        Dim retval As New LKAuditionApplicantModel
        retval.AuditionApplicant = Guid.Parse(CStr(sdr("AuditionApplicant")))
        retval.Audition = Guid.Parse(CStr(sdr("Audition")))
        retval.PupilID = Guid.Parse(CStr(sdr("PupilID")))
        retval.Debtor = Guid.Parse(CStr(sdr("Debtor")))
        retval.Booker = Guid.Parse(CStr(sdr("Booker")))
        ' InvoiceTransID may be null in the table, so it is read as a nullable Guid rather than
        ' parsed.
        retval.InvoiceTransID = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("InvoiceTransID"), "Guid")
        retval.Status = CStr(sdr("Status"))
        ' Converts the stored value with CDate.
        retval.ApplicationDateTime = CDate(sdr("ApplicationDateTime"))
        retval.ApplicationRef = CStr(sdr("ApplicationRef"))
        retval.Fee = CDec(sdr("Fee"))
        retval.DiscountCodeID = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("DiscountCodeID"), "Guid")
        retval.DiscountCodeAmt = CDec(sdr("DiscountCodeAmt"))
        retval.Bursary1 = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Bursary1"), "Guid")
        retval.Bursary2 = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Bursary2"), "Guid")
        retval.Bursary1Amt = CDec(sdr("Bursary1Amt"))
        retval.Bursary2Amt = CDec(sdr("Bursary2Amt"))
        retval.VATCode = Guid.Parse(CStr(sdr("VATCode")))
        ' VATRate is stored as REAL and narrowed to Single with CSng, so very precise rates can
        ' lose digits.
        retval.VATRate = CSng(sdr("VATRate"))
        retval.GoodsValue = CDec(sdr("GoodsValue"))
        retval.VATValue = CDec(sdr("VATValue"))
        retval.InterestSource = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("InterestSource"), "Guid")
        retval.AdditionalInformationForm = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("AdditionalInformationForm"), "Guid")
        ' The three date columns that allow NULL are read through the nullable helper with the
        ' "DateTime" type name.
        retval.LeaveRequestDate = ProxyHelper.ReadSQLiteNullable(Of Date)(sdr("LeaveRequestDate"), "DateTime")
        retval.LeaveRequestInfo = CStr(sdr("LeaveRequestInfo"))
        retval.LeaveReason = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("LeaveReason"), "Guid")
        retval.LeaveReasonInfo = CStr(sdr("LeaveReasonInfo"))
        retval.FinishDate = ProxyHelper.ReadSQLiteNullable(Of Date)(sdr("FinishDate"), "DateTime")
        retval.ChangeRequestDate = ProxyHelper.ReadSQLiteNullable(Of Date)(sdr("ChangeRequestDate"), "DateTime")
        retval.ChangeRequestInfo = CStr(sdr("ChangeRequestInfo"))
        retval.Reason = CStr(sdr("Reason"))
        retval.Experience = CStr(sdr("Experience"))
        retval.AuditionDsc = CStr(sdr("AuditionDsc"))
        ' ServiceType comes from tblAudition, not from the applicant row, and must hold a
        ' parseable Guid.
        retval.ServiceType = Guid.Parse(CStr(sdr("ServiceType")))
        retval.FirstName = CStr(sdr("FirstName"))
        retval.LastName = CStr(sdr("LastName"))
        ' The contact columns come from tblContact, aliased PC and joined on the pupil's ID.
        retval.BlockAllCommunication = CBool(sdr("BlockAllCommunication"))
        ' These two values come from tblDLInvoice through a left join. The SQL's ifnull turns a
        ' missing invoice into 0, so CDec never sees DBNull here.
        retval.TransValue = CDec(sdr("TransValue"))
        retval.PaidValue = CDec(sdr("PaidValue"))
        Return retval
    End Function
    ''' <summary>
    ''' The inner joins leave out any applicant whose audition or pupil contact row is missing,
    ''' while the left join keeps applicants that have no invoice. The text uses the plain table
    ''' names, and the master flag is passed to TransformLookupSQL together with the text.
    ''' </summary>
    Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
        Dim SQL = "Select	AuditionApplicant,
tblAuditionApplicant.Audition,
tblAuditionApplicant.PupilID,
tblAuditionApplicant.Debtor,
tblAuditionApplicant.Booker,
tblAuditionApplicant.InvoiceTransID,
tblAuditionApplicant.Status,
tblAuditionApplicant.ApplicationDateTime,
tblAuditionApplicant.ApplicationRef,
tblAuditionApplicant.Fee,
tblAuditionApplicant.DiscountCodeID,
tblAuditionApplicant.DiscountCodeAmt,
tblAuditionApplicant.Bursary1,
tblAuditionApplicant.Bursary2,
tblAuditionApplicant.Bursary1Amt,
tblAuditionApplicant.Bursary2Amt,
tblAuditionApplicant.VATCode,
tblAuditionApplicant.VATRate,
tblAuditionApplicant.GoodsValue,
tblAuditionApplicant.VATValue,
tblAuditionApplicant.InterestSource,
tblAuditionApplicant.AdditionalInformationForm,
tblAuditionApplicant.LeaveRequestDate,
tblAuditionApplicant.LeaveRequestInfo,
tblAuditionApplicant.LeaveReason,
tblAuditionApplicant.LeaveReasonInfo,
tblAuditionApplicant.FinishDate,
tblAuditionApplicant.ChangeRequestDate,
tblAuditionApplicant.ChangeRequestInfo,
tblAuditionApplicant.Reason,
tblAuditionApplicant.Experience,
tblAudition.AuditionDsc,
tblAudition.ServiceType,
PC.FirstName,
PC.LastName,
PC.BlockAllCommunication,
ifnull(TransValue,0) as TransValue,
ifnull(PaidValue,0) as PaidValue
from	tblAuditionApplicant
inner join tblAudition on tblAudition.Audition=tblAuditionApplicant.Audition
inner join tblContact PC on PC.ContactID=tblAuditionApplicant.PupilID
left join tblDLInvoice on tblDLInvoice.TransID=tblAuditionApplicant.InvoiceTransID"
        ' The caller gets the text as TransformLookupSQL returns it, not the raw string above.
        Return TransformLookupSQL(SQL, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Both Guids are placed in the query string in their default hyphenated format. The endpoint
    ''' path and query go to the inherited GetListAsync, and ConfigureAwait(False) means the code
    ''' does not resume on the caller's context.
    ''' </summary>
    Public Async Function SelectByContactAsync(SignedInContactID As Guid, Debtor As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicant_SelectByContactModel))
        Dim SearchQuery = ($"SignedInContactID={SignedInContactID}&Debtor={Debtor}")
        Return Await Me.GetListAsync(Of AuditionApplicant_SelectByContactModel)("AuditionApplicant/SelectByContactAsync", SearchQuery, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Paging is passed to the server as given. For example, IncludeArchive False, Offset 40 and
    ''' Take 20 produce "IncludeArchive=False&amp;Offset=40&amp;Take=20", with the Boolean written
    ''' as True or False.
    ''' </summary>
    Public Async Function GetAuditionApplicantListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
        Dim SearchQuery = ($"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}")
        ' The reply is a list context of AuditionApplicantModel, read from the same inherited
        ' GetListAsync the contact query uses.
        Return Await Me.GetListAsync(Of AuditionApplicantModel)("AuditionApplicant/GetAuditionApplicantListAsync", SearchQuery, UseMaster).ConfigureAwait(False)
    End Function

End Class
