Imports Tortenix.Core

''' <summary>
''' Lookup row of TeacherQualification as the data proxy's local table holds it; the field names match
''' syncTeacherQualificationModel.
''' </summary>
Public Class LKTeacherQualificationModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property TeacherQualification As Guid

    Public Property TeacherID As Guid

    Public Property QualificationDsc As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return TeacherQualification
        End Get
    End Property

End Class
