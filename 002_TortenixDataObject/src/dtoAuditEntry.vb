' Forms one audit log record from three parts: header fields saying when, by whom and on what it
' happened, a list of narrative details, and a list of child entries. The child entries are
' themselves dtoAuditEntry, so entries nest into a tree of any depth. Both lists start as Nothing
' and are created only by the first AddDetail or AddAuditEntryChild call, so readers must treat
' Nothing as an empty list.
Imports System.ServiceModel
Imports System.Runtime.Serialization

''' <summary>
''' Registers the action, created and modified detail classes as known types of this contract for
''' the data contract serializer.
''' </summary>
<KnownType(GetType(dtoAuditDetailAction)), _
    KnownType(GetType(dtoAuditDetailCreated)), _
    KnownType(GetType(dtoAuditDetailModified)), _
    DataContract()> _
Public Class dtoAuditEntry

      Public Sub New()

      End Sub

      <DataMember()> _
      Public Property AuditEntryID As Guid

      <DataMember()> _
      Public Property EntryDate As DateTime

      <DataMember()> _
      Public Property SourceType As String

      ''' <summary>
      ''' Nullable, so an entry can be written with no user at all.
      ''' </summary>
      <DataMember()> _
      Public Property UserID As Nullable(Of Guid)

      <DataMember()> _
      Public Property EntryType As String

      <DataMember()> _
      Public Property FunctionKey As String

      <DataMember()> _
      Public Property EntryDsc As String

      <DataMember()> _
      Public Property RecordKey As String

      <DataMember()> _
      Public Property RecordDsc As String

      Private _dtoAuditEntryChildList As List(Of dtoAuditEntry)

      <DataMember()> _
      Public Property dtoAuditEntryChildList As List(Of dtoAuditEntry)
          Get
              Return _dtoAuditEntryChildList
          End Get
          Set(ByVal value As List(Of dtoAuditEntry))
              _dtoAuditEntryChildList = value
          End Set
      End Property

      Private _dtoAuditDetailList As List(Of dtoAuditDetail)
      <DataMember()>
      Public Property dtoAuditDetailList As List(Of dtoAuditDetail)
          Get
              Return _dtoAuditDetailList
          End Get
          Set(ByVal value As List(Of dtoAuditDetail))
              _dtoAuditDetailList = value
          End Set
      End Property

      ''' <summary>
      ''' For example, two calls on a new entry leave dtoAuditDetailList with two items in call
      ''' order.
      ''' </summary>
      Public Sub AddDetail(ByVal Narrative1 As String, ByVal Narrative2 As String, ByVal Narrative3 As String)
          If Me.dtoAuditDetailList Is Nothing Then Me.dtoAuditDetailList = New List(Of dtoAuditDetail)
          ' Add to the list.
          Me.dtoAuditDetailList.Add(New dtoAuditDetail(Narrative1, Narrative2, Narrative3))
      End Sub

      ''' <summary>
      ''' Adds the given instance itself, not a copy, so later changes to the child show through the
      ''' parent.
      ''' </summary>
      Public Sub AddAuditEntryChild(ByVal dtoAuditEntryChild As dtoAuditEntry)
          If Me.dtoAuditEntryChildList Is Nothing Then Me.dtoAuditEntryChildList = New List(Of dtoAuditEntry)
          ' Add to the list.
          Me.dtoAuditEntryChildList.Add(dtoAuditEntryChild)
      End Sub

  End Class
