' Declares a read-only view over an LKPupilSchoolModel. The model property is the only member a
' caller can assign through this interface.
Imports System
Imports Tortenix.Xperios.Models


Public Interface ILKPupilSchoolViewModel
    Inherits ILKBaseViewModel

    Property LKPupilSchoolModel As LKPupilSchoolModel

    ReadOnly Property SchoolID As Guid?
    ReadOnly Property PupilID As Guid
    ReadOnly Property EducationEstablishment As String
    ReadOnly Property StartDate As DateTime
    ''' <summary>
    ''' Nullable, unlike StartDate, so a record can have no end date.
    ''' </summary>
    ReadOnly Property EndDate As DateTime?

End Interface
