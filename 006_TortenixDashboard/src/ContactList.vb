' Client-side access to contact lists and their members through the IContactList proxy from
' DashboardWCFClientBase. Member records start tracking as they are fetched, so the update methods
' can send only edited records and then accept their changes. The list lookup can be served from a
' local cache, or always from the service, depending on ConnectorSharedData.isTortenixLive.
Imports Tortenix.Connector
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

Public Class ContactList
    Inherits Tortenix.CoreV4.DashboardWCFClientBase(Of Tortenix.IDataAccess.IContactList)

    Public Sub New(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("ContactList", "Dashboard"))
    End Function

    ''' <summary>
    ''' The list is sent only when it has tracked edits, and those edits are accepted only after the
    ''' service call returns.
    ''' </summary>
    Sub UpdateContactList(ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblContactList As Tortenix.DataObject.Models.tblContactList)
        If tblContactList.HasChanges = True Then
            Client.UpdateContactList(Me.ConnectionKey, UpdateContext, tblContactList)
            tblContactList.AcceptAllChanges()
        End If
    End Sub

    Function GetContactList(ByVal ContactListID As System.Guid) As Tortenix.DataObject.Models.tblContactList
        Return Client.GetContactList(Me.ConnectionKey, ContactListID)
    End Function

    Function GetContactListMemberByContactList(ByVal ContactID As System.Guid, ByVal ContactListID As Guid) As Tortenix.DataObject.Models.tblContactListMember
        ' The new object created here is replaced by the service result on the next line.
        Dim tblContactListMember = New DataObject.Models.tblContactListMember

        tblContactListMember = Client.GetContactListMemberByContactList(Me.ConnectionKey, ContactID, ContactListID)
        ' Tracking starts on the fetched member, so later edits make HasChanges true for
        ' UpdateContactListMember.
        tblContactListMember.StartTrackingAll()
        Return tblContactListMember
    End Function

    Sub UpdateContactListMember(ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblContactListMember As Tortenix.DataObject.Models.tblContactListMember)
        If tblContactListMember.HasChanges = True Then
            ' Each call sends one member to UpdateContactListMembers.
            Client.UpdateContactListMembers(Me.ConnectionKey, UpdateContext, tblContactListMember)
            tblContactListMember.AcceptAllChanges()
        End If
    End Sub

    Function GetContactListMember(ByVal ContactListID As System.Guid) As System.Collections.Generic.List(Of Tortenix.DataObject.Models.tblContactListMember)
        Dim tblContactListMemberList As System.Collections.Generic.List(Of Tortenix.DataObject.Models.tblContactListMember) = New List(Of DataObject.Models.tblContactListMember)
        tblContactListMemberList = New Generic.List(Of DataObject.Models.tblContactListMember)(Client.GetContactListMembers(Me.ConnectionKey, ContactListID))

        ' Every fetched member starts tracking, so each one can later go through
        ' UpdateContactListMember.
        For Each tblContactListMember In tblContactListMemberList

            tblContactListMember.StartTrackingAll()

        Next
        Return tblContactListMemberList
    End Function

    Public Function ValidateContactList(ByVal tblContactList As DataObject.Models.tblContactList) As String

        ' Returns "" when valid, otherwise a message. A Nothing name also equals "" in VB and
        ' fails.
        If tblContactList.ContactListName = "" Then Return "Please enter a name for the Contact List"

        Return ""

    End Function

    '//Retrieve the Contact List LOOKUP
    Public Function ContactListLookup(ByVal IncludeArchive As Boolean)

        ' The local lookup cache is read and written only when isTortenixLive is False; otherwise
        ' the lookup always comes from the service.
        Dim LK As Manager.DataObject.DataObjectLookupBase(Of dtoContactListLookup) = Nothing
        ' The lookup helper is built for the cache even when the service is used, because
        ' SaveLookupCache may need it.
        Dim LC As New Tortenix.CoreV4.LookupBase(Of dtoContactListLookup)(Me.ConnectionKey)
        If ConnectorSharedData.isTortenixLive = False Then LK = LC.GetLookupCache("ContactList")

        If LK Is Nothing Then
            LK = Client.ContactListLK(Me.ConnectionKey)
            If ConnectorSharedData.isTortenixLive = False Then
                ' The service result is cached here, before the archive filter is added below.
                LC.SaveLookupCache(LK)
            End If
        End If

        If IncludeArchive = False Then
            ' Without archived rows requested, only rows whose Archive equals False are kept in
            ' the returned list.
            LK.AddFilter("Archive",
                         Manager.DataObject.DataObjectLookupRowBase.FilterOperator.EqualTo, False)
        End If
        Return LK.GetFilteredLookupList
    End Function

End Class
