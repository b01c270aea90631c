' Holds one record of twelve values in a model derived from ListBaseModel: a whole-number
' duration, an optional start time, optional Guid keys, a teacher name, payment and allowance
' figures, and a travel distance. The class has no logic of its own. The constructor gives every
' backing field a known default, and each property reads or writes its field directly with no
' checks. Every property carries DataMember, the attribute that data contract serialization uses
' to choose which members to include.
Imports System.Runtime.Serialization

Public Class ActivityPlanYear_GetPrevYearDiaryInfoModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

#Region "Constructor(s)"

    ''' <summary>
    ''' Sets defaults so a new instance never exposes a null string. The two text fields start
    ''' empty, the nullable Guid and DateTime fields start with no value, the Boolean starts False
    ''' and the numbers start at zero.
    ''' </summary>
    Public Sub New()
        _Duration = 0
        ' Assigning Nothing to a nullable DateTime leaves HasValue False, whereas on a plain
        ' DateTime it would give DateTime.MinValue, so callers test HasValue before reading Value.
        _StartDateTime = Nothing
        _VenueRoom = Nothing
        _Virtual = False
        _TeacherID = Nothing
        _TeacherName = ""
        _TeacherContract = Nothing
        _PaymentType = ""
        ' Decimal keeps exact base-ten amounts, so 0.10 plus 0.20 gives exactly 0.30, unlike the
        ' Single used for TravelDistance.
        _AdhocPayment = Decimal.Zero
        _BreakAllowance = 0
        _TravelAllowance = 0
        ' The Double literal 0.0 is narrowed to Single here, and Single keeps only about seven
        ' significant digits, so a distance such as 12.3456789 is stored rounded.
        _TravelDistance = 0.0
    End Sub

#End Region

#Region "Property Declarations"

    Private _Duration As Integer
    <DataMember()>
    Public Property Duration As Integer
        Get
            Return Me._Duration
        End Get
        Set(ByVal value As Integer)
            Me._Duration = value
        End Set
    End Property

    Private _StartDateTime As DateTime?
    <DataMember()>
    Public Property StartDateTime As DateTime?
        Get
            Return Me._StartDateTime
        End Get
        Set(ByVal value As DateTime?)
            Me._StartDateTime = value
        End Set
    End Property

    Private _VenueRoom As Guid?
    <DataMember()>
    Public Property VenueRoom As Guid?
        Get
            Return Me._VenueRoom
        End Get
        Set(ByVal value As Guid?)
            Me._VenueRoom = value
        End Set
    End Property

    Private _Virtual As Boolean
    <DataMember()>
    Public Property Virtual As Boolean
        Get
            Return Me._Virtual
        End Get
        Set(ByVal value As Boolean)
            Me._Virtual = value
        End Set
    End Property

    Private _TeacherID As Guid?
    <DataMember()>
    Public Property TeacherID As Guid?
        Get
            Return Me._TeacherID
        End Get
        Set(ByVal value As Guid?)
            Me._TeacherID = value
        End Set
    End Property

    ''' <summary>
    ''' The setter accepts Nothing, so the empty default set by the constructor holds only until a
    ''' caller assigns a value.
    ''' </summary>
    Private _TeacherName As String
    <DataMember()>
    Public Property TeacherName As String
        Get
            Return Me._TeacherName
        End Get
        Set(ByVal value As String)
            Me._TeacherName = value
        End Set
    End Property

    Private _TeacherContract As Guid?
    <DataMember()>
    Public Property TeacherContract As Guid?
        Get
            Return Me._TeacherContract
        End Get
        Set(ByVal value As Guid?)
            Me._TeacherContract = value
        End Set
    End Property

    Private _PaymentType As String
    <DataMember()>
    Public Property PaymentType As String
        Get
            Return Me._PaymentType
        End Get
        Set(ByVal value As String)
            Me._PaymentType = value
        End Set
    End Property

    Private _AdhocPayment As Decimal
    <DataMember()>
    Public Property AdhocPayment As Decimal
        Get
            Return Me._AdhocPayment
        End Get
        Set(ByVal value As Decimal)
            Me._AdhocPayment = value
        End Set
    End Property

    Private _BreakAllowance As Integer
    <DataMember()>
    Public Property BreakAllowance As Integer
        Get
            Return Me._BreakAllowance
        End Get
        Set(ByVal value As Integer)
            Me._BreakAllowance = value
        End Set
    End Property

    Private _TravelAllowance As Integer
    <DataMember()>
    Public Property TravelAllowance As Integer
        Get
            Return Me._TravelAllowance
        End Get
        Set(ByVal value As Integer)
            Me._TravelAllowance = value
        End Set
    End Property

    Private _TravelDistance As Single
    <DataMember()>
    Public Property TravelDistance As Single
        Get
            Return Me._TravelDistance
        End Get
        Set(ByVal value As Single)
            Me._TravelDistance = value
        End Set
    End Property

#End Region

End Class
