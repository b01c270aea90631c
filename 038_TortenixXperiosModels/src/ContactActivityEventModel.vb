' Holds one event recorded against a contact activity item: the kind of event, when it happened,
' and the email, IP address, device type and free text that came with it. The kind is a one-letter
' string whose defined values are the constants in the nested EventTypeEnum class. The properties
' only store and return their backing fields, and this class builds no table script.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class ContactActivityEventModel
  Inherits ListBaseModel

#Region "table members"
Private _ContactActivityEvent As System.Guid = System.Guid.NewGuid
  <DataMember()>
  Public Property ContactActivityEvent() As System.Guid
    Get
      Return Me._ContactActivityEvent
    End Get
    Set(value As System.Guid)
      Me._ContactActivityEvent = value
    End Set
  End Property

''' <summary>
''' Defaults to "B", the same code as EventTypeEnum.Bounce. The setter accepts any string, so a
''' value outside the constants is stored as given.
''' </summary>
Private _EventType As String = "B"
<DataMember()>
Public Property EventType() As String
  Get
    Return Me._EventType
  End Get
  Set(value As String)
    Me._EventType = value
  End Set
End Property

Private _EventDateTime As System.DateTime = System.DateTime.Now
<DataMember()>
Public Property EventDateTime() As System.DateTime
  Get
    Return Me._EventDateTime
  End Get
  Set(value As System.DateTime)
    Me._EventDateTime = value
  End Set
End Property

Private _Email As String = ""
<DataMember()>
Public Property Email() As String
  Get
    Return Me._Email
  End Get
  Set(value As String)
    Me._Email = value
  End Set
End Property

Private _AdditionalInfo As String = ""
<DataMember()>
Public Property AdditionalInfo() As String
  Get
    Return Me._AdditionalInfo
  End Get
  Set(value As String)
    Me._AdditionalInfo = value
  End Set
End Property

Private _IPAddress As String = ""
<DataMember()>
Public Property IPAddress() As String
  Get
    Return Me._IPAddress
  End Get
  Set(value As String)
    Me._IPAddress = value
  End Set
End Property

Private _DeviceType As String = ""
<DataMember()>
Public Property DeviceType() As String
  Get
    Return Me._DeviceType
  End Get
  Set(value As String)
    Me._DeviceType = value
  End Set
End Property

''' <summary>
''' Has the same name and Guid type as the identifier of ContactActivityItemModel, and stays
''' Guid.Empty until assigned.
''' </summary>
Private _ContactActivityItem As System.Guid = System.Guid.Empty
<DataMember()>
Public Property ContactActivityItem() As System.Guid
  Get
    Return Me._ContactActivityItem
  End Get
  Set(value As System.Guid)
    Me._ContactActivityItem = value
  End Set
End Property
#End Region

#Region "Local Enumerations"
''' <summary>
''' A class of String constants rather than an Enum, so each code is exactly the string EventType
''' stores. Every code is a distinct single letter.
''' </summary>
Public Class EventTypeEnum
  Public Const Bounce As String = "B"
  Public Const Click As String = "C"
  Public Const Delivered As String = "D"
  Public Const GroupUnsubscribed As String = "G"
  Public Const Open As String = "O"
  Public Const Processed As String = "P"
  Public Const SpamReport As String = "S"
  Public Const Unsubscribed As String = "U"
  Public Const Deferred As String = "W"
  Public Const Dropped As String = "X"
  Public Const Unknown As String = "Z"
End Class

#End Region
End Class
