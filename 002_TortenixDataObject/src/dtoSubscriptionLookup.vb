' Holds one subscription lookup row: ID, name, two Guid keys and an archive flag.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports Tortenix.Manager.DataObject

<Serializable>
<DataContract>
Public Class dtoSubscriptionLookup
    Inherits Manager.DataObject.DataObjectLookupRowBase

    <DataMember>
    Public Overrides Property ID As Nullable(Of Guid)
    <DataMember, DisplayName("Subscription Name")>
    Public Property Name As String
    ''' <summary>
    ''' Unlike ID, these keys are non-nullable Guids, so each row always holds a value for both.
    ''' </summary>
    <DataMember>
    Public Property BillingType As Guid
    <DataMember>
    Public Property ActivityRate As Guid
    <DataMember>
    Public Property Archive As Boolean
End Class
