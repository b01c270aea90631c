' Builds filter expressions for contact lookups and hands each one to ContactLookupAsync, and
' posts a form-encoded body for duplicate-contact searches through GetModelListAsync. Every lookup
' names its column after tblContactMaster when UseMasterDatabase is true, or tblContact otherwise.
' String arguments become empty when Nothing and have single quotes doubled before being placed
' inside quotes. Guid arguments are written with their default string form.
Imports Tortenix.Xperios.Client.Websocket
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ContactProxy
    Inherits TortenixBaseProxy

    Public Async Function ContactLookupByBusinessTypeAsync(BusinessType As Guid) As Task(Of ServerLKModelListReplyContext(Of LKContactModel))
        ' UseMasterDatabase is read on each call, so the table prefix follows the property's value
        ' at the moment of the call, e.g. tblContact.BusinessType = '<guid>'.
        Dim TableName As String = If(Me.UseMasterDatabase, "tblContactMaster", "tblContact")
        Dim Result = Await Me.ContactLookupAsync(String.Format("{0}.BusinessType = '{1}'", TableName, BusinessType))

        Return Result
    End Function

    Public Async Function ContactLookupByContactNameContactIDAsync(ContactName As String, ContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKContactModel))
        Dim TableName As String = If(Me.UseMasterDatabase, "tblContactMaster", "tblContact")
        ' Doubling quotes turns O'Neil into O''Neil, so the name stays inside one quoted literal.
        ' Both conditions are joined with And, so a row must match the name and the ID together.
        Dim Result = Await Me.ContactLookupAsync(String.Format(TableName & ".ContactName = '{0}' And " & TableName & ".ContactID = '{1}'", If(ContactName, "").Replace("'", "''"), ContactID))

        Return Result
    End Function

    Public Async Function ContactLookupByLastNameContactIDAsync(LastName As String, ContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKContactModel))
        Dim TableName As String = If(Me.UseMasterDatabase, "tblContactMaster", "tblContact")
        ' This matches on LastName instead of ContactName, with the same quote doubling and And
        ' join.
        Dim Result = Await Me.ContactLookupAsync(String.Format(TableName & ".LastName = '{0}' And " & TableName & ".ContactID = '{1}'", If(LastName, "").Replace("'", "''"), ContactID))

        Return Result
    End Function

    Public Async Function FindExistingContactsAsync(FirstName As String, LastName As String, AddressLine1 As String, LandLine1 As String, Mobile1 As String, Title As String, Email As String) As Task(Of ServerModelListReplyContext(Of Contact_FindExistingContactsModel))
        ' Each value is URL-encoded and a Nothing value becomes an empty string, so all seven keys are
        ' always sent, even when a value is missing.
        Dim Body As String = String.Format("FirstName={0}&LastName={1}&AddressLine1={2}&LandLine1={3}&Mobile1={4}&Title={5}&Email={6}", Uri.EscapeDataString(If(FirstName, "")), Uri.EscapeDataString(If(LastName, "")), Uri.EscapeDataString(If(AddressLine1, "")), Uri.EscapeDataString(If(LandLine1, "")), Uri.EscapeDataString(If(Mobile1, "")), Uri.EscapeDataString(If(Title, "")), Uri.EscapeDataString(If(Email, "")))

        ' Only this method awaits with ConfigureAwait(False), so its continuation does not resume
        ' on the caller's captured context. The lookup methods in this class await without it.
        Dim Result = Await Me.GetModelListAsync(Of Contact_FindExistingContactsModel)("Contact/FindExistingContacts", Body).ConfigureAwait(False)

        Return Result
    End Function


    ''' <summary>
    ''' Get all contact lookups based on the PostCode property
    ''' </summary>
    ''' <param name="PostCode"></param>
    ''' <returns></returns>
    Public Async Function ContactLookupByPostCodeAsync(PostCode As String) As Task(Of ServerLKModelListReplyContext(Of LKContactModel))
        Dim TableName As String = If(Me.UseMasterDatabase, "tblContactMaster", "tblContact")
        ' A Nothing PostCode becomes an empty string, which yields the filter PostCode = '' rather
        ' than skipping the condition.
        Dim Result = Await Me.ContactLookupAsync(String.Format(TableName & ".PostCode = '{0}'", If(PostCode, "").Replace("'", "''")))

        Return Result
    End Function


    ''' <summary>
    ''' Get all contact lookups based on the ZendevioContactID property
    ''' </summary>
    ''' <param name="ZendevioContactID"></param>
    ''' <returns></returns>
    Public Async Function ContactLookupByZendevioContactIDAsync(ZendevioContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKContactModel))
        Dim TableName As String = If(Me.UseMasterDatabase, "tblContactMaster", "tblContact")
        ' The Guid is written without any escaping, inside single quotes.
        Dim Result = Await Me.ContactLookupAsync(String.Format(TableName & ".ZendevioContactID = '{0}'", ZendevioContactID))

        Return Result
    End Function

    ''' <summary>
    ''' Get all contact lookups based on the Town property
    ''' </summary>
    ''' <param name="Town"></param>
    ''' <returns></returns>
    Public Async Function ContactLookupByTownAsync(Town As String) As Task(Of ServerLKModelListReplyContext(Of LKContactModel))
        Dim TableName As String = If(Me.UseMasterDatabase, "tblContactMaster", "tblContact")
        ' Town is handled like PostCode, so Nothing searches for an empty town and a quote in a
        ' town name is doubled.
        Dim Result = Await Me.ContactLookupAsync(String.Format(TableName & ".Town = '{0}'", If(Town, "").Replace("'", "''")))

        Return Result
    End Function


End Class
