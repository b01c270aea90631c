Partial Public Class AccessTokenViewModelCollection


End Class
