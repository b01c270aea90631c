Imports Tortenix.Core
Imports System.ComponentModel
Imports System.Runtime.Serialization

''' <summary>
''' A chat or lesson room, keyed by Room.
''' </summary>
Public Class RoomModel
    Inherits ListBaseModel

#Region " Enumerations "

    ''' <summary>
    ''' Numbered from 1. RoomType stores the number, so renumbering changes the type of existing
    ''' rooms.
    ''' </summary>
    Public Enum RoomTypeEnum ' Custom Enum
        <Description("Chat")>
        Chat = 1
        <Description("Lesson")>
        Lesson = 2
    End Enum
#End Region


#Region " Properties "

#Region " MetaProperties "

#End Region

    ' A unique identifier of type Guid for the _Entities.
    Private _Room As Guid = Guid.NewGuid
    ' A system wide unique identifier of type Guid for selected relevant _Entities.
    <DataMember>
    Public Property Room() As Guid
        Get
            Return _Room
        End Get
        Set(ByVal value As Guid)
            _Room = value
        End Set
    End Property

    Private _RoomName As String = ""
    ''' <summary>
    ''' (String) Attribute: Original Name given for the Room.
    ''' </summary>         
    <DataMember>
    Public Property RoomName() As String
        Get
            Return _RoomName
        End Get
        Set(ByVal value As String)
            _RoomName = value
        End Set
    End Property

    ''' <summary>
    ''' With no initializer, this reads DateTimeOffset.MinValue until it is set.
    ''' </summary>
    Private _CreatedDate As DateTimeOffset
    ''' <summary>
    ''' (DateTimeOffset) Attribute: DateTime StampOffset of the original creation date of the Room.
    ''' </summary>              
    <DataMember>
    Public Property CreatedDate() As DateTimeOffset
        Get
            Return _CreatedDate
        End Get
        Set(ByVal value As DateTimeOffset)
            _CreatedDate = value
        End Set
    End Property

    ''' <summary>
    ''' Held as a Byte, so only 0 to 255 fit, and the value is not checked against RoomTypeEnum.
    ''' A new room defaults to Chat (1).
    ''' </summary>
    Private _RoomType As Byte = RoomTypeEnum.Chat
    ''' <summary>
    ''' (Integer) Constrained Attribute: Room Type Identifier. A predifined set of values assigned to the room for easier identification and control.
    ''' </summary>         
    <DataMember>
    Public Property RoomType() As Byte
        Get
            Return _RoomType
        End Get
        Set(ByVal value As Byte)
            _RoomType = value
        End Set
    End Property

#Region " Constructure "

#End Region

#End Region

End Class
