''' <summary>
''' Declares an empty public code-behind class with no members or handlers.
''' </summary>
Public Class QueryInsightView
End Class
