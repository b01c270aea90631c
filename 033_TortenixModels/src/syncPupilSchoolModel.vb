' Records a pupil's placement at a school, with DataMember-marked properties. SchoolID and EndDate
' are nullable, while StartDate is always required.
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class syncPupilSchoolModel
    Inherits BaseModel

    <DataMember()>
    Public Property PupilSchool As Guid

    <DataMember()>
    Public Property SchoolID As Nullable(Of Guid)

    <DataMember()>
    Public Property PupilID As Guid

    <DataMember()>
    Public Property EducationEstablishment As String

    <DataMember()>
    Public Property StartDate As Date

    <DataMember()>
    Public Property EndDate As Date?

End Class
