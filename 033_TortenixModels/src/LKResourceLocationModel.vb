Imports Tortenix.Core

''' <summary>
''' Lookup row of ResourceLocation as the data proxy's local table holds it; the field names match
''' syncResourceLocationModel.
''' </summary>
Public Class LKResourceLocationModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property ResourceLocation As Guid

    Public Property ResourceLocationDsc As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ResourceLocation
        End Get
    End Property

End Class
