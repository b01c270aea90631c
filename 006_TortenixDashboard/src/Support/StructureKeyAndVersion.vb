Namespace Support
Friend Structure StructureKeyAndVersion
    Implements IComparable(Of StructureKeyAndVersion)
#Region "Fields"
    ''' <summary>
    ''' Holds the ids (keys) primary key of an entity in the database.
    ''' </summary>
    Dim ReferenceKey As Guid
    Dim Name As String
#End Region
#Region "properties"
#End Region
#Region "methods"

#Region "Public methods"
    ''' <summary>
    ''' Orders by Name alone, culture-sensitive; ReferenceKey is ignored, so entries sharing a name
    ''' compare equal. A Nothing Name here throws.
    ''' </summary>
    Public Overloads Function CompareTo(ByVal other As StructureKeyAndVersion) As Integer Implements System.IComparable(Of Support.StructureKeyAndVersion).CompareTo
        Return Me.Name.CompareTo(other.Name)
    End Function
#End Region

#Region "Private methods"

#End Region

#End Region
End Structure
End Namespace
