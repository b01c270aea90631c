''' <summary>
''' Declares the resource location view class with an empty body and no members.
''' </summary>
Public Class ResourceLocationView

End Class
