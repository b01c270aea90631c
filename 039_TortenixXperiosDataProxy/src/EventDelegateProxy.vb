' Keeps a local SQLite table of event delegates in step with a fixed schema version, reads joined
' delegate rows from SQLite into lookup models, and fetches delegate lists from remote endpoints.
' ValidateLocalTable checks the stored version and whether the table exists, then drops and
' recreates the table when either check fails. LookupSQL builds the join query, and ReadLookup
' maps each of its rows into an LKEventDelegateModel, so the two must keep the same column names.
' UseMasterDatabase, set by the constructors, chooses the local table name and is also passed to
' the create-SQL and query builders.
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.CoreFunctions
Imports Tortenix.Xperios.Models

Partial Public Class EventDelegateProxy
	Inherits TortenixBaseProxy

#Region " Constructors "

	''' <summary>
	''' All settings keep the values inherited from TortenixBaseProxy.
	''' </summary>
	Public Sub New()
	End Sub

	''' <summary>
	''' This sub is called to specify the APIKey used to access the Tortenix School Information System 
	''' </summary>
	''' <param name="APIKey">The API key to be allocated to this instance</param>
	Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
		' Unlike the overload without a key, this one defaults UseUnauthorisedAPIService to True.
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
		Me.APIKey = APIKey
	End Sub

	''' <summary>
	''' Used for local instance operation ( e.g Council). No authorisation required
	''' </summary>
	''' <remarks>Simply specifies Data Proxy should individually for the integrated apps</remarks>
	Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
		' The API key keeps its inherited value here, and the unauthorised service defaults to
		' False.
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
	End Sub

#End Region

#Region " Base Routines "

	''' <summary>
	''' Checks to see the right version of the table has been installed locally, if not deletes and recreates 
	''' </summary>
	''' <remarks>This method could be called in individual apps if that is how they want to look after their local database - 
	''' could be as part of initialisation strategy</remarks>
	Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
		' ReplyObject stays True only when the table was already current; it becomes False when
		' the table is rebuilt or a step fails.
		Dim sre As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
		Dim TableName As String = "tblEventDelegate"
		' The master flag gives tblEventDelegateMaster, and that name is used for the version
		' lookup, the existence check and the drop alike.
		If UseMasterDatabase Then
			TableName &= "Master"
		End If

		Using Conn As New DatabaseConnection
			' Raise this number whenever the create SQL changes, so that local tables at the old
			' version are dropped and rebuilt on the next call.
			Dim CurVersion As Integer = 5
			Dim srLocalVersion As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, Conn.Connection)
			If Not srLocalVersion.Success Then
				' The failed version reply is carried into the Boolean reply type with False as
				' its value, and nothing further is checked.
				sre = srLocalVersion.AsServerObjectReplyContext(Of Boolean)(False)
				Return sre
			End If

			Dim srExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, Conn.Connection)
			' On failure, the existence reply itself is returned, not sre.
			If Not srExists.Success Then Return srExists
			' Example: with a stored version of 4 and an existing table, the table is dropped and
			' recreated. With version 5 and no table, it is only created. With version 5 and a
			' table present, nothing runs and the reply stays True.
			If (srLocalVersion.ReplyObject <> CurVersion) OrElse (Not srExists.ReplyObject) Then
				If srExists.ReplyObject Then
					' TableName can only be one of the two literals built above, so the
					' concatenated statement is fixed text.
					Dim sr As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", Conn.Connection)
					If Not sr.Success Then
						sre.Success = False
						sre.ErrorContext = sr.ErrorContext
						Return sre
					End If
				End If
				' The statement list depends on the master flag, so the create SQL matches the
				' table name chosen above.
				Dim SQL As List(Of String) = EventDelegateModel.GetCreateSQLite(Me.UseMasterDatabase)
				' Statements run in list order and stop at the first failure, which returns that
				' statement's error; statements already run are not undone here.
				For Each s In SQL
					Dim srCreate As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(s, Conn.Connection)
					If Not srCreate.Success Then
						sre.Success = False
						sre.ErrorContext = srCreate.ErrorContext
						Return sre
					End If
				Next
				' Success stays True, so a False reply tells the caller the table was rebuilt
				' rather than that the call failed.
				sre.ReplyObject = False 'no longer valid
			End If
		End Using

		Return sre
	End Function

	''' <summary>
	''' Required identifiers go through Guid.Parse and fail if the value is not a valid Guid.
	''' Optional ones go through ReadSQLiteNullable with a type name. Column names must match the
	''' aliases produced by LookupSQL.
	''' </summary>
	Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKEventDelegateModel
		Dim nItem As New LKEventDelegateModel With {
			.EventDelegate = Guid.Parse(CStr(sdr.Item("EventDelegate"))),
			.EventID = Guid.Parse(CStr(sdr.Item("EventID"))),
			.PupilID = ReadSQLiteNullable(Of Guid)(sdr.Item("PupilID"), "Guid"),
			.Debtor = ReadSQLiteNullable(Of Guid)(sdr.Item("Debtor"), "Guid"),
			.Booker = ReadSQLiteNullable(Of Guid)(sdr.Item("Booker"), "Guid"),
			.Status = CStr(sdr.Item("Status")),
			.StartDate = ReadSQLiteNullable(Of DateTime)(sdr.Item("StartDate"), "DateTime"),
			.FinishDate = ReadSQLiteNullable(Of DateTime)(sdr.Item("FinishDate"), "DateTime"),
			.LeaveRequestDate = ReadSQLiteNullable(Of Date)(sdr.Item("LeaveRequestDate"), "DateTime"),
			.LeaveRequestInfo = CStr(sdr.Item("LeaveRequestInfo")),
			.LeaveReasonInfo = CStr(sdr.Item("LeaveReasonInfo")),
			.LeaveReason = ReadSQLiteNullable(Of Guid)(sdr.Item("LeaveReason"), "Guid"),
			.ApplicationDateTime = CDate(sdr.Item("ApplicationDateTime")),
			.ApplicationRef = CStr(sdr.Item("ApplicationRef")),
			.DiscountCodeID = ReadSQLiteNullable(Of Guid)(sdr.Item("DiscountCodeID"), "Guid"),
			.Bursary1 = ReadSQLiteNullable(Of Guid)(sdr.Item("Bursary1"), "Guid"),
			.Bursary2 = ReadSQLiteNullable(Of Guid)(sdr.Item("Bursary2"), "Guid"),
			.DepositInvoiceTransID = ReadSQLiteNullable(Of Guid)(sdr.Item("DepositInvoiceTransID"), "Guid"),
			.Bursary1Amt = CDec(sdr.Item("Bursary1Amt")),
			.Bursary2Amt = CDec(sdr.Item("Bursary2Amt")),
			.InvoiceTransID = ReadSQLiteNullable(Of Guid)(sdr.Item("InvoiceTransID"), "Guid"),
			.InterestSource = ReadSQLiteNullable(Of Guid)(sdr.Item("InterestSource"), "Guid"),
			.AdditionalInformationForm = ReadSQLiteNullable(Of Guid)(sdr.Item("AdditionalInformationForm"), "Guid"),
			.OfferDate = ReadSQLiteNullable(Of Date)(sdr.Item("OfferDate"), "DateTime"),
			.InviteDate = ReadSQLiteNullable(Of Date)(sdr.Item("InviteDate"), "DateTime"),
			.ChangeRequestDate = ReadSQLiteNullable(Of Date)(sdr.Item("ChangeRequestDate"), "DateTime"),
			.ChangeRequestInfo = CStr(sdr.Item("ChangeRequestInfo")),
			.LeadDelegateQty = CInt(sdr.Item("LeadDelegateQty")),
			.DelegateQty = CInt(sdr.Item("DelegateQty")),
			.DelegateType1Qty = CInt(sdr.Item("DelegateType1Qty")),
			.DelegateType2Qty = CInt(sdr.Item("DelegateType2Qty")),
			.DelegateType3Qty = CInt(sdr.Item("DelegateType3Qty")),
			.DelegateType4Qty = CInt(sdr.Item("DelegateType4Qty")),
			.Remission = ReadSQLiteNullable(Of Guid)(sdr.Item("Remission"), "Guid"),
			.Subsidy = ReadSQLiteNullable(Of Guid)(sdr.Item("Subsidy"), "Guid"),
			.DiscountDsc = CStr(sdr.Item("DiscountDsc")),
			.Discount = CDec(sdr.Item("Discount")),
			.Narrative = CStr(sdr.Item("Narrative")),
			.Reason = CStr(sdr.Item("Reason")),
			.Experience = CStr(sdr.Item("Experience")),
			.VATCode = Guid.Parse(CStr(sdr.Item("VATCode"))),
			.EventDsc = CStr(sdr.Item("EventDsc")),
			.ServiceType = Guid.Parse(CStr(sdr.Item("ServiceType"))),
			.AcademicYear = Guid.Parse(CStr(sdr.Item("AcademicYear"))),
			.ServiceTypeDsc = CStr(sdr.Item("ServiceTypeDsc")),
			.ServiceTypeCategory = CByte(sdr.Item("ServiceTypeCategory")),
			.FirstName = CStr(sdr.Item("FirstName")),
			.LastName = CStr(sdr.Item("LastName")),
			.BlockAllCommunication = CBool(sdr.Item("BlockAllCommunication"))
		}
		' LookupSQL already turns missing invoice values into 0, so these totals are numbers even
		' when a delegate has no invoice. Example: a deposit invoice of 50 and no main invoice
		' gives 50 + 0 = 50.
		nItem.TransValue = CDec(ReadSQLiteNullable(Of Decimal)(sdr.Item("TransValue"), "Decimal"))
		nItem.PaidValue = CDec(ReadSQLiteNullable(Of Decimal)(sdr.Item("PaidValue"), "Decimal"))
		Return nItem
	End Function

	Public Function LookupSQL() As String
		' The inner joins drop any delegate that has no matching event, service type or pupil
		' contact, including one whose PupilID is null. The two left joins on tblDLInvoice keep a
		' delegate even when it has no deposit or main invoice.
		Dim pSQL As String = TransformLookupSQL("Select	tblEventDelegate.EventDelegate,
			tblEventDelegate.EventID,
			tblEventDelegate.PupilID,
			tblEventDelegate.Debtor,
			tblEventDelegate.Booker,
			tblEventDelegate.Status,
			tblEventDelegate.StartDate,
			tblEventDelegate.FinishDate,
			tblEventDelegate.LeaveRequestDate,
			tblEventDelegate.LeaveRequestInfo,
			tblEventDelegate.LeaveReasonInfo,
			tblEventDelegate.LeaveReason,
			tblEventDelegate.ApplicationDateTime,
			tblEventDelegate.ApplicationRef,
			tblEventDelegate.DiscountCodeID,
			tblEventDelegate.Bursary1,
			tblEventDelegate.Bursary2,
			tblEventDelegate.DepositInvoiceTransID,
			tblEventDelegate.Bursary1Amt,
			tblEventDelegate.Bursary2Amt,
			tblEventDelegate.InvoiceTransID,
			tblEventDelegate.InterestSource,
			tblEventDelegate.AdditionalInformationForm,
			tblEventDelegate.OfferDate,
			tblEventDelegate.InviteDate,
			tblEventDelegate.ChangeRequestDate,
			tblEventDelegate.ChangeRequestInfo,
			tblEventDelegate.LeadDelegateQty,
			tblEventDelegate.DelegateQty,
			tblEventDelegate.DelegateType1Qty,
			tblEventDelegate.DelegateType2Qty,
			tblEventDelegate.DelegateType3Qty,
			tblEventDelegate.DelegateType4Qty,
			tblEventDelegate.Remission,
			tblEventDelegate.Subsidy,
			tblEventDelegate.DiscountDsc,
			tblEventDelegate.Discount,
			tblEventDelegate.Narrative,
			tblEventDelegate.Reason,
			tblEventDelegate.Experience,
			tblEventDelegate.VATCode,
			tblEvent.EventDsc,
			tblEvent.ServiceType,
			tblEvent.AcademicYear,
			tblServiceType.ServiceTypeDsc,
			tblServiceType.ServiceTypeCategory,
			PC.FirstName,
			PC.LastName,
			PC.BlockAllCommunication,
			ifnull(D.TransValue,0) + ifnull(I.TransValue,0) as TransValue,
			ifnull(D.PaidValue,0) + ifnull(I.PaidValue,0) as PaidValue
			From tblEventDelegate
			inner join tblEvent on tblEvent.EventID=tblEventDelegate.EventID
			inner join tblContact PC on PC.ContactID=tblEventDelegate.PupilID
			inner join tblServiceType on tblServiceType.ServiceType=tblEvent.ServiceType
			left join tblDLInvoice I on I.TransID=tblEventDelegate.InvoiceTransID
			left join tblDLInvoice D on D.TransID=tblEventDelegate.DepositInvoiceTransID
		", UseMasterDatabase)
		' The query text passes through TransformLookupSQL together with the master flag before it
		' is returned.
		Return pSQL
	End Function

#End Region

#Region " V4 Public Methods "

	''' <summary>
	''' Returns a list of all events the PupilID is currently listed as being on
	''' </summary>
	Public Async Function SelectByContactAsync(SignedInContactID As Guid, Debtor As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegate_SelectByContactModel))
		Dim srl As ServerModelListReplyContext(Of EventDelegate_SelectByContactModel)
		' The Guids go into the query string in their default text form, as the SelectByContact
		' endpoint receives them.
		Dim Argument As String = String.Format("SignedInContactID={0}&Debtor={1}", SignedInContactID, Debtor)

		' ConfigureAwait(False) lets the code after the await run without returning to the
		' caller's captured context.
		srl = Await GetModelListAsync(Of EventDelegate_SelectByContactModel)("EventDelegate/SelectByContact", Argument).ConfigureAwait(False)

		Return srl
	End Function

#End Region

#Region " V5 Public Methods "

	''' <summary>
	''' Returns a list of EventDelegates marked as Coparenting1 (Bursary2 in parlance) OR Coparenting2 on a given Event
	''' </summary>
	Public Async Function GetEventDelegateModelListByBursary2Async(Bursary2 As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))
		Dim srl As ServerModelListReplyContext(Of EventDelegateModel)
		' Only the Bursary2 Guid is sent, and the endpoint does the filtering.
		Dim Argument As String = String.Format("Bursary2={0}", Bursary2)

		srl = Await GetModelListAsync(Of EventDelegateModel)("EventDelegate/GetEventDelegateModelListByBursary2", Argument).ConfigureAwait(False)

		Return srl
	End Function

#End Region

End Class
