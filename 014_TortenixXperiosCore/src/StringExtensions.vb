''' <summary>
''' Small string helpers that accept Nothing, for building display text. Truncate and OrEmpty turn
''' Nothing into an empty string, while Capitalise hands Nothing back as it is. The two Combine
''' functions return the second value alone when the first is Nothing or empty, since VB's = Nothing
''' matches both. Otherwise they join the two with one separator even when the second is empty, so
''' "a" and "" gives "a,".
''' </summary>
Public Module StringExtensions
    <System.Runtime.CompilerServices.Extension>
    Public Function Truncate(Value As String, Length As Integer) As String
        If Value Is Nothing Then Return ""
        If Value.Length <= Length Then Return Value
        Return Value.Substring(0, Length)
    End Function
    <System.Runtime.CompilerServices.Extension>
    Public Function CombineWithSpace(Value1 As String, Value2 As String) As String
        If Value1 = Nothing OrElse Value1 = "" Then Return Value2
        Return Value1 + " " + Value2
    End Function
    <System.Runtime.CompilerServices.Extension>
    Public Function CombineWithComma(Value1 As String, Value2 As String) As String
        If Value1 = Nothing OrElse Value1 = "" Then Return Value2
        Return Value1 + "," + Value2
    End Function
    <System.Runtime.CompilerServices.Extension>
    Public Function Capitalise(Value As String) As String
        ' Make the string start with caps
        If Value <> Nothing AndAlso Value <> "" Then
            Value = Value.Substring(0, 1).ToUpper + Value.Substring(1)
        End If
        Return Value
    End Function
    <System.Runtime.CompilerServices.Extension>
    Public Function OrEmpty(Value As String) As String
        Return If(Value IsNot Nothing, Value, String.Empty)
    End Function
End Module
