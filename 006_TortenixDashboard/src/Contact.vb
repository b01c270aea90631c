' Client-side access to the contact service. Each service call forwards Me.ConnectionKey and the
' caller's arguments to Client, the IContact proxy from DashboardWCFClientBase, at the address
' GetEndPoint builds. Update methods use change tracking: they send an object only when it reports
' changes, then accept those changes so it reads as unchanged until edited again. A few members
' work locally without the service: ValidateContact, FormatContact and MergeContact check or
' rewrite a contact in memory, and AccountContactLookup fills FullName on the rows the service
' returns.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

Public Class Contact
    Inherits DashboardWCFClientBase(Of Tortenix.IDataAccess.IContact)
    ''' <summary>
    ''' The key is handed to the base class, and every method below passes Me.ConnectionKey as the
    ''' first argument of its service call.
    ''' </summary>
    Public Sub New(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    ''' <summary>
    ''' The address comes from DashboardCloudService for the "Contact" service under "Dashboard".
    ''' The sibling classes differ here only in the service name.
    ''' </summary>
    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("Contact", "Dashboard"))
    End Function

    ''' <summary>
    ''' MergeContact combines ContactCategory values as bit flags, so the Integer returned here is a
    ''' flag set, not a single index.
    ''' </summary>
    Function GetContactCategory(ByVal contactID As System.Guid) As Integer
        Return Client.GetContactCategory(Me.ConnectionKey, contactID)
    End Function

    ''' <summary>
    ''' The service is called only when the local tracker reports edits, so an unchanged contact
    ''' costs no round trip.
    ''' </summary>
    Sub UpdateContact(ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblContact As Tortenix.DataObject.Models.tblContact)
        'Carry out the ability to check updates on LOCAL Side
        If Tortenix.DataObject.Models.ObjectWithChangeTrackerExtensions.HasChanges(tblContact) = True Then
            Client.UpdateContact(Me.ConnectionKey, UpdateContext, tblContact)
            ' Changes are accepted only after the call returns. If UpdateContact throws, this line
            ' is skipped and the contact still reports its edits, so a retry sends them again.
            Tortenix.DataObject.Models.ObjectWithChangeTrackerExtensions.AcceptAllChanges(tblContact)
        End If
    End Sub

    ''' <summary>
    ''' Each item's own tracker selects what is sent. Items without changes are never sent, and
    ''' their tracked state is left alone.
    ''' </summary>
    Sub UpdateContactList(ByVal UpdateContext As UpdateContext, ByVal tblContactList As System.Collections.Generic.List(Of DataObject.Models.tblContact))
        'Carry out the ability to check updates on LOCAL Side
        Dim ChangesList = (From O In tblContactList Where O.HasChanges = True).ToList
        ' Unlike the single-contact update, this call is made even when no item has changes; the
        ' service then receives an empty list.
        Client.UpdateListOfContacts(Me.ConnectionKey, UpdateContext, ChangesList)
        ' Only the items that were sent have their changes accepted. The rest keep whatever state
        ' they had.
        For Each C In ChangesList
            C.AcceptAllChanges()
        Next
    End Sub

    Function GetContact(ByVal ContactID As System.Guid) As Tortenix.DataObject.Models.tblContact
        Return Client.GetContact(Me.ConnectionKey, ContactID)
    End Function

    Function GetCRMAccount(ByVal ContactID As System.Guid) As Tortenix.DataObject.Models.tblContact
        Return Client.GetCRMAccount(Me.ConnectionKey, ContactID)
    End Function

    Function GetCRMContact(ByVal ContactID As System.Guid) As Tortenix.DataObject.Models.tblContact
        Return Client.GetCRMContact(Me.ConnectionKey, ContactID)
    End Function

    Function GetIPPhoneContact(ByVal PhoneNo As String) As Tortenix.DataObject.Models.tblContact
        Return Client.GetIPPhoneContact(Me.ConnectionKey, PhoneNo)
    End Function

    ''' <summary>
    ''' Returns "" when the contact passes, otherwise a message for the user. Callers test the
    ''' result for empty to decide whether to save.
    ''' </summary>
    Function ValidateContact(ByVal tblContact As Tortenix.DataObject.Models.tblContact) As String

        ' Individuals need LastName and organisations need ContactName. For example, Individual =
        ' True with LastName "" returns the last-name message even when FirstName is filled in. In
        ' VB, a Nothing string also equals "", so it fails the same way.
        If tblContact.Individual = True Then
            If tblContact.LastName = "" Then Return "Please enter at least the contacts last name"
        Else
            If tblContact.ContactName = "" Then Return "Please enter the contacts name"
        End If

        Return ""

    End Function

    Function GetContactLists(ByVal ContactID As System.Guid) As System.Collections.Generic.List(Of Tortenix.DataObject.Models.tblContactList)
        Dim ContactLists As Generic.List(Of Tortenix.DataObject.Models.tblContactList)
        ' The service result is copied into a new List, so the caller gets a List it can add to or
        ' remove from whatever collection type the proxy returns.
        ContactLists = New Generic.List(Of DataObject.Models.tblContactList)(Client.GetContactLists(Me.ConnectionKey, ContactID))

        Return ContactLists
    End Function

    Function GetContactName(ByVal ContactID As System.Guid) As String
        Return Client.GetContactName(Me.ConnectionKey, ContactID)
    End Function

    Function GetContactTitleName(ByVal ContactID As System.Guid) As String
        Return Client.GetContactTitleName(Me.ConnectionKey, ContactID)
    End Function

    Function GetContactFullName(ByVal ContactID As System.Guid) As String
        Return Client.GetContactFullName(Me.ConnectionKey, ContactID)
    End Function

    Function CheckContact(ByVal tblContact As Tortenix.DataObject.Models.tblContact) As Tortenix.DataObject.Models.tblContact
        Return Client.CheckContact(Me.ConnectionKey, tblContact)
    End Function

    Function CreateOrUpdateContact(ByVal tblContact As Tortenix.DataObject.Models.tblContact) As Boolean
        Return Client.CreateOrUpdateContact(Me.ConnectionKey, tblContact)
    End Function

    Function SelectDebtorsForBatchLiveAccess() As System.Collections.Generic.List(Of Tortenix.DataObject.Models.tblContact)
        Return Client.SelectDebtorsForBatchLiveAccess(Me.ConnectionKey)
    End Function

    Function SelectTeachersForBatchLiveAccess() As System.Collections.Generic.List(Of Tortenix.DataObject.Models.tblContact)
        Return Client.SelectTeachersForBatchLiveAccess(Me.ConnectionKey)
    End Function

    ''' <summary>
    ''' Rewrites the contact's name and address fields in place and returns the same object. Email
    ''' and phone fields are not touched.
    ''' </summary>
    Function FormatContact(ByVal tblContact As Tortenix.DataObject.Models.tblContact) As Tortenix.DataObject.Models.tblContact
        ' Every field is lowercased before the proper-case pass below, so the result does not
        ' depend on how the input was capitalised. For example, "JOHN SMITH" becomes "john smith"
        ' and then "John Smith".
        tblContact.Title = StrConv(tblContact.Title, VbStrConv.Lowercase)
        tblContact.FirstName = StrConv(tblContact.FirstName, VbStrConv.Lowercase)
        tblContact.MiddleName = StrConv(tblContact.MiddleName, VbStrConv.Lowercase)
        tblContact.LastName = StrConv(tblContact.LastName, VbStrConv.Lowercase)
        tblContact.ContactName = StrConv(tblContact.ContactName, VbStrConv.Lowercase)
        tblContact.KnownAs = StrConv(tblContact.KnownAs, VbStrConv.Lowercase)
        tblContact.AddressLine1 = StrConv(tblContact.AddressLine1, VbStrConv.Lowercase)
        tblContact.AddressLine2 = StrConv(tblContact.AddressLine2, VbStrConv.Lowercase)
        tblContact.Town = StrConv(tblContact.Town, VbStrConv.Lowercase)
        tblContact.County = StrConv(tblContact.County, VbStrConv.Lowercase)
        tblContact.Country = StrConv(tblContact.Country, VbStrConv.Lowercase)
        tblContact.Title = StrConv(tblContact.Title, VbStrConv.ProperCase)
        tblContact.FirstName = StrConv(tblContact.FirstName, VbStrConv.ProperCase)
        tblContact.MiddleName = StrConv(tblContact.MiddleName, VbStrConv.ProperCase)
        tblContact.LastName = StrConv(tblContact.LastName, VbStrConv.ProperCase)
        tblContact.ContactName = StrConv(tblContact.ContactName, VbStrConv.ProperCase)
        tblContact.KnownAs = StrConv(tblContact.KnownAs, VbStrConv.ProperCase)
        tblContact.AddressLine1 = StrConv(tblContact.AddressLine1, VbStrConv.ProperCase)
        tblContact.AddressLine2 = StrConv(tblContact.AddressLine2, VbStrConv.ProperCase)
        tblContact.Town = StrConv(tblContact.Town, VbStrConv.ProperCase)
        tblContact.County = StrConv(tblContact.County, VbStrConv.ProperCase)
        tblContact.Country = StrConv(tblContact.Country, VbStrConv.ProperCase)
        ' The postcode is only uppercased, never proper-cased; for example, "ab1 2cd" becomes "AB1
        ' 2CD".
        tblContact.PostCode = StrConv(tblContact.PostCode, VbStrConv.Uppercase)

        Return tblContact
    End Function

    Function MergeContact(ByVal tblContactExisting As Tortenix.DataObject.Models.tblContact, ByVal tblContactNew As Tortenix.DataObject.Models.tblContact) As Tortenix.DataObject.Models.tblContact
        'We need to determine which of the two is mergeing with the other ?

        'We'll determine if existing address is all blank, or the new address is not all blank ?
        'We need to if address takes into account all four address ? Or just key items that we consider are important?

        If tblContactNew.AddressLine1 <> "" AndAlso tblContactNew.PostCode <> "" Then
            'Copy Address from new
            tblContactExisting.AddressLine1 = tblContactNew.AddressLine1
            ' The address moves as one block, and it moves only when the new contact has both
            ' AddressLine1 and PostCode. A partial new address therefore never mixes with the
            ' existing one. Blank secondary lines such as AddressLine2 or Town on the new contact
            ' do overwrite the existing values.
            tblContactExisting.AddressLine2 = tblContactNew.AddressLine2
            tblContactExisting.Town = tblContactNew.Town
            tblContactExisting.Country = tblContactNew.Country
            tblContactExisting.County = tblContactNew.County
            tblContactExisting.PostCode = tblContactNew.PostCode
        End If

        ' Each phone and email value is copied only when the new one is non-empty, so a blank on
        ' the new contact never erases a stored value.
        If tblContactNew.LandLine1 <> "" Then tblContactExisting.LandLine1 = tblContactNew.LandLine1
        If tblContactNew.LandLine2 <> "" Then tblContactExisting.LandLine2 = tblContactNew.LandLine2
        If tblContactNew.Mobile1 <> "" Then tblContactExisting.Mobile1 = tblContactNew.Mobile1
        If tblContactNew.Mobile2 <> "" Then tblContactExisting.Mobile2 = tblContactNew.Mobile2
        If tblContactNew.Email <> "" Then tblContactExisting.Email = tblContactNew.Email

        'Determine if the BI Flags of the new should be added to the existing ?
        If (tblContactExisting.ContactCategory And tblContactNew.ContactCategory) <> tblContactNew.ContactCategory Then
            ' Flags are only ever added, never removed. For example, existing 5 and new 2 gives 5
            ' And 2 = 0, which differs from 2, so the result is 5 Or 2 = 7. With new 4, 5 And 4 =
            ' 4, so nothing changes.
            tblContactExisting.ContactCategory = tblContactExisting.ContactCategory Or tblContactNew.ContactCategory
        End If

        ' The existing contact is mutated and returned. The new contact is left as it was.
        Return tblContactExisting

    End Function

    Function GetContactAssociationsForParentContactRecord(ByVal ParentContactID As Guid) As List(Of Tortenix.DataObject.Models.tblContactAssociation)
        Dim ContactList As System.Collections.Generic.List(Of Tortenix.DataObject.Models.tblContactAssociation)
        ContactList = New Generic.List(Of DataObject.Models.tblContactAssociation)(Client.GetContactAssociationsForParentContactRecord(Me.ConnectionKey, ParentContactID))
        Return ContactList
    End Function

    Function GetContactAssociationsForChildContactRecord(ByVal ChildContactID As Guid) As List(Of Tortenix.DataObject.Models.tblContact)
        Dim ContactList As System.Collections.Generic.List(Of Tortenix.DataObject.Models.tblContact)
        ContactList = New Generic.List(Of DataObject.Models.tblContact)(Client.GetContactAssociationsForChildContactRecord(Me.ConnectionKey, ChildContactID))
        Return ContactList
    End Function

    Sub UpdateContactAssociation(ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblContactAssociation As Tortenix.DataObject.Models.tblContactAssociation)

        If tblContactAssociation.HasChanges = True Then
            Client.UpdateContactAssociation(Me.ConnectionKey, UpdateContext, tblContactAssociation)
            tblContactAssociation.AcceptAllChanges()
        End If
    End Sub

    ''' <summary>
    ''' CompareColumnName and CompareValue go to the service unchanged; which column is matched, and
    ''' how, is decided there. The two lookups below follow the same pattern.
    ''' </summary>
    Function ContactLookup(ByVal IncludeArchive As Boolean, ByVal CompareColumnName As String, ByVal CompareValue As Object) As System.Collections.Generic.List(Of Tortenix.DataObject.dtoContactLookup)
        Return New List(Of dtoContactLookup)(Client.ContactLookup(Me.ConnectionKey, IncludeArchive, CompareColumnName, CompareValue))
    End Function

    Function ContactNonIndividualLookup(ByVal IncludeArchive As Boolean, ByVal CompareColumnName As String, ByVal CompareValue As Object) As System.Collections.Generic.List(Of Tortenix.DataObject.dtoContactLookup)
        Return New List(Of dtoContactLookup)(Client.ContactNonIndividualLookup(Me.ConnectionKey, IncludeArchive, CompareColumnName, CompareValue))
    End Function

    Function AccountLookup(ByVal IncludeArchive As Boolean, ByVal CompareColumnName As String, ByVal CompareValue As Object) As System.Collections.Generic.List(Of Tortenix.DataObject.dtoAccountLookup)
        Return New List(Of dtoAccountLookup)(Client.AccountLookup(Me.ConnectionKey, IncludeArchive, CompareColumnName, CompareValue))
    End Function

    ''' <summary>
    ''' Rows come back from AccountContactLK, and FullName is built here on the client.
    ''' </summary>
    Function AccountContactLookup(ByVal IncludeArchive As Boolean, ByVal ParentID As Guid) As System.Collections.Generic.List(Of Tortenix.DataObject.dtoContactLookup)
        Dim Result = Client.AccountContactLK(Me.ConnectionKey, IncludeArchive, ParentID)

        For Each Item In Result
            ' When FirstName is empty the middle part is dropped. For example, Title "Mr",
            ' LastName "Smith" gives "Mr Smith", and with FirstName "John" it gives "Mr John
            ' Smith".
            If Item.FirstName = "" Then
                Item.FullName = String.Format("{0} {1}", Item.Title, Item.LastName)
            Else
                Item.FullName = String.Format("{0} {1} {2}", Item.Title, Item.FirstName, Item.LastName)
            End If
        Next

        Return Result
    End Function

    Function GetDuplicateContactIds() As List(Of Guid)
        Return New List(Of Guid)(Client.GetDuplicateContactIds(Me.ConnectionKey))
    End Function

    Function GetContactDuplicates(ByVal tblContactCheck As Tortenix.DataObject.Models.tblContact) As System.Collections.Generic.List(Of Tortenix.DataObject.Models.tblContact)
        Return New Generic.List(Of DataObject.Models.tblContact)(Client.GetContactDuplicates(Me.ConnectionKey, tblContactCheck))
    End Function

    Function GetContactAndAllContactTypes(ByVal ContactID As System.Guid) As Tortenix.DataObject.Models.tblContact
        Return Client.GetContactAndAllContactTypes(Me.ConnectionKey, ContactID)
    End Function

    Function ContactMerge() As Integer
        Return Client.ContactMerge(Me.ConnectionKey)
    End Function

    ''' <summary>
    ''' Unlike MergeContact, which combines two objects in memory, this asks the service to merge
    ''' two stored contacts identified by their IDs.
    ''' </summary>
    Sub MergeContacts(ByVal UpdateContext As UpdateContext, ByVal ContactToKeep As Guid, ByVal ContactToMerge As Guid)
        Client.MergeContacts(Me.ConnectionKey, UpdateContext, ContactToKeep, ContactToMerge)
    End Sub

    Function FindAddressByPostCode(ByVal PostCode As String) As List(Of dtoAddress)
        Return New List(Of dtoAddress)(Client.FindAddressByPostCode(Me.ConnectionKey, PostCode))
    End Function

    ''' <summary>
    ''' The service's reply context is passed back unchanged for the caller to inspect.
    ''' </summary>
    Function ContactGetManualMerge() As Tortenix.Xperios.Core.ServerObjectListReplyContext(Of dtoContactMergeSet)
        Dim ReplyContext = Client.ContactGetManualMerge(Me.ConnectionKey)

        Return ReplyContext
    End Function

    Function ContactDoManualMerge(ByVal PrimaryContactID As Guid, ByVal MatchedContactID As Guid) As Tortenix.Xperios.Core.ServerReplyContext
        Return Client.ContactDoManualMerge(Me.ConnectionKey, PrimaryContactID, MatchedContactID)
    End Function

End Class
