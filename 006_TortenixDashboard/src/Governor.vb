''' <summary>
''' Declares the Governor class, which has no members.
''' </summary>
Public Class Governor

End Class
