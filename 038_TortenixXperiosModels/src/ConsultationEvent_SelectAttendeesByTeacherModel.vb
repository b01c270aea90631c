' Holds one attendee row for a consultation event on a ListBaseModel subclass, with event and
' session ids, dates, pupil names and optional booking times.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class ConsultationEvent_SelectAttendeesByTeacherModel
    Inherits ListBaseModel

    <DataMember> Public Property ConsultationEvent As Guid = Guid.NewGuid
    <DataMember> Public Property ConsultationEventSession As Guid = Guid.Empty
    <DataMember> Public Property FromDate As Date = Date.Now
    <DataMember> Public Property ToDate As Date = Date.Now
    ''' <summary>
    ''' These strings default to Nothing rather than an empty string, so readers must check for
    ''' null.
    ''' </summary>
    <DataMember> Public Property PupilFirstName As String = Nothing
    <DataMember> Public Property PupilLastName As String = Nothing
    <DataMember> Public Property ActivityPlanDsc As String = Nothing
    <DataMember> Public Property DateBooked As Date? = Nothing
    <DataMember> Public Property StartDateTime As Date? = Nothing

End Class
