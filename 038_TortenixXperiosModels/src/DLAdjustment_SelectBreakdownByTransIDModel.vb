' Carries one record as plain read/write properties: transaction identity, number, date and type,
' a narrative, academic year and term descriptions, six discount-style amounts, a VAT rate and
' value, cost and goods value, their descriptions, pupil names and two linked Guids. Every
' property only returns or stores its private backing field, with no validation, conversion or
' calculation, so no amount here is computed from the others. Each property carries DataMember
' with no Name, so the serialized member name is the property name, and renaming a property
' changes the serialized contract.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class DLAdjustment_SelectBreakdownByTransIDModel
    Inherits ListBaseModel

#Region "Private Variables"
    ''' <summary>
    ''' Each new instance starts with its own freshly generated Guid rather than Guid.Empty, so two
    ''' models built without setting TransID still carry different values.
    ''' </summary>
    Private _TransID As Guid = Guid.NewGuid()
    Private _TransNo As Integer = 0
    ''' <summary>
    ''' Defaults to the local clock time at construction, so an unset TransDate looks like a real
    ''' timestamp rather than Date.MinValue.
    ''' </summary>
    Private _TransDate As Date = DateTime.Now
    Private _TransType As Integer = 0
    Private _Narrative As String = ""
    Private _AcademicYearDsc As String = ""
    ''' <summary>
    ''' Starts as Nothing while AcademicYearDsc starts as an empty string; this property and
    ''' RemissionDsc through PupilLastName below can return Nothing until set, so string calls on
    ''' them need a Nothing check.
    ''' </summary>
    Private _AcademicYearTermDsc As String = Nothing
    ''' <summary>
    ''' The six amount fields from here to MultiDiscount start at zero, and Decimal keeps exact
    ''' base-10 values, for example 0.10 + 0.20 gives exactly 0.30.
    ''' </summary>
    Private _RemissionAmt As Decimal = Decimal.Zero
    Private _SubsidyAmt As Decimal = Decimal.Zero
    Private _Discount As Decimal = Decimal.Zero
    Private _DiscountCodeAmt As Decimal = Decimal.Zero
    Private _SiblingDiscount As Decimal = Decimal.Zero
    Private _MultiDiscount As Decimal = Decimal.Zero
    ''' <summary>
    ''' Held as Single while the money fields are Decimal; in Visual Basic an expression mixing the
    ''' two widens to Single, so VATRate * Cost returns a Single with binary rounding unless VATRate
    ''' is first converted with CDec.
    ''' </summary>
    Private _VATRate As Single = 0.0F
    Private _VATValue As Decimal = Decimal.Zero
    Private _Cost As Decimal = Decimal.Zero
    Private _GoodsValue As Decimal = Decimal.Zero
    Private _DiscountDsc As String = ""
    Private _RemissionDsc As String = Nothing
    Private _SubsidyDsc As String = Nothing
    Private _VATCodeDsc As String = Nothing
    Private _DiscountCodeDsc As String = Nothing
    Private _PupilFirstName As String = Nothing
    Private _PupilLastName As String = Nothing
    ''' <summary>
    ''' ParentInvoiceID and Debtor start at Guid.Empty instead of a generated Guid like TransID, so
    ''' they hold no distinct value until a caller assigns one.
    ''' </summary>
    Private _ParentInvoiceID As Guid = Guid.Empty
    Private _Debtor As Guid = Guid.Empty
#End Region

#Region "Properties"
    ''' <summary>
    ''' Getter and setter pass the value straight through, so zero, negative or Nothing values are
    ''' stored unchanged; every property in this region follows the same pattern.
    ''' </summary>
    <DataMember()>
    Public Property TransID As Guid
        Get
            Return _TransID
        End Get
        Set(value As Guid)
            _TransID = value
        End Set
    End Property

    <DataMember()>
    Public Property TransNo As Integer
        Get
            Return _TransNo
        End Get
        Set(value As Integer)
            _TransNo = value
        End Set
    End Property

    <DataMember()>
    Public Property TransDate As Date
        Get
            Return _TransDate
        End Get
        Set(value As Date)
            _TransDate = value
        End Set
    End Property

    <DataMember()>
    Public Property TransType As Integer
        Get
            Return _TransType
        End Get
        Set(value As Integer)
            _TransType = value
        End Set
    End Property

    <DataMember()>
    Public Property Narrative As String
        Get
            Return _Narrative
        End Get
        Set(value As String)
            _Narrative = value
        End Set
    End Property

    <DataMember()>
    Public Property AcademicYearDsc As String
        Get
            Return _AcademicYearDsc
        End Get
        Set(value As String)
            _AcademicYearDsc = value
        End Set
    End Property

    <DataMember()>
    Public Property AcademicYearTermDsc As String
        Get
            Return _AcademicYearTermDsc
        End Get
        Set(value As String)
            _AcademicYearTermDsc = value
        End Set
    End Property

    <DataMember()>
    Public Property RemissionAmt As Decimal
        Get
            Return _RemissionAmt
        End Get
        Set(value As Decimal)
            _RemissionAmt = value
        End Set
    End Property

    <DataMember()>
    Public Property SubsidyAmt As Decimal
        Get
            Return _SubsidyAmt
        End Get
        Set(value As Decimal)
            _SubsidyAmt = value
        End Set
    End Property

    <DataMember()>
    Public Property Discount As Decimal
        Get
            Return _Discount
        End Get
        Set(value As Decimal)
            _Discount = value
        End Set
    End Property

    <DataMember()>
    Public Property DiscountCodeAmt As Decimal
        Get
            Return _DiscountCodeAmt
        End Get
        Set(value As Decimal)
            _DiscountCodeAmt = value
        End Set
    End Property

    <DataMember()>
    Public Property SiblingDiscount As Decimal
        Get
            Return _SiblingDiscount
        End Get
        Set(value As Decimal)
            _SiblingDiscount = value
        End Set
    End Property

    <DataMember()>
    Public Property MultiDiscount As Decimal
        Get
            Return _MultiDiscount
        End Get
        Set(value As Decimal)
            _MultiDiscount = value
        End Set
    End Property

    ''' <summary>
    ''' Single holds about seven significant digits, so a rate such as 17.5 is stored exactly while
    ''' 0.175 is only approximated.
    ''' </summary>
    <DataMember()>
    Public Property VATRate As Single
        Get
            Return _VATRate
        End Get
        Set(value As Single)
            _VATRate = value
        End Set
    End Property

    <DataMember()>
    Public Property VATValue As Decimal
        Get
            Return _VATValue
        End Get
        Set(value As Decimal)
            _VATValue = value
        End Set
    End Property

    <DataMember()>
    Public Property Cost As Decimal
        Get
            Return _Cost
        End Get
        Set(value As Decimal)
            _Cost = value
        End Set
    End Property

    <DataMember()>
    Public Property GoodsValue As Decimal
        Get
            Return _GoodsValue
        End Get
        Set(value As Decimal)
            _GoodsValue = value
        End Set
    End Property

    <DataMember()>
    Public Property DiscountDsc As String
        Get
            Return _DiscountDsc
        End Get
        Set(value As String)
            _DiscountDsc = value
        End Set
    End Property

    <DataMember()>
    Public Property RemissionDsc As String
        Get
            Return _RemissionDsc
        End Get
        Set(value As String)
            _RemissionDsc = value
        End Set
    End Property

    <DataMember()>
    Public Property SubsidyDsc As String
        Get
            Return _SubsidyDsc
        End Get
        Set(value As String)
            _SubsidyDsc = value
        End Set
    End Property

    <DataMember()>
    Public Property VATCodeDsc As String
        Get
            Return _VATCodeDsc
        End Get
        Set(value As String)
            _VATCodeDsc = value
        End Set
    End Property

    <DataMember()>
    Public Property DiscountCodeDsc As String
        Get
            Return _DiscountCodeDsc
        End Get
        Set(value As String)
            _DiscountCodeDsc = value
        End Set
    End Property

    <DataMember()>
    Public Property PupilFirstName As String
        Get
            Return _PupilFirstName
        End Get
        Set(value As String)
            _PupilFirstName = value
        End Set
    End Property

    <DataMember()>
    Public Property PupilLastName As String
        Get
            Return _PupilLastName
        End Get
        Set(value As String)
            _PupilLastName = value
        End Set
    End Property

    ''' <summary>
    ''' Accepts any Guid, Guid.Empty included, with no check on what it refers to.
    ''' </summary>
    <DataMember()>
    Public Property ParentInvoiceID As Guid
        Get
            Return _ParentInvoiceID
        End Get
        Set(value As Guid)
            _ParentInvoiceID = value
        End Set
    End Property

    <DataMember()>
    Public Property Debtor As Guid
        Get
            Return _Debtor
        End Get
        Set(value As Guid)
            _Debtor = value
        End Set
    End Property

#End Region
End Class
