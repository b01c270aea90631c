''' <summary>
''' Turns a Nothing Guid into Guid.Empty so callers get a plain Guid.
''' </summary>
Public Module GuidExtensions

  <Runtime.CompilerServices.Extension()> _
  Public Function OrEmpty(ByVal [Value] As Guid?) As Guid
    If [Value].HasValue Then
      Return [Value].Value
    Else
      Return Guid.Empty
    End If
  End Function

End Module
