''' <summary>
''' Event data pairing a publish contact Guid with an untyped object; both can still be set after
''' construction.
''' </summary>
Public Class InsightGetPublishData_EventArgs
  Inherits EventArgs

  Public Property PublishContactID() As Guid
  Public Property DataObject As Object

  Public Sub New(ByVal PublishContactID As Guid, ByVal DataObject As Object)
    Me.PublishContactID = PublishContactID
    Me.DataObject = DataObject
  End Sub
End Class
