' Contract that lets generic code handle tracked entities without knowing their type. Each entity
' exposes its ObjectChangeTracker and keys, adds related entities to its collections or removes
' them, reports its bound properties, resolves the parent type behind a foreign key, and clones
' itself.
Namespace Models

    Public Interface IObjectWithChangeTracker

        Property ChangeTracker() As ObjectChangeTracker

        Function EntityKey() As Guid
        Function PluralEntityName() As String
        Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean
        Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean
        Function GetRecordKey() As String
        Function GetDataboundProperties() As List(Of String)
        Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type
        Function Clone() As IObjectWithChangeTracker

    End Interface

End Namespace
