' Exposes a pupil booking as read-only columns over a settable LKPupilActivityModel, and is the
' base that ILKGroupMemberViewModel and ILKHireViewModel inherit. Money is split into a deposit
' set and a main set with matching parts. Each set has an amount, a discount code amount, two
' bursary amounts, goods and VAT values, and an invoice transaction Guid.
Imports Tortenix.Xperios.Models

''' <summary>
''' Interface for the PupilActivity VIew Model
''' </summary>
Public Interface ILKPupilActivityViewModel
    Inherits ILKBaseViewModel

    Property LKPupilActivityModel As LKPupilActivityModel

    ReadOnly Property PupilID As Guid?

    ReadOnly Property Debtor As Guid?

    ReadOnly Property Booker As Guid?

    ReadOnly Property Status As String

    ReadOnly Property StartDate As Date?

    ReadOnly Property FinishDate As Date?

    ReadOnly Property LeaveRequestDate As Date?

    ReadOnly Property LeaveRequestInfo As String

    ReadOnly Property LeaveReasonInfo As String

    ReadOnly Property LeaveReason As Guid?

    ''' <summary>
    ''' ApplicationDateTime is the only non-nullable date here; every other date is Date? and may be
    ''' Nothing.
    ''' </summary>
    ReadOnly Property ApplicationDateTime As Date

    ReadOnly Property ApplicationRef As String

    ReadOnly Property DiscountCodeID As Guid?

    ReadOnly Property Bursary1 As Guid?

    ReadOnly Property Bursary2 As Guid?

    ReadOnly Property VATCode As Guid

    ''' <summary>
    ''' VATRate is a Single while the amounts are Decimal. In Visual Basic, a Decimal multiplied by
    ''' a Single is evaluated as Single, so 100D * 0.2F yields a Single.
    ''' </summary>
    ReadOnly Property VATRate As Single

    ReadOnly Property DepositAmt As Decimal

    ReadOnly Property DepositDiscountCodeAmt As Decimal

    ReadOnly Property DepositBursary1Amt As Decimal

    ReadOnly Property DepositBursary2Amt As Decimal

    ReadOnly Property DepositGoodsValue As Decimal

    ReadOnly Property DepositVATValue As Decimal

    ReadOnly Property DepositInvoiceTransID As Guid?

    ReadOnly Property Fee As Decimal

    ReadOnly Property DiscountCodeAmt As Decimal

    ReadOnly Property Bursary1Amt As Decimal

    ReadOnly Property Bursary2Amt As Decimal

    ReadOnly Property GoodsValue As Decimal

    ReadOnly Property VATValue As Decimal

    ReadOnly Property InvoiceTransID As Guid?

    ReadOnly Property InterestSource As Guid?

    ReadOnly Property AdditionalInformationForm As Guid?

    ReadOnly Property OfferDate As Date?

    ReadOnly Property InviteDate As Date?

    ReadOnly Property ChangeRequestDate As Date?

    ReadOnly Property ChangeRequestInfo As String

    ReadOnly Property ServiceType As Guid

    ReadOnly Property FirstName As String

    ReadOnly Property LastName As String

    ReadOnly Property BlockAllCommunication As Boolean

    ReadOnly Property TransValue As Decimal

    ReadOnly Property PaidValue As Decimal
    ReadOnly Property Balance As Decimal
End Interface
