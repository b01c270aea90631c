' Records a request by a ZendevioID to join a ZendevioGroup, as DataMember properties over
' ListBaseModel with pass-through accessors. RequestStatus carries a one-letter code from
' RequestStatusEnum. The processing date and the processor are kept in separate nullable fields.
Option Explicit On
Option Strict On

Imports System.Runtime.Serialization

Imports Tortenix.Core

Public Class ZendevioMemberRequestModel
    Inherits ListBaseModel

    ''' <summary>
    ''' String constants grouped in a class, so RequestStatus accepts any string; "A", "N" and "R"
    ''' are the only codes named here.
    ''' </summary>
    Public Class RequestStatusEnum
        Public Const Accepted As String = "A"
        Public Const NewRequest As String = "N"
        Public Const Rejected As String = "R"
    End Class

    Public Sub New()
        MyBase.New()
    End Sub

#Region " Properties "

    ''' <summary>
    ''' A distinct key is generated on each construction, while ZendevioGroup and ZendevioID below
    ''' start as Guid.Empty and must be assigned.
    ''' </summary>
    Private _ZendevioMemberRequest As Guid = Guid.NewGuid
    <DataMember()>
    Public Property ZendevioMemberRequest() As Guid
        Get
            Return _ZendevioMemberRequest
        End Get
        Set(ByVal value As Guid)
            _ZendevioMemberRequest = value
        End Set
    End Property

    Private _ZendevioGroup As Guid = Nothing
    <DataMember()>
    Public Property ZendevioGroup() As Guid
        Get
            Return _ZendevioGroup
        End Get
        Set(ByVal value As Guid)
            _ZendevioGroup = value
        End Set
    End Property

    Private _ZendevioID As Guid = Nothing
    <DataMember()>
    Public Property ZendevioID() As Guid
        Get
            Return _ZendevioID
        End Get
        Set(ByVal value As Guid)
            _ZendevioID = value
        End Set
    End Property

    ''' <summary>
    ''' Date.Now is captured in local time when the object is created, not when the request is
    ''' stored.
    ''' </summary>
    Private _RequestDateTime As Date = Date.Now
    <DataMember()>
    Public Property RequestDateTime() As Date
        Get
            Return _RequestDateTime
        End Get
        Set(ByVal value As Date)
            _RequestDateTime = value
        End Set
    End Property

    ''' <summary>
    ''' Starts as Accepted ("A") rather than NewRequest ("N"), so a request meant to be pending
    ''' needs its status set to RequestStatusEnum.NewRequest.
    ''' </summary>
    Private _RequestStatus As String = RequestStatusEnum.Accepted
    <DataMember()>
    Public Property RequestStatus() As String
        Get
            Return _RequestStatus
        End Get
        Set(ByVal value As String)
            _RequestStatus = value
        End Set
    End Property

    ''' <summary>
    ''' The RequestStatus setter never fills this or ProcessedByZendevioID. Both stay Nothing until
    ''' assigned.
    ''' </summary>
    Private _ProcessedDate As Date?
    <DataMember()>
    Public Property ProcessedDate() As Date?
        Get
            Return _ProcessedDate
        End Get
        Set(ByVal value As Date?)
            _ProcessedDate = value
        End Set
    End Property

    Private _ProcessedByZendevioID As Guid?
    <DataMember()>
    Public Property ProcessedByZendevioID() As Guid?
        Get
            Return _ProcessedByZendevioID
        End Get
        Set(ByVal value As Guid?)
            _ProcessedByZendevioID = value
        End Set
    End Property

#End Region

End Class
