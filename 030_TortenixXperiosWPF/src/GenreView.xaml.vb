Partial Public Class GenreView
    Inherits UserControlBaseView

End Class
