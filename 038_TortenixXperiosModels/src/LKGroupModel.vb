' Holds one group row as a plain data object: each private field backs one public property whose
' getter returns the field and whose setter overwrites it, with no validation, conversion or event
' raised. Every property except ID carries DataMember, marking it for data-contract serialization
' through System.Runtime.Serialization. The class meets ILKRowBaseModel by exposing Archive and a
' read-only ID that forwards to GroupID, so code working through that interface can read the row's
' key without knowing this type. Guid properties always hold some value, while the Nullable(Of
' Guid) ones may hold Nothing.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKGroupModel
    Inherits BaseModel
    Implements ILKRowBaseModel

#Region "Members"
    ''' <summary>
    ''' Backing fields; being Private, each is read and written only by its matching property below,
    ''' so changing a field's type means changing that property and its serialized shape together.
    ''' </summary>
    Private _GroupID As System.Guid
    Private _GroupDsc As String
    Private _ServiceType As System.Guid
    Private _CentreID As System.Guid
    ''' <summary>
    ''' Optional links use Nullable(Of Guid): Nothing means no link is set, and a reader must test
    ''' HasValue first, because reading Value on an empty Nullable throws InvalidOperationException.
    ''' </summary>
    Private _Genre As System.Nullable(Of Guid)
    Private _UsePart As Boolean
    Private _UseMemberNo As Boolean
    Private _ActivityRate As System.Nullable(Of Guid)
    Private _VATCode As System.Nullable(Of Guid)
    Private _GAEnabled As Boolean
    Private _TeacherID As System.Nullable(Of Guid)
    Private _Department As System.Nullable(Of Guid)
    Private _LedgerCode As System.Nullable(Of Guid)
    Private _ActivitySection As System.Nullable(Of Guid)
    Private _ActivityLevel As System.Nullable(Of Guid)
    ''' <summary>
    ''' Ages are stored as Byte, so each can only be 0 to 255; setters store values as given with no
    ''' cross-check, so keeping AgeFrom and AgeTo consistent with each other is up to the caller.
    ''' </summary>
    Private _AgeFrom As Byte
    Private _AgeTo As Byte
    Private _FullDsc As String
    Private _Audience As String
    Private _MinimumRequirements As String
    Private _Instructions As String
    Private _ReportDiscipline As System.Nullable(Of Guid)
    Private _Tags As String
    Private _EvidenceRequired As Integer
    Private _EvidenceDsc As String
    Private _RequestExperience As Boolean
    Private _RequestReason As Boolean
    Private _RequestShareContactInfo As Boolean
    Private _UsePartLevel As Boolean
    Private _AdditionalInformationForm As System.Nullable(Of Guid)
    ''' <summary>
    ''' Capacity is a signed Integer and OverCapacityOption a raw Byte; neither is checked against a
    ''' range or a list of allowed values here.
    ''' </summary>
    Private _Capacity As Integer
    Private _OverCapacityOption As Byte
    ''' <summary>
    ''' ServiceTypeDsc is a separate string next to the ServiceType Guid; nothing in this class
    ''' keeps the two in step, so whoever fills one must fill the other.
    ''' </summary>
    Private _ServiceTypeDsc As String
    Private _InvoiceFrequency As String
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' GroupID is the value ID returns, so any change here changes the key seen through
    ''' ILKRowBaseModel.
    ''' </summary>
    <DataMember()>
    Public Property GroupID As Guid
        Get
            Return _GroupID
        End Get
        Set(ByVal value As Guid)
            _GroupID = value
        End Set
    End Property

    <DataMember()>
    Public Property GroupDsc As String
        Get
            Return _GroupDsc
        End Get
        Set(ByVal value As String)
            _GroupDsc = value
        End Set
    End Property

    <DataMember()>
    Public Property ServiceType As Guid
        Get
            Return _ServiceType
        End Get
        Set(ByVal value As Guid)
            _ServiceType = value
        End Set
    End Property

    <DataMember()>
    Public Property CentreID As Guid
        Get
            Return _CentreID
        End Get
        Set(ByVal value As Guid)
            _CentreID = value
        End Set
    End Property

    <DataMember()>
    Public Property Genre As System.Nullable(Of Guid)
        Get
            Return _Genre
        End Get
        Set(ByVal value As System.Nullable(Of Guid))
            _Genre = value
        End Set
    End Property

    <DataMember()>
    Public Property UsePart As Boolean
        Get
            Return _UsePart
        End Get
        Set(ByVal value As Boolean)
            _UsePart = value
        End Set
    End Property

    <DataMember()>
    Public Property UseMemberNo As Boolean
        Get
            Return _UseMemberNo
        End Get
        Set(ByVal value As Boolean)
            _UseMemberNo = value
        End Set
    End Property

    <DataMember()>
    Public Property ActivityRate As System.Nullable(Of Guid)
        Get
            Return _ActivityRate
        End Get
        Set(ByVal value As System.Nullable(Of Guid))
            _ActivityRate = value
        End Set
    End Property

    <DataMember()>
    Public Property VATCode As System.Nullable(Of Guid)
        Get
            Return _VATCode
        End Get
        Set(ByVal value As System.Nullable(Of Guid))
            _VATCode = value
        End Set
    End Property

    <DataMember()>
    Public Property GAEnabled As Boolean
        Get
            Return _GAEnabled
        End Get
        Set(ByVal value As Boolean)
            _GAEnabled = value
        End Set
    End Property

    <DataMember()>
    Public Property TeacherID As System.Nullable(Of Guid)
        Get
            Return _TeacherID
        End Get
        Set(ByVal value As System.Nullable(Of Guid))
            _TeacherID = value
        End Set
    End Property

    <DataMember()>
    Public Property Department As System.Nullable(Of Guid)
        Get
            Return _Department
        End Get
        Set(ByVal value As System.Nullable(Of Guid))
            _Department = value
        End Set
    End Property

    <DataMember()>
    Public Property LedgerCode As System.Nullable(Of Guid)
        Get
            Return _LedgerCode
        End Get
        Set(ByVal value As System.Nullable(Of Guid))
            _LedgerCode = value
        End Set
    End Property

    <DataMember()>
    Public Property ActivitySection As System.Nullable(Of Guid)
        Get
            Return _ActivitySection
        End Get
        Set(ByVal value As System.Nullable(Of Guid))
            _ActivitySection = value
        End Set
    End Property

    <DataMember()>
    Public Property ActivityLevel As System.Nullable(Of Guid)
        Get
            Return _ActivityLevel
        End Get
        Set(ByVal value As System.Nullable(Of Guid))
            _ActivityLevel = value
        End Set
    End Property

    ''' <summary>
    ''' Because the property type is Byte, code passing an Integer such as 300 or -1 fails with an
    ''' OverflowException during the conversion, before this setter runs; 0 to 255 pass through
    ''' unchanged.
    ''' </summary>
    <DataMember()>
    Public Property AgeFrom As Byte
        Get
            Return _AgeFrom
        End Get
        Set(ByVal value As Byte)
            _AgeFrom = value
        End Set
    End Property

    <DataMember()>
    Public Property AgeTo As Byte
        Get
            Return _AgeTo
        End Get
        Set(ByVal value As Byte)
            _AgeTo = value
        End Set
    End Property

    <DataMember()>
    Public Property FullDsc As String
        Get
            Return _FullDsc
        End Get
        Set(ByVal value As String)
            _FullDsc = value
        End Set
    End Property

    <DataMember()>
    Public Property Audience As String
        Get
            Return _Audience
        End Get
        Set(ByVal value As String)
            _Audience = value
        End Set
    End Property

    <DataMember()>
    Public Property MinimumRequirements As String
        Get
            Return _MinimumRequirements
        End Get
        Set(ByVal value As String)
            _MinimumRequirements = value
        End Set
    End Property

    <DataMember()>
    Public Property Instructions As String
        Get
            Return _Instructions
        End Get
        Set(ByVal value As String)
            _Instructions = value
        End Set
    End Property

    <DataMember()>
    Public Property ReportDiscipline As System.Nullable(Of Guid)
        Get
            Return _ReportDiscipline
        End Get
        Set(ByVal value As System.Nullable(Of Guid))
            _ReportDiscipline = value
        End Set
    End Property

    <DataMember()>
    Public Property Tags As String
        Get
            Return _Tags
        End Get
        Set(ByVal value As String)
            _Tags = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as a plain Integer, so zero, negative and very large values are all kept exactly as
    ''' assigned.
    ''' </summary>
    <DataMember()>
    Public Property EvidenceRequired As Integer
        Get
            Return _EvidenceRequired
        End Get
        Set(ByVal value As Integer)
            _EvidenceRequired = value
        End Set
    End Property

    <DataMember()>
    Public Property EvidenceDsc As String
        Get
            Return _EvidenceDsc
        End Get
        Set(ByVal value As String)
            _EvidenceDsc = value
        End Set
    End Property

    <DataMember()>
    Public Property RequestExperience As Boolean
        Get
            Return _RequestExperience
        End Get
        Set(ByVal value As Boolean)
            _RequestExperience = value
        End Set
    End Property

    <DataMember()>
    Public Property RequestReason As Boolean
        Get
            Return _RequestReason
        End Get
        Set(ByVal value As Boolean)
            _RequestReason = value
        End Set
    End Property

    <DataMember()>
    Public Property RequestShareContactInfo As Boolean
        Get
            Return _RequestShareContactInfo
        End Get
        Set(ByVal value As Boolean)
            _RequestShareContactInfo = value
        End Set
    End Property

    <DataMember()>
    Public Property UsePartLevel As Boolean
        Get
            Return _UsePartLevel
        End Get
        Set(ByVal value As Boolean)
            _UsePartLevel = value
        End Set
    End Property

    <DataMember()>
    Public Property AdditionalInformationForm As System.Nullable(Of Guid)
        Get
            Return _AdditionalInformationForm
        End Get
        Set(ByVal value As System.Nullable(Of Guid))
            _AdditionalInformationForm = value
        End Set
    End Property

    <DataMember()>
    Public Property Capacity As Integer
        Get
            Return _Capacity
        End Get
        Set(ByVal value As Integer)
            _Capacity = value
        End Set
    End Property

    ''' <summary>
    ''' Kept as a raw Byte: for example, assigning 7 stores 7, with no mapping to named options in
    ''' this class.
    ''' </summary>
    <DataMember()>
    Public Property OverCapacityOption As Byte
        Get
            Return _OverCapacityOption
        End Get
        Set(ByVal value As Byte)
            _OverCapacityOption = value
        End Set
    End Property

    <DataMember()>
    Public Property ServiceTypeDsc As String
        Get
            Return _ServiceTypeDsc
        End Get
        Set(ByVal value As String)
            _ServiceTypeDsc = value
        End Set
    End Property

    <DataMember()>
    Public Property InvoiceFrequency As String
        Get
            Return _InvoiceFrequency
        End Get
        Set(ByVal value As String)
            _InvoiceFrequency = value
        End Set
    End Property

    ''' <summary>
    ''' VB backs this auto-implemented property with a hidden field named _Archive, so adding a
    ''' member of that name to the Members region would clash with it; unlike the other properties
    ''' it has no explicit field.
    ''' </summary>
    <DataMember()>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' Derived, read-only, and without DataMember, so unlike every other property it is not marked
    ''' for serialization; after GroupID is set to some Guid g, ID returns g, and it cannot be
    ''' assigned separately.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return GroupID
        End Get
    End Property
#End Region

End Class
