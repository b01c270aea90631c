''' <summary>
''' Adds no code of its own; the XAML markup alone defines this view's layout and bindings.
''' </summary>
Public Class ActivitySectionView

End Class
