Partial Public Class SystemManagerViewModel
    Inherits DialogViewModel

End Class
