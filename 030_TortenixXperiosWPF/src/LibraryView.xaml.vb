''' <summary>
''' Library view that inherits all of its behaviour from UserControlBaseView.
''' </summary>
Public Class LibraryView
    Inherits UserControlBaseView

End Class
