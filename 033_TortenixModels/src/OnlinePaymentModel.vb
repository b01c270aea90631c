' Records one online card payment for serialization: who paid, when and how much. It also keeps
' the provider's reference, authorisation and card details as text. The schedule line and invoice
' links are nullable Guids, so a payment can exist without either one.
Imports System.Runtime.Serialization

Public Class OnlinePaymentModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    <DataMember()> _
    Public Property OnlinePayment As System.Guid
    <DataMember()> _
    Public Property CardScheduleLine As System.Nullable(Of System.Guid)
    <DataMember()> _
    Public Property InvoiceTransID As System.Nullable(Of System.Guid)
    <DataMember()> _
    Public Property Debtor As System.Guid
    <DataMember()> _
    Public Property TransDate As Date
    <DataMember()> _
    Public Property TransValue As Decimal
    <DataMember()> _
    Public Property AuthorisationCode As String
    <DataMember()> _
    Public Property SecurityKey As String
    <DataMember()> _
    Public Property PaymentTransactionRef As String
    <DataMember()> _
    Public Property Status As String
    <DataMember()> _
    Public Property Provider As String
    <DataMember()> _
    Public Property Last4Digits As String
    <DataMember()> _
    Public Property CardType As String
    <DataMember()> _
    Public Property Expires As String

    Public Sub New()
        OnlinePayment = System.Guid.NewGuid()
        ' Nothing here means no schedule line or invoice is linked. This differs from Debtor,
        ' which uses Guid.Empty for no value.
        CardScheduleLine = Nothing
        InvoiceTransID = Nothing
        Debtor = Guid.Empty
        ' TransDate defaults to the local clock when the object is built, not to the time the
        ' payment is actually made.
        TransDate = Date.Now
        TransValue = 0
        AuthorisationCode = ""
        SecurityKey = ""
        PaymentTransactionRef = ""
        Status = ""
        Provider = ""
        Last4Digits = ""
        CardType = ""
        Expires = ""
    End Sub

End Class
