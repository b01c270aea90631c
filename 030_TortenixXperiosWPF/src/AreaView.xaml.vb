''' <summary>
''' Adds nothing to the class, leaving its XAML markup as the whole definition of this view.
''' </summary>
Public Class AreaView

End Class
