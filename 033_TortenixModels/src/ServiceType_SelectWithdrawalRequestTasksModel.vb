Imports Newtonsoft.Json
Imports System.Runtime.Serialization

''' <summary>
''' List row for a withdrawal request task awaiting action. It has the same shape as the change
''' request row, with LeaveRequestDate and LeaveRequestInfo in place of the change request fields.
''' </summary>
Public Class ServiceType_SelectWithdrawalRequestTasksModel
  Inherits Global.Tortenix.Xperios.Core.ListBaseModel


  Public Sub New()

' This is held as an Integer here. The online availability model holds a value of the same name
' as a Byte, limited to 0 to 255.
_ServiceTypeCategory = 0
' ServiceType and ID start as Guid.Empty. An unfilled row therefore cannot be told apart from
' one whose IDs really are empty.
_ServiceType = Guid.Empty
_ID = Guid.Empty
_ActivityDsc = ""
' Nothing leaves the nullable date without a value. Readers must check HasValue before
' formatting or comparing it.
_LeaveRequestDate = Nothing
' LeaveRequestInfo and the names start as empty strings, not Nothing.
_LeaveRequestInfo = ""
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
  ''' Gets or Sets LeaveRequestDate
  ''' </summary>
  ''' <value>LeaveRequestDate</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property LeaveRequestDate As Date?
    Set(value As Date?)
  _LeaveRequestDate = value
    End Set
    Get
      Return _LeaveRequestDate
    End Get
  End Property
  Private _LeaveRequestDate As Date?

  ''' <summary>
  ''' Gets or Sets LeaveRequestInfo
  ''' </summary>
  ''' <value>LeaveRequestInfo</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property LeaveRequestInfo As String
    Set(value As String)
  _LeaveRequestInfo = value
    End Set
    Get
      Return _LeaveRequestInfo
    End Get
  End Property
  Private _LeaveRequestInfo As String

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
