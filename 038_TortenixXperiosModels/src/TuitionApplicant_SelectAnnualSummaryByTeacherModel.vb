' Holds one summary row about a tuition applicant and their pupil as a flat set of serializable
' properties on top of ListBaseModel. Pupil details sit beside two contact blocks, prefixed
' Contact1 and Contact2, plus attendance counts and start and finish dates. Nothing is computed
' here: callers fill the properties and read them back, so every property is plain state.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

#Region "TuitionApplicant"

Public Class TuitionApplicant_SelectAnnualSummaryByTeacherModel
    Inherits ListBaseModel

    ''' <summary>
    ''' String defaults are mixed: some start as an empty string and others as Nothing, such as
    ''' SubjectDsc and the contact fields, so readers must check for Nothing on the latter.
    ''' </summary>
    <DataMember()> Public Property ContactName As String = ""
    <DataMember()> Public Property PupilFirstName As String = ""
    <DataMember()> Public Property PupilLastName As String = ""
    <DataMember()> Public Property ActivityPlanDsc As String = ""
    <DataMember()> Public Property SubjectDsc As String = Nothing
    <DataMember()> Public Property TuitionApplicant As Guid = Guid.Empty
    ''' <summary>
    ''' These nullable dates stay Nothing when no value was supplied, which is distinct from any
    ''' real date.
    ''' </summary>
    <DataMember()> Public Property StartDate As Date? = Nothing
    <DataMember()> Public Property FinishDate As Date? = Nothing
    <DataMember()> Public Property LeaveReason As Guid? = Nothing
    ''' <summary>
    ''' The counts are nullable, so Nothing means no count was supplied rather than zero.
    ''' </summary>
    <DataMember()> Public Property LessonAttendedCount As Integer? = Nothing
    <DataMember()> Public Property LessonMissedCount As Integer? = Nothing
    ''' <summary>
    ''' A Byte holds 0 to 255, and 0 is the value when nothing sets it.
    ''' </summary>
    <DataMember()> Public Property ServiceTypeCategory As Byte = 0
    <DataMember()> Public Property PupilSchoolYear As String = Nothing
    <DataMember()> Public Property SchoolYear As String = ""
    <DataMember()> Public Property Adult As Boolean? = Nothing
    <DataMember()> Public Property PupilID As Guid? = Nothing
    <DataMember()> Public Property Contact1RelationshipType As String = Nothing
    <DataMember()> Public Property Contact2IncludeInCorrespondence As Boolean? = Nothing
    <DataMember()> Public Property PupilZendevioID As Guid? = Nothing
    <DataMember()> Public Property PupilEmail As String = Nothing
    <DataMember()> Public Property Contact1ContactID As Guid? = Nothing
    <DataMember()> Public Property Contact1FirstName As String = Nothing
    <DataMember()> Public Property Contact1LastName As String = Nothing
    <DataMember()> Public Property Contact1ZendevioID As Guid? = Nothing
    <DataMember()> Public Property Contact1Email As String = Nothing
    <DataMember()> Public Property Contact2ContactID As Guid? = Nothing
    <DataMember()> Public Property Contact2ZendevioID As Guid? = Nothing
    <DataMember()> Public Property Contact2Email As String = Nothing
    <DataMember()> Public Property Gender As Guid? = Nothing
    <DataMember()> Public Property GenderDsc As String = Nothing
    <DataMember()> Public Property LastTaught As Date? = Nothing
    <DataMember()> Public Property PupilMobile As String = Nothing
    <DataMember()> Public Property Contact1Mobile As String = Nothing
    <DataMember()> Public Property Contact2Mobile As String = Nothing
End Class
#End Region
