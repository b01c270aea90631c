' Records one logged function use as a data contract row. It stores which function key ran, when,
' the user identifier, a related record identifier, a free-text narrative and a flag for dashboard
' functions. Each setter passes the property name and backing field to the inherited SetDataValue.
Imports System.Runtime.Serialization
Imports System.ServiceModel

Imports Tortenix.Manager.DataObject

<DataContract()> _
Public Class dtoFunctionLog : Inherits Manager.DataObject.DataObjectRowBase

#Region "Constructor"
  ''' <summary>
  ''' The constructor sets nothing, so FunctionLogID stays Guid.Empty until a caller assigns one,
  ''' and the strings start as Nothing.
  ''' </summary>
  Public Sub New()
  End Sub

#End Region

#Region "Internal Variables"
  Private m_FunctionLogID As Guid
  Private m_FunctionKey As String
  Private m_DateStamp As Date
  Private m_UserID As Guid
  Private m_DashboardFunction As Boolean
  Private m_RecordID As Guid
  Private m_Narrative As String
#End Region

#Region "Data Object Properties"

  <DataMember()> _
  Public Property FunctionLogID() As Guid
    Get
      Return Me.m_FunctionLogID
    End Get
    Set(ByVal value As Guid)
      SetDataValue("FunctionLogID", Me.m_FunctionLogID, value)
    End Set
  End Property

  <DataMember()> _
  Public Property FunctionKey() As String
    Get
      Return m_FunctionKey
    End Get
    Set(ByVal value As String)
      ' The explicit Of String only names the type the compiler would infer, so this setter
      ' behaves like the others.
      SetDataValue(Of String)("FunctionKey", m_FunctionKey, value)
    End Set
  End Property

  ''' <summary>
  ''' DateTime and the field's Date are the same type in Visual Basic, so no conversion happens
  ''' here.
  ''' </summary>
  <DataMember()> _
  Public Property DateStamp() As DateTime
    Get
      Return m_DateStamp
    End Get
    Set(ByVal value As DateTime)
      SetDataValue("DateStamp", m_DateStamp, value)
    End Set
  End Property

  <DataMember()> _
  Public Property UserID() As Guid
    Get
      Return m_UserID
    End Get
    Set(ByVal value As Guid)
      SetDataValue("UserID", m_UserID, value)
    End Set
  End Property

  <DataMember()> _
  Public Property DashboardFunction() As Boolean
    Get
      Return m_DashboardFunction
    End Get
    Set(ByVal value As Boolean)
      SetDataValue("DashboardFunction", m_DashboardFunction, value)
    End Set
  End Property

  <DataMember()> _
  Public Property RecordID() As Guid
    Get
      Return m_RecordID
    End Get
    Set(ByVal value As Guid)
      SetDataValue("RecordID", m_RecordID, value)
    End Set
  End Property

  <DataMember()> _
  Public Property Narrative() As String
    Get
      Return m_Narrative
    End Get
    Set(ByVal value As String)
      SetDataValue("Narrative", m_Narrative, value)
    End Set
  End Property


#End Region

End Class
