' Builds query strings for contact lookups and hands each request to the inherited GetAsync or
' GetListAsync helpers, which return reply contexts wrapping one model or a list. Each method
' formats its arguments into a name=value string, passes a route naming the server action, and
' forwards UseMaster unchanged. String arguments are escaped, while Guid, Boolean and Integer
' values are formatted directly. Awaits use ConfigureAwait(False), so continuations do not resume
' on the caller's synchronization context.
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class ContactProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Each argument is escaped for the query string, and a Nothing argument becomes an empty
    ''' value, so a call without email or landline sends "Email=&amp;Landline1=".
    ''' </summary>
    Public Async Function SelectMatchingOrganisationAsync(ContactName As String, AddressLine1 As String, Email As String, Landline1 As String, PostCode As String, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of Contact_SelectMatchingOrganisationModel))
        Dim _Args As String = String.Format("ContactName={0}&AddressLine1={1}&Email={2}&Landline1={3}&PostCode={4}", Uri.EscapeDataString(If(ContactName, "")), Uri.EscapeDataString(If(AddressLine1, "")), Uri.EscapeDataString(If(Email, "")), Uri.EscapeDataString(If(Landline1, "")), Uri.EscapeDataString(If(PostCode, "")))
        Return Await Me.GetListAsync(Of Contact_SelectMatchingOrganisationModel)("Contact/SelectMatchingOrganisationAsync", _Args, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetContactListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactModel))
        ' Booleans format as True or False and the paging numbers are sent unchecked, so
        ' IncludeArchive False, Offset 20 and Take 10 give
        ' "IncludeArchive=False&Offset=20&Take=10".
        Dim _Args As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await Me.GetListAsync(Of ContactModel)("Contact/GetContactListAsync", _Args, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetContactAsync(ContactID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ContactModel))
        ' A Guid formats as hyphenated hex digits, which need no escaping in a query string.
        Dim _Args As String = String.Format("ContactID={0}", ContactID)
        ' Unlike the lookups, this calls the single-result GetAsync against the bare Contact
        ' route, so the reply wraps one ContactModel rather than a list.
        Return Await Me.GetAsync(Of ContactModel)("Contact", _Args, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetContactByBusinessTypeAsync(BusinessType As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactModel))
        Dim _Args As String = String.Format("BusinessType={0}", BusinessType)
        Return Await Me.GetListAsync(Of ContactModel)("Contact/GetContactByBusinessTypeAsync", _Args, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetContactByContactNameContactIDAsync(ContactName As String, ContactID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactModel))
        ' Only the name is escaped, so "Smith & Co" becomes "Smith%20%26%20Co" and its ampersand
        ' cannot split the query into an extra parameter.
        Dim _Args As String = String.Format("ContactName={0}&ContactID={1}", Uri.EscapeDataString(If(ContactName, "")), ContactID)
        Return Await Me.GetListAsync(Of ContactModel)("Contact/GetContactByContactNameContactIDAsync", _Args, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetContactByPostCodeAsync(PostCode As String, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactModel))
        ' A postcode of "AB1 2CD" is sent as "PostCode=AB1%202CD".
        Dim _Args As String = String.Format("PostCode={0}", Uri.EscapeDataString(If(PostCode, "")))
        Return Await Me.GetListAsync(Of ContactModel)("Contact/GetContactByPostCodeAsync", _Args, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetContactByZendevioContactIDAsync(ZendevioContactID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactModel))
        ' The Guid goes into the query unescaped, as in the other Guid lookups here.
        Dim _Args As String = String.Format("ZendevioContactID={0}", ZendevioContactID)
        Return Await Me.GetListAsync(Of ContactModel)("Contact/GetContactByZendevioContactIDAsync", _Args, UseMaster).ConfigureAwait(False)
    End Function
End Class
