''' <summary>
''' Provides a parameterless constructor and a shared LoadSettings routine, both with empty bodies.
''' </summary>
Public Class CefLoader

    Public Sub New()

    End Sub
    Public Shared Sub LoadSettings()

    End Sub
End Class
