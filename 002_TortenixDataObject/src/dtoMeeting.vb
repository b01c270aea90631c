''' <summary>
''' Plain auto-properties with no base class. Nothing is set in New, so tblGovMeetingAttendees is
''' Nothing until it is assigned.
''' </summary>
<Runtime.Serialization.DataContract()>
Public Class dtoMeeting
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property ID() As Guid
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property Title() As String
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property StartDateTime() As DateTime
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property Duration() As Integer
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property Location() As String
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property Committee() As String

    ''' <summary>
    ''' Returns the end date of the meeting by adding the duration to the start date
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property EndDateTime() As DateTime
        Get
            ' Duration is in minutes: a 09:30 start with Duration 90 ends at 11:00. This is not a
            ' DataMember, so it is not sent on the wire.
            Return Me.StartDateTime.AddMinutes(Me.Duration)
        End Get
    End Property

    ''' <summary>
    ''' Returns the duration of the meeting as a string in hours and minutes (hh:mm)
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property DurationString() As String
        Get
            If Duration >= 0 Then
                ' Integer division and Mod split the minutes: 90 gives 01:30, 0 gives 00:00, and
                ' 6000 gives 100:00 because hours are not capped.
                Return String.Format("{0}:{1}", Format(Me.Duration \ 60, "00"), Format(Me.Duration Mod 60, "00"))
            Else
                Return ""
            End If
        End Get
    End Property

    <Runtime.Serialization.DataMemberAttribute()>
    Public Property tblGovMeetingAttendees() As List(Of Tortenix.DataObject.dtoMeetingAttendee)
End Class
