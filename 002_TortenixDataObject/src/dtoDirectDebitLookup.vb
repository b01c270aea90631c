' Serializable lookup row carrying a direct debit record ID and its reference, which DisplayName
' captions for display.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable>
<DataContract>
Public Class dtoDirectDebitLookup
    Inherits DataObjectLookupRowBase
    <DataMember> Public Overrides Property ID As Guid?
    <DataMember> <DisplayName("Direct Debit Reference")> Public Property DDRef As String
End Class
