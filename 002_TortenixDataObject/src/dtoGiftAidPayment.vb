''' <summary>
''' Payment line for gift aid, with constructor defaults for amount, receipt type, a fresh line ID
''' and today's date.
''' </summary>
<Runtime.Serialization.DataContract()> _
Public Class dtoGiftAidPayment
    ''' <summary>
    ''' DataContractSerializer skips constructors, so these defaults apply only to objects created
    ''' in code.
    ''' </summary>
    Public Sub New()
        MyBase.New
        Me.Amount = 0
        Me.ReceiptType = 0
        Me.PayslipLineID = Guid.NewGuid
        Me.PaymentDate = Date.Today
    End Sub

    <Runtime.Serialization.DataMember()> _
    Public Property Amount As Decimal

    <Runtime.Serialization.DataMember()> _
    Public Property ReceiptType As Byte

    <Runtime.Serialization.DataMember()> _
    Public Property PayslipLineID As Guid

    <Runtime.Serialization.DataMember()> _
    Public Property PaymentDate As Date

End Class
