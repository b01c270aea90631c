' Describes a ledger code by GUID, with long and short descriptions and a separate code string for
' external sync.
Imports System.Runtime.Serialization

Namespace ExternalSync
<DataContract()>
Public Class dtoLedgerCode

    <DataMember()>
    Public Property LedgerCodeID As Guid

    <DataMember()>
    Public Property LedgerCodeDsc As String

    <DataMember()>
    Public Property LedgerCodeShortDsc As String

    <DataMember()>
    Public Property ExternalSyncCode As String

End Class
End Namespace
