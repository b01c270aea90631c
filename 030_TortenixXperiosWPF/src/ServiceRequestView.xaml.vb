Partial Public Class ServiceRequestView
    Inherits UserControlBaseView

End Class
