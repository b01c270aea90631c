' Holds one diary row for a tuition applicant as serializable properties with no logic of its own.
Imports System.Runtime.Serialization

Public Class Diary_SelectLatestDataByTuitionApplicantModel
    Inherits Core.ListBaseModel


    <DataMember()> Public Property Owner As Guid = Guid.NewGuid()
    <DataMember()> Public Property PupilFirstName As String = Nothing
    <DataMember()> Public Property PupilLastName As String = Nothing
    <DataMember()> Public Property FirstName As String = ""
    <DataMember()> Public Property LastName As String = ""
    ''' <summary>
    ''' Assigning Nothing to an Int32 stores 0, so an absent duration looks the same as zero.
    ''' </summary>
    <DataMember()> Public Property Duration As Int32 = Nothing
    <DataMember()> Public Property StartDateTime As Date? = Nothing

End Class
