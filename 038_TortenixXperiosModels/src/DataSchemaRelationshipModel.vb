''' <summary>
''' Holds one named link from a parent table's column to a child table's column; the constructor
''' sets all five text values at once, and every property stays writable afterwards.
''' </summary>
Public Class DataSchemaRelationshipModel

	Public Property RelationshipName As String
	Public Property ParentTableName As String
	Public Property ParentColumnName As String
	Public Property ChildTableName As String
	Public Property ChildColumnName As String

	Public Sub New(ByVal RelationshipName As String, ByVal ParentTableName As String, ByVal ParentColumnName As String, ByVal ChildTableName As String, ByVal ChildColumnName As String)
		Me.RelationshipName = RelationshipName
		Me.ParentTableName = ParentTableName
		Me.ParentColumnName = ParentColumnName
		Me.ChildTableName = ChildTableName
		Me.ChildColumnName = ChildColumnName
	End Sub

End Class
