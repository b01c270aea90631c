' Turns teacher lookup arguments into query strings and passes each, with a fixed "Teacher/..."
' route, to the inherited GetModelListAsync, returning its awaited list reply. String arguments
' are escaped, with Nothing sent as an empty value, while Guid and Integer arguments are written
' as they format. ConfigureAwait(False) lets each continuation run without returning to the
' caller's context.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TeacherProxy
	Inherits TortenixBaseProxy

	Public Async Function SelectAgreementsByTeacherContractAsync(TeacherID As Guid, AcademicYear As Guid, TeacherContract As Guid) As Task(Of ServerModelListReplyContext(Of Teacher_SelectAgreementsByTeacherContractModel))
		' Guids format as hex digits and hyphens, so they need no escaping here.
		Dim QueryString as String = $"TeacherID={TeacherID}&AcademicYear={AcademicYear}&TeacherContract={TeacherContract}"

		Return Await GetModelListAsync(Of Teacher_SelectAgreementsByTeacherContractModel)("Teacher/SelectAgreementsByTeacherContract", QueryString).ConfigureAwait(False)
	End Function

	''' <summary>
	''' The mask is sent as a plain decimal integer and passed through as given.
	''' </summary>
	Public Async Function GetTeacherModelListByJobRoleAsync(JobRole As Guid, TeacherDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of TeacherModel))
		Dim QueryString As String = $"JobRole={JobRole}&TeacherDependantsMask={TeacherDependantsMask}"

		Return Await GetModelListAsync(Of TeacherModel)("Teacher/GetTeacherModelListByJobRole", QueryString).ConfigureAwait(False)
	End Function

	Public Async Function GetTeacherModelListByPayReferenceAsync(PayReference As String, TeacherDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of TeacherModel))
		' If(...) turns Nothing into "" because EscapeDataString throws on Nothing; for example
		' "AB 1&2" becomes "AB%201%262", so a stray & cannot start a new parameter.
		Dim QueryString As String = $"PayReference={Uri.EscapeDataString(If(PayReference, ""))}&TeacherDependantsMask={TeacherDependantsMask}"

		Return Await GetModelListAsync(Of TeacherModel)("Teacher/GetTeacherModelListByPayReference", QueryString).ConfigureAwait(False)
	End Function

	Public Async Function GetTeacherModelListByContactNameContactIDAsync(ContactName As String, ContactID As Guid, TeacherDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of TeacherModel))
		' Both name and ContactID are always sent, even when the name is empty.
		Dim QueryString As String = $"ContactName={Uri.EscapeDataString(If(ContactName, ""))}&ContactID={ContactID}&TeacherDependantsMask={TeacherDependantsMask}"

		Return Await GetModelListAsync(Of TeacherModel)("Teacher/GetTeacherModelListByContactNameContactID", QueryString).ConfigureAwait(False)
	End Function

	Public Async Function GetTeacherModelListByLastNameContactIDAsync(LastName As String, ContactID As Guid, TeacherDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of TeacherModel))
		Dim QueryString As String = $"LastName={Uri.EscapeDataString(If(LastName, ""))}&ContactID={ContactID}&TeacherDependantsMask={TeacherDependantsMask}"

		Return Await GetModelListAsync(Of TeacherModel)("Teacher/GetTeacherModelListByLastNameContactID", QueryString).ConfigureAwait(False)
	End Function

	Public Async Function GetTeacherModelListByPostCodeAsync(PostCode As String, TeacherDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of TeacherModel))
		' Spaces are escaped, so "AB1 2CD" is sent as "AB1%202CD".
		Dim QueryString As String = $"PostCode={Uri.EscapeDataString(If(PostCode, ""))}&TeacherDependantsMask={TeacherDependantsMask}"

		Return Await GetModelListAsync(Of TeacherModel)("Teacher/GetTeacherModelListByPostCode", QueryString).ConfigureAwait(False)
	End Function
End Class
