Imports Tortenix.Core

''' <summary>
''' Lookup row of RelationshipType as the data proxy's local table holds it; the field names match
''' syncRelationshipTypeModel.
''' </summary>
Public Class LKRelationshipTypeModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property RelationshipType As Guid

    Public Property RelationshipTypeDsc As String

    Public Property Position As Integer

    Public Property ParentGuardianCarer As Boolean

    Public Property IncludeInCorrespondence As Boolean

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return RelationshipType
        End Get
    End Property

End Class
