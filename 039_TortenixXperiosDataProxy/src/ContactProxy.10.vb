' Counts contacts per category bit in the local SQLite contact table, mirrors a contact keyed by
' its ZendevioContactID into that table, and passes three partner and organisation requests to
' GetModelListAsync as a path plus query string. The sync first looks the contact up with
' GetContactModelListByZendevioContactIDAsync, then saves through UpdateContactModelAsync, and
' stops at the first failed reply. Failures are returned as reply objects with Success set to
' False rather than thrown.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

Partial Public Class ContactProxy
	Inherits TortenixBaseProxy

	Public Async Function GetContactStatsAsync() As Task(Of ServerObjectListReplyContext(Of KeyValuePair(Of Integer, Integer)))
		' Each branch counts rows whose category has one bit set, so a contact with category 10 (8
		' + 2) is counted under both 8 and 2. Count(*) always yields a row, and each branch has a
		' different constant first column, so UNION merges nothing and five rows come back even
		' when counts are zero.
		Const Statement As String = "select 8 as ContactCategory,Count(*) as Cnt from tblContact where (ContactCategory & 8)
								union
								select 512,Count(*) from tblContact where (ContactCategory & 512)
								union
								select 2,Count(*) from tblContact where (ContactCategory & 2)
								union
								select 64,Count(*) from tblContact where (ContactCategory & 64)
								union
								select 32,Count(*) from tblContact where (ContactCategory & 32)"
		Dim ReturnData As New ServerObjectListReplyContext(Of KeyValuePair(Of Integer, Integer))
		Using Conn As New DatabaseConnection()
			Using Cmd As New SqliteCommand(Statement, Conn.Connection)
				Try
					Cmd.CommandType = CommandType.Text
					Using Dr As SqliteDataReader = Await Cmd.ExecuteReaderAsync()
						While Dr.Read()
							' Key is the category bit from the first column, value is how many
							' contacts carry it.
							ReturnData.ObjectList.Add(New KeyValuePair(Of Integer, Integer)(CInt(Dr("ContactCategory")), CInt(Dr("Cnt"))))
						End While
					End Using
					Return ReturnData
				Catch ex As Exception
					ReturnData.Success = False
					ReturnData.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
					ReturnData.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd)
					Return ReturnData
				End Try
			End Using
		End Using
	End Function

	Public Async Function SyncUserDataWithMasterDatabase(ContactModel As ContactModel) As Task(Of ServerReplyContext)
		'If ID is there we update, otherwise add
		If ContactModel.ZendevioContactID Is Nothing Then Return New ServerReplyContext()
		Dim Cmd = Await Me.GetContactModelListByZendevioContactIDAsync(ContactModel.ZendevioContactID)
		' A failed lookup is handed back as is, so no insert or update is attempted.
		If Cmd.Success = False Then Return Cmd.ToServerReplyContext
		If Cmd.ModelList.Count = 0 Then
			' No stored contact has this ID: a new one is built with a new GUID, flagged as an
			' individual and given category 8192, copying the incoming details.
			Dim ContactToAdd As New ContactModel() With {.ContactID = Guid.NewGuid(),
				.Individual = True,
				.ZendevioContactID = ContactModel.ZendevioContactID,
				.Title = ContactModel.Title,
				.FirstName = ContactModel.FirstName,
				.MiddleName = ContactModel.MiddleName,
				.LastName = ContactModel.LastName,
				.KnownAs = ContactModel.KnownAs,
				.Email = ContactModel.Email,
				.WorkEmail = ContactModel.WorkEmail,
				.LandLine1 = ContactModel.LandLine1,
				.LandLine2 = ContactModel.LandLine2,
				.Mobile1 = ContactModel.Mobile1,
				.Mobile2 = ContactModel.Mobile2,
				.AddressLine1 = ContactModel.AddressLine1,
				.AddressLine2 = ContactModel.AddressLine2,
				.Town = ContactModel.Town,
				.County = ContactModel.County,
				.PostCode = ContactModel.PostCode,
				.CountryCode = ContactModel.CountryCode,
				.Longitude = ContactModel.Longitude,
				.Latitude = ContactModel.Latitude,
				.ContactCategory = 8192}
			' Both paths save through UpdateContactModelAsync, and only this Added state sets the
			' insert apart from the edit below.
			ContactToAdd.ObjectState = ObjectStateEnum.Added
			Dim AddCmd = Await UpdateContactModelAsync(ContactToAdd)
			If AddCmd.Success = False Then Return AddCmd.ToServerReplyContext()
		Else
			'Update
			Dim ContactToUpdate = Cmd.ModelList(0)
			With ContactToUpdate
				' ContactID, Individual, ZendevioContactID and the category keep their stored
				' values; only the details are overwritten.
				.Title = ContactModel.Title
				.FirstName = ContactModel.FirstName
				.MiddleName = ContactModel.MiddleName
				.LastName = ContactModel.LastName
				.KnownAs = ContactModel.KnownAs
				.Email = ContactModel.Email
				.WorkEmail = ContactModel.WorkEmail
				.LandLine1 = ContactModel.LandLine1
				.LandLine2 = ContactModel.LandLine2
				.Mobile1 = ContactModel.Mobile1
				.Mobile2 = ContactModel.Mobile2
				.AddressLine1 = ContactModel.AddressLine1
				.AddressLine2 = ContactModel.AddressLine2
				.Town = ContactModel.Town
				.County = ContactModel.County
				.PostCode = ContactModel.PostCode
				.CountryCode = ContactModel.CountryCode
				.Longitude = ContactModel.Longitude
				.Latitude = ContactModel.Latitude
				If (.ContactCategory And 0) <> 0 Then
					.ContactCategory = .ContactCategory And 8192
				End If
			End With
			Dim EditCmd = Await UpdateContactModelAsync(ContactToUpdate)
			If EditCmd.Success = False Then Return EditCmd.ToServerReplyContext()
		End If
		Return New ServerReplyContext()
	End Function

	Public Async Function ProcessNewOrganisationForExistingUserAsync(PartnerID As Guid, ZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of Contact_ProcessNewOrganisationForExistingUserModel))
		' The GUIDs are written in their default format and need no escaping.
		Dim ReqStr = $"PartnerID={PartnerID}&ZendevioID={ZendevioID}"
		Return Await Me.GetModelListAsync(Of Contact_ProcessNewOrganisationForExistingUserModel)("Contact/ProcessNewOrganisationForExistingUser", ReqStr).ConfigureAwait(False)
	End Function

	Public Async Function ProcessNewPartnerExistingOrganisationAsync(PartnerID As Guid, ZendevioID As Guid, FirstName As String, LastName As String, Email As String) As Task(Of ServerModelListReplyContext(Of Contact_ProcessNewPartnerExistingOrganisationModel))
		' Names and email may hold characters such as & or =, so they are escaped, and Nothing
		' becomes an empty value so the key is still sent.
		Dim ReqStr = $"PartnerID={PartnerID}&ZendevioID={ZendevioID}&FirstName={Uri.EscapeDataString(If(FirstName, ""))}&LastName={Uri.EscapeDataString(If(LastName, ""))}&Email={Uri.EscapeDataString(If(Email, ""))}"
		Return Await Me.GetModelListAsync(Of Contact_ProcessNewPartnerExistingOrganisationModel)("Contact/ProcessNewPartnerExistingOrganisation", ReqStr).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Only the partner ID is sent.
	''' </summary>
	Public Async Function ProcessNewPartnerAsync(PartnerID As Guid) As Task(Of ServerModelListReplyContext(Of Contact_ProcessNewPartnerModel))
		Dim ReqStr = $"PartnerID={PartnerID}"
		Return Await Me.GetModelListAsync(Of Contact_ProcessNewPartnerModel)("Contact/ProcessNewPartner", ReqStr).ConfigureAwait(False)
	End Function
End Class
