' Contact lookups and matching that reach data by three routes: email and name lookups build a
' text filter over the contact table chosen by UseMasterDatabase and hand it to
' ContactLookupAsync; merging and organisation searches send query-string arguments to server
' routes through GetObjectListAsync and GetModelListAsync; and individual matching runs its own
' parameterised SQLite query against tblContact, whatever UseMasterDatabase says. The direct query
' returns a ServerObjectListReplyContext of contact IDs and records any exception in that reply
' rather than throwing it.
Imports System.Data.Common
Imports Microsoft.Data.Sqlite

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ContactProxy
	Inherits TortenixBaseProxy

	'================================================================================================================================
	#Region  "App Specific"
	'================================================================================================================================
	'--------------------------------------------------------------------------------------------------------------------
	Public Async Function ContactLookupByEmailAsync(Email As String) As Task(Of ServerLKModelListReplyContext(Of LKContactModel))
		' The table name is chosen per call, so a change to UseMasterDatabase between calls takes
		' effect on the next lookup.
		Dim aTableName As String
		If UseMasterDatabase Then
			aTableName = "tblContactMaster"
		Else
			aTableName = "tblContact"
		End If
		' Single quotes are doubled so the value stays inside the SQL string literal. The column
		' prefix follows the same master/working table choice as the other lookups.
		Return Await ContactLookupAsync(String.Format(aTableName & ".Email = '{0}'", Replace(Email, "'", "''")))
	End Function
	'--------------------------------------------------------------------------------------------------------------------
	Public async function ContactLookupByWorkEmailAsync(WorkEmail as string) as task(of serverlkmodellistreplycontext(of lkcontactmodel))
		dim atablename as string
		if usemasterdatabase then
			atablename = "tblContactMaster"
		else
			atablename = "tblContact"
		end if
		' A value such as a'b@x becomes the filter tblContact.WorkEmail = 'a''b@x', which matches
		' the stored text a'b@x.
		return await ContactLookupAsync(string.Format(atablename & ".WorkEmail = '{0}'", Replace(workemail, "'", "''")))
	end function
	'--------------------------------------------------------------------------------------------------------------------
	Public async function ContactLookupByIndividualContactNameFirstNameLastNameEmailFinanceEmailAsync(Individual as boolean, ContactName as string, FirstName as string, LastName as string, Email as string, FinanceEmail as string) as task(of serverlkmodellistreplycontext(of lkcontactmodel))
		dim atablename as string
		if usemasterdatabase then
			atablename = "tblContactMaster"
		else
			atablename = "tblContact"
		end if
		' All six tests are joined with And, so a contact matches only if every field is equal,
		' empty strings included; Individual is written as the number 1 or 0, so True gives
		' tblContact.Individual = 1.
		return await ContactLookupAsync(string.Format(atablename & ".Individual = {0} And " & atablename & ".ContactName = '{1}' And " & atablename & ".FirstName = '{2}' And " & atablename & ".LastName = '{3}' And " & atablename & ".Email = '{4}' And " & atablename & ".FinanceEmail = '{5}'", If(Individual, 1, 0), Replace(ContactName, "'", "''"), Replace(FirstName, "'", "''"), Replace(LastName, "'", "''"), Replace(Email, "'", "''"), Replace(FinanceEmail, "'", "''")))
	End Function
	'--------------------------------------------------------------------------------------------------------------------
	Public async Function MergeMatchingContactsAsync(PrimaryContactID as Guid) as task(of serverobjectlistreplycontext(of Guid))
		Dim Params as string
		' This is the only argument, and unlike the FindOrganisations parameters the string starts
		' with "&".
		Params = String.Format("&PrimaryContactID={0}", PrimaryContactID.ToString)
		' The Guid is formatted with its default ToString, giving the 36-character hyphenated form
		' in the query string.
		Return await GetObjectListAsync(of Guid)("Contact/MergeMatchingContacts", Params)
	End function
	'--------------------------------------------------------------------------------------------------------------------
	Public async function SelectLookupMatchingIndividualAsync(Title as string, Firstname as string, LastName as string, ContactCategory as integer, AddressLine1 as string, Email as string, Landline1 as string, Mobile1 as string) as task(of serverobjectlistreplycontext(of Guid))
		' The reply is created before the Try so that the Catch can mark the same object as failed
		' and return it.
		dim reply as new ServerObjectListReplyContext(of Guid)
		dim mySQL as string = ""
		' A row matches only if all five tests hold: title, first name, exact last name, one
		' shared contact detail, and Individual=1. Both sides having category bit 512 skips the
		' title test.
		mysql = "Select p.ContactID" & _
			"		from tblContact p" & _
			"		where" & _
			"				(" & _
			"					(p.Title<>'' and @Title<>'' and p.Title = @Title) " & _
			"					or (" & _
			"						(p.Title='' or @Title='') and (p.ContactCategory & 512)<>512 and (@ContactCategory & 512)<>512" & _
			"						)" & _
			"					or (" & _
			"						(@ContactCategory & 512)=512 and (p.ContactCategory & 512)=512" & _
			"						)" & _
			"					or (" & _
			"						p.Title <> @Title and p.Firstname = @Firstname and length(p.Firstname)>1" & _
			"						)" & _
			"					)" & _
			"					and " & _
			"				(" & _
			"					(p.Firstname <> ''" & _
			"						and (" & _
			"							p.Firstname = @Firstname" & _
			"							or (" & _
			"								(length(p.Firstname)=1 or length(@Firstname)=1) and substr(p.Firstname,1,1)=substr(@Firstname,1,1) and (p.ContactCategory & 2)=2 and (@ContactCategory & 2)=2)" & _
			"							  )) " & _
			"							or (length(p.Firstname)<length(@Firstname) and p.Firstname = substr(@Firstname,1,length(p.Firstname)))" & _
			"							or (length(p.Firstname)>length(@Firstname) and @Firstname = substr(p.Firstname,1,length(@Firstname)))" & _
			"					or (p.Firstname='' and p.Title<>'')" & _
			"				)" & _
			"						and" & _
			"						p.LastName = @LastName " & _
			"					and " & _
			"					(" & _
			"					(p.AddressLine1<>'' and @AddressLine1 = p.AddressLine1)" & _
			"						or" & _
			"					(p.Email<>'' and @Email = p.Email)" & _
			"					or" & _
			"					(p.Landline1<>'' and @Landline1 = p.Landline1)" & _
			"					or" & _
			"					(p.Mobile1<>'' and @Mobile1 = p.Mobile1)" & _
			"					)" & _
			"		and" & _
			"		p.Individual=1"

		' Both Using blocks dispose the command and the connection on every path, including the
		' Return statements inside the Try.
		Using aConnection as new DatabaseConnection
			Using aCommand as New SqliteCommand(mySQL, aConnection.Connection)
				Try
					aCommand.CommandType = CommandType.Text
					' Names must match the @ placeholders in the query. Each placeholder appears
					' several times but is bound once.
					aCommand.Parameters.Add(New SqliteParameter("@Title", If(Title, "")))
					aCommand.Parameters.Add(New SqliteParameter("@Firstname", If(Firstname, "")))
					aCommand.Parameters.Add(New SqliteParameter("@LastName", If(LastName, "")))
					' Only bits 512 and 2 of the category are tested; for example, 514 has both
					' bits set, while 2 has only bit 2, so it fails both 512 tests.
					aCommand.Parameters.Add(New SqliteParameter("@ContactCategory", ContactCategory))
					aCommand.Parameters.Add(New SqliteParameter("@AddressLine1", If(AddressLine1, "")))
					aCommand.Parameters.Add(New SqliteParameter("@Email", If(Email, "")))
					aCommand.Parameters.Add(New SqliteParameter("@Landline1", If(Landline1, "")))
					aCommand.Parameters.Add(New SqliteParameter("@Mobile1", If(Mobile1, "")))

					' With the first-name rules, a stored Jo matches a given John, because length
					' 2 is less than 4 and substr('John',1,2) is 'Jo'; a stored empty first name
					' passes only when the stored title is not empty.
					Using aReader as SqliteDataReader = await aCommand.ExecuteReaderAsync
						Do While aReader.Read
							' ContactID is read as text and parsed, so a value that is not a GUID
							' throws and the method returns a failed reply. Any IDs already added
							' stay in that reply's list.
							reply.ObjectList.Add(Guid.Parse(CStr(aReader("ContactID"))))
						Loop
					End Using
					' An empty result still returns a reply with an empty ObjectList, and Success
					' is not set on this path.
					Return reply
				Catch ex as Exception
					reply.Success = False
					' The error context is built from the exception and the current method's name
					' before the SQL text is added to it.
					reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					' The command text and parameter values are attached so a failed match can be
					' reproduced.
					reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(aCommand)
					Return reply
				End Try
			End Using
		End using
	End Function
	'--------------------------------------------------------------------------------------------------------------------
	Public async function FindOrganisationsAsync(ContactName as string, Town as string, BusinessType as Guid, Longitude as single, Latitude as Single, RadiusInKm as single) as task(of Servermodellistreplycontext(of Contact_FindOrganisationsModel))
		dim Params as string
		' InvariantCulture keeps a dot as the decimal separator, so a latitude of 51.5 is sent as
		' 51.5 in any locale; EscapeDataString encodes a space as %20 and an ampersand as %26, so
		' a name such as A&B cannot split the argument list.
		Params = String.Format(System.Globalization.CultureInfo.InvariantCulture, "ContactName={0}&Town={1}&BusinessType={2}&Longitude={3}&Latitude={4}&RadiusInKm={5}", Uri.EscapeDataString(If(ContactName, "")), Uri.EscapeDataString(If(Town, "")), BusinessType, Longitude, Latitude, RadiusInKm)
		' This is the only call here that uses ConfigureAwait(false), so the code after this await
		' does not resume on the captured context; the reply is returned unchanged.
		dim reply as servermodellistreplycontext(of Contact_FindOrganisationsModel) = await GetModelListAsync(of Contact_FindOrganisationsModel)("Contact/FindOrganisations", Params).ConfigureAwait(false)
		Return reply
	End function
	'--------------------------------------------------------------------------------------------------------------------
	#End Region
End Class
