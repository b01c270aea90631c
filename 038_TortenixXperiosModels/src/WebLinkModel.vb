' Holds a web link as a serializable list model: a new Guid key, a type number, a target key, text
' info, an expiry defaulting to creation time, and an optional open date.
Option Explicit On
Option Strict On
Imports System.Runtime.Serialization

Public Class WebLinkModel
  Inherits Tortenix.Xperios.Core.ListBaseModel

#Region "Data Members"
  <DataMember()>
  Public Property WebLink As Guid = Guid.NewGuid
  <DataMember()>
  Public Property WebLinkType As Integer = 0
  <DataMember()>
  Public Property WebLinkKey As Guid = Guid.Empty
  <DataMember()>
  Public Property WebLinkInfo As String = ""
  <DataMember()>
  Public Property ExpiresDateTime As Date = Date.Now
  <DataMember()>
  Public Property OpenDate As Date? = Nothing
#End Region
End Class
