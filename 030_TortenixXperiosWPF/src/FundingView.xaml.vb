Partial Public Class FundingView
    Inherits UserControlBaseView

End Class
