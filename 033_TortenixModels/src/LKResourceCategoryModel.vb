Imports Tortenix.Core

''' <summary>
''' Lookup row of ResourceCategory as the data proxy's local table holds it; the field names match
''' syncResourceCategoryModel.
''' </summary>
Public Class LKResourceCategoryModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property ResourceCategory As Guid

    Public Property ResourceCategoryDsc As String

    Public Property ResourceCategoryType As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ResourceCategory
        End Get
    End Property

End Class
