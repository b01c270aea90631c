' Describes a pupil activity as flat properties: nullable Guid references to related records,
' Decimal amounts for fees, bursaries, discounts, deposits and VAT, and request, offer, start and
' finish dates. There are no initializers or attributes, so unset Guid? and Date? fields stay
' Nothing and Decimals stay zero.
Imports Tortenix.Xperios.Core

Public Class LKPupilActivityModel
    Inherits BaseModel

    Public Property GroupID As Guid?

    Public Property ExamSession As Guid?

    Public Property Audition As Guid?

    Public Property EventID As Guid?

    Public Property Study As Guid?

    Public Property ActivityRate As Guid?

    Public Property AdditionalInformationForm As Guid?

    ''' <summary>
    ''' Unlike the other dates, this one is not nullable, so an unset value reads as the Date
    ''' default rather than Nothing.
    ''' </summary>
    Public Property ApplicationDateTime As Date

    Public Property ApplicationRef As String

    Public Property BlockAllCommunication As Boolean

    Public Property Booker As Guid?

    ''' <summary>
    ''' Bursary1 and Bursary2 are parallel slots, and each Guid? pairs with its own Decimal amount,
    ''' which defaults to zero.
    ''' </summary>
    Public Property Bursary1 As Guid?

    Public Property Bursary1Amt As Decimal

    Public Property Bursary2 As Guid?

    Public Property Bursary2Amt As Decimal

    Public Property ChangeRequestDate As Date?

    Public Property ChangeRequestInfo As String

    Public Property Debtor As Guid?

    Public Property DepositAmt As Decimal

    Public Property DepositBursary1Amt As Decimal

    Public Property DepositBursary2Amt As Decimal

    Public Property DepositDiscountCodeAmt As Decimal

    Public Property DepositGoodsValue As Decimal

    Public Property DepositInvoiceTransID As Guid?

    Public Property DepositVATValue As Decimal

    Public Property DiscountCodeAmt As Decimal

    Public Property DiscountCodeID As Guid?

    Public Property Fee As Decimal

    Public Property FinishDate As Date?

    Public Property FirstName As String

    Public Property GoodsValue As Decimal

    Public Property InterestSource As Guid?

    Public Property InviteDate As Date?

    Public Property InvoiceTransID As Guid?

    Public Property LastName As String

    Public Property LeaveReason As Guid?

    Public Property Subject As Guid?

    Public Property LeaveReasonInfo As String

    Public Property LeaveRequestDate As Date?

    Public Property LeaveRequestInfo As String

    Public Property OfferDate As Date?

    Public Property PupilID As Guid?

    Public Property PaidValue As Decimal

    ''' <summary>
    ''' ServiceType and VATCode are not nullable, so they cannot be Nothing and default to
    ''' Guid.Empty.
    ''' </summary>
    Public Property ServiceType As Guid

    Public Property StartDate As Date?

    Public Property Status As String

    Public Property TransValue As Decimal

    Public Property VATCode As Guid

    ''' <summary>
    ''' VATRate is a Single while the amounts are Decimal, so combining them converts between
    ''' floating-point and Decimal.
    ''' </summary>
    Public Property VATRate As Single

    Public Property VATValue As Decimal

    Public Property ExamBoardGrade As Guid?

    Public Property ExamCentre As Guid?

    Public Property Remission As Guid?

    Public Property CentreID As Guid?

    Public Property ResourceGroup As Guid?

End Class
