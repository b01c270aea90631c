''' <summary>
''' Declares by-name access to a model's properties: reading a value either untyped or as T, listing
''' the names, testing whether a name exists, and getting its Type.
''' </summary>
Public Interface IBIQueryBaseModel

    Function GetValue(Of T)(ByVal PropertyName As String) As T
    Function GetValue(ByVal PropertyName As String) As Object
    Function GetPropertyNames() As List(Of String)
    Function ContainsProperty(ByVal PropertyName As String) As Boolean
    Function DataType(ByVal PropertyName As String) As Type

End Interface
