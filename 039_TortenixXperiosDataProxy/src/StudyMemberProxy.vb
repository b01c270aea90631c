' Study-member data access, working against a local SQLite table and through a keyed list-request
' method inherited from TortenixBaseProxy. ValidateLocalTable compares the local table's recorded
' version with 3 and checks that the table exists. When either check fails, it drops the table and
' rebuilds it from the model's create statements. LookupSQL supplies the joined query whose rows
' ReadLookup maps, one at a time, into lookup models. The async methods each build one key=value
' string and pass it with a route to GetModelListAsync. UseMasterDatabase is set by the
' constructors and picks the table suffix, the create statements and the lookup SQL transform.
Imports System.Data.Common
Imports System.Threading.Tasks
Imports System.Linq
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite

Partial Public Class StudyMemberProxy
	Inherits TortenixBaseProxy


    Private Const StudyMembetByActivityPlan As String = "Select tblStudyMember.StudyMember,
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
                            from tblStudyMember
                            inner join tblStudy on tblStudy.Study=tblStudyMember.Study
                            inner join tblContact PC on PC.ContactID=tblStudyMember.PupilID
		                    inner join tblStudyMemberItem on tblStudyMemberItem.StudyMember=tblStudyMember.StudyMember
                            left join tblDLInvoice on tblDLInvoice.TransID=tblStudyMember.InvoiceTransID
                            where ActivityPlan=@ActivityPlan"

	''' <summary>
	''' Leaves every setting at the base class defaults.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' UseUnauthorisedAPIService defaults to True here but to False in the overload without an API
	''' key, so the two constructors behave differently when the flag is omitted.
	''' </summary>
	Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService

        Me.UseMasterDatabase = UseMaster
		Me.APIKey = APIKey
	End Sub

    ''' <summary>
    ''' Sets no APIKey, so it keeps whatever value the base constructor gives.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService

        Me.UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' Returns ReplyObject True when the table already exists at version 3. It returns False, with
    ''' Success left as set, after the table is rebuilt. Any failing local call ends the method
    ''' early with that call's error. For example, a stored version of 2 with the table present
    ''' leads to a drop, then the create statements, then False.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim xReply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim TableName As String = "tblStudyMember"

        ' In master mode the table checked and rebuilt is tblStudyMemberMaster.
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Using DB As New DatabaseConnection()

            ' Init the db

            ' Validate the table

            Dim LocalVersionNo As Integer = 3
            Dim reply As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, DB.Connection)
            ' A failed version lookup is returned as a Boolean reply carrying False, before the
            ' existence check runs.
            If Not reply.Success Then
                xReply = reply.AsServerObjectReplyContext(Of Boolean)(False)
                Return xReply
            End If
            Dim exists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, DB.Connection)
            If Not exists.Success Then
                Return exists
            End If

            ' Rebuilds when the version differs or the table is missing. With version 3 but no
            ' table, the drop is skipped and only the create statements run.
            If (reply.ReplyObject <> LocalVersionNo OrElse Not exists.ReplyObject) Then
                ' The drop runs only when the table exists, because a plain DROP TABLE errors in
                ' SQLite on a missing table.
                If exists.ReplyObject Then
                    ' Must drop the table
                    Dim resultDrop As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", DB.Connection)
                    If Not resultDrop.Success Then
                        xReply.Success = False
                        xReply.ErrorContext = resultDrop.ErrorContext

                        Return xReply
                    End If

                End If
                ' Create statements run in the order given, and the first failure stops the loop,
                ' so the statements before it stay applied.
                For Each s As String In Models.StudyMemberModel.GetCreateSQLite(UseMasterDatabase)
                    Dim resultCreate As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(s, DB.Connection)
                    If Not resultCreate.Success Then
                        xReply.Success = False
                        xReply.ErrorContext = resultCreate.ErrorContext

                        Return xReply
                    End If
                Next

                ' False tells the caller the table has just been created and holds no rows.
                xReply.ReplyObject = False

            End If
        End Using
        Return xReply

    End Function


    ''' <summary>
    ''' Maps one row of the LookupSQL query, so each column name read here must match a column in
    ''' that select list. StudyMember, Study, VATCode, ServiceType and AcademicYear go through
    ''' Guid.Parse and must hold valid Guid text. Nullable Guid and date columns go through
    ''' ReadSQLiteNullable with a type name. Text and flag columns are assigned straight from the
    ''' reader.
    ''' </summary>
    Public Shared Function ReadLookup(SDR As SqliteDataReader) As LKStudyMemberModel
        Dim lk As New LKStudyMemberModel With {.StudyMember = Guid.Parse(SDR("StudyMember"))}
        lk.Study = Guid.Parse(SDR("Study"))
        lk.PupilID = CoreFunctions.ReadSQLiteNullable(Of Guid)(SDR("PupilID"), "Guid")
        lk.Debtor = CoreFunctions.ReadSQLiteNullable(Of Guid)(SDR("Debtor"), "Guid")
        lk.ApplicationRef = SDR("ApplicationRef")
        lk.Status = SDR("Status")
        lk.AuditionApplicant = CoreFunctions.ReadSQLiteNullable(Of Guid)(SDR("AuditionApplicant"), "Guid")
        lk.Notes = SDR("Notes")
        lk.LeaveRequestDate = CoreFunctions.ReadSQLiteNullable(Of DateTime)(SDR("LeaveRequestDate"), "DateTime")
        lk.LeaveRequestInfo = SDR("LeaveRequestInfo")
        lk.LeaveReason = CoreFunctions.ReadSQLiteNullable(Of Guid)(SDR("LeaveReason"), "Guid")
        lk.LeaveReasonInfo = SDR("LeaveReasonInfo")
        lk.FinishDate = CoreFunctions.ReadSQLiteNullable(Of DateTime)(SDR("FinishDate"), "DateTime")
        lk.InvoiceTransID = CoreFunctions.ReadSQLiteNullable(Of Guid)(SDR("InvoiceTransID"), "Guid")
        lk.OfferDate = CoreFunctions.ReadSQLiteNullable(Of DateTime)(SDR("OfferDate"), "DateTime")
        lk.InviteDate = CoreFunctions.ReadSQLiteNullable(Of DateTime)(SDR("InviteDate"), "DateTime")
        lk.AcceptDate = CoreFunctions.ReadSQLiteNullable(Of DateTime)(SDR("AcceptDate"), "DateTime")
        lk.OfferInfo = SDR("OfferInfo")
        lk.ChangeRequestDate = CoreFunctions.ReadSQLiteNullable(Of DateTime)(SDR("ChangeRequestDate"), "DateTime")
        lk.ChangeRequestInfo = SDR("ChangeRequestInfo")
        lk.PreviousStudyMember = CoreFunctions.ReadSQLiteNullable(Of Guid)(SDR("PreviousStudyMember"), "Guid")
        lk.VATCode = Guid.Parse(SDR("VATCode"))
        lk.StudyDsc = SDR("StudyDsc")
        lk.ServiceType = Guid.Parse(SDR("ServiceType"))
        lk.AcademicYear = Guid.Parse(SDR("AcademicYear"))
        lk.ServiceTypeDsc = SDR("ServiceTypeDsc")
        lk.ServiceTypeCategory = SDR("ServiceTypeCategory")
        lk.FirstName = SDR("FirstName")
        lk.LastName = SDR("LastName")
        lk.BlockAllCommunication = SDR("BlockAllCommunication")
        ' TransValue and PaidValue depend on the ifnull in the SQL to arrive as 0 rather than null
        ' when the member has no invoice.
        lk.TransValue = SDR("TransValue")
        lk.PaidValue = SDR("PaidValue")
        Return lk
    End Function

    ''' <summary>
    ''' The inner joins drop any member whose study, pupil contact or service type row is missing.
    ''' The invoice left join keeps uninvoiced members. The raw text is passed to TransformLookupSQL
    ''' together with UseMasterDatabase.
    ''' </summary>
    Public Function LookupSQL() As String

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
			tblStudyMember.OfferDate,
			tblStudyMember.InviteDate,
			tblStudyMember.AcceptDate,
			tblStudyMember.OfferInfo,
			tblStudyMember.ChangeRequestDate,
			tblStudyMember.ChangeRequestInfo,
			tblStudyMember.PreviousStudyMember,
			tblStudyMember.VATCode,
			tblStudy.StudyDsc,
			tblStudy.ServiceType,
			tblStudy.AcademicYear,
			tblServiceType.ServiceTypeDsc,
			tblServiceType.ServiceTypeCategory,
			PC.FirstName,
			PC.LastName,
			PC.BlockAllCommunication,
			ifnull(TransValue,0) as TransValue,
			ifnull(PaidValue,0) as PaidValue
			from	tblStudyMember
			inner join tblStudy on tblStudy.Study=tblStudyMember.Study
			inner join tblContact PC on PC.ContactID=tblStudyMember.PupilID
			inner join tblServiceType on tblServiceType.ServiceType=tblStudy.ServiceType
			left join tblDLInvoice on tblDLInvoice.TransID=tblStudyMember.InvoiceTransID
		", UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Retrieves a List of Study Members for the signed in contact
    ''' </summary>
    ''' <param name="SignedInContactID">The Contact ID of the currently logged in user</param>
    ''' <returns>ServerModelListReplyContext(Of StudyMember_SelectByContactModel)</returns>
    Public Async Function SelectByContactAsync(SignedInContactID As Guid) As Task(Of ServerModelListReplyContext(Of StudyMember_SelectByContactModel))
        ' String.Format renders the Guid in its default hyphenated form, which gives a body such
        ' as SignedInContactID= followed by the 36-character Guid.
        Dim xPost As String = String.Format("SignedInContactID={0}", SignedInContactID)

        ' ConfigureAwait(False) lets the continuation run off the caller's synchronization
        ' context.
        Return Await GetModelListAsync(Of StudyMember_SelectByContactModel)("StudyMember/SelectByContact", xPost).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Retrieves a List of Study Members linked to an invoice
    ''' </summary>
    ''' <param name="InvoiceTransID">The Invoice TransID</param>
    ''' <returns>ServerModelListReplyContext(Of StudyMemberModel)</returns>
    Public Async Function GetStudyMemberModelListByInvoiceTransIDAsync(InvoiceTransID As Guid) As Task(Of ServerModelListReplyContext(Of StudyMemberModel))
        ' Same single-pair body pattern, keyed by the invoice transaction Guid.
        Dim xPost As String = String.Format("InvoiceTransID={0}", InvoiceTransID)

        Return Await GetModelListAsync(Of StudyMemberModel)("StudyMember/GetStudyMemberModelListByInvoiceTransID", xPost).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Retrieves a List of Members with the given Leave Reason
    ''' </summary>
    ''' <param name="LeaveReason">The Leave Reason ID</param>
    ''' <returns>ServerModelListReplyContext(Of StudyMemberModel)</returns>
    Public Async Function GetStudyMemberModelListByLeaveReasonAsync(LeaveReason As Guid) As Task(Of ServerModelListReplyContext(Of StudyMemberModel))
        ' Same single-pair body pattern, keyed by the leave reason Guid.
        Dim xPost As String = String.Format("LeaveReason={0}", LeaveReason)

        Return Await GetModelListAsync(Of StudyMemberModel)("StudyMember/GetStudyMemberModelListByLeaveReason", xPost).ConfigureAwait(False)
    End Function


End Class
