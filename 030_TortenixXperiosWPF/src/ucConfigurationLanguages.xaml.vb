Partial Public Class ucConfigurationLanguages
End Class
