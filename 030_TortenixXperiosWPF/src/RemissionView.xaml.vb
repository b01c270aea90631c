''' <summary>
''' Declares the remission view class with no members or handlers of its own.
''' </summary>
Public Class RemissionView

End Class
