''' <summary>
''' Declares no members; the view's layout and any bindings come only from its XAML markup.
''' </summary>
Public Class AssessmentView

End Class
