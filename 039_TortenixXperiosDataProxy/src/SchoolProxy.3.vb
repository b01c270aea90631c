' Fetches lists of SchoolModel records from the server, each method looking them up by one key
' such as school type, manager, ward, DFE number, contact, last name or postcode. Every method
' writes its arguments into a name=value body joined by ampersands and adds SchoolDependantsMask
' unchanged at the end. It then passes that body and a "School/..." route to the base class's
' GetModelListAsync. The reply context is returned without being inspected here. The methods share
' no state, so they can be called in any order.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Newtonsoft.Json

Partial Public Class SchoolProxy : Inherits TortenixBaseProxy

	Public Async Function GetSchoolModelListBySchoolTypeAsync(ByVal SchoolType As Guid, ByVal SchoolDependantsMask As Int32) As Task(Of ServerModelListReplyContext(Of SchoolModel))
		Dim result As ServerModelListReplyContext(Of SchoolModel)
		' Guid values are written in their default hyphenated form, which holds only hex digits
		' and hyphens, so they need no escaping.
		Dim _PostData As String = String.Format("SchoolType={0}&SchoolDependantsMask={1}", SchoolType, SchoolDependantsMask)

		' ConfigureAwait(False) lets the continuation run off the caller's synchronisation
		' context; nothing after the await needs that context.
		result = Await MyBase.GetModelListAsync(Of SchoolModel)("School/GetSchoolModelListBySchoolType", _PostData).ConfigureAwait(False)
		Return result
	End Function

	Public Async Function GetSchoolModelListByManagerAsync(ByVal Manager As Guid, ByVal SchoolDependantsMask As Int32) As Task(Of ServerModelListReplyContext(Of SchoolModel))
		Dim result As ServerModelListReplyContext(Of SchoolModel)
		Dim _PostData As String = String.Format("Manager={0}&SchoolDependantsMask={1}", Manager, SchoolDependantsMask)

		result = Await MyBase.GetModelListAsync(Of SchoolModel)("School/GetSchoolModelListByManager", _PostData).ConfigureAwait(False)
		Return result
	End Function

	Public Async Function GetSchoolModelListByWardAsync(ByVal Ward As Guid, ByVal SchoolDependantsMask As Int32) As Task(Of ServerModelListReplyContext(Of SchoolModel))
		Dim result As ServerModelListReplyContext(Of SchoolModel)
		Dim _PostData As String = String.Format("Ward={0}&SchoolDependantsMask={1}", Ward, SchoolDependantsMask)

		result = Await MyBase.GetModelListAsync(Of SchoolModel)("School/GetSchoolModelListByWard", _PostData).ConfigureAwait(False)
		Return result
	End Function

	''' <summary>
	''' The DFE number is a string and is URL-encoded into the body.
	''' </summary>
	Public Async Function GetSchoolModelListByDFENumberAsync(ByVal DFENumber As String, ByVal SchoolDependantsMask As Int32) As Task(Of ServerModelListReplyContext(Of SchoolModel))
		Dim result As ServerModelListReplyContext(Of SchoolModel)
		' If(..., String.Empty) turns Nothing into an empty value, because Uri.EscapeDataString
		' throws on Nothing. Characters such as "&" or "=" are escaped, so "A&B" becomes "A%26B"
		' and cannot split the body or add a field.
		Dim _PostData As String = String.Format("DFENumber={0}&SchoolDependantsMask={1}", Uri.EscapeDataString(If(DFENumber, String.Empty)), SchoolDependantsMask)

		result = Await MyBase.GetModelListAsync(Of SchoolModel)("School/GetSchoolModelListByDFENumber", _PostData).ConfigureAwait(False)
		Return result
	End Function

	Public Async Function GetSchoolModelListByContactNameContactIDAsync(ByVal ContactName As String, ByVal ContactID As Guid, ByVal SchoolDependantsMask As Int32) As Task(Of ServerModelListReplyContext(Of SchoolModel))
		Dim result As ServerModelListReplyContext(Of SchoolModel)
		' Only the name is escaped; the ContactID Guid goes in as is. When ContactName is Nothing,
		' the server still gets the field, with an empty value.
		Dim _PostData As String = String.Format("ContactName={0}&ContactID={1}&SchoolDependantsMask={2}", Uri.EscapeDataString(If(ContactName, String.Empty)), ContactID, SchoolDependantsMask)

		result = Await MyBase.GetModelListAsync(Of SchoolModel)("School/GetSchoolModelListByContactNameContactID", _PostData).ConfigureAwait(False)
		Return result
	End Function

	Public Async Function GetSchoolModelListByLastNameContactIDAsync(ByVal LastName As String, ByVal ContactID As Guid, ByVal SchoolDependantsMask As Int32) As Task(Of ServerModelListReplyContext(Of SchoolModel))
		Dim result As ServerModelListReplyContext(Of SchoolModel)
		' Same two-key body as the contact-name lookup, keyed on last name instead.
		Dim _PostData As String = String.Format("LastName={0}&ContactID={1}&SchoolDependantsMask={2}", Uri.EscapeDataString(If(LastName, String.Empty)), ContactID, SchoolDependantsMask)

		result = Await MyBase.GetModelListAsync(Of SchoolModel)("School/GetSchoolModelListByLastNameContactID", _PostData).ConfigureAwait(False)
		Return result
	End Function

	''' <summary>
	''' The postcode is URL-encoded into the body.
	''' </summary>
	Public Async Function GetSchoolModelListByPostCodeAsync(ByVal PostCode As String, ByVal SchoolDependantsMask As Int32) As Task(Of ServerModelListReplyContext(Of SchoolModel))
		Dim result As ServerModelListReplyContext(Of SchoolModel)
		' A postcode with a space, such as "AB1 2CD", is sent as "AB1%202CD".
		Dim _PostData As String = String.Format("PostCode={0}&SchoolDependantsMask={1}", Uri.EscapeDataString(If(PostCode, String.Empty)), SchoolDependantsMask)

		result = Await MyBase.GetModelListAsync(Of SchoolModel)("School/GetSchoolModelListByPostCode", _PostData).ConfigureAwait(False)
		Return result
	End Function

End Class
