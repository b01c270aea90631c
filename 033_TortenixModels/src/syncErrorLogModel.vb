' Carries the error log fields of LKErrorLogModel, each marked DataMember, but has no FirstName,
' LastName or ID property and does not implement ILKRowBaseModel.
Imports System.Runtime.Serialization
Imports Newtonsoft.Json

Public Class syncErrorLogModel
  Inherits Tortenix.Xperios.Core.BaseModel

  <DataMember()> Public Property ErrorLog() As Guid
  <DataMember()> Public Property ErrorLogDsc() As String
  <DataMember()> Public Property Message() As String
  <DataMember()> Public Property StaceTrace() As String
  <DataMember()> Public Property MethodName() As String
  <DataMember()> Public Property AdditionalInformation() As String
  <DataMember()> Public Property DateTimeStamp() As DateTime
  ''' <summary>
  ''' Nullable, so the user Guid may be Nothing.
  ''' </summary>
  <DataMember()> Public Property UserID() As Guid?
  <DataMember()> Public Property Archive() As Boolean

End Class
