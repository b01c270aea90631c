Imports Tortenix.Core

''' <summary>
''' Lookup row of Subject as the data proxy's local table holds it; the field names match
''' syncSubjectModel.
''' </summary>
Public Class LKSubjectModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property Subject As Guid

    Public Property SubjectDsc As String

    Public Property ResourceGroup As Guid?

    Public Property SubjectImage As Guid?

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Subject
        End Get
    End Property

End Class
