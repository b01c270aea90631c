' Carries the same ethnic group fields as LKEthnicGroupModel, each marked DataMember, but has no
' ID property and does not implement ILKRowBaseModel.
Imports System.Runtime.Serialization
Imports Newtonsoft.Json

Public Class syncEthnicGroupModel
  Inherits Tortenix.Xperios.Core.BaseModel

  <DataMember()> Public Property EthnicGroup() As Guid
  <DataMember()> Public Property EthnicGroupDsc() As String
  <DataMember()> Public Property Archive() As Boolean
  <DataMember()> Public Property Position() As Integer
  <DataMember()> Public Property CentralCodes() As String

End Class
