' Carries one row of a pupil list: names, status, subject, start and finish dates, leave reason
' and school class and year, each a DataMember on a ListBaseModel subclass.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class TuitionApplicant_SelectSchoolBilledPupilsByActivityPlanYearModel
    Inherits ListBaseModel

    <DataMember()> Public Property PupilFirstName As String = ""
    <DataMember()> Public Property PupilLastName As String = ""
    <DataMember()> Public Property Status As String = ""
    ''' <summary>
    ''' Unlike the name fields, this and LeaveReasonDsc start as Nothing, not an empty string.
    ''' </summary>
    <DataMember()> Public Property SubjectDsc As String = Nothing
    <DataMember()> Public Property StartDate As Date? = Nothing
    <DataMember()> Public Property FinishDate As Date? = Nothing
    <DataMember()> Public Property LeaveReasonDsc As String = Nothing
    <DataMember()> Public Property TuitionApplicant As Guid = Guid.Empty
    <DataMember()> Public Property PupilSchoolClass As String = ""
    <DataMember()> Public Property PupilSchoolYear As String = ""
    <DataMember()> Public Property ActivityPlanType As String = ""

End Class
