''' <summary>
''' Describes one table column: its name, two key flags and the .NET Type of its values.
''' </summary>
Public Class SchemaColumnModel
    Public Property ColumnName As String
    Public Property IsPrimaryKey As Boolean
    Public Property IsForeignKey As Boolean
    Public Property DataType As System.Type
End Class
