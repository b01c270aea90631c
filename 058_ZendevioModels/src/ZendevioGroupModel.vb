' Describes a group and several Boolean relationship flags, as DataMember properties over
' ListBaseModel. GroupType is stored as an Integer, with GroupTypeEnum giving the meaning of its
' values. Nesting can be expressed two ways at once, through the ParentZendevioGroup key and
' through the ChildZendevioGroupModels list. Nothing here keeps those two in step.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Runtime.Serialization

Imports Tortenix.Core

''' <summary>
''' A group can nest. ParentZendevioGroup links upward, and ChildZendevioGroupModels holds the
''' children as full group models.
''' </summary>
Public Class ZendevioGroupModel
    Inherits ListBaseModel

    ''' <summary>
    ''' The Descriptions supply display text for each value; GroupType holds the number, so 3
    ''' corresponds to SemiPrivateGroup.
    ''' </summary>
    Enum GroupTypeEnum
        <Description("Private Group")> PrivateGroup = 1
        <Description("Public Group")> PublicGroup = 2
        <Description("Semi-Private Group")> SemiPrivateGroup = 3
    End Enum

    Public Sub New()
        MyBase.New()
    End Sub

#Region " Properties "

    ''' <summary>
    ''' Generated on each construction, so a fresh group has a distinct key without a caller
    ''' assigning one.
    ''' </summary>
    Private _ZendevioGroup As Guid = Guid.NewGuid
    <DataMember()>
    Public Property ZendevioGroup() As Guid
        Get
            Return _ZendevioGroup
        End Get
        Set(ByVal value As Guid)
            _ZendevioGroup = value
        End Set
    End Property

    Private _GroupName As String = ""
    <DataMember()>
    Public Property GroupName() As String
        Get
            Return _GroupName
        End Get
        Set(ByVal value As String)
            _GroupName = value
        End Set
    End Property

    Private _GroupDescription As String = ""
    <DataMember()>
    Public Property GroupDescription() As String
        Get
            Return _GroupDescription
        End Get
        Set(ByVal value As String)
            _GroupDescription = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing marks a group with no parent above it.
    ''' </summary>
    Private _ParentZendevioGroup As Guid?
    <DataMember()>
    Public Property ParentZendevioGroup() As Guid?
        Get
            Return _ParentZendevioGroup
        End Get
        Set(ByVal value As Guid?)
            _ParentZendevioGroup = value
        End Set
    End Property

    Private _GroupType As Integer = GroupTypeEnum.PrivateGroup '1 = private group
    <DataMember()>
    Public Property GroupType() As Integer
        Get
            Return _GroupType
        End Get
        Set(ByVal value As Integer)
            _GroupType = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to 0 and has no enum here, so its values carry no meaning inside this class.
    ''' </summary>
    Private _GroupFunction As Integer = 0
    <DataMember()>
    Public Property GroupFunction() As Integer
        Get
            Return _GroupFunction
        End Get
        Set(ByVal value As Integer)
            _GroupFunction = value
        End Set
    End Property

    Private _WebSite As String = ""
    <DataMember()>
    Public Property WebSite() As String
        Get
            Return _WebSite
        End Get
        Set(ByVal value As String)
            _WebSite = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike WebSite, which starts as an empty string, this starts as Nothing, so code reading it
    ''' on a fresh instance must allow for a null reference.
    ''' </summary>
    Private _WebSiteDsc As String = Nothing
    <DataMember()>
    Public Property WebSiteDsc() As String
        Get
            Return _WebSiteDsc
        End Get
        Set(ByVal value As String)
            _WebSiteDsc = value
        End Set
    End Property

    ''' <summary>
    ''' Each instance gets its own empty list, so adding children never touches another group; the
    ''' setter can replace the list, including with Nothing, after which the getter returns that
    ''' value.
    ''' </summary>
    Private _ChildZendevioGroupModels As New List(Of ZendevioGroupModel)
    <DataMember()>
    Public Property ChildZendevioGroupModels() As List(Of ZendevioGroupModel)
        Get
            Return _ChildZendevioGroupModels
        End Get
        Set(ByVal value As List(Of ZendevioGroupModel))
            _ChildZendevioGroupModels = value
        End Set
    End Property

    ''' <summary>
    ''' These four flags default to False and are independent; nothing stops IsMember and
    ''' isRequested from being True together.
    ''' </summary>
    Private _IsMember As Boolean = False
    <DataMember()>
    Public Property IsMember() As Boolean
        Get
            Return _IsMember
        End Get
        Set(ByVal value As Boolean)
            _IsMember = value
        End Set
    End Property

    Private _IsFollowing As Boolean = False
    <DataMember()>
    Public Property IsFollowing() As Boolean
        Get
            Return _IsFollowing
        End Get
        Set(ByVal value As Boolean)
            _IsFollowing = value
        End Set
    End Property

    Private _isInvited As Boolean = False
    <DataMember()>
    Public Property isInvited() As Boolean
        Get
            Return _isInvited
        End Get
        Set(ByVal value As Boolean)
            _isInvited = value
        End Set
    End Property

    Private _isRequested As Boolean = False
    <DataMember()>
    Public Property isRequested() As Boolean
        Get
            Return _isRequested
        End Get
        Set(ByVal value As Boolean)
            _isRequested = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning Nothing to an Integer gives 0, so Level and SortOrder both start at 0 until set.
    ''' </summary>
    Private _Level As Integer = Nothing
    <DataMember()>
    Public Property Level() As Integer
        Get
            Return _Level
        End Get
        Set(ByVal value As Integer)
            _Level = value
        End Set
    End Property

    Private _SortOrder As Integer = Nothing
    <DataMember()>
    Public Property SortOrder() As Integer
        Get
            Return _SortOrder
        End Get
        Set(ByVal value As Integer)
            _SortOrder = value
        End Set
    End Property

#End Region

End Class
