''' <summary>
''' Describes one link between two tables by its name, its parent table and column, and its child
''' table and column. The constructor sets all five properties, and its argument order puts each
''' table before its column, with the parent first.
''' </summary>
Public Class SchemaRelationshipModel
    Public Property RelationshipName As String
    Public Property ParentTableName As String
    Public Property ChildTableName As String
    Public Property ParentColumnName As String
    Public Property ChildColumnName As String

    Public Sub New(ByVal RelationshipName As String, ByVal ParentTableName As String, ByVal ParentColumnName As String, ByVal ChildTableName As String, ByVal ChildColumnName As String)
        Me.RelationshipName = RelationshipName
        Me.ParentTableName = ParentTableName
        Me.ParentColumnName = ParentColumnName
        Me.ChildTableName = ChildTableName
        Me.ChildColumnName = ChildColumnName
    End Sub
End Class
