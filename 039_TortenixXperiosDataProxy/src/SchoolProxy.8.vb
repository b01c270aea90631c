' Filters the school lookup list by one Guid column at a time, and fetches hire SLA rows for a
' school and year. Each lookup method picks the master or regular school table from
' UseMasterDatabase, builds a "Table.Column = 'guid'" condition and passes it to
' SchoolLookupAsync. SelectHireSLAAsync instead sends a query string to the School/SelectHireSLA
' route through GetModelListAsync.
Option Strict On
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Net.Http

Partial Public Class SchoolProxy
	Inherits TortenixBaseProxy
	Public Async Function SchoolLookupByAreaAsync(ByVal Area As System.Guid) As Task(Of ServerLKModelListReplyContext(Of LKSchoolModel))
		' Prefixing the column with this table name makes the condition match whichever table
		' UseMasterDatabase selects; each lookup below repeats the same choice.
		Dim Table = If(UseMasterDatabase, "tblSchoolMaster", "tblSchool")
		' The Guid is written in its default hyphenated form, so with UseMasterDatabase False the
		' condition reads tblSchool.Area = 'xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx'.
		Return Await SchoolLookupAsync($"{Table}.Area = '{Area}'")
	End Function

	Public Async Function SchoolLookupBySchoolIDAsync(ByVal SchoolID As System.Guid) As Task(Of ServerLKModelListReplyContext(Of LKSchoolModel))
		Dim Table = If(UseMasterDatabase, "tblSchoolMaster", "tblSchool")
		Return Await SchoolLookupAsync($"{Table}.SchoolID = '{SchoolID}'")
	End Function

	Public Async Function SchoolLookupByFundingAsync(ByVal Funding As System.Guid) As Task(Of ServerLKModelListReplyContext(Of LKSchoolModel))
		Dim Table = If(UseMasterDatabase, "tblSchoolMaster", "tblSchool")
		Return Await SchoolLookupAsync($"{Table}.Funding = '{Funding}'")
	End Function

	Public Async Function SchoolLookupByLocalAuthorityAsync(ByVal LocalAuthority As System.Guid) As Task(Of ServerLKModelListReplyContext(Of LKSchoolModel))
		Dim Table = If(UseMasterDatabase, "tblSchoolMaster", "tblSchool")
		Return Await SchoolLookupAsync($"{Table}.LocalAuthority = '{LocalAuthority}'")
	End Function

	Public Async Function SchoolLookupByProspectusAsync(ByVal Prospectus As System.Guid) As Task(Of ServerLKModelListReplyContext(Of LKSchoolModel))
		Dim Table = If(UseMasterDatabase, "tblSchoolMaster", "tblSchool")
		Return Await SchoolLookupAsync($"{Table}.Prospectus = '{Prospectus}'")
	End Function

	Public Async Function SchoolLookupBySchoolCategoryAsync(ByVal SchoolCategory As System.Guid) As Task(Of ServerLKModelListReplyContext(Of LKSchoolModel))
		Dim Table = If(UseMasterDatabase, "tblSchoolMaster", "tblSchool")
		Return Await SchoolLookupAsync($"{Table}.SchoolCategory = '{SchoolCategory}'")
	End Function

	Public Async Function SelectHireSLAAsync(SchoolID As System.Guid, AcademicYear As System.Guid, FinancialYear As Int32) As Task(Of ServerModelListReplyContext(Of School_SelectHireSLAModel))
		' The values are interpolated without URL encoding; Guid and Int32 text hold only letters,
		' digits and hyphens.
		Dim requestUri As String = $"SchoolID={SchoolID}&AcademicYear={AcademicYear}&FinancialYear={FinancialYear}"
		' ConfigureAwait(False) resumes off the caller's synchronization context, unlike the
		' lookup methods above, which await without it.
		Return Await GetModelListAsync(Of School_SelectHireSLAModel)("School/SelectHireSLA", requestUri).ConfigureAwait(False)
	End Function
End Class
