''' <summary>
''' Serializable record of one pupil's tuition: activity plan, venue and teacher as text, a start
''' date, a weekday, and a time; Time is nullable, so a record can carry a day with no time set.
''' </summary>
<Runtime.Serialization.DataContract()>
Public Class dtoLivePupilTuition


    <Runtime.Serialization.DataMember()> Public Property ActivityPlanDsc As String
    <Runtime.Serialization.DataMember()> Public Property Day As System.DayOfWeek
    <Runtime.Serialization.DataMember()> Public Property PupilName As String
    <Runtime.Serialization.DataMember()> Public Property StartDate As DateTime
    <Runtime.Serialization.DataMember()> Public Property TeacherName As String
    <Runtime.Serialization.DataMember()> Public Property Time As DateTime?
    <Runtime.Serialization.DataMember()> Public Property VenueDsc As String

End Class
