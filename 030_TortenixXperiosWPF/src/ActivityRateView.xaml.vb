''' <summary>
''' Declares no members, so this view's content and behavior come only from its XAML markup.
''' </summary>
Public Class ActivityRateView

End Class
