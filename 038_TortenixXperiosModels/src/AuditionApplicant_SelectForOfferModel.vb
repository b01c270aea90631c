''' <summary>
''' Holds one applicant row prepared for an offer. It carries the entity and parent identifiers, an
''' optional debtor, the activity and pupil names, the application reference and the status. It also
''' carries the pricing terms: VAT code and rate, capacity, cost, payment deadline, deposit,
''' installment and discount flags, bursary descriptions and an optional discount code. Each value
''' sits in a private field behind a data-member property, so serialization goes through the
''' accessors, and the class does no calculation of its own.
''' </summary>
Public Class AuditionApplicant_SelectForOfferModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    ''' <summary>
    ''' Only EntityID gets a random Guid per instance; ParentID and VATCode start as Guid.Empty, so
    ''' an unloaded reference shows as empty rather than as a made-up link.
    ''' </summary>
    Private _EntityID As Guid = Guid.NewGuid()
    <Runtime.Serialization.DataMember()> _
    Public Property EntityID As Guid
        Get
            Return _EntityID
        End Get
        Set(ByVal value As Guid)
            _EntityID = value
        End Set
    End Property

    Private _ParentID As Guid = Guid.Empty
    <Runtime.Serialization.DataMember()> _
    Public Property ParentID As Guid
        Get
            Return _ParentID
        End Get
        Set(ByVal value As Guid)
            _ParentID = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing means no debtor is attached, so test HasValue before reading Value.
    ''' </summary>
    Private _Debtor As Guid? = Nothing
    <Runtime.Serialization.DataMember()> _
    Public Property Debtor As Guid?
        Get
            Return _Debtor
        End Get
        Set(ByVal value As Guid?)
            _Debtor = value
        End Set
    End Property

    Private _ActivityDsc As String = ""
    <Runtime.Serialization.DataMember()> _
    Public Property ActivityDsc As String
        Get
            Return _ActivityDsc
        End Get
        Set(ByVal value As String)
            _ActivityDsc = value
        End Set
    End Property

    Private _PupilName As String = ""
    <Runtime.Serialization.DataMember()> _
    Public Property PupilName As String
        Get
            Return _PupilName
        End Get
        Set(ByVal value As String)
            _PupilName = value
        End Set
    End Property

    Private _ApplicationRef As String = ""
    <Runtime.Serialization.DataMember()> _
    Public Property ApplicationRef As String
        Get
            Return _ApplicationRef
        End Get
        Set(ByVal value As String)
            _ApplicationRef = value
        End Set
    End Property

    Private _Status As String = ""
    <Runtime.Serialization.DataMember()> _
    Public Property Status As String
        Get
            Return _Status
        End Get
        Set(ByVal value As String)
            _Status = value
        End Set
    End Property

    ''' <summary>
    ''' OfferDiscounts and OfferInstallments both start False, so a new model offers neither until
    ''' they are set.
    ''' </summary>
    Private _OfferDiscounts As Boolean = False
    <Runtime.Serialization.DataMember()> _
    Public Property OfferDiscounts As Boolean
        Get
            Return _OfferDiscounts
        End Get
        Set(ByVal value As Boolean)
            _OfferDiscounts = value
        End Set
    End Property

    Private _VATCode As Guid = Guid.Empty
    <Runtime.Serialization.DataMember()> _
    Public Property VATCode As Guid
        Get
            Return _VATCode
        End Get
        Set(ByVal value As Guid)
            _VATCode = value
        End Set
    End Property

    ''' <summary>
    ''' In Visual Basic, multiplying Cost (a Decimal) by this Single yields a Single, so code that
    ''' needs a Decimal result converts the rate first, for example with CDec; no range is enforced
    ''' here.
    ''' </summary>
    Private _VATRate As Single = 0
    <Runtime.Serialization.DataMember()> _
    Public Property VATRate As Single
        Get
            Return _VATRate
        End Get
        Set(ByVal value As Single)
            _VATRate = value
        End Set
    End Property

    Private _ApplicantsRequireApproval As Boolean = False
    <Runtime.Serialization.DataMember()> _
    Public Property ApplicantsRequireApproval As Boolean
        Get
            Return _ApplicantsRequireApproval
        End Get
        Set(ByVal value As Boolean)
            _ApplicantsRequireApproval = value
        End Set
    End Property

    Private _Capacity As Integer = 0
    <Runtime.Serialization.DataMember()> _
    Public Property Capacity As Integer
        Get
            Return _Capacity
        End Get
        Set(ByVal value As Integer)
            _Capacity = value
        End Set
    End Property

    Private _Cost As Decimal = 0.00D
    <Runtime.Serialization.DataMember()> _
    Public Property Cost As Decimal
        Get
            Return _Cost
        End Get
        Set(ByVal value As Decimal)
            _Cost = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing means no payment deadline has been set; a value holds the due date.
    ''' </summary>
    Private _PaymentDueBy As DateTime? = Nothing
    <Runtime.Serialization.DataMember()> _
    Public Property PaymentDueBy As DateTime?
        Get
            Return _PaymentDueBy
        End Get
        Set(ByVal value As DateTime?)
            _PaymentDueBy = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as an Integer, so it cannot hold fractions, unlike the Decimal Cost; no relation to
    ''' Cost is enforced here.
    ''' </summary>
    Private _Deposit As Integer = 0
    <Runtime.Serialization.DataMember()> _
    Public Property Deposit As Integer
        Get
            Return _Deposit
        End Get
        Set(ByVal value As Integer)
            _Deposit = value
        End Set
    End Property

    Private _OfferInstallments As Boolean = False
    <Runtime.Serialization.DataMember()> _
    Public Property OfferInstallments As Boolean
        Get
            Return _OfferInstallments
        End Get
        Set(ByVal value As Boolean)
            _OfferInstallments = value
        End Set
    End Property

    ''' <summary>
    ''' Both bursary descriptions start as empty strings, and the model holds no other bursary data,
    ''' so an unused slot shows here as an empty description.
    ''' </summary>
    Private _Bursary1Dsc As String = ""
    <Runtime.Serialization.DataMember()> _
    Public Property Bursary1Dsc As String
        Get
            Return _Bursary1Dsc
        End Get
        Set(ByVal value As String)
            _Bursary1Dsc = value
        End Set
    End Property

    Private _Bursary2Dsc As String = ""
    <Runtime.Serialization.DataMember()> _
    Public Property Bursary2Dsc As String
        Get
            Return _Bursary2Dsc
        End Get
        Set(ByVal value As String)
            _Bursary2Dsc = value
        End Set
    End Property

    ''' <summary>
    ''' The discount fields form a group: the ID and value are nullable and start as Nothing, the
    ''' code itself starts as Nothing, and the type and description start empty, so test the ID or
    ''' value for presence rather than the strings.
    ''' </summary>
    Private _DiscountCodeID As Guid? = Nothing
    <Runtime.Serialization.DataMember()> _
    Public Property DiscountCodeID As Guid?
        Get
            Return _DiscountCodeID
        End Get
        Set(ByVal value As Guid?)
            _DiscountCodeID = value
        End Set
    End Property

    Private _DiscountCodeType As String = ""
    <Runtime.Serialization.DataMember()> _
    Public Property DiscountCodeType As String
        Get
            Return _DiscountCodeType
        End Get
        Set(ByVal value As String)
            _DiscountCodeType = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing means no discount value, which is not the same as 0; like VATRate it is a Single, so
    ''' the same conversion applies when combining it with Cost.
    ''' </summary>
    Private _DiscountCodeValue As Single? = Nothing
    <Runtime.Serialization.DataMember()> _
    Public Property DiscountCodeValue As Single?
        Get
            Return _DiscountCodeValue
        End Get
        Set(ByVal value As Single?)
            _DiscountCodeValue = value
        End Set
    End Property

    ''' <summary>
    ''' Starts as Nothing rather than an empty string, unlike the fields around it, so string
    ''' operations on it must allow for Nothing.
    ''' </summary>
    Private _DiscountCode As String = Nothing
    <Runtime.Serialization.DataMember()> _
    Public Property DiscountCode As String
        Get
            Return _DiscountCode
        End Get
        Set(ByVal value As String)
            _DiscountCode = value
        End Set
    End Property

    Private _DiscountCodeDsc As String = ""
    <Runtime.Serialization.DataMember()> _
    Public Property DiscountCodeDsc As String
        Get
            Return _DiscountCodeDsc
        End Get
        Set(ByVal value As String)
            _DiscountCodeDsc = value
        End Set
    End Property

End Class
