''' <summary>
''' Holds one manifest line for a teacher's consultation event: contact, activity plan, pupil and an
''' optional session start. It inherits from Core.ListBaseModel, and each property is marked
''' DataMember.
''' </summary>
Public Class ConsultationEventSession_SelectManifestByTeacherModel
    Inherits Core.ListBaseModel

    <Runtime.Serialization.DataMember()> Public Property ConsultationEvent As Guid
    <Runtime.Serialization.DataMember()> Public Property ContactName As String
    <Runtime.Serialization.DataMember()> Public Property ActivityPlanDsc As String
    <Runtime.Serialization.DataMember()> Public Property ConsultationEventDsc As String
    <Runtime.Serialization.DataMember()> Public Property FromDate As Date
    <Runtime.Serialization.DataMember()> Public Property ToDate As Date
    <Runtime.Serialization.DataMember()> Public Property TuitionApplicant As Guid
    <Runtime.Serialization.DataMember()> Public Property PupilFirstName As String
    <Runtime.Serialization.DataMember()> Public Property PupilLastName As String
    ''' <summary>
    ''' StartDateTime and ConsultationEventSession are both nullable and left as Nothing by default,
    ''' so a line can exist without a scheduled session.
    ''' </summary>
    <Runtime.Serialization.DataMember()> Public Property StartDateTime As DateTime?
    <Runtime.Serialization.DataMember()> Public Property ConsultationEventSession As Guid?

    Public Sub New()
        ' The default is a fresh Guid.NewGuid for the event, while TuitionApplicant starts as
        ' Guid.Empty.
        ConsultationEvent = Guid.NewGuid
        ContactName = ""
        ActivityPlanDsc = ""
        ConsultationEventDsc = ""
        FromDate = Now
        ToDate = Now
        TuitionApplicant = Guid.Empty
        PupilFirstName = ""
        PupilLastName = ""
        StartDateTime = Nothing
        ConsultationEventSession = Nothing
    End Sub
End Class
