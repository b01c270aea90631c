''' <summary>
''' Small string helpers for cutting, joining and capitalising text, each with its own handling of
''' Nothing and empty input.
''' </summary>
Public Module StringExtensions

  <Runtime.CompilerServices.Extension()> _
  Public Function Truncate(Value As String, Length As Integer) As String
    ' Nothing becomes "" rather than Nothing, and a negative Length reaches Substring and throws.
    If Value Is Nothing Then
      Return ""
    ElseIf Value.Length <= Length Then
      Return Value
    Else
      Return Value.Substring(0, Length)
    End If
  End Function

  <Runtime.CompilerServices.Extension()> _
  Public Function CombineWithSpace(Value1 As String, Value2 As String) As String
    ' In VB, comparing a string to Nothing with = also matches "", so both cases return Value2
    ' unchanged, even when it is Nothing.
    If Value1 = Nothing OrElse Value1 = "" Then
      Return Value2
    Else
      ' An empty Value2 still leaves a trailing space, so "a" and "" give "a ".
      Return Value1 & " " & Value2
    End If
  End Function

  <Runtime.CompilerServices.Extension()> _
  Public Function CombineWithComma(Value1 As String, Value2 As String) As String
    If Value1 = Nothing OrElse Value1 = "" Then
      Return Value2
    Else
      Return Value1 & "," & Value2
    End If
  End Function

  <Runtime.CompilerServices.Extension()> _
  Public Function Capitalise(Value As String) As String
    ' Nothing comes back as Nothing, unlike with Truncate and OrEmpty.
    If Value = Nothing OrElse Value = "" Then
      Return Value
    Else
      Return Value.Substring(0, 1).ToUpper & Value.Substring(1)
    End If
  End Function

  <Runtime.CompilerServices.Extension()> _
  Public Function OrEmpty(ByVal Value As String) As String
    If Not Value Is Nothing Then
      Return Value
    Else
      Return String.Empty
    End If
  End Function

End Module
