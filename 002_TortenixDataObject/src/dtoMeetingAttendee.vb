''' <summary>
''' Plain auto-properties with no base class, so values are stored without SetDataValue; dtoMeeting
''' holds a list of these in tblGovMeetingAttendees.
''' </summary>
<Runtime.Serialization.DataContract()>
Public Class dtoMeetingAttendee
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property ID() As Guid
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property MeetingID() As Guid
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property Attended() As Boolean
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property GovernorName() As String
End Class
