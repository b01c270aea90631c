' Serializable record pairing a free-text narrative with a decimal amount.
Imports System.Runtime.Serialization

<DataContract()>
Public Class dtoGiftAidAdjustment
    <DataMember()> Public Property Narrative As String
    <DataMember()> Public Property Amount As Decimal
End Class
