' Holds one journal row for a lookup list: its identifier, transaction date and transaction
' number, all serialised as data members.
Imports Tortenix.Manager.DataObject
Imports System.ComponentModel

<Serializable(), Runtime.Serialization.DataContract()> Public Class dtoJournalLookup
    Inherits DataObjectLookupRowBase

    <Runtime.Serialization.DataMember()>
    Public Overrides Property ID As Guid?

    <Runtime.Serialization.DataMember()>
    Public Property TransDate As Date

    <Runtime.Serialization.DataMember()>
    Public Property TransNo As Integer

End Class
