''' <summary>
''' Serializable ledger line holding a narrative, the transaction's date and value, and an
''' outstanding amount; the money fields are Decimal, so arithmetic on them is exact.
''' </summary>
<Runtime.Serialization.DataContract()>
Public Class dtoLiveLedgerInfo

    <Runtime.Serialization.DataMember()> Public Property Narrative As String
    <Runtime.Serialization.DataMember()> Public Property OutstandingValue As Decimal
    <Runtime.Serialization.DataMember()> Public Property TransDate As DateTime
    <Runtime.Serialization.DataMember()> Public Property TransValue As Decimal
End Class
