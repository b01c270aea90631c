' A serializable record of one study payment, built on ListBaseModel, holding the fee, bursary and
' discount amounts, goods and VAT values, the amount paid, card details from a payment provider,
' and up to eleven further dated instalments. The parameterless constructor gives each new
' instance its own key and timestamp. It also sets every amount to zero, every text field to an
' empty string and every optional link or date to Nothing, so consumers never meet a null string
' on a fresh record.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class StudyPaymentModel
    Inherits ListBaseModel

    ''' <summary>
    ''' Key of this payment record, generated fresh in the constructor rather than supplied by the
    ''' caller.
    ''' </summary>
    <DataMember> Public Property StudyPayment As Guid
    <DataMember> Public Property StudyPaymentDateTime As Date
    ''' <summary>
    ''' Not nullable, so an unassigned member is represented by Guid.Empty rather than Nothing.
    ''' </summary>
    <DataMember> Public Property StudyMember As Guid
    <DataMember> Public Property Fee As Decimal
    <DataMember> Public Property Bursary1Amt As Decimal
    <DataMember> Public Property Bursary2Amt As Decimal
    <DataMember> Public Property DiscountCodeAmt As Decimal
    <DataMember> Public Property GoodsValue As Decimal
    <DataMember> Public Property VATValue As Decimal
    <DataMember> Public Property PaidAmount As Decimal
    <DataMember> Public Property CardFirstName As String
    <DataMember> Public Property CardLastName As String
    <DataMember> Public Property Provider As String
    <DataMember> Public Property SecurityKey As String
    <DataMember> Public Property AuthorisationCode As String
    <DataMember> Public Property Last4Digits As String
    <DataMember> Public Property CardType As String
    <DataMember> Public Property Expires As String
    <DataMember> Public Property PaymentTransactionRef As String
    ''' <summary>
    ''' Nullable, unlike StudyMember, so a payment with no linked transaction holds Nothing instead
    ''' of an empty Guid.
    ''' </summary>
    <DataMember> Public Property PaymentTransaction As Guid?
    <DataMember> Public Property PaymentOptionNo As Integer
    ''' <summary>
    ''' PaymentDate2 to PaymentDate12 pair by suffix with Payment2 to Payment12; the dates are
    ''' nullable so an unused slot keeps Nothing while its amount stays 0.
    ''' </summary>
    <DataMember> Public Property PaymentDate2 As Date?
    <DataMember> Public Property PaymentDate3 As Date?
    <DataMember> Public Property PaymentDate4 As Date?
    <DataMember> Public Property PaymentDate5 As Date?
    <DataMember> Public Property PaymentDate6 As Date?
    <DataMember> Public Property PaymentDate7 As Date?
    <DataMember> Public Property PaymentDate8 As Date?
    <DataMember> Public Property PaymentDate9 As Date?
    <DataMember> Public Property PaymentDate10 As Date?
    <DataMember> Public Property PaymentDate11 As Date?
    <DataMember> Public Property PaymentDate12 As Date?
    <DataMember> Public Property Payment2 As Decimal
    <DataMember> Public Property Payment3 As Decimal
    <DataMember> Public Property Payment4 As Decimal
    <DataMember> Public Property Payment5 As Decimal
    <DataMember> Public Property Payment6 As Decimal
    <DataMember> Public Property Payment7 As Decimal
    <DataMember> Public Property Payment8 As Decimal
    <DataMember> Public Property Payment9 As Decimal
    <DataMember> Public Property Payment10 As Decimal
    <DataMember> Public Property Payment11 As Decimal
    <DataMember> Public Property Payment12 As Decimal
    <DataMember> Public Property Status As String
    <DataMember> Public Property CardTransaction As Guid?
    <DataMember> Public Property CardSchedule As Guid?
    <DataMember> Public Property InvoiceTransID As Guid?

    ' Constructors
    Public Sub New()
        ' NewGuid gives every instance a distinct key, and Date.Now records local time at
        ' construction, not UTC.
        Me.StudyPayment = Guid.NewGuid
        Me.StudyPaymentDateTime = Date.Now
        ' The caller must assign the real member after construction; Guid.Empty is left until
        ' then.
        Me.StudyMember = Guid.Empty
        Me.Fee = 0
        Me.Bursary1Amt = 0
        Me.Bursary2Amt = 0
        Me.DiscountCodeAmt = 0
        Me.GoodsValue = 0
        Me.VATValue = 0
        Me.PaidAmount = 0
        ' Text fields start as empty strings rather than Nothing, so string operations on a fresh
        ' record do not need null checks.
        Me.CardFirstName = ""
        Me.CardLastName = ""
        Me.Provider = ""
        Me.SecurityKey = ""
        Me.AuthorisationCode = ""
        Me.Last4Digits = ""
        Me.CardType = ""
        Me.Expires = ""
        Me.PaymentTransactionRef = ""
        ' Optional links and instalment dates start as Nothing rather than Guid.Empty or a default
        ' date.
        Me.PaymentTransaction = Nothing
        Me.PaymentOptionNo = 0
        Me.PaymentDate2 = Nothing
        Me.PaymentDate3 = Nothing
        Me.PaymentDate4 = Nothing
        Me.PaymentDate5 = Nothing
        Me.PaymentDate6 = Nothing
        Me.PaymentDate7 = Nothing
        Me.PaymentDate8 = Nothing
        Me.PaymentDate9 = Nothing
        Me.PaymentDate10 = Nothing
        Me.PaymentDate11 = Nothing
        Me.PaymentDate12 = Nothing
        Me.Payment2 = 0
        Me.Payment3 = 0
        Me.Payment4 = 0
        Me.Payment5 = 0
        Me.Payment6 = 0
        Me.Payment7 = 0
        Me.Payment8 = 0
        Me.Payment9 = 0
        Me.Payment10 = 0
        Me.Payment11 = 0
        Me.Payment12 = 0
        Me.Status = ""
        Me.CardTransaction = Nothing
        Me.CardSchedule = Nothing
        Me.InvoiceTransID = Nothing
    End Sub

End Class
