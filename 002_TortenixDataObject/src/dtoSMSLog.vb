' Records one sent text message as a data contract row. It holds the message identifier, send
' time, telephone number and message text, user and contact identifiers as Guids, and SentBy and
' SentTo as free strings. Setters hand each value to the inherited SetDataValue under the
' property's name.
Imports System.Runtime.Serialization
Imports System.ServiceModel
Imports Tortenix.Manager.DataObject

<DataContract()>
Public Class dtoSMSLog : Inherits Manager.DataObject.DataObjectRowBase

#Region "Constructors"

  ''' <summary>
  ''' No defaults are assigned: MessageID and both Guid links start as Guid.Empty, SentDateTime as
  ''' Date.MinValue and the strings as Nothing. A caller must set MessageID before the row has its
  ''' own identifier.
  ''' </summary>
  Public Sub New()
  End Sub

#End Region

#Region "Internal Variables"
  Private m_MessageID As Guid
  Private m_SentDateTime As Date
  Private m_TelNo As String
  Private m_Message As String
  Private m_UserID As Guid
  Private m_ContactID As Guid
  Private m_SentBy As String
  Private m_SentTo As String
#End Region

#Region "External Properties"

  <DataMember()>
  Public Property MessageID As Guid
    Get
      Return m_MessageID
    End Get
    Set(ByVal value As Guid)
      SetDataValue("MessageID", m_MessageID, value)
    End Set
  End Property

  <DataMember()>
  Public Property SentDateTime As Date
    Get
      Return m_SentDateTime
    End Get
    Set(ByVal value As Date)
      SetDataValue("SentDateTime", m_SentDateTime, value)
    End Set
  End Property

  ''' <summary>
  ''' TelNo is stored as given; nothing here formats or checks the number, and it is independent of
  ''' SentTo.
  ''' </summary>
  <DataMember()>
  Public Property TelNo As String
    Get
      Return m_TelNo
    End Get
    Set(ByVal value As String)
      SetDataValue("TelNo", m_TelNo, value)
    End Set
  End Property

  <DataMember()>
  Public Property Message As String
    Get
      Return m_Message
    End Get
    Set(ByVal value As String)
      SetDataValue("Message", m_Message, value)
    End Set
  End Property

  <DataMember()>
  Public Property UserID As Guid
    Get
      Return m_UserID
    End Get
    Set(ByVal value As Guid)
      SetDataValue("UserID", m_UserID, value)
    End Set
  End Property

  <DataMember()>
  Public Property ContactID As Guid
    Get
      Return m_ContactID
    End Get
    Set(ByVal value As Guid)
      SetDataValue("ContactID", m_ContactID, value)
    End Set
  End Property

  <DataMember()>
  Public Property SentBy As String
    Get
      Return m_SentBy
    End Get
    Set(ByVal value As String)
      SetDataValue("SentBy", m_SentBy, value)
    End Set
  End Property

  <DataMember()>
  Public Property SentTo As String
    Get
      Return m_SentTo
    End Get
    Set(ByVal value As String)
      SetDataValue("SentTo", m_SentTo, value)
    End Set
  End Property

#End Region

End Class
