' Holds one teacher pay claim as plain fields behind pass-through properties, with no calculation
' or validation in the class. Each getter returns its field and each setter stores the value
' unchanged; every property except Archive and ID is marked DataMember. The claim's own key is
' TeacherPayClaim, which ID returns for ILKRowBaseModel, while TeacherID, TeacherContract,
' PayScale, DiaryID and the other Guid fields only link the claim to other records.
Imports Tortenix.Xperios.Core
Imports System.Runtime.CompilerServices
Imports System.Runtime.Serialization

Public Class LKTeacherPayClaimModel
    Inherits BaseModel
    Implements ILKRowBaseModel

#Region "Fields"
    ''' <summary>
    ''' Key of the claim row and the value ID returns; distinct from TeacherID, which identifies
    ''' whose claim it is.
    ''' </summary>
    Private _TeacherPayClaim As Guid
    ''' <summary>
    ''' SourceType and SourceID are stored as a pair with no check that they agree; as a Byte,
    ''' SourceType fits only 0 to 255, and a Visual Basic checked conversion such as CByte(256)
    ''' throws OverflowException.
    ''' </summary>
    Private _SourceType As Byte
    Private _SourceID As Guid
    Private _SessionNo As Integer
    Private _Subject As String
    ''' <summary>
    ''' Non-nullable, so unlike PayClaimProcessed a new instance already holds DateTime's default
    ''' value rather than Nothing.
    ''' </summary>
    Private _StartDateTime As DateTime
    Private _TaskResult As Nullable(Of Guid)
    Private _TeacherID As Guid
    Private _PayClaimDate As Date
    ''' <summary>
    ''' Nothing until a value is assigned; Nullable(Of Date) is the same type as Date? and
    ''' DateTime?.
    ''' </summary>
    Private _PayClaimProcessed As Nullable(Of Date)
    Private _TeacherContract As Guid?
    Private _PaymentType As String
    ''' <summary>
    ''' Single is binary floating point with about seven significant digits, so a distance such as
    ''' 0.1 is not stored exactly, unlike the Decimal amounts below.
    ''' </summary>
    Private _TravelDistance As Single
    ''' <summary>
    ''' PayAmount, TravelAmount and Income are stored separately; the class computes no total or
    ''' relation among them, so any sum is left to the caller.
    ''' </summary>
    Private _PayAmount As Decimal
    Private _TravelAmount As Decimal
    Private _BackPay As Boolean
    Private _PayScale As Guid?
    ''' <summary>
    ''' A Byte like SourceType, so only scale points 0 to 255 can be held.
    ''' </summary>
    Private _PayScalePoint As Byte
    Private _Duration As Integer
    ''' <summary>
    ''' Declared as Nullable(Of Guid) while the property uses Guid?; these are the same type, so the
    ''' getter and setter need no conversion.
    ''' </summary>
    Private _ActivityPlanYear As Nullable(Of Guid)
    Private _DiaryID As Guid?
    Private _Income As Decimal
    Private _Archive As Boolean

#End Region

#Region "Properties"
    <DataMember()>
    Public Property TeacherPayClaim As Guid
        Get
            Return _TeacherPayClaim
        End Get
        Set(ByVal value As Guid)
            _TeacherPayClaim = value
        End Set
    End Property

    <DataMember()>
    Public Property SourceType As Byte
        Get
            Return _SourceType
        End Get
        Set(ByVal value As Byte)
            _SourceType = value
        End Set
    End Property

    <DataMember()>
    Public Property SourceID As Guid
        Get
            Return _SourceID
        End Get
        Set(ByVal value As Guid)
            _SourceID = value
        End Set
    End Property

    <DataMember()>
    Public Property SessionNo As Integer
        Get
            Return _SessionNo
        End Get
        Set(ByVal value As Integer)
            _SessionNo = value
        End Set
    End Property

    <DataMember()>
    Public Property Subject As String
        Get
            Return _Subject
        End Get
        Set(ByVal value As String)
            _Subject = value
        End Set
    End Property

    <DataMember()>
    Public Property StartDateTime As DateTime
        Get
            Return _StartDateTime
        End Get
        Set(ByVal value As DateTime)
            _StartDateTime = value
        End Set
    End Property

    <DataMember()>
    Public Property TaskResult As Nullable(Of Guid)
        Get
            Return _TaskResult
        End Get
        Set(ByVal value As Nullable(Of Guid))
            _TaskResult = value
        End Set
    End Property

    <DataMember()>
    Public Property TeacherID As Guid
        Get
            Return _TeacherID
        End Get
        Set(ByVal value As Guid)
            _TeacherID = value
        End Set
    End Property

    <DataMember()>
    Public Property PayClaimDate As Date
        Get
            Return _PayClaimDate
        End Get
        Set(ByVal value As Date)
            _PayClaimDate = value
        End Set
    End Property

    <DataMember()>
    Public Property PayClaimProcessed As Nullable(Of Date)
        Get
            Return _PayClaimProcessed
        End Get
        Set(ByVal value As Nullable(Of Date))
            _PayClaimProcessed = value
        End Set
    End Property

    <DataMember()>
    Public Property TeacherContract As Guid?
        Get
            Return _TeacherContract
        End Get
        Set(ByVal value As Guid?)
            _TeacherContract = value
        End Set
    End Property

    <DataMember()>
    Public Property PaymentType As String
        Get
            Return _PaymentType
        End Get
        Set(ByVal value As String)
            _PaymentType = value
        End Set
    End Property

    <DataMember()>
    Public Property TravelDistance As Single
        Get
            Return _TravelDistance
        End Get
        Set(ByVal value As Single)
            _TravelDistance = value
        End Set
    End Property

    <DataMember()>
    Public Property PayAmount As Decimal
        Get
            Return _PayAmount
        End Get
        Set(ByVal value As Decimal)
            _PayAmount = value
        End Set
    End Property

    <DataMember()>
    Public Property TravelAmount As Decimal
        Get
            Return _TravelAmount
        End Get
        Set(ByVal value As Decimal)
            _TravelAmount = value
        End Set
    End Property

    <DataMember()>
    Public Property BackPay As Boolean
        Get
            Return _BackPay
        End Get
        Set(ByVal value As Boolean)
            _BackPay = value
        End Set
    End Property

    <DataMember()>
    Public Property PayScale As Guid?
        Get
            Return _PayScale
        End Get
        Set(ByVal value As Guid?)
            _PayScale = value
        End Set
    End Property

    <DataMember()>
    Public Property PayScalePoint As Byte
        Get
            Return _PayScalePoint
        End Get
        Set(ByVal value As Byte)
            _PayScalePoint = value
        End Set
    End Property

    <DataMember()>
    Public Property Duration As Integer
        Get
            Return _Duration
        End Get
        Set(ByVal value As Integer)
            _Duration = value
        End Set
    End Property

    <DataMember()>
    Public Property ActivityPlanYear As Guid?
        Get
            Return _ActivityPlanYear
        End Get
        Set(ByVal value As Guid?)
            _ActivityPlanYear = value
        End Set
    End Property

    <DataMember()>
    Public Property DiaryID As Guid?
        Get
            Return _DiaryID
        End Get
        Set(ByVal value As Guid?)
            _DiaryID = value
        End Set
    End Property

    <DataMember()>
    Public Property Income As Decimal
        Get
            Return _Income
        End Get
        Set(ByVal value As Decimal)
            _Income = value
        End Set
    End Property

    ''' <summary>
    ''' Has no DataMember attribute; it only implements ILKRowBaseModel.Archive as a plain
    ''' read-write flag.
    ''' </summary>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
        Get
            Return _Archive
        End Get
        Set(ByVal value As Boolean)
            _Archive = value
        End Set
    End Property

    ''' <summary>
    ''' Returns TeacherPayClaim, not TeacherID, so two claims for the same teacher still report
    ''' different IDs when their TeacherPayClaim values differ.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return TeacherPayClaim
        End Get
    End Property

#End Region

End Class
