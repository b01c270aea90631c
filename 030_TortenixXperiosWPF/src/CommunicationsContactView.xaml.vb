''' <summary>
''' Adds nothing to LKBaseView; every property and method it has is inherited from there.
''' </summary>
Public Class CommunicationsContactView
    Inherits LKBaseView
End Class
