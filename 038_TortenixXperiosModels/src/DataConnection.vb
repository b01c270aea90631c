''' <summary>
''' Names a connection for one customer and builds that customer's logo address from the customer
''' number.
''' </summary>
Public Class DataConnection

    Public Sub New()

    End Sub

    Public Property ConnectionName As String = ""
    Public Property CustomerNo As Integer = 0
    Public ReadOnly Property LogoURL As String
        Get
            Return $"https://customerstorage.example/{CustomerNo}/Media/Logo"
        End Get
    End Property

    ''' <summary>
    ''' Returns the name so lists that show this object display it.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return ConnectionName
    End Function

End Class
