''' <summary>
''' Holds no code, so this view depends entirely on its XAML markup for content and behavior.
''' </summary>
Public Class AuditionView

End Class
