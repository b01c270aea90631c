' Records that one ZendevioID follows a target, held as DataMember properties over ListBaseModel
' with pass-through accessors. Only the follow's own key is generated per instance. The follower
' and the followed target are supplied by the caller.
Option Explicit On
Option Strict On

Imports System.Runtime.Serialization

Imports Tortenix.Core

Public Class ZendevioFollowModel
    Inherits ListBaseModel

    Public Sub New()
        MyBase.new()
    End Sub

#Region " Properties "

    Private _ZendevioFollow As Guid = Guid.NewGuid
    <DataMember()>
    Public Property ZendevioFollow() As Guid
        Get
            Return _ZendevioFollow
        End Get
        Set(ByVal value As Guid)
            _ZendevioFollow = value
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
    ''' Two nullable targets sit side by side, and nothing here requires exactly one of them, so
    ''' both, either or neither may be set.
    ''' </summary>
    Private _FollowingZendevioID As Guid?
    <DataMember()>
    Public Property FollowingZendevioID() As Guid?
        Get
            Return _FollowingZendevioID
        End Get
        Set(ByVal value As Guid?)
            _FollowingZendevioID = value
        End Set
    End Property

    Private _FollowingZendevioGroup As Guid?
    <DataMember()>
    Public Property FollowingZendevioGroup() As Guid?
        Get
            Return _FollowingZendevioGroup
        End Get
        Set(ByVal value As Guid?)
            _FollowingZendevioGroup = value
        End Set
    End Property

    ''' <summary>
    ''' Date.Now is read when the instance is built, so Since holds local time of construction, not
    ''' of saving, until overwritten.
    ''' </summary>
    Private _Since As Date = Date.Now
    <DataMember()>
    Public Property Since() As Date
        Get
            Return _Since
        End Get
        Set(ByVal value As Date)
            _Since = value
        End Set
    End Property

#End Region

End Class
