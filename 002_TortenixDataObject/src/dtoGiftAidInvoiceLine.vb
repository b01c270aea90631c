' Invoice line for serialization, holding a narrative, a ledger short code, an amount, and payment
' and adjustment lists that start empty on construction.
Imports System.Runtime.Serialization

<DataContract()>
<KnownType(GetType(dtoGiftAidPayment))>
Public Class dtoGiftAidInvoiceLine
    <DataMember()> Public Property Narrative As String
    <DataMember()> Public Property LedgerCodeShortCode As String
    <DataMember()> Public Property Amount As Decimal
    ''' <summary>
    ''' DataContractSerializer does not run these initialisers, so a received line can hold Nothing
    ''' here if the list was absent from the data.
    ''' </summary>
    <DataMember()> Public Property PaymentList As New List(Of dtoGiftAidPayment)
    <DataMember()> Public Property AdjustmentList As New List(Of dtoGiftAidAdjustment)

End Class
