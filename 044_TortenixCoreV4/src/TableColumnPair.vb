''' <summary>
''' Pairs a table name with a column name; the constructor fills both fields, which stay public and
''' writable.
''' </summary>
Public Class TableColumnPair
    Public TableName As String
    Public ColumnName As String

    Public Sub New(TableName As String, ColumnName As String)
        Me.TableName = TableName
        Me.ColumnName = ColumnName
    End Sub
End Class
