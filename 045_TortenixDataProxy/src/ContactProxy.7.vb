' Looks up contacts in the local SQLite contact table by Email or WorkEmail, asks the server to
' merge contacts matching a primary contact, and finds local individuals that probably duplicate a
' given person. The two lookups follow one pattern: validate the local table, choose tblContact or
' tblContactMaster, append a where clause and sort order to LookupSQL, then map each row with
' ReadLookup into the reply. Query failures inside each Try are not thrown; they set Success to
' False and fill ErrorContext with the exception and a description of the command. The merge goes
' through GetObjectListAsync and does not touch the local database.
Imports Newtonsoft.Json
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models


Partial Public Class ContactProxy
	Inherits TortenixBaseProxy

	''' <summary>
	''' Returns the non-deleted rows whose Email equals the given value exactly; no matching rows
	''' give an empty ModelList rather than a failure.
	''' </summary>
	Public Async Function ContactLookupByEmailAsync(ByVal Email As String, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKContactModel))
		Dim Reply As New ServerModelListReplyContext(Of LKContactModel)()

		' The check runs against the same table the query will use, and its ErrorContext is passed
		' back unchanged.
		Dim ValidateStatus = ValidateLocalTable(UseMasterDatabase)
		If ValidateStatus.Success = False Then
			Reply.Success = False
			Reply.ErrorContext = ValidateStatus.ErrorContext
			Return Reply
		End If
		Dim TblName As String = "tblContact"
		' With UseMasterDatabase True the name becomes tblContactMaster; it must agree with
		' LookupSQL(UseMasterDatabase) so that the qualified RecordDeleted and the default sort
		' name a table in its FROM clause.
		If UseMasterDatabase Then TblName &= "Master"

		Dim sql As String = ""
		Dim SortOrder As String = GetLookupListSortOrder()
		' This default applies only when no sort order is set. A set value is appended as is, so
		' it must be a full clause.
		If SortOrder = "" Then SortOrder = "order by " & TblName & ".ContactName"
		sql = LookupSQL(UseMasterDatabase)
		' RecordDeleted is qualified with the chosen table, so deleted rows of that table are left
		' out.
		sql &= " where (Email = @Email) and " & TblName & ".RecordDeleted=0 " & SortOrder
		Using Command As New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
			Try
				Command.CommandType = Data.CommandType.Text
				' A null address is searched as an empty string, so it matches only rows whose
				' Email is empty.
				Command.Parameters.Add(New SqliteParameter("@Email", If(Email, "")))
				' Each row is mapped by ReadLookup, so the columns it reads must be among those
				' LookupSQL selects.
				Using DR = Await Command.ExecuteReaderAsync
					Do While DR.Read
						Reply.ModelList.Add(ReadLookup(DR))
					Loop
				End Using
			Catch ex As Exception
				Reply.Success = False
				Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
				' The command text and its parameters are attached so the failing query can be
				' reproduced.
				Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
			End Try

		End Using
		Return Reply
	End Function

	''' <summary>
	''' Same as the Email lookup but matches the WorkEmail column, with the same default sort and
	''' null handling.
	''' </summary>
	Public Async Function ContactLookupByWorkEmailAsync(ByVal WorkEmail As String, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKContactModel))
		Dim Reply As New ServerModelListReplyContext(Of LKContactModel)()

		Dim ValidateStatus = ValidateLocalTable(UseMasterDatabase)
		If ValidateStatus.Success = False Then
			Reply.Success = False
			Reply.ErrorContext = ValidateStatus.ErrorContext
			Return Reply
		End If
		Dim TblName As String = "tblContact"
		If UseMasterDatabase Then TblName &= "Master"

		Dim sql As String = ""
		Dim SortOrder As String = GetLookupListSortOrder()
		If SortOrder = "" Then SortOrder = "order by " & TblName & ".ContactName"
		sql = LookupSQL(UseMasterDatabase)
		sql &= " where (WorkEmail = @WorkEmail) and " & TblName & ".RecordDeleted=0 " & SortOrder
		Using Command As New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
			Try
				Command.CommandType = Data.CommandType.Text
				Command.Parameters.Add(New SqliteParameter("@WorkEmail", If(WorkEmail, "")))
				Using DR = Await Command.ExecuteReaderAsync
					Do While DR.Read
						Reply.ModelList.Add(ReadLookup(DR))
					Loop
				End Using
			Catch ex As Exception
				Reply.Success = False
				Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
				Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
			End Try

		End Using
		Return Reply
	End Function


	Public Async Function MergeMatchingContactsAsync(ByVal PrimaryContactID As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerObjectListReplyContext(Of Guid))
		Dim QryString As String

		' Only the primary ID is sent. The server finds the matching contacts and merges them into
		' it.
		QryString = String.Format("&PrimaryContactID={0}", PrimaryContactID.ToString)
		Return Await GetObjectListAsync(Of Guid)("Contact/MergeMatchingContactsAsync", QryString, UseMaster)

	End Function

	''' <summary>
	''' Returns the IDs of individuals in tblContact, never the master table, that probably
	''' duplicate the given person.
	''' </summary>
	Public Async Function SelectLookupMatchingIndividualAsync(ByVal Title As String, ByVal Firstname As String, ByVal LastName As String, ByVal ContactCategory As Integer, ByVal AddressLine1 As String, ByVal Email As String, ByVal Landline1 As String, ByVal Mobile1 As String) As Task(Of ServerObjectListReplyContext(Of Guid))
		Dim Reply As New ServerObjectListReplyContext(Of Guid)()

		Dim ValidateStatus = ValidateLocalTable()
		If ValidateStatus.Success = False Then
			Reply.Success = False
			Reply.ErrorContext = ValidateStatus.ErrorContext
			Return Reply
		End If

		Dim sql As String = ""
		' A row matches when the titles agree, or either title is empty and neither category has
		' bit 512, or both have bit 512, or the first names are equal and longer than one
		' character. The first name must also be equal, be a shared initial when both categories
		' have bit 2, or be a prefix of the other: stored "Jo" matches given "John". The last name
		' must be equal, at least one non-empty address, email, landline or mobile must be equal,
		' and Individual must be 1.
		sql = "Select p.ContactID    from tblContact p    where            ( " &
			"					(p.Title<>'' and @Title<>'' and p.Title = @Title) " &
			"					or ( " &
			"						(p.Title='' or @Title='') and (p.ContactCategory & 512)<>512 and (@ContactCategory & 512)<>512" &
			"						)" &
			"					or ( " &
			"						(@ContactCategory & 512)=512 and (p.ContactCategory & 512)=512" &
			"						)" &
			"					or ( " &
			"						p.Title <> @Title and p.Firstname = @Firstname and length(p.Firstname)>1" &
			"						) " &
			"					) " &
			"				and  " &
			"				( " &
			"					(p.Firstname <> ''" &
			"						and ( " &
			"							p.Firstname = @Firstname" &
			"							or ( " &
			"								(length(p.Firstname)=1 or length(@Firstname)=1) and substr(p.Firstname,1,1)=substr(@Firstname,1,1) and (p.ContactCategory & 2)=2 and (@ContactCategory & 2)=2)" &
			"							  )) " &
			"							or (length(p.Firstname)<length(@Firstname) and p.Firstname = substr(@Firstname,1,length(p.Firstname))) " &
			"							or (length(p.Firstname)>length(@Firstname) and @Firstname = substr(p.Firstname,1,length(@Firstname))) " &
			"					or (p.Firstname='' and p.Title<>'') " &
			"				)				" &
			"						and " &
			"						p.LastName = @LastName  " &
			"					and  " &
			"					( " &
			"					(p.AddressLine1<>'' and @AddressLine1 = p.AddressLine1) " &
			"						or " &
			"					(p.Email<>'' and @Email = p.Email) " &
			"					or " &
			"					(p.Landline1<>'' and @Landline1 = p.Landline1) " &
			"					or " &
			"					(p.Mobile1<>'' and @Mobile1 = p.Mobile1) " &
			"					) " &
			"		and " &
			"		p.Individual=1"

		Using Command As New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
			Try
				Command.CommandType = Data.CommandType.Text
				' Null inputs become empty strings, so a null contact field can never satisfy its
				' branch, which needs a non-empty stored value equal to it.
				Command.Parameters.Add(New SqliteParameter("@Title", If(Title, "")))
				Command.Parameters.Add(New SqliteParameter("@Firstname", If(Firstname, "")))
				Command.Parameters.Add(New SqliteParameter("@LastName", If(LastName, "")))
				' Passed as an integer so the bitwise & tests in the SQL act on its bits.
				Command.Parameters.Add(New SqliteParameter("@ContactCategory", ContactCategory))
				Command.Parameters.Add(New SqliteParameter("@AddressLine1", If(AddressLine1, "")))
				Command.Parameters.Add(New SqliteParameter("@Email", If(Email, "")))
				Command.Parameters.Add(New SqliteParameter("@Landline1", If(Landline1, "")))
				Command.Parameters.Add(New SqliteParameter("@Mobile1", If(Mobile1, "")))
				Using DR = Await Command.ExecuteReaderAsync
					Do While DR.Read
						' A ContactID that is not a valid GUID throws here. IDs already added stay
						' in ObjectList even though Success becomes False.
						Reply.ObjectList.Add(Guid.Parse(DR.Item("ContactID")))
					Loop
				End Using
			Catch ex As Exception
				Reply.Success = False
				Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
				Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
			End Try

		End Using
		Return Reply
	End Function


End Class
