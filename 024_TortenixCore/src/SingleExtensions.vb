''' <summary>
''' Turns a Nothing Single into zero so callers get a plain Single.
''' </summary>
Public Module SingleExtensions

  <Runtime.CompilerServices.Extension()> _
  Public Function OrEmpty(ByVal [Value] As Single?) As Single
    If [Value].HasValue Then
      Return [Value].Value
    Else
      Return 0
    End If
  End Function

End Module
