' Holds one faculty row, a key and a description, and exposes Faculty as the ILKRowBaseModel ID
' along with the Archive flag.
Imports Tortenix.Core

Public Class LKFacultyModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    Public Property Faculty() As Guid
    Public Property FacultyDsc() As String
    Public Property Archive() As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID() As Guid Implements ILKRowBaseModel.ID
        Get
            Return Faculty
        End Get
    End Property
End Class
