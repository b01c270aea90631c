Imports Tortenix.Core

''' <summary>
''' Lookup row of TeacherFTE as the data proxy's local table holds it; the field names match
''' syncTeacherFTEModel.
''' </summary>
Public Class LKTeacherFTEModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property TeacherFTE As Guid

    Public Property TeacherID As Guid

    Public Property FTEDate As Date

    Public Property FTE As Single

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return TeacherFTE
        End Get
    End Property

End Class
