Imports Tortenix.Core

''' <summary>
''' Lookup row of UserGroup as the data proxy's local table holds it; the field names match
''' syncUserGroupModel.
''' </summary>
Public Class LKUserGroupModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property UserGroup As Guid

    Public Property UserGroupDsc As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return UserGroup
        End Get
    End Property

End Class
