Imports Newtonsoft.Json
Imports System.Runtime.Serialization

''' <summary>
''' List row for a change request task awaiting action. Guid fields start as Guid.Empty and the
''' date starts as Nothing, so an unfilled row carries no ID and no date.
''' </summary>
Public Class ServiceType_SelectChangeRequestTasksModel
  Inherits Global.Tortenix.Xperios.Core.ListBaseModel


  Public Sub New()

' This is held as an Integer here. The online availability model holds a value of the same name
' as a Byte, limited to 0 to 255.
_ServiceTypeCategory = 0
_ServiceType = Guid.Empty
_ID = Guid.Empty
_ActivityDsc = ""
' Nothing leaves the nullable date without a value. Readers must check HasValue before
' formatting or comparing it.
_ChangeRequestDate = Nothing
' ChangeRequestInfo, FirstName and LastName start as empty strings. A row that is never filled
' returns "" rather than Nothing, so a check for Nothing alone will not catch a blank row.
_ChangeRequestInfo = ""
_FirstName = ""
_LastName = ""

  End Sub

  ''' <summary>
  ''' Gets or Sets ServiceTypeCategory
  ''' </summary>
  ''' <value>ServiceTypeCategory</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property ServiceTypeCategory As Integer
    Set(value As Integer)
  _ServiceTypeCategory = value
    End Set
    Get
      Return _ServiceTypeCategory
    End Get
  End Property
  Private _ServiceTypeCategory As Integer

  ''' <summary>
  ''' Gets or Sets ServiceType
  ''' </summary>
  ''' <value>ServiceType</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property ServiceType As Guid
    Set(value As Guid)
  _ServiceType = value
    End Set
    Get
      Return _ServiceType
    End Get
  End Property
  Private _ServiceType As Guid

  ''' <summary>
  ''' Gets or Sets ID
  ''' </summary>
  ''' <value>ID</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property ID As Guid
    Set(value As Guid)
  _ID = value
    End Set
    Get
      Return _ID
    End Get
  End Property
  Private _ID As Guid

  ''' <summary>
  ''' Gets or Sets ActivityDsc
  ''' </summary>
  ''' <value>ActivityDsc</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property ActivityDsc As String
    Set(value As String)
  _ActivityDsc = value
    End Set
    Get
      Return _ActivityDsc
    End Get
  End Property
  Private _ActivityDsc As String

  ''' <summary>
  ''' Gets or Sets ChangeRequestDate
  ''' </summary>
  ''' <value>ChangeRequestDate</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property ChangeRequestDate As Date?
    Set(value As Date?)
  _ChangeRequestDate = value
    End Set
    Get
      Return _ChangeRequestDate
    End Get
  End Property
  Private _ChangeRequestDate As Date?

  ''' <summary>
  ''' Gets or Sets ChangeRequestInfo
  ''' </summary>
  ''' <value>ChangeRequestInfo</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property ChangeRequestInfo As String
    Set(value As String)
  _ChangeRequestInfo = value
    End Set
    Get
      Return _ChangeRequestInfo
    End Get
  End Property
  Private _ChangeRequestInfo As String

  ''' <summary>
  ''' Gets or Sets FirstName
  ''' </summary>
  ''' <value>FirstName</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property FirstName As String
    Set(value As String)
  _FirstName = value
    End Set
    Get
      Return _FirstName
    End Get
  End Property
  Private _FirstName As String

  ''' <summary>
  ''' Gets or Sets LastName
  ''' </summary>
  ''' <value>LastName</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property LastName As String
    Set(value As String)
  _LastName = value
    End Set
    Get
      Return _LastName
    End Get
  End Property
  Private _LastName As String

End Class
