Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Partial Public Class DebtorProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Retrieves detailed information of a Debtor by their Contact Name and Contact Id.
    ''' </summary>
    ''' <param name="ContactName">Contact Name for the Debtor.</param>
    ''' <param name="ContactID">Contact Id for the Debtor.</param>
    ''' <returns>Debtor details.</returns>
    Public Async Function GetDebtorModelListByContactNameContactIDAsync(ContactName As String, ContactID As Guid) As Task(Of ServerModelListReplyContext(Of DebtorModel))
        ' Both values go into one query string joined by "&". The Guid is written in its default
        ' form of 32 hex digits in 8-4-4-4-12 groups with hyphens.
        Dim parameters As String = $"ContactName={Uri.EscapeDataString(If(ContactName, ""))}&ContactID={ContactID}"
        ' ConfigureAwait(False) lets the rest of the call run off the caller's synchronization
        ' context. Nothing after the await needs that context, since the result is only passed
        ' back.
        Return Await Me.GetModelListAsync(Of DebtorModel)("Debtor/GetDebtorModelListByContactNameContactID", parameters).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Finds all Debtors that have a specified Last name.
    ''' </summary>
    ''' <param name="LastName">The Debtor last name.</param>
    ''' <param name="ContactID">Contact Id for the Debtor.</param>
    ''' <returns>Zero or more Debtors that have the same Last Name.</returns>
    Public Async Function GetDebtorModelListByLastNameContactIDAsync(LastName As String, ContactID As Guid) As Task(Of ServerModelListReplyContext(Of DebtorModel))
        Dim parameters As String = $"LastName={Uri.EscapeDataString(If(LastName, ""))}&ContactID={ContactID}"
        Return Await GetModelListAsync(Of DebtorModel)("Debtor/GetDebtorModelListByLastNameContactID", parameters).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Finds all Debtors that have a specified post code.
    ''' </summary>
    ''' <param name="PostCode">The postcode associated with one or more Debtors.</param>
    ''' <returns>Zero or more Debtors that have a matching post code.</returns>
    Public Async Function GetDebtorModelListByPostCodeAsync(PostCode As String) As Task(Of ServerModelListReplyContext(Of DebtorModel))
        Dim parameters As String = $"PostCode={Uri.EscapeDataString(If(PostCode, ""))}"
        Return Await GetModelListAsync(Of DebtorModel)("Debtor/GetDebtorModelListByPostCode", parameters).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Renews the pupil consents for a Debtor.
    ''' </summary>
    ''' <param name="Debtor">The Debtor.</param>
    ''' <returns>Information outlining which pupil consent(s) were updated.</returns>
    Public Async Function RenewLapsedPupilConsentsAsync(Debtor As Guid) As Task(Of ServerModelListReplyContext(Of Debtor_RenewLapsedPupilConsentsModel))
        ' This call changes data on the server, yet it uses the same list helper as the lookups.
        ' The reply is a list of the consents that were renewed, not of debtors.
        Dim parameters As String = $"Debtor={Debtor}"
        Return Await GetModelListAsync(Of Debtor_RenewLapsedPupilConsentsModel)("Debtor/RenewLapsedPupilConsents", parameters).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Finds all Debtors that have a specified Zendevio Contact ID.
    ''' </summary>
    ''' <param name="ZendevioContactID">The Debtor Zendevio Contact ID.</param>
    ''' <returns>Zero or more Debtors that have the same Zendevio Contact ID.</returns>
    Public Async Function GetDebtorModelListByZendevioContactIDAsync(ZendevioContactID As Guid) As Task(Of ServerModelListReplyContext(Of DebtorModel))
        ' Unlike the name and surname lookups, this one takes only the Guid, so one identifier is
        ' the whole filter.
        Dim parameters As String = $"ZendevioContactID={ZendevioContactID}"
        Return Await GetModelListAsync(Of DebtorModel)("Debtor/GetDebtorModelListByZendevioContactID", parameters).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Finds all Debtors that have a specified town.
    ''' </summary>
    ''' <param name="Town">The town associated with one or more debtors.</param>
    ''' <returns>Zero or more Debtors that have the same town.</returns>
    Public Async Function GetDebtorModelListByTownAsync(Town As String) As Task(Of ServerModelListReplyContext(Of DebtorModel))
        Dim parameters As String = $"Town={Uri.EscapeDataString(If(Town, ""))}"
        Return Await GetModelListAsync(Of DebtorModel)("Debtor/GetDebtorModelListByTown", parameters).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Finds all Debtors that have a specified email address.
    ''' </summary>
    ''' <param name="Email">The email address associated with one or more debtors.</param>
    ''' <returns>Zero or more Debtors that have the same email address.</returns>
    Public Async Function GetDebtorModelListByEmailAsync(Email As String) As Task(Of ServerModelListReplyContext(Of DebtorModel))
        Dim parameters As String = $"Email={Uri.EscapeDataString(If(Email, ""))}"
        Return Await GetModelListAsync(Of DebtorModel)("Debtor/GetDebtorModelListByEmail", parameters).ConfigureAwait(False)
    End Function

End Class
