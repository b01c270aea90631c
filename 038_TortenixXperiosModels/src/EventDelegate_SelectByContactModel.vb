' Holds one delegate entry with its event, debtor, booker and pupil details as a ListBaseModel;
' property initialisers give every member a default, so a new instance needs no setup before use.
Imports System.Runtime.Serialization

Public Class EventDelegate_SelectByContactModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    <DataMember>
    Public Property [EventDelegate] As System.Guid = System.Guid.NewGuid
    <DataMember>
    Public Property [PupilID] As System.Guid? = Nothing
    <DataMember>
    Public Property [Debtor] As System.Guid? = Nothing
    <DataMember>
    Public Property [Booker] As System.Guid? = Nothing
    <DataMember>
    Public Property [Status] As String = ""
    <DataMember>
    Public Property [ApplicationDateTime] As System.DateTime = System.DateTime.Now
    <DataMember>
    Public Property [ApplicationRef] As String = ""
    <DataMember>
    Public Property [EventID] As System.Guid = System.Guid.Empty
    <DataMember>
    Public Property [EventStatus] As String = ""
    <DataMember>
    Public Property [EventDsc] As String = ""
    <DataMember>
    Public Property [StartDate] As System.DateTime = System.DateTime.Now
    <DataMember>
    Public Property [EndDate] As System.DateTime = System.DateTime.Now
    <DataMember>
    Public Property [DebtorTitle] As String = ""
    <DataMember>
    Public Property [DebtorFirstName] As String = ""
    <DataMember>
    Public Property [DebtorLastName] As String = ""
    <DataMember>
    Public Property [DebtorContactName] As String = ""
    <DataMember>
    Public Property [DebtorIndividual] As Boolean = False
    <DataMember>
    Public Property [BookerTitle] As String = ""
    <DataMember>
    Public Property [BookerFirstName] As String = ""
    <DataMember>
    Public Property [BookerLastName] As String = ""
    <DataMember>
    Public Property [PupilFirstName] As String = ""
    <DataMember>
    Public Property [PupilLastName] As String = ""


End Class
