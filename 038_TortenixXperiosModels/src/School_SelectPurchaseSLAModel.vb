' Carries one purchase row with SLA and term details as DataMember properties on a ListBaseModel
' subclass, with only get/set and a constructor that seeds defaults. Its shape resembles the hire
' SLA model but differs in places: AcademicYearTerm is a non-nullable Guid defaulting to
' Guid.Empty, AcademicYearTermDsc starts as "" rather than Nothing, and there is no Fee or
' ResourceGroupDsc. Code shared across both models must test an unset term as Guid.Empty here and
' as Nothing there. Each new instance gets a fresh PurchaseID.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class School_SelectPurchaseSLAModel
    Inherits ListBaseModel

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
    ''' Nullable, so Nothing means no SLAEntityID is linked, which is distinct from Guid.Empty.
    ''' </summary>
    Private _SLAEntityID As Guid?
    <DataMember>
    Public Property SLAEntityID() As Guid?
        Get
            Return _SLAEntityID
        End Get
        Set(ByVal value As Guid?)
            _SLAEntityID = value
        End Set
    End Property

    ''' <summary>
    ''' Non-nullable, so an unset term is Guid.Empty rather than Nothing; code mapping a nullable
    ''' source value must choose a value for a missing term, as the constructor does with
    ''' Guid.Empty.
    ''' </summary>
    Private _AcademicYearTerm As Guid
    <DataMember>
    Public Property AcademicYearTerm() As Guid
        Get
            Return _AcademicYearTerm
        End Get
        Set(ByVal value As Guid)
            _AcademicYearTerm = value
        End Set
    End Property

    Private _SLALineDsc As String
    <DataMember>
    Public Property SLALineDsc() As String
        Get
            Return _SLALineDsc
        End Get
        Set(ByVal value As String)
            _SLALineDsc = value
        End Set
    End Property

    Private _AcademicYearTermDsc As String
    <DataMember>
    Public Property AcademicYearTermDsc() As String
        Get
            Return _AcademicYearTermDsc
        End Get
        Set(ByVal value As String)
            _AcademicYearTermDsc = value
        End Set
    End Property

    Private _FromDate As Date?
    <DataMember>
    Public Property FromDate() As Date?
        Get
            Return _FromDate
        End Get
        Set(ByVal value As Date?)
            _FromDate = value
        End Set
    End Property

    Private _ToDate As Date?
    <DataMember>
    Public Property ToDate() As Date?
        Get
            Return _ToDate
        End Get
        Set(ByVal value As Date?)
            _ToDate = value
        End Set
    End Property

    ''' <summary>
    ''' Plain Integer, so a count of 0 and an unset count look the same.
    ''' </summary>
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
    ''' Charge and Cost are nullable so an absent amount stays Nothing rather than 0; lifted
    ''' arithmetic such as Charge - Cost yields Nothing when either side is Nothing.
    ''' </summary>
    Private _Charge As Decimal?
    <DataMember>
    Public Property Charge() As Decimal?
        Get
            Return _Charge
        End Get
        Set(ByVal value As Decimal?)
            _Charge = value
        End Set
    End Property

    Private _Cost As Decimal?
    <DataMember>
    Public Property Cost() As Decimal?
        Get
            Return _Cost
        End Get
        Set(ByVal value As Decimal?)
            _Cost = value
        End Set
    End Property

    ''' <summary>
    ''' StartDate and FinishDate are held apart from FromDate and ToDate; nothing here checks that
    ''' any start precedes its finish.
    ''' </summary>
    Private _StartDate As Date?
    <DataMember>
    Public Property StartDate() As Date?
        Get
            Return _StartDate
        End Get
        Set(ByVal value As Date?)
            _StartDate = value
        End Set
    End Property

    Private _FinishDate As Date?
    <DataMember>
    Public Property FinishDate() As Date?
        Get
            Return _FinishDate
        End Get
        Set(ByVal value As Date?)
            _FinishDate = value
        End Set
    End Property

    Public Sub New()
        ' A new GUID per instance keeps freshly built rows distinct before a stored PurchaseID is
        ' assigned.
        PurchaseID = Guid.NewGuid()
        SLAEntityID = Nothing
        ' Guid.Empty is the only way to mark the term as unset, since the property cannot hold
        ' Nothing.
        AcademicYearTerm = Guid.Empty
        SLALineDsc = ""
        AcademicYearTermDsc = ""
        FromDate = Nothing
        ToDate = Nothing
        Quantity = 0
        Charge = Nothing
        Cost = Nothing
        StartDate = Nothing
        FinishDate = Nothing
    End Sub

End Class
