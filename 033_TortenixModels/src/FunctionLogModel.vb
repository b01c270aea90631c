' Holds one serializable count of uses of a function key, optionally tied to a user. A new
' instance starts with a fresh Guid, an empty key, no user and a count of zero.
Imports System.Runtime.Serialization

Public Class FunctionLogModel
  Inherits Xperios.Core.ListBaseModel

  <DataMember>
  Public Property FunctionLogID As Guid

  <DataMember>
  Public Property FunctionKey As String

  <DataMember>
  Public Property UserID As Guid?

  <DataMember>
  Public Property FunctionCount As Integer

#Region "Constructors..."

  Public Sub New()
    Me.FunctionLogID = Guid.NewGuid
    Me.FunctionKey = ""
    Me.UserID = Nothing
    Me.FunctionCount = 0
  End Sub

#End Region
End Class
