''' <summary>
''' Serializable record linking a pupil, by name, to a subscription description and the date that
''' subscription starts.
''' </summary>
<Runtime.Serialization.DataContract()>
Public Class dtoLiveSubscriptionMember
    <Runtime.Serialization.DataMember()> Public Property PupilName As String
    <Runtime.Serialization.DataMember()> Public Property StartDate As DateTime
    <Runtime.Serialization.DataMember()> Public Property SubscriptionDsc As String

End Class
