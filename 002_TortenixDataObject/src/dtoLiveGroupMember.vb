''' <summary>
''' Serializable record pairing a pupil name with a group name and the membership's start date.
''' </summary>
<Runtime.Serialization.DataContract()>
Public Class dtoLiveGroupMember
    <Runtime.Serialization.DataMember()> Public Property GroupName As String
    <Runtime.Serialization.DataMember()> Public Property PupilName As String
    <Runtime.Serialization.DataMember()> Public Property StartDate As DateTime
End Class
