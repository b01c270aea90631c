' Holds one row of contact, school and sender details as DataMember properties on a ListBaseModel
' subclass, with no logic beyond get and set. The constructor sets every string to "" and both
' non-nullable identifiers to Guid.Empty, and leaves SLA as Nothing. An unfilled instance
' therefore has no null strings but also no usable identifiers. Unlike the other models it
' generates no GUID, so identity comes only from what a caller assigns.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class School_SendSLAReminderNotificationsModel
   Inherits ListBaseModel

   ''' <summary>
   ''' The only nullable member; Nothing means no SLA is linked, which is distinct from Guid.Empty.
   ''' </summary>
   Private _SLA As Guid?
   <DataMember>
   Public Property SLA() As Guid?
      Get
         Return _SLA
      End Get
      Set(ByVal value As Guid?)
         _SLA = value
      End Set
   End Property

   Private _ContactID As Guid
   <DataMember>
   Public Property ContactID() As Guid
      Get
         Return _ContactID
      End Get
      Set(ByVal value As Guid)
         _ContactID = value
      End Set
   End Property

   Private _FirstName As String
   <DataMember>
   Public Property FirstName() As String
      Get
         Return _FirstName
      End Get
      Set(ByVal value As String)
         _FirstName = value
      End Set
   End Property

   Private _LastName As String
   <DataMember>
   Public Property LastName() As String
      Get
         Return _LastName
      End Get
      Set(ByVal value As String)
         _LastName = value
      End Set
   End Property

   ''' <summary>
   ''' Email, FromEmail and ReplyEmail are plain strings with no format check here; an unfilled
   ''' instance holds "".
   ''' </summary>
   Private _Email As String
   <DataMember>
   Public Property Email() As String
      Get
         Return _Email
      End Get
      Set(ByVal value As String)
         _Email = value
      End Set
   End Property

   Private _SchoolID As Guid
   <DataMember>
   Public Property SchoolID() As Guid
      Get
         Return _SchoolID
      End Get
      Set(ByVal value As Guid)
         _SchoolID = value
      End Set
   End Property

   ''' <summary>
   ''' ContactName is stored separately from FirstName and LastName and is not derived from them, so
   ''' the three can disagree.
   ''' </summary>
   Private _ContactName As String
   <DataMember>
   Public Property ContactName() As String
      Get
         Return _ContactName
      End Get
      Set(ByVal value As String)
         _ContactName = value
      End Set
   End Property

   Private _BusinessName As String
   <DataMember>
   Public Property BusinessName() As String
      Get
         Return _BusinessName
      End Get
      Set(ByVal value As String)
         _BusinessName = value
      End Set
   End Property

   Private _BusinessTelNo As String
   <DataMember>
   Public Property BusinessTelNo() As String
      Get
         Return _BusinessTelNo
      End Get
      Set(ByVal value As String)
         _BusinessTelNo = value
      End Set
   End Property

   Private _FromEmail As String
   <DataMember>
   Public Property FromEmail() As String
      Get
         Return _FromEmail
      End Get
      Set(ByVal value As String)
         _FromEmail = value
      End Set
   End Property

   Private _ReplyEmail As String
   <DataMember>
   Public Property ReplyEmail() As String
      Get
         Return _ReplyEmail
      End Get
      Set(ByVal value As String)
         _ReplyEmail = value
      End Set
   End Property


   Public Sub New()
      SLA = Nothing
      ' Guid.Empty instead of Guid.NewGuid() means an unfilled ContactID or SchoolID can be
      ' detected by comparing with Guid.Empty.
      ContactID = Guid.Empty
      FirstName = ""
      LastName = ""
      Email = ""
      SchoolID = Guid.Empty
      ContactName = ""
      BusinessName = ""
      BusinessTelNo = ""
      FromEmail = ""
      ReplyEmail = ""
   End Sub


End Class
