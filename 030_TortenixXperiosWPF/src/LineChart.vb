''' <summary>
''' Declares the LineChart class, whose body here holds no members.
''' </summary>
Public Class LineChart
End Class
