''' <summary>
''' Declares the LineChart class, which has no members, state or behavior of its own.
''' </summary>
Public Class LineChart

End Class
