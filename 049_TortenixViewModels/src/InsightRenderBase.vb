''' <summary>
''' Declares an empty class; it adds no members or behaviour.
''' </summary>
Public Class InsightRenderBase

End Class
