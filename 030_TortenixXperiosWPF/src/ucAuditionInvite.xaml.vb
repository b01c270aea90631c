''' <summary>
''' Empty subclass of UserControlBaseView; any change to that base reaches it.
''' </summary>
Public Class ucAuditionInvite
    Inherits UserControlBaseView
  
End Class
