Imports Tortenix.Core
Imports System.ComponentModel
Imports System.Runtime.Serialization

''' <summary>
''' One record per user joining a room, linking the room key to the user's ZendevioID and to
''' whoever invited them.
''' </summary>
Public Class RoomMemberModel
    Inherits ListBaseModel


#Region " Enumerations "

    ''' <summary>
    ''' Numbered from 1 and stored in MemberType as a Byte. The member is named Observers while
    ''' its display text is Observer.
    ''' </summary>
    Public Enum MemberTypeEnum ' Custom Enum
        <Description("Leader")>
        Leader = 1
        <Description("Attendee")>
        Attendee = 2
        <Description("Observer")>
        Observers = 3
    End Enum
#End Region


#Region " Properties "

#Region " MetaProperties "

#End Region

    Private _RoomMember As Guid = Guid.NewGuid
    ''' <summary>
    ''' (Guid) Primary Key: A unique identifier of type Guid for the _Entities. - Unique identifier of a record in the RoomMember table created for each user that joins a room.
    ''' </summary>         
    <DataMember>
    Public Property RoomMember() As Guid
        Get
            Return _RoomMember
        End Get
        Set(ByVal value As Guid)
            _RoomMember = value
        End Set
    End Property

    ''' <summary>
    ''' Guid.Empty means the member is not yet tied to a room.
    ''' </summary>
    Private _Room As Guid = Guid.Empty
    ''' <summary>
    ''' (Guid) Foreign Key: The unique identifier of the _Entity that manages the Room.
    ''' </summary>         
    <DataMember>
    Public Property Room() As Guid
        Get
            Return _Room
        End Get
        Set(ByVal value As Guid)
            _Room = value
        End Set
    End Property

    Private _ZendevioID As Guid = Guid.Empty
    ''' <summary>
    ''' (Guid) Foreign Key: System wide unique identifer to find a specific Zendevio _Entity.
    ''' </summary>         
    <DataMember>
    Public Property ZendevioID() As Guid
        Get
            Return _ZendevioID
        End Get
        Set(ByVal value As Guid)
            _ZendevioID = value
        End Set
    End Property

    ''' <summary>
    ''' Guid.Empty when no inviter is recorded.
    ''' </summary>
    Private _InvitedByZendevioID As Guid = Guid.Empty
    ''' <summary>
    ''' (Guid) Foreign Key: System wide unique identifer to find a specific Zendevio _Entity.
    ''' </summary>         
    <DataMember>
    Public Property InvitedByZendevioID() As Guid
        Get
            Return _InvitedByZendevioID
        End Get
        Set(ByVal value As Guid)
            _InvitedByZendevioID = value
        End Set
    End Property

    ''' <summary>
    ''' With no initializer, this reads DateTimeOffset.MinValue until it is set.
    ''' </summary>
    Private _InvitedDate As DateTimeOffset
    ''' <summary>
    ''' (Date) Attribute: Date (in TimeOffset) that the _Entity has been invited to the Room.
    ''' </summary>         
    <DataMember>
    Public Property InvitedDate() As DateTimeOffset
        Get
            Return _InvitedDate
        End Get
        Set(ByVal value As DateTimeOffset)
            _InvitedDate = value
        End Set
    End Property


    ''' <summary>
    ''' A member built without setting this becomes Leader (1), not Attendee, so callers adding
    ''' ordinary members must set it. Any Byte value is accepted.
    ''' </summary>
    Private _MemberType As Byte = MemberTypeEnum.Leader
    ''' <summary>
    ''' (Integer) Attribute: Member Type Identifier.
    ''' </summary>         
    <DataMember>
    Public Property MemberType() As Byte
        Get
            Return _MemberType
        End Get
        Set(ByVal value As Byte)
            _MemberType = value
        End Set
    End Property


    ''' <summary>
    ''' Empty until a connection is assigned.
    ''' </summary>
    Private _ConnectionID As String = ""
    ''' <summary>
    ''' (String) Attribute: ConnectionID when joined in the Room.
    ''' </summary>         
    <DataMember>
    Public Property ConnectionID() As String
        Get
            Return _ConnectionID
        End Get
        Set(ByVal value As String)
            _ConnectionID = value
        End Set
    End Property


#Region " Constructure "

#End Region

#End Region

End Class
