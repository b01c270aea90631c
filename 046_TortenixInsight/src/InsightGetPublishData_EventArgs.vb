' Event arguments carrying a publish contact's Guid and an arbitrary data object; both can be
' reassigned after construction.
Option Explicit On
Option Strict On

Public Class InsightGetPublishData_EventArgs
  Inherits System.EventArgs

  Public Property PublishContactID As Guid
  Public Property DataObject As Object

  Public Sub New(ByVal PublishContactID As Guid, ByVal DataObject As Object)
    Me.PublishContactID = PublishContactID
    Me.DataObject = DataObject
  End Sub

End Class
