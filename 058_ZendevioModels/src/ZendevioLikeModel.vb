' Stores one like as DataMember properties over ListBaseModel with pass-through accessors, and
' generates only the like's own key on construction.
Option Explicit On
Option Strict On

Imports System.Runtime.Serialization

Imports Tortenix.Core

''' <summary>
''' A like on a post. ZendevioPost and ZendevioID are not generated and must be assigned.
''' </summary>
Public Class ZendevioLikeModel
    Inherits ListBaseModel

    Public Sub New()
        MyBase.New()
    End Sub

#Region " Properties "

    ''' <summary>
    ''' Guid.NewGuid runs once per new instance, giving each like a distinct key without caller
    ''' input.
    ''' </summary>
    Private _ZendevioLike As Guid = Guid.NewGuid
    <DataMember()>
    Public Property ZendevioLike() As Guid
        Get
            Return _ZendevioLike
        End Get
        Set(ByVal value As Guid)
            _ZendevioLike = value
        End Set
    End Property

    Private _ZendevioPost As Guid = Nothing
    <DataMember()>
    Public Property ZendevioPost() As Guid
        Get
            Return _ZendevioPost
        End Get
        Set(ByVal value As Guid)
            _ZendevioPost = value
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
    ''' Defaults to False, so a like never marked Positive reads as the non-positive case; this flag
    ''' is the only value that tells the two apart.
    ''' </summary>
    Private _Positive As Boolean = False
    <DataMember()>
    Public Property Positive() As Boolean
        Get
            Return _Positive
        End Get
        Set(ByVal value As Boolean)
            _Positive = value
        End Set
    End Property

#End Region

End Class
