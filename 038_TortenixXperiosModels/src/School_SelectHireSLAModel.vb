' Holds one row of hire data as typed properties on a ListBaseModel subclass, with no logic beyond
' plain get and set. Every property carries DataMember, so renaming or retyping one changes the
' serialized shape that other code depends on. The constructor gives each new instance a fresh
' HireID and starts most other members at Nothing, "" or 0 before a caller fills them from its
' data. Nullable Guid, Date and Decimal types let Nothing stand apart from a real empty Guid, date
' or zero.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class School_SelectHireSLAModel
    Inherits ListBaseModel

    Private _HireID As Guid
    <DataMember>
    Public Property HireID() As Guid
        Get
            Return _HireID
        End Get
        Set(ByVal value As Guid)
            _HireID = value
        End Set
    End Property

    ''' <summary>
    ''' Nullable, so a row can carry no SLAEntityID at all; test HasValue rather than comparing with
    ''' Guid.Empty.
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

    Private _AcademicYearTerm As Guid?
    <DataMember>
    Public Property AcademicYearTerm() As Guid?
        Get
            Return _AcademicYearTerm
        End Get
        Set(ByVal value As Guid?)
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
    ''' Unlike Charge and Cost this is a plain Integer, so a missing quantity and a real 0 look the
    ''' same; the constructor starts it at 0.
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
    ''' Nothing means no charge was set, which differs from a charge of 0; lifted arithmetic such as
    ''' Charge - Cost yields Nothing when either side is Nothing.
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

    ''' <summary>
    ''' Fee and ResourceGroupDsc are not assigned in the constructor, so they start as Nothing
    ''' through the field defaults.
    ''' </summary>
    Private _Fee As Decimal?
    <DataMember>
    Public Property Fee() As Decimal?
        Get
            Return _Fee
        End Get
        Set(ByVal value As Decimal?)
            _Fee = value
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

    Public Sub New()
        ' A new GUID per instance means two freshly built models never share an identifier, even
        ' before any data is loaded; code that loads a stored row overwrites it.
        HireID = Guid.NewGuid()
        SLAEntityID = Nothing
        AcademicYearTerm = Nothing
        ' SLALineDsc starts as "" while AcademicYearTermDsc starts as Nothing, so readers of
        ' either should treat both Nothing and "" as empty, for example with String.IsNullOrEmpty.
        SLALineDsc = ""
        AcademicYearTermDsc = Nothing
        FromDate = Nothing
        ToDate = Nothing
        Quantity = 0
        Charge = Nothing
        Cost = Nothing
        StartDate = Nothing
        FinishDate = Nothing
    End Sub

End Class
