' Holds one ledger code row for lookup lists, giving a short and a full description, an archive
' flag and an external sync code, all exchanged as data contract members.
Imports Tortenix.Manager.DataObject
Imports System.ComponentModel

<Serializable(), Runtime.Serialization.DataContract()> Public Class dtoLedgerCodeLookup
    Inherits DataObjectLookupRowBase

    <Runtime.Serialization.DataMember()>
    Public Overrides Property ID As Guid?

    <Runtime.Serialization.DataMember(), DisplayName("Ledger Code Short Description")>
    Public Property LedgerCodeShortDsc As String

    <Runtime.Serialization.DataMember(), DisplayName("Ledger Code Description")>
    Public Property LedgerCodeDsc As String

    <Runtime.Serialization.DataMember()>
    Public Property ExternalSyncCode As String

    <Runtime.Serialization.DataMember()>
    Public Property Archive As Boolean

End Class
