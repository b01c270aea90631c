''' <summary>
''' Groups a table's name with lists of its column and relationship models; neither list is created
''' here, so both start as Nothing.
''' </summary>
Public Class SchemaTableModel
    Public Property TableName As String
    Public Property SchemaColumns As List(Of SchemaColumnModel)
    Public Property SchemaRelationships As List(Of SchemaRelationshipModel)
End Class
