Partial Public Class ucLibraryItemResource
    Inherits UserControlBaseView
End Class
