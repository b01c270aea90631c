' Holds one row of per-activity data for a group member's fee calculation: the debtor, an activity
' number, a start date, the academic year number and the multi-activity discount settings. Each
' value is a plain field behind a property marked for data-contract serialization. The getters and
' setters only read and write their own field, with no checks, derived values or calls to one
' another, so the properties can be set in any order.
#Region " Namespaces "

Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

#End Region

Public Class GroupMember_FeeCalculation_ActivityNoModel
    Inherits BaseModel

#Region " Properties "
#Region " Data "
    ''' <summary>
    ''' Nullable, so an unset debtor is Nothing rather than Guid.Empty; readers must test HasValue
    ''' before reading Value.
    ''' </summary>
    Private _Debtor As Guid? = Nothing
    <DataMember()>
    Public Property Debtor() As Guid?
        Get
            Return Me._Debtor
        End Get
        Set(value As Guid?)
            Me._Debtor = value
        End Set
    End Property

    Private _ActivityNo As Long = 0
    <DataMember()>
    Public Property ActivityNo() As Long
        Get
            Return Me._ActivityNo
        End Get
        Set(ByVal value As Long)
            Me._ActivityNo = value
        End Set
    End Property

    ''' <summary>
    ''' Stays Nothing until set; a Nothing start date is kept as it is, with no fallback to today.
    ''' </summary>
    Private _StartDate As DateTime? = Nothing
    <DataMember()>
    Public Property StartDate() As DateTime?
        Get
            Return Me._StartDate
        End Get
        Set(value As DateTime?)
            Me._StartDate = value
        End Set
    End Property

    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so a fresh instance can be read without a
    ''' null check; the setter still stores Nothing if it is given Nothing.
    ''' </summary>
    Private _MultiActivityDiscountType As String = ""
    <DataMember()>
    Public Property MultiActivityDiscountType() As String
        Get
            Return Me._MultiActivityDiscountType
        End Get
        Set(ByVal value As String)
            Me._MultiActivityDiscountType = value
        End Set
    End Property

    ''' <summary>
    ''' Held as Single, not Decimal, so a value such as 0.1 is stored only approximately.
    ''' </summary>
    Private _MultiActivityDiscountValue As Single = 0
    <DataMember()>
    Public Property MultiActivityDiscountValue() As Single
        Get
            Return Me._MultiActivityDiscountValue
        End Get
        Set(ByVal value As Single)
            Me._MultiActivityDiscountValue = value
        End Set
    End Property

    Private _MultiActivityAdultDiscount As Single = 0
    <DataMember()>
    Public Property MultiActivityAdultDiscount() As Single
        Get
            Return Me._MultiActivityAdultDiscount
        End Get
        Set(ByVal value As Single)
            Me._MultiActivityAdultDiscount = value
        End Set
    End Property

    Private _MultiActivityDiscountMaxNo As Integer = 0
    <DataMember()>
    Public Property MultiActivityDiscountMaxNo() As Integer
        Get
            Return Me._MultiActivityDiscountMaxNo
        End Get
        Set(ByVal value As Integer)
            Me._MultiActivityDiscountMaxNo = value
        End Set
    End Property

    Private _AcademicYearNo As Integer = 0
    <DataMember()>
    Public Property AcademicYearNo() As Integer
        Get
            Return Me._AcademicYearNo
        End Get
        Set(ByVal value As Integer)
            Me._AcademicYearNo = value
        End Set
    End Property

#End Region
#End Region
End Class
