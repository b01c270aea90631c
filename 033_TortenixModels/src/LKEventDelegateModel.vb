''' <summary>
''' Holds one delegate's booking on an event: the pupil, debtor and booker, status and dates, leave
''' and change requests, and two parallel money breakdowns, one for the deposit and one for the fee,
''' each with its own linked invoice transaction. It inherits BaseModel and meets ILKRowBaseModel
''' through Archive and an ID taken from EventDelegate.
''' </summary>
Public Class LKEventDelegateModel
    Inherits Xperios.Core.BaseModel
    Implements ILKRowBaseModel

#Region " Delegate Model "

    ''' <summary>
    ''' This is the row key, because ID returns it, so changing it changes the identity the
    ''' interface exposes.
    ''' </summary>
    Public Property EventDelegate As Guid

    Public Property EventID As Guid

    Public Property PupilID As Guid
    Public Property Debtor As Guid
    Public Property Booker As Guid
    Public Property Status As String

    Public Property StartDate As Date
    ''' <summary>
    ''' Only StartDate is required; the other dates are nullable, so a booking can lack a finish,
    ''' leave request, offer, invite or change request.
    ''' </summary>
    Public Property FinishDate As Date?
    Public Property LeaveRequestDate As Date?
    Public Property LeaveRequestInfo As String
    Public Property LeaveReasonInfo As String
    Public Property LeaveReason As Guid?
    Public Property ApplicationDateTime As Date
    Public Property ApplicationRef As String
    Public Property DiscountCodeID As Guid?

    Public Property Bursary1 As Guid?
    Public Property Bursary2 As Guid?

    Public Property VATCode As Guid
    Public Property VATRate As Single

    ''' <summary>
    ''' These deposit figures mirror the fee figures below, one for one: discount, each bursary,
    ''' goods value and VAT value.
    ''' </summary>
    Public Property DepositAmt As Decimal
    Public Property DepositDiscountCodeAmt As Decimal
    Public Property DepositBursary1Amt As Decimal
    Public Property DepositBursary2Amt As Decimal
    Public Property DepositGoodsValue As Decimal
    Public Property DepositVATValue As Decimal
    Public Property DepositInvoiceTransID As Guid?

    Public Property Fee As Decimal
    Public Property DiscountCodeAmt As Decimal
    Public Property Bursary1Amt As Decimal
    Public Property Bursary2Amt As Decimal
    Public Property GoodsValue As Decimal
    Public Property VATValue As Decimal
    Public Property InvoiceTransID As Guid?

    Public Property InterestSource As Guid?

    Public Property AdditionalInformationForm As Guid?

    Public Property OfferDate As Date?
    Public Property InviteDate As Date?
    Public Property ChangeRequestDate As Date?
    Public Property ChangeRequestInfo As String

    Public Property EventDsc As String

    Public Property ServiceType As Guid
    Public Property FirstName As String
    Public Property LastName As String

    Public Property BlockAllCommunication As Boolean

    ''' <summary>
    ''' Nullable, so an unknown transaction or paid value stays distinct from zero.
    ''' </summary>
    Public Property TransValue As Decimal?
    Public Property PaidValue As Decimal?

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            ' There is no setter, so ID can change only through EventDelegate.
            Return EventDelegate
        End Get
    End Property

#End Region

End Class
