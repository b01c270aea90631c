Partial Public Class EventDelegateViewModel

End Class
