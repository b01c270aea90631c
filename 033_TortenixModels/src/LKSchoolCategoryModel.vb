Imports Tortenix.Core

''' <summary>
''' Lookup row of SchoolCategory as the data proxy's local table holds it; the field names match
''' syncSchoolCategoryModel.
''' </summary>
Public Class LKSchoolCategoryModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property SchoolCategory As Guid

    Public Property SchoolCategoryDsc As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return SchoolCategory
        End Get
    End Property

End Class
