Imports Tortenix.Core

''' <summary>
''' Lookup row of SchoolType as the data proxy's local table holds it; the field names match
''' syncSchoolTypeModel.
''' </summary>
Public Class LKSchoolTypeModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property SchoolType As Guid

    Public Property SchoolTypeDsc As String

    Public Property SchoolYearFrom As Integer

    Public Property SchoolYearTo As Integer

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return SchoolType
        End Get
    End Property

End Class
