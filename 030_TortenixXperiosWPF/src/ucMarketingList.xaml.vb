Partial Public Class ucMarketingList
    Inherits UserControlBaseView
End Class
