''' <summary>
''' Must match the XAML x:Class; all controls work through DataContext bindings.
''' </summary>
Public Class StudyView
End Class
