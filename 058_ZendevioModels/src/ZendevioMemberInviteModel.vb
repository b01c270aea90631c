' Records an invitation of a ZendevioID into a ZendevioGroup, with its status and processing
' details, as DataMember properties over ListBaseModel. InviteStatus holds a one-letter code from
' InviteStatusEnum. The date fields are set independently of the status, so changing the status
' alone leaves ProcessedDate untouched.
Option Explicit On
Option Strict On

Imports System.Runtime.Serialization

Imports Tortenix.Core

Public Class ZendevioMemberInviteModel
    Inherits ListBaseModel

    ''' <summary>
    ''' A class of string constants rather than an Enum, so InviteStatus is a String that can hold
    ''' any letter; reading it means comparing against these constants.
    ''' </summary>
    Public Class InviteStatusEnum
        Public Const Accepted As String = "A"
        Public Const NewInvite As String = "N"
        Public Const Rejected As String = "R"
    End Class

    Public Sub New()
        MyBase.New()
    End Sub

#Region " Properties "

    Private _ZendevioMemberInvite As Guid = Guid.NewGuid
    <DataMember()>
    Public Property ZendevioMemberInvite() As Guid
        Get
            Return _ZendevioMemberInvite
        End Get
        Set(ByVal value As Guid)
            _ZendevioMemberInvite = value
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
    ''' Taken from Date.Now in local time at construction; an invite built now and saved later keeps
    ''' the earlier time unless reassigned.
    ''' </summary>
    Private _InviteDateTime As Date = Date.Now
    <DataMember()>
    Public Property InviteDateTime() As Date
        Get
            Return _InviteDateTime
        End Get
        Set(ByVal value As Date)
            _InviteDateTime = value
        End Set
    End Property

    ''' <summary>
    ''' A new invite starts as Accepted ("A"), not NewInvite ("N"), so a caller wanting a pending
    ''' invite must set the status explicitly.
    ''' </summary>
    Private _InviteStatus As String = InviteStatusEnum.Accepted
    <DataMember()>
    Public Property InviteStatus() As String
        Get
            Return _InviteStatus
        End Get
        Set(ByVal value As String)
            _InviteStatus = value
        End Set
    End Property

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

    ''' <summary>
    ''' Nullable, so an invite with no recorded inviter stays Nothing.
    ''' </summary>
    Private _InvitedByZendevioID As Guid?
    <DataMember()>
    Public Property InvitedByZendevioID() As Guid?
        Get
            Return _InvitedByZendevioID
        End Get
        Set(ByVal value As Guid?)
            _InvitedByZendevioID = value
        End Set
    End Property

#End Region

End Class
