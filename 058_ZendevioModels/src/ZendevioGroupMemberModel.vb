' Links one ZendevioID to one ZendevioGroup with a role and an optional start date, as DataMember
' properties over ListBaseModel. Only the membership key is generated; both foreign keys start as
' Guid.Empty and must be assigned.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Runtime.Serialization

Imports Tortenix.Core

Public Class ZendevioGroupMemberModel
    Inherits ListBaseModel

    ''' <summary>
    ''' The Description attributes give each role a display text, while the numeric values are what
    ''' MemberRole stores.
    ''' </summary>
    Enum MemberRoleEnum
        <Description("Owner")> Owner = 1
        <Description("Member")> Member = 2
    End Enum

    Public Sub New()
        MyBase.New()
    End Sub

#Region " Properties "

    Private _ZendevioGroupMember As Guid = Guid.NewGuid
    <DataMember()>
    Public Property ZendevioGroupMember() As Guid
        Get
            Return _ZendevioGroupMember
        End Get
        Set(ByVal value As Guid)
            _ZendevioGroupMember = value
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
    ''' Nullable, so a membership without a known start date stays Nothing rather than taking a
    ''' default date.
    ''' </summary>
    Private _MembershipStarted As Date?
    <DataMember()>
    Public Property MembershipStarted() As Date?
        Get
            Return _MembershipStarted
        End Get
        Set(ByVal value As Date?)
            _MembershipStarted = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as a plain Integer that defaults to 1 (Owner); the setter takes any number, so 2
    ''' means Member and a value like 5 is kept even though no enum member matches it.
    ''' </summary>
    Private _MemberRole As Integer = MemberRoleEnum.Owner
    <DataMember()>
    Public Property MemberRole() As Integer
        Get
            Return _MemberRole
        End Get
        Set(ByVal value As Integer)
            _MemberRole = value
        End Set
    End Property

#End Region

End Class
