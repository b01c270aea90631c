Imports Tortenix.Core

''' <summary>
''' Lookup row of TeacherContract as the data proxy's local table holds it; the field names match
''' syncTeacherContractModel.
''' </summary>
Public Class LKTeacherContractModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property TeacherContract As Guid

    Public Property TeacherContractDsc As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return TeacherContract
        End Get
    End Property

End Class
