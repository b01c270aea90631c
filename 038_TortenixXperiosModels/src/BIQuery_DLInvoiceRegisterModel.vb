' Holds one row of an invoice-register result, carrying transaction identity, debtor and pupil
' names, and the cost broken into subsidy, bursary, discount, goods and VAT parts alongside ledger
' and service-type columns. All members are get/set properties over private fields marked as data
' members; the class stores values as given and derives none, so no relation among Cost, the
' reductions, GoodsValue, VATValue and TransValue is enforced here. Initializers give each
' instance a new TransID and the current local time in TransDate. Numeric types vary: most amounts
' are Decimal, TransValue is nullable, SiblingDiscountValue is Single and ServiceTypeCategory is
' Byte, which matters when callers combine them.
Imports Tortenix.Xperios.Core

Public Class BIQuery_DLInvoiceRegisterModel
    Inherits BIQueryBaseModel

    ''' <summary>
    ''' A fresh Guid per constructed instance; a loader is expected to overwrite it, and until then
    ''' it matches no stored transaction.
    ''' </summary>
    Private _TransID As Guid = Guid.NewGuid
    <Runtime.Serialization.DataMember>
    Public Property TransID() As Guid
        Get
            Return _TransID
        End Get
        Set(ByVal value As Guid)
            _TransID = value
        End Set
    End Property

    Private _TransNo As Integer = 0
    <Runtime.Serialization.DataMember>
    Public Property TransNo() As Integer
        Get
            Return _TransNo
        End Get
        Set(ByVal value As Integer)
            _TransNo = value
        End Set
    End Property

    ''' <summary>
    ''' Accepts any Integer with no range check, and starts at 0.
    ''' </summary>
    Private _TransType As Integer = 0
    <Runtime.Serialization.DataMember>
    Public Property TransType() As Integer
        Get
            Return _TransType
        End Get
        Set(ByVal value As Integer)
            _TransType = value
        End Set
    End Property

    ''' <summary>
    ''' Starts at 0 alongside TransNo; nothing here ties the two together or checks that line
    ''' numbers are unique.
    ''' </summary>
    Private _TransLineNo As Integer = 0
    <Runtime.Serialization.DataMember>
    Public Property TransLineNo() As Integer
        Get
            Return _TransLineNo
        End Get
        Set(ByVal value As Integer)
            _TransLineNo = value
        End Set
    End Property

    ''' <summary>
    ''' Read from the local clock once, at construction.
    ''' </summary>
    Private _TransDate As Date = Date.Now
    <Runtime.Serialization.DataMember>
    Public Property TransDate() As Date
        Get
            Return _TransDate
        End Get
        Set(ByVal value As Date)
            _TransDate = value
        End Set
    End Property

    ''' <summary>
    ''' Stays Guid.Empty until assigned, since it has no generated default.
    ''' </summary>
    Private _Debtor As Guid = Guid.Empty
    <Runtime.Serialization.DataMember>
    Public Property Debtor() As Guid
        Get
            Return _Debtor
        End Get
        Set(ByVal value As Guid)
            _Debtor = value
        End Set
    End Property

    Private _FirstName As String = ""
    <Runtime.Serialization.DataMember>
    Public Property FirstName() As String
        Get
            Return _FirstName
        End Get
        Set(ByVal value As String)
            _FirstName = value
        End Set
    End Property

    Private _ContactName As String = ""
    <Runtime.Serialization.DataMember>
    Public Property ContactName() As String
        Get
            Return _ContactName
        End Get
        Set(ByVal value As String)
            _ContactName = value
        End Set
    End Property

    Private _Narrative As String = ""
    <Runtime.Serialization.DataMember>
    Public Property Narrative() As String
        Get
            Return _Narrative
        End Get
        Set(ByVal value As String)
            _Narrative = value
        End Set
    End Property

    ''' <summary>
    ''' Decimal amounts in this class start at zero, so an unset amount and a real zero look the
    ''' same.
    ''' </summary>
    Private _Cost As Decimal = 0.0
    <Runtime.Serialization.DataMember>
    Public Property Cost() As Decimal
        Get
            Return _Cost
        End Get
        Set(ByVal value As Decimal)
            _Cost = value
        End Set
    End Property

    ''' <summary>
    ''' The description fields default to Nothing while their amounts default to 0, so a row with no
    ''' subsidy reads SubsidyDsc as Nothing and SubsidyAmt as 0.
    ''' </summary>
    Private _SubsidyDsc As String = Nothing
    <Runtime.Serialization.DataMember>
    Public Property SubsidyDsc() As String
        Get
            Return _SubsidyDsc
        End Get
        Set(ByVal value As String)
            _SubsidyDsc = value
        End Set
    End Property

    Private _SubsidyAmt As Decimal = 0.0
    <Runtime.Serialization.DataMember>
    Public Property SubsidyAmt() As Decimal
        Get
            Return _SubsidyAmt
        End Get
        Set(ByVal value As Decimal)
            _SubsidyAmt = value
        End Set
    End Property

    ''' <summary>
    ''' Bursaries have two fixed slots, each a description plus an amount; the class offers no place
    ''' for a third.
    ''' </summary>
    Private _Bursary1Dsc As String = Nothing
    <Runtime.Serialization.DataMember>
    Public Property Bursary1Dsc() As String
        Get
            Return _Bursary1Dsc
        End Get
        Set(ByVal value As String)
            _Bursary1Dsc = value
        End Set
    End Property

    Private _Bursary1Amt As Decimal = 0.0
    <Runtime.Serialization.DataMember>
    Public Property Bursary1Amt() As Decimal
        Get
            Return _Bursary1Amt
        End Get
        Set(ByVal value As Decimal)
            _Bursary1Amt = value
        End Set
    End Property

    ''' <summary>
    ''' Second bursary slot, with the same Nothing and zero defaults as the first.
    ''' </summary>
    Private _Bursary2Dsc As String = Nothing
    <Runtime.Serialization.DataMember>
    Public Property Bursary2Dsc() As String
        Get
            Return _Bursary2Dsc
        End Get
        Set(ByVal value As String)
            _Bursary2Dsc = value
        End Set
    End Property

    Private _Bursary2Amt As Decimal = 0.0
    <Runtime.Serialization.DataMember>
    Public Property Bursary2Amt() As Decimal
        Get
            Return _Bursary2Amt
        End Get
        Set(ByVal value As Decimal)
            _Bursary2Amt = value
        End Set
    End Property

    ''' <summary>
    ''' Has a description only, with no matching amount property in this class.
    ''' </summary>
    Private _RemissionDsc As String = Nothing
    <Runtime.Serialization.DataMember>
    Public Property RemissionDsc() As String
        Get
            Return _RemissionDsc
        End Get
        Set(ByVal value As String)
            _RemissionDsc = value
        End Set
    End Property

    Private _DiscountCodeDsc As Decimal = 0.0
    <Runtime.Serialization.DataMember>
    Public Property DiscountCodeDsc() As Decimal
        Get
            Return _DiscountCodeDsc
        End Get
        Set(ByVal value As Decimal)
            _DiscountCodeDsc = value
        End Set
    End Property

    Private _DiscountCodeAmt As Decimal = 0.0
    <Runtime.Serialization.DataMember>
    Public Property DiscountCodeAmt() As Decimal
        Get
            Return _DiscountCodeAmt
        End Get
        Set(ByVal value As Decimal)
            _DiscountCodeAmt = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the subsidy, bursary and remission descriptions, this one starts as an empty string
    ''' rather than Nothing.
    ''' </summary>
    Private _DiscountDsc As String = ""
    <Runtime.Serialization.DataMember>
    Public Property DiscountDsc() As String
        Get
            Return _DiscountDsc
        End Get
        Set(ByVal value As String)
            _DiscountDsc = value
        End Set
    End Property

    Private _Discount As Decimal = 0.0
    <Runtime.Serialization.DataMember>
    Public Property Discount() As Decimal
        Get
            Return _Discount
        End Get
        Set(ByVal value As Decimal)
            _Discount = value
        End Set
    End Property

    ''' <summary>
    ''' Single, not Decimal: in VB a Decimal combined with a Single yields a Single, so 12.5D *
    ''' SiblingDiscountValue becomes binary floating point with about seven significant digits
    ''' unless it is converted back with CDec.
    ''' </summary>
    Private _SiblingDiscountValue As Single = 0.0
    <Runtime.Serialization.DataMember>
    Public Property SiblingDiscountValue() As Single
        Get
            Return _SiblingDiscountValue
        End Get
        Set(ByVal value As Single)
            _SiblingDiscountValue = value
        End Set
    End Property

    Private _GoodsValue As Decimal = 0.0
    <Runtime.Serialization.DataMember>
    Public Property GoodsValue() As Decimal
        Get
            Return _GoodsValue
        End Get
        Set(ByVal value As Decimal)
            _GoodsValue = value
        End Set
    End Property

    Private _VATValue As Decimal = 0.0
    <Runtime.Serialization.DataMember>
    Public Property VATValue() As Decimal
        Get
            Return _VATValue
        End Get
        Set(ByVal value As Decimal)
            _VATValue = value
        End Set
    End Property

    ''' <summary>
    ''' Nullable, unlike TransValue in the two outstanding-invoice types; lifted arithmetic makes
    ''' GoodsValue + TransValue Nothing whenever TransValue is Nothing.
    ''' </summary>
    Private _TransValue As Decimal? = Nothing
    <Runtime.Serialization.DataMember>
    Public Property TransValue() As Decimal?
        Get
            Return _TransValue
        End Get
        Set(ByVal value As Decimal?)
            _TransValue = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as a Guid alongside the description and reference strings below, which start as empty
    ''' strings.
    ''' </summary>
    Private _LedgerCode As Guid = Guid.Empty
    <Runtime.Serialization.DataMember>
    Public Property LedgerCode() As Guid
        Get
            Return _LedgerCode
        End Get
        Set(ByVal value As Guid)
            _LedgerCode = value
        End Set
    End Property

    Private _LedgerCodeDsc As String = ""
    <Runtime.Serialization.DataMember>
    Public Property LedgerCodeDsc() As String
        Get
            Return _LedgerCodeDsc
        End Get
        Set(ByVal value As String)
            _LedgerCodeDsc = value
        End Set
    End Property

    Private _LedgerCodeRef As String = ""
    <Runtime.Serialization.DataMember>
    Public Property LedgerCodeRef() As String
        Get
            Return _LedgerCodeRef
        End Get
        Set(ByVal value As String)
            _LedgerCodeRef = value
        End Set
    End Property

    Private _ServiceTypeDsc As String = ""
    <Runtime.Serialization.DataMember>
    Public Property ServiceTypeDsc() As String
        Get
            Return _ServiceTypeDsc
        End Get
        Set(ByVal value As String)
            _ServiceTypeDsc = value
        End Set
    End Property

    ''' <summary>
    ''' Byte limits this to 0 through 255; converting a larger Integer with CByte before calling the
    ''' setter throws OverflowException.
    ''' </summary>
    Private _ServiceTypeCategory As Byte = 0
    <Runtime.Serialization.DataMember>
    Public Property ServiceTypeCategory() As Byte
        Get
            Return _ServiceTypeCategory
        End Get
        Set(ByVal value As Byte)
            _ServiceTypeCategory = value
        End Set
    End Property

    ''' <summary>
    ''' Pupil names start as Nothing, while the debtor names above start as empty strings.
    ''' </summary>
    Private _PupilFirstName As String = Nothing
    <Runtime.Serialization.DataMember>
    Public Property PupilFirstName() As String
        Get
            Return _PupilFirstName
        End Get
        Set(ByVal value As String)
            _PupilFirstName = value
        End Set
    End Property

    Private _PupilLastName As String = Nothing
    <Runtime.Serialization.DataMember>
    Public Property PupilLastName() As String
        Get
            Return _PupilLastName
        End Get
        Set(ByVal value As String)
            _PupilLastName = value
        End Set
    End Property

    ''' <summary>
    ''' Starts at 0 and accepts any Integer without a range check.
    ''' </summary>
    Private _AcademicYearNo As Integer = 0
    <Runtime.Serialization.DataMember>
    Public Property AcademicYearNo() As Integer
        Get
            Return _AcademicYearNo
        End Get
        Set(ByVal value As Integer)
            _AcademicYearNo = value
        End Set
    End Property

End Class
