''' <summary>
''' Holds one record of values tied to a nullable debtor identifier and an activity number: a start
''' date, a multi-activity discount type, value, adult discount and maximum count, and an academic
''' year number. Every property simply reads or writes its backing field with no validation or
''' conversion. Each property carries the DataMember attribute so it takes part in data contract
''' serialization. The type inherits BaseModel, so any behaviour shared across models comes from
''' there.
''' </summary>
Public Class Hire_FeeCalculation_ActivityNoModel
    Inherits Tortenix.Xperios.Core.BaseModel

    Private _Debtor As Nullable(Of Guid) = Nothing
    Private _ActivityNo As Long = 0
    Private _StartDate As Nullable(Of DateTime) = Nothing

    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so readers can compare it without a null
    ''' check unless a caller explicitly assigns Nothing through the setter.
    ''' </summary>
    Private _MultiActivityDiscountType As String = ""

    ''' <summary>
    ''' Stored as Single, so fractional values carry binary floating-point rounding; for example 0.1
    ''' is held only approximately, unlike the Decimal Amount in the payment schedule model.
    ''' </summary>
    Private _MultiActivityDiscountValue As Single = 0

    Private _MultiActivityAdultDiscount As Single = 0

    Private _MultiActivityDiscountMaxNo As Integer = 0

    Private _AcademicYearNo As Integer = 0

    <System.Runtime.Serialization.DataMember()>
    Public Property Debtor As Nullable(Of Guid)
        Get
            Return _Debtor
        End Get
        Set(value As Nullable(Of Guid))
            _Debtor = value
        End Set
    End Property
    <System.Runtime.Serialization.DataMember()>
    Public Property ActivityNo As Long
        Get
            Return _ActivityNo
        End Get
        Set(value As Long)
            _ActivityNo = value
        End Set
    End Property
    <System.Runtime.Serialization.DataMember()>
    Public Property StartDate As Nullable(Of Date)
        Get
            Return _StartDate
        End Get
        Set(value As Nullable(Of Date))
            _StartDate = value
        End Set
    End Property
    <System.Runtime.Serialization.DataMember()>
    Public Property MultiActivityDiscountType As String
        Get
            Return _MultiActivityDiscountType
        End Get
        Set(value As String)
            _MultiActivityDiscountType = value
        End Set
    End Property
    <System.Runtime.Serialization.DataMember()>
    Public Property MultiActivityDiscountValue As Single
        Get
            Return _MultiActivityDiscountValue
        End Get
        Set(value As Single)
            _MultiActivityDiscountValue = value
        End Set
    End Property
    <System.Runtime.Serialization.DataMember()>
    Public Property MultiActivityAdultDiscount As Single
        Get
            Return _MultiActivityAdultDiscount
        End Get
        Set(value As Single)
            _MultiActivityAdultDiscount = value
        End Set
    End Property
    <System.Runtime.Serialization.DataMember()>
    Public Property MultiActivityDiscountMaxNo As Integer
        Get
            Return _MultiActivityDiscountMaxNo
        End Get
        Set(value As Integer)
            _MultiActivityDiscountMaxNo = value
        End Set
    End Property
    <System.Runtime.Serialization.DataMember()>
    Public Property AcademicYearNo As Integer
        Get
            Return _AcademicYearNo
        End Get
        Set(value As Integer)
            _AcademicYearNo = value
        End Set
    End Property
End Class
