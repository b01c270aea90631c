' Carries one activity plan to a mobile teacher client, with its pupil tuitions and provisions as
' nested lists; each property is a data member, so all of them serialize.
Namespace Live.Teacher.Mobile.Models
<Runtime.Serialization.DataContract()>
Public Class dtoActivityPlanMobile
    <Runtime.Serialization.DataMember()> Public Property ID As Guid
    <Runtime.Serialization.DataMember()> Public Property ActivityPlanDsc As String
    <Runtime.Serialization.DataMember()> Public Property VenueContactID As Guid
    <Runtime.Serialization.DataMember()> Public Property ChargedByTeacherTime As Boolean
    ''' <summary>
    ''' Both lists start empty on each new instance, so callers can add items without a null check.
    ''' </summary>
    <Runtime.Serialization.DataMember()> Public Property dtoPupilTuitionMobileList As New List(Of dtoPupilTuitionMobile)
    <Runtime.Serialization.DataMember()> Public Property dtoProvisionMobileList As New List(Of dtoProvisionMobile)

End Class
End Namespace
