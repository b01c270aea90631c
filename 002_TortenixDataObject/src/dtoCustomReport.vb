' Carries one saved report definition as a data contract row: an integer identifier, a name, a
' variation label and the definition text. All its setters pass through the inherited
' SetDataValue.
Imports System.Runtime.Serialization
Imports System.ServiceModel

Imports Tortenix.Manager.DataObject

<DataContract()> _
Public Class dtoCustomReport : Inherits Manager.DataObject.DataObjectRowBase

#Region "Constructor"

  ''' <summary>
  ''' Nothing is initialized: CustomReportID starts at 0 and the three strings start at Nothing
  ''' until they are set or deserialized.
  ''' </summary>
  Public Sub New()
  End Sub

#End Region

#Region "Internal Variables"
  Private m_CustomReportID As Integer
  Private m_CustomReportName As String
  Private m_CustomReportVariation As String
  Private m_CustomReportDef As String
#End Region

#Region "Data Object Properties"

  ''' <summary>
  ''' The identifier is an Integer supplied by the caller; unlike the Guid-keyed objects alongside
  ''' it, no value is generated for it.
  ''' </summary>
  <DataMember()> _
  Public Property CustomReportID() As Integer
    Get
      Return m_CustomReportID
    End Get
    Set(ByVal value As Integer)
      SetDataValue("CustomReportID", m_CustomReportID, value)
    End Set
  End Property

  <DataMember()> _
  Public Property CustomReportName() As String
    Get
      Return m_CustomReportName
    End Get
    Set(ByVal value As String)
      SetDataValue("CustomReportName", m_CustomReportName, value)
    End Set
  End Property

  <DataMember()> _
  Public Property CustomReportVariation() As String
    Get
      Return m_CustomReportVariation
    End Get
    Set(ByVal value As String)
      SetDataValue("CustomReportVariation", m_CustomReportVariation, value)
    End Set
  End Property

  <DataMember()> _
  Public Property CustomReportDef() As String
    Get
      Return m_CustomReportDef
    End Get
    Set(ByVal value As String)
      SetDataValue("CustomReportDef", m_CustomReportDef, value)
    End Set
  End Property

#End Region

End Class
