Partial Public Class ucGenderPronoun
    Inherits UserControlBaseView
End Class
