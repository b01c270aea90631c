Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class TuitionApplicant_SelectPupilsByActivityPlanYearModel
    Inherits ListBaseModel

#Region "Properties"

    <DataMember>
    Public Property FirstName As String = ""

    <DataMember>
    Public Property LastName As String = ""

    <DataMember>
    Public Property Status As String = ""

    <DataMember>
    Public Property PupilDOB As Date?

    <DataMember>
    Public Property SubjectDsc As String

    <DataMember>
    Public Property StartDate As Date?

    <DataMember>
    Public Property FinishDate As Date?

    <DataMember>
    Public Property LeaveReasonDsc As String

    ''' <summary>
    ''' The applicant key is a non-nullable Guid, so an unset value is Guid.Empty rather than
    ''' Nothing.
    ''' </summary>
    <DataMember>
    Public Property TuitionApplicant As Guid = Guid.Empty

    <DataMember>
    Public Property PupilSchoolClass As String = ""

    <DataMember>
    Public Property PupilSchoolYear As String = ""

    <DataMember>
    Public Property ActivityPlanType As String = ""

    ''' <summary>
    ''' Nullable here, so a missing offset is Nothing, whereas the progression summary model
    ''' defaults its offset to 0.
    ''' </summary>
    <DataMember>
    Public Property SchoolYearOffset As Integer?

    <DataMember>
    Public Property PupilID As Guid?

    <DataMember>
    Public Property Gender As Guid?

    <DataMember>
    Public Property GenderDsc As String

#End Region

End Class
