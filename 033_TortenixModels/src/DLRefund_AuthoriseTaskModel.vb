' Data holder for a refund awaiting authorisation. It extends ListBaseModel with transaction
' figures, a free-text narrative and name fields, and has no logic of its own.
Imports Newtonsoft.Json
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class DLRefund_AuthoriseTaskModel
  Inherits ListBaseModel

#Region " Class properties "
  <DataMember()> Public Property TransNo As Integer = 0
  <DataMember()> Public Property TransID As Guid = Guid.Empty
  ''' <summary>
  ''' Defaults to the moment the instance is built, while Guid.Empty and zero above mark a
  ''' transaction that has not been assigned.
  ''' </summary>
  <DataMember()> Public Property TransDate As Date = Date.Now
  <DataMember()> Public Property TransValue As Decimal = 0
  <DataMember()> Public Property Narrative As String = ""
  <DataMember()> Public Property Individual As Boolean = False
  <DataMember()> Public Property Title As String = ""
  <DataMember()> Public Property FirstName As String = ""
  <DataMember()> Public Property LastName As String = ""
  <DataMember()> Public Property ContactName As String = ""

#End Region

End Class
