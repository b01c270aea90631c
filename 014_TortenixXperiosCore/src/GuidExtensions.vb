''' <summary>
''' Turns a nullable Guid into its value, or Guid.Empty when it has none.
''' </summary>
Public Module GuidExtensions
    <System.Runtime.CompilerServices.Extension>
    Public Function OrEmpty(Value As Guid?) As Guid
        Return If(Value.HasValue, Value.Value, Guid.Empty)
    End Function
End Module
