' Holds one sponsor lookup row: ID, sponsor description, archive flag and a debtor name, each
' serialized as a data member.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports Tortenix.Manager.DataObject

<Serializable>
<DataContract>
Public Class dtoSponsorLookup
    Inherits Manager.DataObject.DataObjectLookupRowBase

    <DataMember>
    Public Overrides Property ID As Nullable(Of Guid)
    <DataMember, DisplayName("Sponsor Description")>
    Public Property SponsorDsc As String
    <DataMember>
    Public Property Archive As Boolean
    ''' <summary>
    ''' Held as plain text, not as a key to another row.
    ''' </summary>
    <DataMember, DisplayName("Debtor Name")>
    Public Property DebtorName As String
End Class
