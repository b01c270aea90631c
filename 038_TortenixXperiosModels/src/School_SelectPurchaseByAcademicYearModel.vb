' Carries one purchase row as DataMember properties on a ListBaseModel subclass, with no logic
' beyond get and set. Unlike the SLA models, its money and count fields are non-nullable, so
' absent values show up as 0 rather than Nothing. The constructor assigns a new PurchaseID and the
' current local time, and starts every string at "". Consumers can read those strings without null
' checks until a caller sets one to Nothing.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class School_SelectPurchaseByAcademicYearModel : Inherits ListBaseModel

    Private _PurchaseID As Guid
    <DataMember>
    Public Property PurchaseID() As Guid
        Get
            Return _PurchaseID
        End Get
        Set(ByVal value As Guid)
            _PurchaseID = value
        End Set
    End Property

    ''' <summary>
    ''' AcademicYear is a nullable Guid while AcademicYearNo is a plain Integer; nothing in this
    ''' class keeps the two consistent.
    ''' </summary>
    Private _AcademicYear As Guid?
    <DataMember>
    Public Property AcademicYear() As Guid?
        Get
            Return _AcademicYear
        End Get
        Set(ByVal value As Guid?)
            _AcademicYear = value
        End Set
    End Property

    Private _ServiceTypeDsc As String
    <DataMember>
    Public Property ServiceTypeDsc() As String
        Get
            Return _ServiceTypeDsc
        End Get
        Set(ByVal value As String)
            _ServiceTypeDsc = value
        End Set
    End Property

    Private _ResourceGroupDsc As String
    <DataMember>
    Public Property ResourceGroupDsc() As String
        Get
            Return _ResourceGroupDsc
        End Get
        Set(ByVal value As String)
            _ResourceGroupDsc = value
        End Set
    End Property

    ''' <summary>
    ''' Non-nullable, so it always holds some date and time; the constructor seeds it from the clock
    ''' rather than leaving DateTime.MinValue.
    ''' </summary>
    Private _ApplicationDateTime As DateTime
    <DataMember>
    Public Property ApplicationDateTime() As DateTime
        Get
            Return _ApplicationDateTime
        End Get
        Set(ByVal value As DateTime)
            _ApplicationDateTime = value
        End Set
    End Property

    Private _Quantity As Integer
    <DataMember>
    Public Property Quantity() As Integer
        Get
            Return _Quantity
        End Get
        Set(ByVal value As Integer)
            _Quantity = value
        End Set
    End Property

    ''' <summary>
    ''' Fee and GoodsValue are plain Decimal, so a missing amount reads as 0 and a sum over rows
    ''' never turns into Nothing.
    ''' </summary>
    Private _Fee As Decimal
    <DataMember>
    Public Property Fee() As Decimal
        Get
            Return _Fee
        End Get
        Set(ByVal value As Decimal)
            _Fee = value
        End Set
    End Property

    Private _GoodsValue As Decimal
    <DataMember>
    Public Property GoodsValue() As Decimal
        Get
            Return _GoodsValue
        End Get
        Set(ByVal value As Decimal)
            _GoodsValue = value
        End Set
    End Property

    Private _FirstName As String
    <DataMember>
    Public Property FirstName() As String
        Get
            Return _FirstName
        End Get
        Set(ByVal value As String)
            _FirstName = value
        End Set
    End Property

    Private _LastName As String
    <DataMember>
    Public Property LastName() As String
        Get
            Return _LastName
        End Get
        Set(ByVal value As String)
            _LastName = value
        End Set
    End Property

    Private _ActivityRateDsc As String
    <DataMember>
    Public Property ActivityRateDsc() As String
        Get
            Return _ActivityRateDsc
        End Get
        Set(ByVal value As String)
            _ActivityRateDsc = value
        End Set
    End Property

    Private _AcademicYearNo As Integer
    <DataMember>
    Public Property AcademicYearNo() As Integer
        Get
            Return _AcademicYearNo
        End Get
        Set(ByVal value As Integer)
            _AcademicYearNo = value
        End Set
    End Property

    Public Sub New()
        ' Each instance gets its own GUID at construction, so unsaved rows never collide on
        ' PurchaseID until a caller assigns a stored value.
        PurchaseID = Guid.NewGuid()
        AcademicYear = Nothing
        ServiceTypeDsc = ""
        ResourceGroupDsc = ""
        ' DateTime.Now is local time: an instance built at 09:30 reports 09:30 until overwritten,
        ' so a row created without loaded data still carries a plausible timestamp.
        ApplicationDateTime = DateTime.Now
        Quantity = 0
        Fee = 0
        GoodsValue = 0
        FirstName = ""
        LastName = ""
        ActivityRateDsc = ""
        AcademicYearNo = 0
    End Sub
End Class
