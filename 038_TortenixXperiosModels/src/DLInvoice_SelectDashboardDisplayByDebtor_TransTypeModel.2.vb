Imports Tortenix.Xperios.Core

''' <summary>
''' One invoice line as shown on a payer's dashboard. Every property is a plain field with no
''' validation, so negative amounts, empty strings and Nothing pass straight through. DataMember is
''' given no explicit Name, so renaming a property also renames its serialised member.
''' </summary>
Public Class DLInvoice_SelectDashboardDisplayByDebtor_TransTypeModel
    Inherits BaseModel

    ''' <summary>
    ''' Adding a constructor with parameters would remove the implicit parameterless one, which code
    ''' creating instances by reflection may rely on. Keep this one if others are added.
    ''' </summary>
    Public Sub New()

    End Sub

#Region " Entity Property: TransID                                                "

    ''' <summary>
    ''' A new instance gets a fresh random id rather than Guid.Empty, so comparing with Guid.Empty
    ''' cannot detect an unfilled row. If DataContractSerializer reads the object back, field
    ''' initialisers do not run, and a missing member stays Guid.Empty instead.
    ''' </summary>
    Dim _TransID As Guid = Guid.NewGuid

    <Runtime.Serialization.DataMember>
    Public Property TransID() As Guid
        Get
            Return _TransID
        End Get
        Set(ByVal value As Guid)
            _TransID = value
        End Set
    End Property

#End Region

#Region " Entity Property: TransType                                                "

    Dim _TransType As Int32 = 0

    <Runtime.Serialization.DataMember>
    Public Property TransType() As Int32
        Get
            Return _TransType
        End Get
        Set(ByVal value As Int32)
            _TransType = value
        End Set
    End Property

#End Region

#Region " Entity Property: TransLineID                                                "

    ''' <summary>
    ''' Defaults to Guid.Empty, unlike TransID, so an unset line id can be detected.
    ''' </summary>
    Dim _TransLineID As Guid = Guid.Empty

    <Runtime.Serialization.DataMember>
    Public Property TransLineID() As Guid
        Get
            Return _TransLineID
        End Get
        Set(ByVal value As Guid)
            _TransLineID = value
        End Set
    End Property

#End Region

#Region " Entity Property: Narrative                                                "

    ''' <summary>
    ''' Text defaults differ across this class. Narrative and most descriptions start as Nothing,
    ''' but DiscountDsc starts as "". Callers should test with String.IsNullOrEmpty rather than
    ''' either value alone.
    ''' </summary>
    Dim _Narrative As String = Nothing

    <Runtime.Serialization.DataMember>
    Public Property Narrative() As String
        Get
            Return _Narrative
        End Get
        Set(ByVal value As String)
            _Narrative = value
        End Set
    End Property

#End Region

#Region " Entity Property: RemissionAmt                                                "

    ''' <summary>
    ''' The six reductions are held separately: remission, subsidy, discount, discount code, sibling
    ''' and multi. Nothing in this class sums them or checks them against Cost or GoodsValue, so any
    ''' total is left to the caller.
    ''' </summary>
    Dim _RemissionAmt As Decimal = 0

    <Runtime.Serialization.DataMember>
    Public Property RemissionAmt() As Decimal
        Get
            Return _RemissionAmt
        End Get
        Set(ByVal value As Decimal)
            _RemissionAmt = value
        End Set
    End Property

#End Region

#Region " Entity Property: SubsidyAmt                                                "

    Dim _SubsidyAmt As Decimal = 0

    <Runtime.Serialization.DataMember>
    Public Property SubsidyAmt() As Decimal
        Get
            Return _SubsidyAmt
        End Get
        Set(ByVal value As Decimal)
            _SubsidyAmt = value
        End Set
    End Property

#End Region

#Region " Entity Property: Discount                                                "

    Dim _Discount As Decimal = 0

    <Runtime.Serialization.DataMember>
    Public Property Discount() As Decimal
        Get
            Return _Discount
        End Get
        Set(ByVal value As Decimal)
            _Discount = value
        End Set
    End Property

#End Region

#Region " Entity Property: DiscountCodeAmt                                                "

    Dim _DiscountCodeAmt As Decimal = 0

    <Runtime.Serialization.DataMember>
    Public Property DiscountCodeAmt() As Decimal
        Get
            Return _DiscountCodeAmt
        End Get
        Set(ByVal value As Decimal)
            _DiscountCodeAmt = value
        End Set
    End Property

#End Region

#Region " Entity Property: SiblingDiscount                                                "

    Dim _SiblingDiscount As Decimal = 0

    <Runtime.Serialization.DataMember>
    Public Property SiblingDiscount() As Decimal
        Get
            Return _SiblingDiscount
        End Get
        Set(ByVal value As Decimal)
            _SiblingDiscount = value
        End Set
    End Property

#End Region

#Region " Entity Property: MultiDiscount                                                "

    Dim _MultiDiscount As Decimal = 0

    <Runtime.Serialization.DataMember>
    Public Property MultiDiscount() As Decimal
        Get
            Return _MultiDiscount
        End Get
        Set(ByVal value As Decimal)
            _MultiDiscount = value
        End Set
    End Property

#End Region

#Region " Entity Property: VATRate                                                "

    ''' <summary>
    ''' VATRate is a Single while every amount is a Decimal. In Visual Basic, Decimal times Single
    ''' yields Single, so convert with CDec before multiplying. For example, 100.10D * 0.2F produces
    ''' a Single and can carry binary rounding error that a Decimal would not. This class does not
    ''' fix whether the rate is a fraction or a percentage.
    ''' </summary>
    Dim _VATRate As Single = 0

    <Runtime.Serialization.DataMember>
    Public Property VATRate() As Single
        Get
            Return _VATRate
        End Get
        Set(ByVal value As Single)
            _VATRate = value
        End Set
    End Property

#End Region

#Region " Entity Property: VATValue                                                "

    Dim _VATValue As Decimal = 0

    <Runtime.Serialization.DataMember>
    Public Property VATValue() As Decimal
        Get
            Return _VATValue
        End Get
        Set(ByVal value As Decimal)
            _VATValue = value
        End Set
    End Property

#End Region

#Region " Entity Property: Cost                                                "

    Dim _Cost As Decimal = 0

    <Runtime.Serialization.DataMember>
    Public Property Cost() As Decimal
        Get
            Return _Cost
        End Get
        Set(ByVal value As Decimal)
            _Cost = value
        End Set
    End Property

#End Region

#Region " Entity Property: GoodsValue                                                "

    Dim _GoodsValue As Decimal = 0

    <Runtime.Serialization.DataMember>
    Public Property GoodsValue() As Decimal
        Get
            Return _GoodsValue
        End Get
        Set(ByVal value As Decimal)
            _GoodsValue = value
        End Set
    End Property

#End Region

#Region " Entity Property: DiscountDsc                                                "

    Dim _DiscountDsc As String = ""

    <Runtime.Serialization.DataMember>
    Public Property DiscountDsc() As String
        Get
            Return _DiscountDsc
        End Get
        Set(ByVal value As String)
            _DiscountDsc = value
        End Set
    End Property

#End Region

#Region " Entity Property: RemissionDsc                                                "

    Dim _RemissionDsc As String = Nothing

    <Runtime.Serialization.DataMember>
    Public Property RemissionDsc() As String
        Get
            Return _RemissionDsc
        End Get
        Set(ByVal value As String)
            _RemissionDsc = value
        End Set
    End Property

#End Region

#Region " Entity Property: SubsidyDsc                                                "

    Dim _SubsidyDsc As String = Nothing

    <Runtime.Serialization.DataMember>
    Public Property SubsidyDsc() As String
        Get
            Return _SubsidyDsc
        End Get
        Set(ByVal value As String)
            _SubsidyDsc = value
        End Set
    End Property

#End Region

#Region " Entity Property: VATCodeDsc                                                "

    Dim _VATCodeDsc As String = Nothing

    <Runtime.Serialization.DataMember>
    Public Property VATCodeDsc() As String
        Get
            Return _VATCodeDsc
        End Get
        Set(ByVal value As String)
            _VATCodeDsc = value
        End Set
    End Property

#End Region

#Region " Entity Property: DiscountCodeDsc                                                "

    Dim _DiscountCodeDsc As String = Nothing

    <Runtime.Serialization.DataMember>
    Public Property DiscountCodeDsc() As String
        Get
            Return _DiscountCodeDsc
        End Get
        Set(ByVal value As String)
            _DiscountCodeDsc = value
        End Set
    End Property

#End Region

#Region " Entity Property: PupilFirstName                                                "

    Dim _PupilFirstName As String = Nothing

    <Runtime.Serialization.DataMember>
    Public Property PupilFirstName() As String
        Get
            Return _PupilFirstName
        End Get
        Set(ByVal value As String)
            _PupilFirstName = value
        End Set
    End Property

#End Region

#Region " Entity Property: PupilLastName                                                "

    Dim _PupilLastName As String = Nothing

    <Runtime.Serialization.DataMember>
    Public Property PupilLastName() As String
        Get
            Return _PupilLastName
        End Get
        Set(ByVal value As String)
            _PupilLastName = value
        End Set
    End Property

#End Region



#Region " Entity Property: TransDate                                                "

    ''' <summary>
    ''' Date.Now is read in local time when the instance is built. An unfilled TransDate therefore
    ''' looks like a real date of today rather than an obviously missing value.
    ''' </summary>
    Dim _TransDate As Date = Date.Now

    <Runtime.Serialization.DataMember>
    Public Property TransDate() As Date
        Get
            Return _TransDate
        End Get
        Set(ByVal value As Date)
            _TransDate = value
        End Set
    End Property

#End Region

#Region " Entity Property: DeliveryCharge                                                "

    Dim _DeliveryCharge As Decimal = 0

    <Runtime.Serialization.DataMember>
    Public Property DeliveryCharge() As Decimal
        Get
            Return _DeliveryCharge
        End Get
        Set(ByVal value As Decimal)
            _DeliveryCharge = value
        End Set
    End Property

#End Region

End Class
