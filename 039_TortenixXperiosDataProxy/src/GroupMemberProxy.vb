' Group-member data access that works against a local SQLite store and a remote API. The
' constructors set the base proxy's flags: API key, master-database choice and
' unauthorised-service use. UseMasterDatabase is the shared switch. It picks the local table name
' in ValidateLocalTable, it goes to GroupMemberModel.GetCreateSQLite, and it goes to
' TransformLookupSQL when the lookup query is built. ReadLookup reads columns by the names and
' aliases that LookupSQL selects, so the two must change together. GetActiveTermsAsync does not
' touch the local store and asks the remote service instead.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite

Partial Public Class GroupMemberProxy
	Inherits TortenixBaseProxy

	''' <summary>
	''' Sets no flags and no API key, so the base proxy's defaults apply.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' UseUnauthorisedAPIService defaults to True here but to False in the overload below, so
	''' choosing a constructor changes which service is used.
	''' </summary>
	Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)
		MyBase.New()
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
		Me.APIKey = APIKey
	End Sub
	''' <summary>
	''' Leaves APIKey unset, as the parameterless constructor does.
	''' </summary>
	Public Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
		MyBase.New()
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
	End Sub

	''' <summary>
	''' ReplyObject True means the table already existed at the required version and nothing was
	''' run. False means the table was created or rebuilt. Success is False when the version query,
	''' the existence check or the drop fails. For example, a stored version of 5 with the table
	''' present leads to a drop, then the create statements, then a reply of False.
	''' </summary>
	Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
		Dim Results As New ServerObjectReplyContext(Of Boolean)
		Results.ReplyObject = True
		Dim TableName As String = "tblGroupMember"
		' With UseMasterDatabase set, the table checked, dropped and created is
		' tblGroupMemberMaster instead of tblGroupMember.
		If UseMasterDatabase Then TableName &= "Master"
		Using db As New DatabaseConnection
			' Raising this number makes every local copy at an older version get dropped and
			' recreated on its next check, which discards its local rows.
			Dim RequiredVersionNo As Integer = 6
			Dim VersionResults As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, db.Connection)
			If VersionResults.Success = False Then
				' Carries the failure and its error details over into a Boolean reply whose value
				' is False.
				Return VersionResults.AsServerObjectReplyContext(False)
			End If
			Dim TableExistsResults As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, db.Connection)
			If TableExistsResults.Success = False Then
				Return TableExistsResults
			End If
			' A rebuild happens when the stored version differs from the required one or the table
			' is missing. Both results must be known before this point, which is why both queries
			' come first.
			If Not VersionResults.ReplyObject = RequiredVersionNo OrElse Not TableExistsResults.ReplyObject = True Then
				' The drop runs only when the table exists.
				If TableExistsResults.ReplyObject Then
					Dim DropResults As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName, db.Connection)
					If Not DropResults.Success Then
						Results.Success = False
						Results.ErrorContext = DropResults.ErrorContext
						Return Results
					End If
				End If
				Dim CreateSQL As List(Of String) = GroupMemberModel.GetCreateSQLite(Me.UseMasterDatabase)
				' Runs the model's create statements in list order on the same open connection.
				For Each item In CreateSQL
					LocalDatabase.ExecuteLocalSQL(item, db.Connection)
				Next
				Results.ReplyObject = False
			End If
		End Using
		Return Results
	End Function
	''' <summary>
	''' Shared, so it needs no proxy instance. It reads by column name, so the reader must come from
	''' a query shaped like LookupSQL. Values that can be null go through
	''' CoreFunctions.ReadSQLiteNullable along with a type name. Plain sdr(...) assignments depend
	''' on VB's implicit conversion to the model's property types.
	''' </summary>
	Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKGroupMemberModel
		Dim n As New LKGroupMemberModel
		' Keys are stored as text, and Guid.Parse throws FormatException on text that is not a
		' GUID. GroupID, VATCode and ServiceType are parsed the same way, so each must be present
		' and well formed.
		n.GroupMemberID = Guid.Parse(CStr(sdr("GroupMemberID")))
		n.GroupID = Guid.Parse(CStr(sdr("GroupID")))
		n.PupilID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("PupilID"), "Guid")
		n.Status = sdr("Status")
		n.StartDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("StartDate"), "DateTime")
		n.FinishDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("FinishDate"), "DateTime")
		n.Subject = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Subject"), "Guid")
		n.Part = sdr("Part")
		n.MemberNo = sdr("MemberNo")
		n.Notes = sdr("Notes")
		n.Booker = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Booker"), "Guid")
		n.LeaveRequestNotificationDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("LeaveRequestNotificationDate"), "DateTime")
		n.LeaveRequestDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("LeaveRequestDate"), "DateTime")
		n.LeaveRequestInfo = sdr("LeaveRequestInfo")
		n.LeaveReasonInfo = sdr("LeaveReasonInfo")
		n.LeaveReason = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("LeaveReason"), "Guid")
		n.ApplicationDateTime = sdr("ApplicationDateTime")
		n.ApplicationRef = sdr("ApplicationRef")
		n.AdditionalInformationForm = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("AdditionalInformationForm"), "Guid")
		n.AdditionalInformationXML = sdr("AdditionalInformationXML")
		n.AuditionApplicant = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("AuditionApplicant"), "Guid")
		n.Debtor = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Debtor"), "Guid")
		n.ActivityRate = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ActivityRate"), "Guid")
		n.Bursary1 = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Bursary1"), "Guid")
		n.Bursary2 = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Bursary2"), "Guid")
		n.Bursary1Amt = sdr("Bursary1Amt")
		n.Bursary2Amt = sdr("Bursary2Amt")
		n.Remission = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Remission"), "Guid")
		n.DiscountDsc = sdr("DiscountDsc")
		n.Discount = sdr("Discount")
		n.Narrative = sdr("Narrative")
		n.Experience = sdr("Experience")
		n.Reason = sdr("Reason")
		n.InviteAuditionSent = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("InviteAuditionSent"), "DateTime")
		n.InviteAuditionApplicant = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("InviteAuditionApplicant"), "Guid")
		n.AuditionApprovedDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("AuditionApprovedDate"), "DateTime")
		n.Tags = sdr("Tags")
		n.AcademicYear = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("AcademicYear"), "Guid")
		n.OfferDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("OfferDate"), "DateTime")
		n.Term1InvoiceLineID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Term1InvoiceLineID"), "Guid")
		n.Term2InvoiceLineID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Term2InvoiceLineID"), "Guid")
		n.Term3InvoiceLineID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Term3InvoiceLineID"), "Guid")
		n.Term4InvoiceLineID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Term4InvoiceLineID"), "Guid")
		n.Term5InvoiceLineID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Term5InvoiceLineID"), "Guid")
		n.Term6InvoiceLineID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Term6InvoiceLineID"), "Guid")
		n.VATCode = Guid.Parse(CStr(sdr("VATCode")))
		' The fields from here down through DirectPurchase come from tblGroup and tblServiceType
		' through the query's joins, not from the member row itself.
		n.GroupDsc = sdr("GroupDsc")
		n.ServiceType = Guid.Parse(CStr(sdr("ServiceType")))
		n.ServiceTypeDsc = sdr("ServiceTypeDsc")
		n.ServiceTypeCategory = sdr("ServiceTypeCategory")
		n.UseOfferProcess = sdr("UseOfferProcess")
		n.InvoiceFrequency = sdr("InvoiceFrequency")
		n.DirectPurchase = sdr("DirectPurchase")
		' FirstName, LastName and BlockAllCommunication are read from the contact joined on
		' PupilID under the alias PC.
		n.FirstName = sdr("FirstName")
		n.LastName = sdr("LastName")
		n.BlockAllCommunication = sdr("BlockAllCommunication")
		n.ProgressedFrom = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ProgressedFrom"), "Guid")
		' ProgressedTo is not a stored column. It is the ID of another member whose ProgressedFrom
		' points at this row, found through the PGM self-join.
		n.ProgressedTo = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ProgressedTo"), "Guid")
		n.ProgressedNotification = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("ProgressedNotification"), "DateTime")
		n.TransferedFrom = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("TransferedFrom"), "Guid")
		' TransferedTo is found the same way, through the FGM self-join on TransferedFrom.
		n.TransferedTo = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("TransferedTo"), "Guid")
		n.LedgerCode = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("LedgerCode"), "Guid")
		' LedgerCodeDsc and LedgerCodeRef come through a left join and can be null, so they are
		' read as nullable strings.
		n.LedgerCodeDsc = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("LedgerCodeDsc"), "String")
		n.LedgerCodeRef = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("LedgerCodeRef"), "String")
		n.Area = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Area"), "Guid")
		Return n
	End Function

	''' <summary>
	''' The inner joins drop any member that has no matching group, pupil contact, service type or
	''' centre. The left joins keep members that have no ledger code, transfer or progression. If
	''' two members point back to the same row through TransferedFrom or ProgressedFrom, that row
	''' comes out once for each match. The final text is produced by TransformLookupSQL, which also
	''' receives UseMasterDatabase.
	''' </summary>
	Public Function LookupSQL() As String
		Return TransformLookupSQL("select  tblGroupMember.GroupMemberID,
			tblGroupMember.GroupID,
			tblGroupMember.PupilID,
			tblGroupMember.Status,
			tblGroupMember.StartDate,
			tblGroupMember.FinishDate,
			tblGroupMember.Subject,
			tblGroupMember.Part,
			tblGroupMember.MemberNo,
			tblGroupMember.Notes,
			tblGroupMember.Booker,
			tblGroupMember.LeaveRequestNotificationDate,
			tblGroupMember.LeaveRequestDate,
			tblGroupMember.LeaveRequestInfo,
			tblGroupMember.LeaveReasonInfo,
			tblGroupMember.LeaveReason,
			tblGroupMember.ApplicationDateTime,
			tblGroupMember.ApplicationRef,
			tblGroupMember.AdditionalInformationForm,
			tblGroupMember.AdditionalInformationXML,
			tblGroupMember.AuditionApplicant,
			tblGroupMember.Debtor,
			tblGroupMember.ActivityRate,
			tblGroupMember.Bursary1,
			tblGroupMember.Bursary2,
			tblGroupMember.Bursary1Amt,
			tblGroupMember.Bursary2Amt,
			tblGroupMember.Remission,
			tblGroupMember.DiscountDsc,
			tblGroupMember.Discount,
			tblGroupMember.Narrative,
			tblGroupMember.Experience,
			tblGroupMember.Reason,
			tblGroupMember.InviteAuditionSent,
			tblGroupMember.InviteAuditionApplicant,
			tblGroupMember.AuditionApprovedDate,
			tblGroupMember.Tags,
			tblGroupMember.AcademicYear,
			tblGroupMember.OfferDate,
			tblGroupMember.Term1InvoiceLineID,
			tblGroupMember.Term2InvoiceLineID,
			tblGroupMember.Term3InvoiceLineID,
			tblGroupMember.Term4InvoiceLineID,
			tblGroupMember.Term5InvoiceLineID,
			tblGroupMember.Term6InvoiceLineID,
			tblGroupMember.VATCode,
			tblGroup.GroupDsc,
			tblGroup.ServiceType,
			tblServiceType.ServiceTypeDsc,
			tblServiceType.ServiceTypeCategory,
			tblServiceType.UseOfferProcess,
			tblServiceType.InvoiceFrequency,
			tblServiceType.DirectPurchase,
			PC.FirstName,
			PC.LastName,
			PC.BlockAllCommunication,
			tblGroupMember.ProgressedFrom,
			PGM.GroupMemberID ProgressedTo,
			tblGroupMember.ProgressedNotification,
			tblGroupMember.TransferedFrom,
			FGM.GroupMemberID TransferedTo,
			tblGroup.LedgerCode,
			tblLedgerCode.LedgerCodeDsc,
			tblLedgerCode.LedgerCodeRef,
			tblCentre.Area as Area
			from tblGroupMember
			inner join tblGroup on tblGroup.GroupID=tblGroupMember.GroupID
			inner join tblContact PC on PC.ContactID = tblGroupMember.PupilId
			inner join tblServiceType on tblServiceType.ServiceType=tblGroup.ServiceType
			inner join tblCentre on tblCentre.CentreID=tblGroup.CentreID
			left join tblLedgerCode on tblLedgerCode.LedgerCode=tblGroup.LedgerCode
			left join tblGroupMember FGM on FGM.TransferedFrom=tblGroupMember.GroupMemberID
			left join tblGroupMember PGM on PGM.ProgressedFrom=tblGroupMember.GroupMemberID
		", Me.UseMasterDatabase)
	End Function

	''' <summary>
	''' Each Guid is formatted with its default hyphenated form, for example
	''' GroupMemberID=xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx&amp;AcademicYearTerm=.... The two
	''' parameters are sent unchanged to the GroupMember/GetActiveTerms endpoint.
	''' </summary>
	Public Async Function GetActiveTermsAsync(ByVal GroupMemberID As Guid, ByVal AcademicYearTerm As Guid) As Task(Of ServerModelListReplyContext(Of GroupMember_GetActiveTermsModel))
		Dim urlparams As String = String.Format("GroupMemberID={0}&AcademicYearTerm={1}",
			GroupMemberID, AcademicYearTerm)
		' ConfigureAwait(False) lets the method resume without returning to the caller's
		' synchronization context.
		Return Await GetModelListAsync(Of GroupMember_GetActiveTermsModel)("GroupMember/GetActiveTerms", urlparams).ConfigureAwait(False)
	End Function
End Class
