''' <summary>
''' Helpers the generated view model pieces call; LogException records an exception a property
''' getter has caught and swallowed, so the card keeps showing.
''' </summary>
Public Module CoreUtils

    Public Sub LogException(ex As Exception)
        If ex Is Nothing Then Return
        System.Diagnostics.Trace.TraceError("{0:u} {1}", DateTime.Now, ex.ToString())
    End Sub

End Module
