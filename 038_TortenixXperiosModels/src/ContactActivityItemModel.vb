' Holds one recipient entry of a contact activity: the contact, an optional recipient key, an
' address, annotation and substitution text, a link type with an optional link key, copy flags,
' and delivery tracking fields. Each property just reads and writes its private field, so the
' defaults decide what a new instance holds. That means a fresh Guid for ContactActivityItem,
' Guid.Empty for the required keys, and empty strings, zero, False or Nothing elsewhere.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class ContactActivityItemModel
  Inherits ListBaseModel

#Region "table members"
''' <summary>
''' A new Guid per instance. ContactActivityEventModel holds a value of this kind in its own
''' ContactActivityItem property.
''' </summary>
Private _ContactActivityItem As System.Guid = System.Guid.NewGuid
  <DataMember()>
  Public Property ContactActivityItem() As System.Guid
    Get
      Return Me._ContactActivityItem
    End Get
    Set(value As System.Guid)
      Me._ContactActivityItem = value
    End Set
  End Property

  Private _ContactActivity As System.Guid = System.Guid.Empty
  <DataMember()>
  Public Property ContactActivity() As System.Guid
    Get
      Return Me._ContactActivity
    End Get
    Set(value As System.Guid)
      Me._ContactActivity = value
    End Set
  End Property

  Private _ContactID As System.Guid = System.Guid.Empty
  <DataMember()>
  Public Property ContactID() As System.Guid
    Get
      Return Me._ContactID
    End Get
    Set(value As System.Guid)
      Me._ContactID = value
    End Set
  End Property

  ''' <summary>
  ''' Optional, alongside the required ContactID; it stays Nothing until set.
  ''' </summary>
  Private _Recipient As System.Nullable(Of System.Guid) = Nothing
  <DataMember()>
  Public Property Recipient() As System.Nullable(Of System.Guid)
    Get
      Return Me._Recipient
    End Get
    Set(value As System.Nullable(Of System.Guid))
      Me._Recipient = value
    End Set
  End Property

  Private _ToAddress As String = ""
  <DataMember()>
  Public Property ToAddress() As String
    Get
      Return Me._ToAddress
    End Get
    Set(value As String)
      Me._ToAddress = value
    End Set
  End Property

  Private _Annotation As String = ""
  <DataMember()>
  Public Property Annotation() As String
    Get
      Return Me._Annotation
    End Get
    Set(value As String)
      Me._Annotation = value
    End Set
  End Property

  ''' <summary>
  ''' Kept as a single string; nothing in this class parses it or checks its format.
  ''' </summary>
  Private _SubstitutionValues As String = ""
  <DataMember()>
  Public Property SubstitutionValues() As String
    Get
      Return Me._SubstitutionValues
    End Get
    Set(value As String)
      Me._SubstitutionValues = value
    End Set
  End Property

  ''' <summary>
  ''' A plain Integer defaulting to 0, with LinkID as an optional key beside it. The class does not
  ''' tie any LinkType value to whether LinkID is set.
  ''' </summary>
  Private _LinkType As Integer = 0
  <DataMember()>
  Public Property LinkType() As Integer
    Get
      Return Me._LinkType
    End Get
    Set(value As Integer)
      Me._LinkType = value
    End Set
  End Property

  Private _LinkID As System.Nullable(Of System.Guid) = Nothing
  <DataMember()>
  Public Property LinkID() As System.Nullable(Of System.Guid)
    Get
      Return Me._LinkID
    End Get
    Set(value As System.Nullable(Of System.Guid))
      Me._LinkID = value
    End Set
  End Property

  ''' <summary>
  ''' CCopy and BCCopy are independent flags, and nothing here prevents both from being True on one
  ''' item.
  ''' </summary>
  Private _CCopy As Boolean = False
  <DataMember()>
  Public Property CCopy() As Boolean
    Get
      Return Me._CCopy
    End Get
    Set(value As Boolean)
      Me._CCopy = value
    End Set
  End Property

  Private _BCCopy As Boolean = False
  <DataMember()>
  Public Property BCCopy() As Boolean
    Get
      Return Me._BCCopy
    End Get
    Set(value As Boolean)
      Me._BCCopy = value
    End Set
  End Property

  Private _ViewedDate As System.Nullable(Of DateTime) = Nothing
  <DataMember()>
  Public Property ViewedDate() As System.Nullable(Of DateTime)
    Get
      Return Me._ViewedDate
    End Get
    Set(value As System.Nullable(Of DateTime))
      Me._ViewedDate = value
    End Set
  End Property

  ''' <summary>
  ''' NonDelivery, NonDeliveryAcknowledged and NonDeliveryNotes are set independently. The class
  ''' neither requires a date or notes when NonDelivery is True nor clears them when it becomes
  ''' False.
  ''' </summary>
  Private _NonDelivery As Boolean = False
  <DataMember()>
  Public Property NonDelivery() As Boolean
    Get
      Return Me._NonDelivery
    End Get
    Set(value As Boolean)
      Me._NonDelivery = value
    End Set
  End Property

  Private _NonDeliveryAcknowledged As System.Nullable(Of DateTime) = Nothing
  <DataMember()>
  Public Property NonDeliveryAcknowledged() As System.Nullable(Of DateTime)
    Get
      Return Me._NonDeliveryAcknowledged
    End Get
    Set(value As System.Nullable(Of DateTime))
      Me._NonDeliveryAcknowledged = value
    End Set
  End Property

  Private _NonDeliveryNotes As String = ""
  <DataMember()>
  Public Property NonDeliveryNotes() As String
    Get
      Return Me._NonDeliveryNotes
    End Get
    Set(value As String)
      Me._NonDeliveryNotes = value
    End Set
  End Property


#End Region

End Class
