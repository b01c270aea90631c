''' <summary>
''' Contains no code; this view is defined entirely by the markup in its XAML file.
''' </summary>
Public Class AdvertView

End Class
