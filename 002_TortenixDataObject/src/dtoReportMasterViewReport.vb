''' <summary>
''' Serializable view of one pupil's report: pupil, activity plan and venue names, the pupil
''' provision identifier, technique entries, teacher and manager comments, an assessment code, and
''' flags for authorisation and for showing the assessment. Unlike the lists in the mobile models,
''' TechniqueList has no initializer, so it is Nothing until assigned; TeacherID and FinishDate are
''' nullable and may hold no value.
''' </summary>
<Runtime.Serialization.DataContract()>
Public Class dtoReportMasterViewReport

    <Runtime.Serialization.DataMember()> Public Property PupilName As String
    <Runtime.Serialization.DataMember()> Public Property ActivityPlanDsc As String
    <Runtime.Serialization.DataMember()> Public Property VenueDsc As String
    <Runtime.Serialization.DataMember()> Public Property PupilProvisionID As Guid
    <Runtime.Serialization.DataMember()> Public Property TechniqueList As List(Of dtoReportMasterPupilTechniqueDisplay)
    <Runtime.Serialization.DataMember()> Public Property Comment As String
    <Runtime.Serialization.DataMember()> Public Property ReportsRequireAuthorisation As Boolean
    <Runtime.Serialization.DataMember()> Public Property TeacherName As String
    <Runtime.Serialization.DataMember()> Public Property ManagerComment As String
    <Runtime.Serialization.DataMember()> Public Property ManagerAnnotation As String
    <Runtime.Serialization.DataMember()> Public Property TeacherID As Guid?
    <Runtime.Serialization.DataMember()> Public Property FinishDate As DateTime?
    <Runtime.Serialization.DataMember()> Public Property ShowAssessmentOnManagersReports As Boolean
    <Runtime.Serialization.DataMember()> Public Property AssessmentCode As String
End Class
