' Each public method builds a URL query string from its arguments and passes it, with a fixed
' "Contact/..." route, to the inherited GetModelListAsync, returning that call's typed list reply.
' String arguments go through EncodeValue, while Guid, Int32 and Boolean values are formatted
' directly, since their text holds no characters needing escaping.
Imports System
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ContactProxy
    Inherits TortenixBaseProxy

    Public Async Function SelectByFirstLastNameAsync(FirstName As System.String, LastName As System.String, IncludeArchived As System.Boolean) As Task(Of ServerModelListReplyContext(Of Contact_SelectByFirstLastNameModel))
        ' Example: FirstName "Ann Lee", LastName Nothing, IncludeArchived True gives
        ' "FirstName=Ann%20Lee&LastName=&IncludeArchived=True".
        Dim i = String.Format("FirstName={0}&LastName={1}&IncludeArchived={2}", EncodeValue(FirstName), EncodeValue(LastName), IncludeArchived)
        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' captured context, so a UI thread blocking on this task is not needed to finish it.
        Return Await GetModelListAsync(Of Contact_SelectByFirstLastNameModel)("Contact/SelectByFirstLastName", i).ConfigureAwait(False)
    End Function

    Public Async Function SelectDashBoardManifestAsync(ContactID As System.Guid) As Task(Of ServerModelListReplyContext(Of Contact_SelectDashBoardManifestModel))
        ' A Guid formats in its default hyphenated 36-character form, which is already valid in a
        ' query string.
        Dim i = String.Format("ContactID={0}", ContactID)
        Return Await GetModelListAsync(Of Contact_SelectDashBoardManifestModel)("Contact/SelectDashBoardManifest", i).ConfigureAwait(False)
    End Function

    Public Async Function SelectDashBoardSummaryByContactAsync(ContactID As System.Guid) As Task(Of ServerModelListReplyContext(Of Contact_SelectDashBoardSummaryByContactModel))
        Dim i = String.Format("ContactID={0}", ContactID)
        Return Await GetModelListAsync(Of Contact_SelectDashBoardSummaryByContactModel)("Contact/SelectDashBoardSummaryByContact", i).ConfigureAwait(False)
    End Function

    Public Async Function SelectInvalidDiaryExportAsync() As Task(Of ServerModelListReplyContext(Of Contact_SelectInvalidDiaryExportModel))
        ' This yields an empty string, so the route is called with no parameters.
        Dim i = String.Format("")
        Return Await GetModelListAsync(Of Contact_SelectInvalidDiaryExportModel)("Contact/SelectInvalidDiaryExport", i).ConfigureAwait(False)
    End Function

    Public Async Function SelectMatchingIndividualAsync(Title As System.String, FirstName As System.String, LastName As System.String, ContactCategory As System.Int32, AddressLine1 As System.String, Email As System.String, Landline1 As System.String, Mobile1 As System.String) As Task(Of ServerModelListReplyContext(Of Contact_SelectMatchingIndividualModel))
        ' Every string field is escaped separately, so an ampersand or equals sign inside a value
        ' cannot split it into extra parameters.
        Dim i = String.Format("Title={0}&FirstName={1}&LastName={2}&ContactCategory={3}&AddressLine1={4}&Email={5}&Landline1={6}&Mobile1={7}", EncodeValue(Title), EncodeValue(FirstName), EncodeValue(LastName), ContactCategory, EncodeValue(AddressLine1), EncodeValue(Email), EncodeValue(Landline1), EncodeValue(Mobile1))
        Return Await GetModelListAsync(Of Contact_SelectMatchingIndividualModel)("Contact/SelectMatchingIndividual", i).ConfigureAwait(False)
    End Function

    Public Async Function SelectMatchingOrganisationAsync(ContactName As System.String, AddressLine1 As System.String, Email As System.String, Landline1 As System.String, PostCode As System.String) As Task(Of ServerModelListReplyContext(Of Contact_SelectMatchingOrganisationModel))
        Dim i = String.Format("ContactName={0}&AddressLine1={1}&Email={2}&Landline1={3}&PostCode={4}", EncodeValue(ContactName), EncodeValue(AddressLine1), EncodeValue(Email), EncodeValue(Landline1), EncodeValue(PostCode))
        Return Await GetModelListAsync(Of Contact_SelectMatchingOrganisationModel)("Contact/SelectMatchingOrganisation", i).ConfigureAwait(False)
    End Function

    Private Shared Function EncodeValue(value As System.String) As System.String
        ' Nothing becomes an empty value, so the key is still sent rather than EscapeDataString
        ' throwing ArgumentNullException.
        If value Is Nothing Then Return String.Empty
        Return Uri.EscapeDataString(value)
    End Function

End Class
