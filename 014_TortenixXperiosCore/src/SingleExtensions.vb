''' <summary>
''' Turns a nullable Single into its value, or zero when it has none.
''' </summary>
Public Module SingleExtensions
    <System.Runtime.CompilerServices.Extension>
    Public Function OrEmpty(Value As Single?) As Single
        Return If(Value.HasValue, Value.Value, 0)
    End Function
End Module
