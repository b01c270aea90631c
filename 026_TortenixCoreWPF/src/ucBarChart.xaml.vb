''' <summary>
''' Declares the ucBarChart class, which adds no members or behavior in this code.
''' </summary>
Public Class ucBarChart

End Class
