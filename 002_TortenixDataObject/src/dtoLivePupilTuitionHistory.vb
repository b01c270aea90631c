' Summarises one pupil's tuition history for data-contract serialization: name, optional birth
' date, venue, activity plan, subject, assessment, leave reason and optional finish date.
Imports System.Runtime.Serialization

<DataContract()>
Public Class dtoLivePupilTuitionHistory

    <DataMember()> Public Property PupilFirstName As String
    <DataMember()> Public Property PupilLastName As String
    <DataMember()> Public Property PupilDOB As Date?
    <DataMember()> Public Property VenueDsc As String
    <DataMember()> Public Property ActivityPlanDsc As String
    <DataMember()> Public Property SubjectDsc As String
    <DataMember()> Public Property AssessmentDsc As String
    <DataMember()> Public Property LeaveReasonDsc As String
    <DataMember()> Public Property FinishDate As Date?
    ''' <summary>
    ''' Neither list is created here, so both stay Nothing until a caller assigns them, and readers
    ''' must check before iterating. Each list serializes with this object.
    ''' </summary>
    <DataMember()> Public Property SessionList As List(Of dtoLivePupilHistorySession)
    <DataMember()> Public Property ProvisionList As List(Of dtoLivePupilHistoryProvision)

End Class
