''' <summary>
''' Pairs a connection name with a customer number; LogoURL is rebuilt from CustomerNo on each read,
''' and ToString returns only the name.
''' </summary>
Public Class DataConnection

  Property ConnectionName As String = ""
  Property CustomerNo As Integer = 0

  Public ReadOnly Property LogoURL As String
    Get
      Return String.Format("https://customer-media.example/{0}/Media/Logo", CustomerNo)
    End Get
  End Property

  Public Overrides Function ToString() As String
    Return ConnectionName
  End Function

End Class
