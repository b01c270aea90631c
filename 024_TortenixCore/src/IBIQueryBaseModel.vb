''' <summary>
''' Reads a model's properties by name, either typed or as Object, and lists their names and types.
''' </summary>
Public Interface IBIQueryBaseModel
    Function GetValue(Of T)(ByVal PropertyName As String) As T
    Function GetValue(ByVal PropertyName As String) As Object
    Function GetPropertyNames() As List(Of String)
    Function ContainsProperty(ByVal PropertyName As String) As Boolean
    Function DataType(ByVal PropertyName As String) As Type
End Interface
