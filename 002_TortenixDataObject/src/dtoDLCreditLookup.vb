' Serializable lookup row carrying a record ID and a contact name for transfer.
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable>
<DataContract>
Public Class dtoDLCreditLookup
    Inherits DataObjectLookupRowBase
    <DataMember> Public Overrides Property ID As Guid?
    <DataMember> Public Property ContactName As String
End Class
