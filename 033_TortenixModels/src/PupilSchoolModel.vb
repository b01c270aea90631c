' Holds one pupil-to-school link as serializable properties, with a new key and a start time taken
' at construction.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class PupilSchoolModel : Inherits ListBaseModel

#Region "Constructors"
    Public Sub New()
        MyBase.New()

        PupilSchool = Guid.NewGuid
        ' SchoolID and EndDate are nullable, so Nothing leaves them without a value, whereas
        ' PupilID is a plain Guid and must hold Guid.Empty.
        SchoolID = Nothing
        PupilID = Guid.Empty
        EducationEstablishment = ""
        ' DateTime.Now keeps the local time of day as well as the date.
        StartDate = DateTime.Now
        EndDate = Nothing
    End Sub
#End Region

#Region "Properties"

    <DataMember>
    Public Property PupilSchool As Guid
    <DataMember>
    Public Property SchoolID As Guid?
    <DataMember>
    Public Property PupilID As Guid
    <DataMember>
    Public Property EducationEstablishment As String
    <DataMember>
    Public Property StartDate As Date
    <DataMember>
    Public Property EndDate As Date?

#End Region


End Class
