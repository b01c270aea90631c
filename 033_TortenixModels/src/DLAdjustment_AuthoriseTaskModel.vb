' Data holder for an adjustment awaiting authorisation. It extends ListBaseModel with transaction
' figures, a reason and name fields, and has no logic of its own.
Imports Newtonsoft.Json
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class DLAdjustment_AuthoriseTaskModel
  Inherits ListBaseModel

#Region " Class properties "
  <DataMember()> Public Property TransNo As Integer = 0
  <DataMember()> Public Property TransID As Guid = Guid.Empty
  ''' <summary>
  ''' Date.Now is read at construction, so a date that is never assigned holds the instance's
  ''' creation time.
  ''' </summary>
  <DataMember()> Public Property TransDate As Date = Date.Now
  <DataMember()> Public Property TransValue As Decimal = 0
  <DataMember()> Public Property AdjReason As String = ""
  <DataMember()> Public Property Individual As Boolean = False
  <DataMember()> Public Property Title As String = ""
  <DataMember()> Public Property FirstName As String = ""
  <DataMember()> Public Property LastName As String = ""
  <DataMember()> Public Property ContactName As String = ""

#End Region

End Class
