''' <summary>
''' Holds one payment record for an event delegate as auto-implemented properties, each marked as a
''' data member for data-contract serialization. The constructor gives every backing field a
''' default, so a new instance starts with a fresh key, its creation time, zero amounts, empty
''' strings and unset nullable values. No method here computes or checks anything, so amounts such
''' as goods value, VAT and paid amount, and the instalment slots, agree only if the code that fills
''' them keeps them so.
''' </summary>
Public Class EventPaymentModel
    Inherits Xperios.Core.ListBaseModel
    ''' <summary>
    ''' Assigns the compiler-generated backing fields directly rather than going through the
    ''' properties. These defaults apply only to instances built with New: the data-contract
    ''' serializer creates objects without calling constructors, so a deserialized instance whose
    ''' payload omits a string member holds Nothing rather than the empty string set here.
    ''' </summary>
    Public Sub New()
        ' Each construction draws a new random GUID as the record key, so keeping an existing
        ' record's key means overwriting this value.
        _EventPayment = System.Guid.NewGuid
        ' Date.Now is local machine time at construction, not the time the payment is saved or
        ' processed.
        _EventPaymentDateTime = Date.Now
        ' Guid.Empty stands for no linked delegate until a caller assigns one.
        _EventDelegate = System.Guid.Empty
        _EventPaymentType = ""
        _Fee = 0
        _Bursary1Amt = 0
        _Bursary2Amt = 0
        _DiscountCodeAmt = 0
        _GoodsValue = 0
        _VATValue = 0
        _PaidAmount = 0
        _CardFirstName = ""
        _CardLastName = ""
        _Provider = ""
        _SecurityKey = ""
        _AuthorisationCode = ""
        _Last4Digits = ""
        _CardType = ""
        _Expires = ""
        _PaymentTransactionRef = ""
        ' The nullable Guid links start as Nothing, which tells an unlinked reference apart from
        ' the Guid.Empty used for EventDelegate.
        _PaymentTransaction = Nothing
        _PaymentOptionNo = 0
        ' Instalment slots run from 2 to 12 with no slot 1, and each PaymentDateN pairs with
        ' PaymentN by number. An unused slot is a Nothing date with a zero amount.
        _PaymentDate2 = Nothing
        _PaymentDate3 = Nothing
        _PaymentDate4 = Nothing
        _PaymentDate5 = Nothing
        _PaymentDate6 = Nothing
        _PaymentDate7 = Nothing
        _PaymentDate8 = Nothing
        _PaymentDate9 = Nothing
        _PaymentDate10 = Nothing
        _PaymentDate11 = Nothing
        _PaymentDate12 = Nothing
        _Payment2 = 0
        _Payment3 = 0
        _Payment4 = 0
        _Payment5 = 0
        _Payment6 = 0
        _Payment7 = 0
        _Payment8 = 0
        _Payment9 = 0
        _Payment10 = 0
        _Payment11 = 0
        _Payment12 = 0
        _Status = ""
        _CardTransaction = Nothing
        _CardSchedule = Nothing
        _InvoiceTransID = Nothing
    End Sub
    <Runtime.Serialization.DataMember()> Public Property EventPayment As System.Guid
    <Runtime.Serialization.DataMember()> Public Property EventPaymentDateTime As System.DateTime
    <Runtime.Serialization.DataMember()> Public Property EventDelegate As System.Guid
    <Runtime.Serialization.DataMember()> Public Property EventPaymentType As String
    <Runtime.Serialization.DataMember()> Public Property Fee As Decimal
    <Runtime.Serialization.DataMember()> Public Property Bursary1Amt As Decimal
    <Runtime.Serialization.DataMember()> Public Property Bursary2Amt As Decimal
    <Runtime.Serialization.DataMember()> Public Property DiscountCodeAmt As Decimal
    <Runtime.Serialization.DataMember()> Public Property GoodsValue As Decimal
    <Runtime.Serialization.DataMember()> Public Property VATValue As Decimal
    <Runtime.Serialization.DataMember()> Public Property PaidAmount As Decimal
    <Runtime.Serialization.DataMember()> Public Property CardFirstName As String
    <Runtime.Serialization.DataMember()> Public Property CardLastName As String
    <Runtime.Serialization.DataMember()> Public Property Provider As String
    <Runtime.Serialization.DataMember()> Public Property SecurityKey As String
    <Runtime.Serialization.DataMember()> Public Property AuthorisationCode As String
    <Runtime.Serialization.DataMember()> Public Property Last4Digits As String
    <Runtime.Serialization.DataMember()> Public Property CardType As String
    <Runtime.Serialization.DataMember()> Public Property Expires As String
    <Runtime.Serialization.DataMember()> Public Property PaymentTransactionRef As String
    <Runtime.Serialization.DataMember()> Public Property PaymentTransaction As System.Guid?
    ''' <summary>
    ''' Starts at 0, and nothing in this class ties it to how many numbered instalment slots are
    ''' filled.
    ''' </summary>
    <Runtime.Serialization.DataMember()> Public Property PaymentOptionNo As Integer
    <Runtime.Serialization.DataMember()> Public Property PaymentDate2 As Date?
    <Runtime.Serialization.DataMember()> Public Property PaymentDate3 As Date?
    <Runtime.Serialization.DataMember()> Public Property PaymentDate4 As Date?
    <Runtime.Serialization.DataMember()> Public Property PaymentDate5 As Date?
    <Runtime.Serialization.DataMember()> Public Property PaymentDate6 As Date?
    <Runtime.Serialization.DataMember()> Public Property PaymentDate7 As Date?
    <Runtime.Serialization.DataMember()> Public Property PaymentDate8 As Date?
    <Runtime.Serialization.DataMember()> Public Property PaymentDate9 As Date?
    <Runtime.Serialization.DataMember()> Public Property PaymentDate10 As Date?
    <Runtime.Serialization.DataMember()> Public Property PaymentDate11 As Date?
    <Runtime.Serialization.DataMember()> Public Property PaymentDate12 As Date?
    <Runtime.Serialization.DataMember()> Public Property Payment2 As Decimal
    <Runtime.Serialization.DataMember()> Public Property Payment3 As Decimal
    <Runtime.Serialization.DataMember()> Public Property Payment4 As Decimal
    <Runtime.Serialization.DataMember()> Public Property Payment5 As Decimal
    <Runtime.Serialization.DataMember()> Public Property Payment6 As Decimal
    <Runtime.Serialization.DataMember()> Public Property Payment7 As Decimal
    <Runtime.Serialization.DataMember()> Public Property Payment8 As Decimal
    <Runtime.Serialization.DataMember()> Public Property Payment9 As Decimal
    <Runtime.Serialization.DataMember()> Public Property Payment10 As Decimal
    <Runtime.Serialization.DataMember()> Public Property Payment11 As Decimal
    <Runtime.Serialization.DataMember()> Public Property Payment12 As Decimal
    <Runtime.Serialization.DataMember()> Public Property Status As String
    <Runtime.Serialization.DataMember()> Public Property CardTransaction As System.Guid?
    <Runtime.Serialization.DataMember()> Public Property CardSchedule As System.Guid?
    <Runtime.Serialization.DataMember()> Public Property InvoiceTransID As System.Guid?
End Class
