Imports Tortenix.Core

''' <summary>
''' Lookup row of ResourceType as the data proxy's local table holds it; the field names match
''' syncResourceTypeModel.
''' </summary>
Public Class LKResourceTypeModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property ResourceType As Guid

    Public Property ResourceTypeDsc As String

    Public Property ResourceGroup As Guid

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ResourceType
        End Get
    End Property

End Class
