' Keeps a local SQLite copy of study-member rows and fetches study-member lists from the server,
' building on TortenixBaseProxy. ValidateLocalTable checks the stored schema version of
' tblStudyMember, or of its Master variant. When that version is stale or the table is missing, it
' drops and rebuilds the table with its indexes and records the version in tblSyncTables.
' LookupSQL supplies the joined query whose columns ReadLookup turns into LKStudyMemberModel
' objects, one per row. The three Async methods each build a query string and pass it, with an
' endpoint path, to the base GetListAsync. LocalDatabase.ValidatedObjectList is shared state that
' stops a table from being checked twice.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Microsoft.Data.Sqlite
Imports System.Text

Partial Public Class StudyMemberProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Runs only the base initialisation and leaves APIKey at whatever value the base class gives
    ''' it.
    ''' </summary>
    Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Runs the base initialisation first and then stores the key on the inherited APIKey property.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        MyBase.New()
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Returns a Boolean reply. True means the table was already validated during this list's
    ''' lifetime or already matched the version. False means the table was just created. Success
    ''' False with ErrorContext means a step failed and processing stopped at that point.
    ''' </summary>
    Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim ronc As New ServerObjectReplyContext(Of Boolean)

        ' Starts as True so that every path which skips the rebuild reports an existing, usable
        ' table.
        ronc.ReplyObject = True

        Dim TableName As String = "tblStudyMember"

        If UseMasterDatabase Then
            ' With the flag set, "tblStudyMember" becomes "tblStudyMemberMaster". Every later
            ' statement, the version row and the validated-list entry use this longer name.
            TableName &= "Master"
        End If

        ' Validation runs once per table name per list lifetime. The master variant is tracked
        ' under its own name, so each table is checked separately.
        If LocalDatabase.ValidatedObjectList.Contains(TableName) = False Then

            ' This version must match the literal 19 written to tblSyncTables below. If only this
            ' value is raised, the stored version never matches and the table is dropped and
            ' rebuilt on every validation.
            Dim ObjectVersionNo As Integer = 19

            Dim tmpVersionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName)
            If tmpVersionNo.Success = False Then
                ' A failed version lookup is carried over as a Boolean reply with False, keeping
                ' the error details.
                ronc = tmpVersionNo.asServerObjectReplyContext(Of Boolean)(False)
                Return ronc
            End If

            ' Existence is checked separately from the version because a matching version row does
            ' not prove that the table is still there.
            Dim tmpTableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName)
            If tmpTableExists.Success = False Then
                ' Returned unchanged because it already has the Boolean reply type, so its error
                ' details reach the caller directly.
                Return tmpTableExists
            End If

            ' Example: stored version 18 with the table present drops and recreates it. Stored
            ' version 19 with the table missing creates it without a drop. Stored version 19 with
            ' the table present skips this block, so the reply stays True.
            If tmpVersionNo.ReplyObject <> ObjectVersionNo OrElse tmpTableExists.ReplyObject = False Then
                If tmpTableExists.ReplyObject = True Then
                    'Drop Table
                    Dim res As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
                    If res.Success = False Then
                        ronc.Success = False
                        ronc.ErrorContext = res.ErrorContext
                        Return ronc
                    End If
                End If

                ' Any change to these columns needs the version raised in ObjectVersionNo and in
                ' both tblSyncTables statements. Otherwise existing local tables keep the old
                ' layout.
                Dim sbSQL As New StringBuilder
                sbSQL.AppendLine("CREATE TABLE " & TableName & "(")
                ' StudyMember is the primary key, so each member appears at most once, and a
                ' second row with the same key is rejected.
                sbSQL.AppendLine("  [StudyMember] [text]  Not NULL Primary Key, ")
                sbSQL.AppendLine("  [Study] [text]  Not NULL, ")
                sbSQL.AppendLine("  [PupilID] [text]  Not NULL, ")
                sbSQL.AppendLine("  [Debtor] [text]  Not NULL, ")
                sbSQL.AppendLine("  [ApplicationRef] [nvarchar]  Not NULL, ")
                sbSQL.AppendLine("  [Status] [nvarchar]  Not NULL, ")
                sbSQL.AppendLine("  [AuditionApplicant] [text]  NULL, ")
                sbSQL.AppendLine("  [Notes] [nvarchar]  Not NULL, ")
                sbSQL.AppendLine("  [LeaveRequestDate] [datetime]  NULL, ")
                sbSQL.AppendLine("  [LeaveRequestInfo] [nvarchar]  Not NULL, ")
                sbSQL.AppendLine("  [LeaveReason] [text]  NULL, ")
                sbSQL.AppendLine("  [LeaveReasonInfo] [nvarchar]  Not NULL, ")
                sbSQL.AppendLine("  [FinishDate] [datetime]  NULL, ")
                sbSQL.AppendLine("  [InvoiceTransID] [text]  NULL, ")
                sbSQL.AppendLine("  [Bursary1] [text]  NULL, ")
                sbSQL.AppendLine("  [Bursary2] [text]  NULL, ")
                sbSQL.AppendLine("  [VATCode] [text]  Not NULL, ")
                sbSQL.AppendLine("  [VATRate] [real]  Not NULL, ")
                sbSQL.AppendLine("  [OfferDate] [datetime]  NULL, ")
                sbSQL.AppendLine("  [InviteDate] [datetime]  NULL, ")
                sbSQL.AppendLine("  [AcceptDate] [datetime]  NULL, ")
                sbSQL.AppendLine("  [OfferInfo] [nvarchar]  Not NULL, ")
                sbSQL.AppendLine("  [ChangeRequestDate] [datetime]  NULL, ")
                sbSQL.AppendLine("  [ChangeRequestInfo] [nvarchar]  Not NULL, ")
                sbSQL.AppendLine("  [PreviousStudyMember] [text]  NULL, ")
                sbSQL.AppendLine("  [Tags] [nvarchar]  Not NULL, ")
                ' SQLite has no separate boolean storage class, so this column holds whatever
                ' value is written into it, normally an integer.
                sbSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sbSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sbSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                ' If creation fails after a drop, the table is left missing. The name is not added
                ' to ValidatedObjectList, so the next call finds no table and creates it again.
                Dim cres = LocalDatabase.ExecuteLocalSQL(sbSQL.ToString())
                If cres.Success = False Then
                    ronc.Success = False
                    ronc.ErrorContext = cres.ErrorContext
                    Return ronc
                End If

                ' SQLite index names are unique across the whole database, so each index name is
                ' prefixed with the table name. This lets tblStudyMember and tblStudyMemberMaster
                ' have separate indexes.
                sbSQL = New StringBuilder
                sbSQL.AppendLine("CREATE INDEX " & TableName & "_Bursary2 On " & TableName & " (Bursary2)")
                cres = LocalDatabase.ExecuteLocalSQL(sbSQL.ToString())
                ' If an index fails, the table exists but tblSyncTables still holds the old
                ' version. The next call therefore sees a mismatch and drops and rebuilds
                ' everything.
                If cres.Success = False Then
                    ronc.Success = False
                    ronc.ErrorContext = cres.ErrorContext
                    Return ronc
                End If

                sbSQL = New StringBuilder
                sbSQL.AppendLine("CREATE INDEX " & TableName & "_PreviousStudyMember On " & TableName & " (PreviousStudyMember)")
                cres = LocalDatabase.ExecuteLocalSQL(sbSQL.ToString())
                If cres.Success = False Then
                    ronc.Success = False
                    ronc.ErrorContext = cres.ErrorContext
                    Return ronc
                End If

                sbSQL = New StringBuilder
                ' Study, PupilID and InvoiceTransID are the columns that LookupSQL joins on to
                ' tblStudy, tblContact and tblDLInvoice.
                sbSQL.AppendLine("CREATE INDEX " & TableName & "_Study On " & TableName & " (Study)")
                cres = LocalDatabase.ExecuteLocalSQL(sbSQL.ToString())
                If cres.Success = False Then
                    ronc.Success = False
                    ronc.ErrorContext = cres.ErrorContext
                    Return ronc
                End If

                sbSQL = New StringBuilder
                sbSQL.AppendLine("CREATE INDEX " & TableName & "_InvoiceTransID On " & TableName & " (InvoiceTransID)")
                cres = LocalDatabase.ExecuteLocalSQL(sbSQL.ToString())
                If cres.Success = False Then
                    ronc.Success = False
                    ronc.ErrorContext = cres.ErrorContext
                    Return ronc
                End If

                sbSQL = New StringBuilder
                sbSQL.AppendLine("CREATE INDEX " & TableName & "_Debtor On " & TableName & " (Debtor)")
                cres = LocalDatabase.ExecuteLocalSQL(sbSQL.ToString())
                If cres.Success = False Then
                    ronc.Success = False
                    ronc.ErrorContext = cres.ErrorContext
                    Return ronc
                End If

                sbSQL = New StringBuilder
                sbSQL.AppendLine("CREATE INDEX " & TableName & "_PupilID On " & TableName & " (PupilID)")
                cres = LocalDatabase.ExecuteLocalSQL(sbSQL.ToString())
                If cres.Success = False Then
                    ronc.Success = False
                    ronc.ErrorContext = cres.ErrorContext
                    Return ronc
                End If

                sbSQL = New StringBuilder
                sbSQL.AppendLine("CREATE INDEX " & TableName & "_AuditionApplicant On " & TableName & " (AuditionApplicant)")
                cres = LocalDatabase.ExecuteLocalSQL(sbSQL.ToString())
                If cres.Success = False Then
                    ronc.Success = False
                    ronc.ErrorContext = cres.ErrorContext
                    Return ronc
                End If

                sbSQL = New StringBuilder
                sbSQL.AppendLine("CREATE INDEX " & TableName & "_LeaveReason On " & TableName & " (LeaveReason)")
                cres = LocalDatabase.ExecuteLocalSQL(sbSQL.ToString())
                If cres.Success = False Then
                    ronc.Success = False
                    ronc.ErrorContext = cres.ErrorContext
                    Return ronc
                End If

                sbSQL = New StringBuilder
                sbSQL.AppendLine("CREATE INDEX " & TableName & "_VATCode On " & TableName & " (VATCode)")
                cres = LocalDatabase.ExecuteLocalSQL(sbSQL.ToString())
                If cres.Success = False Then
                    ronc.Success = False
                    ronc.ErrorContext = cres.ErrorContext
                    Return ronc
                End If

                sbSQL = New StringBuilder
                sbSQL.AppendLine("CREATE INDEX " & TableName & "_Bursary1 On " & TableName & " (Bursary1)")
                cres = LocalDatabase.ExecuteLocalSQL(sbSQL.ToString())
                If cres.Success = False Then
                    ronc.Success = False
                    ronc.ErrorContext = cres.ErrorContext
                    Return ronc
                End If

                ' A version of -1 is treated as meaning tblSyncTables has no row for this table,
                ' so one is inserted. Otherwise the existing row is updated.
                If tmpVersionNo.ReplyObject = -1 Then
                    ' The values are positional, so this depends on tblSyncTables having the table
                    ' name first and the version second. The name is one of the two fixed strings
                    ' built above.
                    cres = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "',19)")
                    If cres.Success = False Then
                        ronc.Success = False
                        ronc.ErrorContext = cres.ErrorContext
                        Return ronc
                    End If
                Else
                    ' The update matches on the exact table name, so the base table and the Master
                    ' table keep separate version rows.
                    cres = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=19 where TableName = '" & TableName & "'")
                    If cres.Success = False Then
                        ronc.Success = False
                        ronc.ErrorContext = cres.ErrorContext
                        Return ronc
                    End If
                End If

                ' False tells the caller the table was just created and is empty. True means an
                ' existing table already matched the version.
                ronc.ReplyObject = False
            End If

            ' This is reached only when no early return happened, so a failed version or existence
            ' check is retried on the next call.
            LocalDatabase.ValidatedObjectList.Add(TableName & "")

        End If


        ' On a repeat call for an already validated name, none of the checks above run and the
        ' default True comes straight back.
        Return ronc
    End Function

    ''' <summary>
    ''' The column names must match the aliases in LookupSQL. Guid.Parse throws if a not-null key
    ''' column holds text that is not a GUID. Nullable columns go through ReadSQLiteNullable
    ''' instead.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As Tortenix.Models.LKStudyMemberModel
        ' Each value is taken by column name, so the order of columns in the query does not
        ' matter. Plain assignments convert from Object, and a DBNull in one of those columns
        ' raises a cast error.
        Dim ev As New Tortenix.Models.LKStudyMemberModel

        ev.StudyMember = Guid.Parse(sdr("StudyMember"))
        ev.Study = Guid.Parse(sdr("Study"))
        ev.PupilID = Guid.Parse(sdr("PupilID"))
        ev.Debtor = Guid.Parse(sdr("Debtor"))
        ev.ApplicationRef = sdr("ApplicationRef")
        ev.Status = sdr("Status")
        ev.AuditionApplicant = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("AuditionApplicant"), "Guid")
        ev.Notes = sdr("Notes")
        ev.LeaveRequestDate = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("LeaveRequestDate"), "DateTime")
        ev.LeaveRequestInfo = sdr("LeaveRequestInfo")
        ev.LeaveReason = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("LeaveReason"), "Guid")
        ev.LeaveReasonInfo = sdr("LeaveReasonInfo")
        ev.FinishDate = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("FinishDate"), "DateTime")
        ev.InvoiceTransID = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("InvoiceTransID"), "Guid")
        ev.Bursary1 = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Bursary1"), "Guid")
        ev.Bursary2 = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Bursary2"), "Guid")
        ev.VATCode = Guid.Parse(sdr("VATCode"))
        ' VATRate is read from a real column, so the reader returns a Double, which is converted
        ' to the property's type on assignment.
        ev.VATRate = sdr("VATRate")
        ev.OfferDate = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("OfferDate"), "DateTime")
        ev.InviteDate = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("InviteDate"), "DateTime")
        ev.AcceptDate = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("AcceptDate"), "DateTime")
        ev.OfferInfo = sdr("OfferInfo")
        ev.ChangeRequestDate = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("ChangeRequestDate"), "DateTime")
        ev.ChangeRequestInfo = sdr("ChangeRequestInfo")
        ev.PreviousStudyMember = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("PreviousStudyMember"), "Guid")
        ' StudyDsc and ServiceType come from the joined tblStudy. FirstName, LastName and
        ' BlockAllCommunication come from the pupil's tblContact row.
        ev.StudyDsc = sdr("StudyDsc")
        ' ServiceType is parsed strictly like the member's own keys, so a tblStudy row with a
        ' missing or malformed ServiceType makes the whole read throw.
        ev.ServiceType = Guid.Parse(sdr("ServiceType"))
        ev.FirstName = sdr("FirstName")
        ev.LastName = sdr("LastName")
        ev.BlockAllCommunication = sdr("BlockAllCommunication")
        ' Thanks to ifnull in LookupSQL, these two never arrive as DBNull for members without an
        ' invoice, which is why they are assigned directly.
        ev.TransValue = sdr("TransValue")
        ev.PaidValue = sdr("PaidValue")

        Return ev
    End Function

    ''' <summary>
    ''' The inner joins leave out members whose study or pupil contact is not in the local cache.
    ''' The left join keeps members without an invoice, and ifnull turns their TransValue and
    ''' PaidValue into 0.
    ''' </summary>
    Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
        ' The query is written against the base table names and passed, together with
        ' UseMasterDatabase, to TransformLookupSQL, whose result is returned as is.
        Return TransformLookupSQL("Select  tblStudyMember.StudyMember,
tblStudyMember.Study,
tblStudyMember.PupilID,
tblStudyMember.Debtor,
tblStudyMember.ApplicationRef,
tblStudyMember.Status,
tblStudyMember.AuditionApplicant,
tblStudyMember.Notes,
tblStudyMember.LeaveRequestDate,
tblStudyMember.LeaveRequestInfo,
tblStudyMember.LeaveReason,
tblStudyMember.LeaveReasonInfo,
tblStudyMember.FinishDate,
tblStudyMember.InvoiceTransID,
tblStudyMember.Bursary1,
tblStudyMember.Bursary2,
tblStudyMember.VATCode,
tblStudyMember.VATRate,
tblStudyMember.OfferDate,
tblStudyMember.InviteDate,
tblStudyMember.AcceptDate,
tblStudyMember.OfferInfo,
tblStudyMember.ChangeRequestDate,
tblStudyMember.ChangeRequestInfo,
tblStudyMember.PreviousStudyMember,
tblStudy.StudyDsc,
tblStudy.ServiceType,
PC.FirstName,
PC.LastName,
PC.BlockAllCommunication,
ifnull(TransValue,0) as TransValue,
ifnull(PaidValue,0) as PaidValue
from	tblStudyMember
inner join tblStudy on tblStudy.Study=tblStudyMember.Study
inner join tblContact PC on PC.ContactID=tblStudyMember.PupilID
left join tblDLInvoice on tblDLInvoice.TransID=tblStudyMember.InvoiceTransID", UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Passes the endpoint path, the query string and UseMaster to the inherited GetListAsync, and
    ''' returns its reply unchanged.
    ''' </summary>
    Public Async Function SelectByContactAsync(ByVal SignedInContactID As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of Tortenix.Models.StudyMember_SelectByContactModel))
        ' A Guid formats as 36 hyphenated hex characters, so it can go into the query string
        ' without escaping.
        Dim queryString As String = String.Format("SignedInContactID={0}", SignedInContactID)
        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' synchronization context.
        Return Await Me.GetListAsync(Of Tortenix.Models.StudyMember_SelectByContactModel)("StudyMember/SelectByContactAsync", queryString, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function SelectReInvitesAsync(ByVal ServiceType As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of Tortenix.Models.StudyMember_SelectReInvitesModel))
        ' The ServiceType Guid formats the same way as a contact ID, so it needs no escaping
        ' either.
        Dim queryString As String = String.Format("ServiceType={0}", ServiceType)
        Return Await Me.GetListAsync(Of Tortenix.Models.StudyMember_SelectReInvitesModel)("StudyMember/SelectReInvitesAsync", queryString, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Unlike the other list calls, this one returns StudyMemberModel from the
    ''' Tortenix.Xperios.Models namespace.
    ''' </summary>
    Public Async Function GetStudyMemberListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.StudyMemberModel))
        ' IncludeArchive formats as "True" or "False". Offset and Take are passed through
        ' unchanged, so paging bounds are left to the server.
        Dim queryString As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        ' The endpoint name matches the method name, following the same pattern as the other two
        ' list calls.
        Return Await Me.GetListAsync(Of Tortenix.Xperios.Models.StudyMemberModel)("StudyMember/GetStudyMemberListAsync", queryString, UseMaster).ConfigureAwait(False)
    End Function

End Class
