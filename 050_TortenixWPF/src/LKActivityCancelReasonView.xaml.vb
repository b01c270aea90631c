Partial Public Class LKActivityCancelReasonView
    Inherits Tortenix.Core.WPF.LKBaseView
End Class
