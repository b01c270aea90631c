Imports Tortenix.Core

''' <summary>
''' Lookup row of PupilSchool as the data proxy's local table holds it; the field names match
''' syncPupilSchoolModel.
''' </summary>
Public Class LKPupilSchoolModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property PupilSchool As Guid

    Public Property SchoolID As Guid?

    Public Property PupilID As Guid

    Public Property EducationEstablishment As String

    Public Property StartDate As DateTime

    Public Property EndDate As DateTime?

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return PupilSchool
        End Get
    End Property

End Class
