' Data holder for a service type change request task. It extends ListBaseModel with a category,
' identifiers, activity text, request details and a name.
Imports Newtonsoft.Json
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class ServiceType_ChangeRequestTaskModel
  Inherits ListBaseModel

#Region " Class properties "
  <DataMember()> Public Property ServiceTypeCategory As Integer = 0
  <DataMember()> Public Property ServiceType As Guid = Guid.Empty
  <DataMember()> Public Property ID As Guid = Guid.Empty
  <DataMember()> Public Property ActivityDsc As String = ""
  ''' <summary>
  ''' Nullable with no initializer, so it stays Nothing until set, unlike the empty or zero defaults
  ''' of the other fields.
  ''' </summary>
  <DataMember()> Public Property ChangeRequestDate As Date?
  <DataMember()> Public Property ChangeRequestInfo As String = ""
  <DataMember()> Public Property FirstName As String = ""
  <DataMember()> Public Property LastName As String = ""

#End Region

End Class
