' Builds a URL query string for each pupil lookup, by name and contact, postcode, Zendevio
' contact, town, email, work email or a combined set of fields, and passes it with a fixed route
' to the inherited GetModelListAsync, awaiting its list reply. The methods share no state and need
' no call order. String criteria are null-coalesced to empty and URL-escaped. Guid and Boolean
' values are formatted directly.
Option Explicit On
Option Infer Off
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class PupilProxy
Inherits TortenixBaseProxy


Public Async Function GetPupilModelListByLastNameContactIDAsync(ByVal LastName As String,
    ByVal ContactID As Guid) As Task(Of ServerModelListReplyContext(Of PupilModel))
    ' A null LastName becomes an empty value, so "LastName=" is still sent. Escaping turns "Smith
    ' Jones" into "Smith%20Jones". The Guid is written in its default hyphenated form, which needs
    ' no escaping.
    Dim qs As String = String.Format("LastName={0}&ContactID={1}", Uri.EscapeDataString(If(LastName, "")), ContactID)
    ' ConfigureAwait(False) lets the continuation run without returning to the caller's
    ' synchronization context.
    Return Await GetModelListAsync(Of PupilModel)("Pupil/GetPupilModelListByLastNameContactID", qs).ConfigureAwait(False)
End Function

Public Async Function GetPupilModelListByPostCodeAsync(ByVal PostCode As String) As Task(Of ServerModelListReplyContext(Of PupilModel))
    ' PostCode is URL-encoded but otherwise sent as passed. This line neither trims nor changes
    ' its case.
    Dim qs As String = String.Format("PostCode={0}", Uri.EscapeDataString(If(PostCode, "")))
    Return Await GetModelListAsync(Of PupilModel)("Pupil/GetPupilModelListByPostCode", qs).ConfigureAwait(False)
End Function

Public Async Function GetPupilModelListByZendevioContactIDAsync(ByVal ZendevioContactID As Guid) As Task(Of ServerModelListReplyContext(Of PupilModel))
    ' Only a Guid is sent here, so no escaping or null handling is needed.
    Dim qs As String = String.Format("ZendevioContactID={0}", ZendevioContactID)
    Return Await GetModelListAsync(Of PupilModel)("Pupil/GetPupilModelListByZendevioContactID", qs).ConfigureAwait(False)
End Function

Public Async Function GetPupilModelListByTownAsync(ByVal Town As String) As Task(Of ServerModelListReplyContext(Of PupilModel))
    Dim qs As String = String.Format("Town={0}", Uri.EscapeDataString(If(Town, "")))
    Return Await GetModelListAsync(Of PupilModel)("Pupil/GetPupilModelListByTown", qs).ConfigureAwait(False)
End Function

Public Async Function GetPupilModelListByEmailAsync(ByVal Email As String) As Task(Of ServerModelListReplyContext(Of PupilModel))
    Dim qs As String = String.Format("Email={0}", Uri.EscapeDataString(If(Email, "")))
    Return Await GetModelListAsync(Of PupilModel)("Pupil/GetPupilModelListByEmail", qs).ConfigureAwait(False)
End Function

Public Async Function GetPupilModelListByWorkEmailAsync(ByVal WorkEmail As String) As Task(Of ServerModelListReplyContext(Of PupilModel))
    Dim qs As String = String.Format("WorkEmail={0}", Uri.EscapeDataString(If(WorkEmail, "")))
    Return Await GetModelListAsync(Of PupilModel)("Pupil/GetPupilModelListByWorkEmail", qs).ConfigureAwait(False)
End Function

Public Async Function GetPupilModelListByIndividualContactNameFirstNameLastNameEmailFinanceEmailAsync(ByVal Individual As Boolean,
    ByVal ContactName As String, ByVal FirstName As String, ByVal LastName As String, ByVal Email As String,
    ByVal FinanceEmail As String) As Task(Of ServerModelListReplyContext(Of PupilModel))
    ' String.Format writes Individual as "True" or "False". Each text field is escaped, so an
    ' ampersand inside a name cannot split the query into extra parameters.
    Dim qs As String = String.Format(
        "Individual={0}&ContactName={1}&FirstName={2}&LastName={3}&Email={4}&FinanceEmail={5}",
        Individual, Uri.EscapeDataString(If(ContactName, "")), Uri.EscapeDataString(If(FirstName, "")), Uri.EscapeDataString(If(LastName, "")), Uri.EscapeDataString(If(Email, "")), Uri.EscapeDataString(If(FinanceEmail, "")))
    Return Await GetModelListAsync(Of PupilModel)(
        "Pupil/GetPupilModelListByIndividualContactNameFirstNameLastNameEmailFinanceEmail", qs).ConfigureAwait(False)
End Function

End Class
