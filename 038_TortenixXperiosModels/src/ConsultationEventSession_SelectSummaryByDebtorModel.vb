' Holds one consultation session row on a ListBaseModel subclass, combining event, session, pupil,
' teacher and booking values in DataMember-marked properties. It stores data only, and each
' property keeps a fixed default until it is assigned.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class ConsultationEventSession_SelectSummaryByDebtorModel
    Inherits ListBaseModel

    ''' <summary>
    ''' Defaults to a new random Guid for each instance, while the other Guid fields start as
    ''' Guid.Empty.
    ''' </summary>
    <DataMember> Public Property TuitionApplicant As Guid = Guid.NewGuid
    <DataMember> Public Property ActivityPlanDsc As String = ""
    <DataMember> Public Property TeacherID As Guid = Guid.Empty
    <DataMember> Public Property ConsultationEvent As Guid = Guid.Empty
    <DataMember> Public Property ConsultationEventDsc As String = ""
    <DataMember> Public Property TimeSlotDuration As Integer = 0
    ''' <summary>
    ''' Date.Now is read when the instance is built, so an unset date holds the creation time rather
    ''' than an empty value.
    ''' </summary>
    <DataMember> Public Property FromDate As Date = Date.Now
    <DataMember> Public Property ToDate As Date = Date.Now
    <DataMember> Public Property ConsultationEventSession As Guid = Guid.Empty
    <DataMember> Public Property SessionFromDate As Date = Date.Now
    <DataMember> Public Property SessionToDate As Date = Date.Now
    <DataMember> Public Property PupilFirstName As String = ""
    <DataMember> Public Property PupilLastName As String = ""
    <DataMember> Public Property TeacherFirstName As String = ""
    <DataMember> Public Property TeacherLastName As String = ""
    ''' <summary>
    ''' The booking fields are nullable and default to Nothing, so a row can carry no booking data.
    ''' </summary>
    <DataMember> Public Property ConsultationEventBooking As Guid? = Nothing
    <DataMember> Public Property SessionNo As Integer? = Nothing
    <DataMember> Public Property DateBooked As Date? = Nothing
    <DataMember> Public Property BookingTuitionApplicant As Guid? = Nothing
    <DataMember> Public Property ContactJoined As Date? = Nothing
    <DataMember> Public Property StartDateTime As Date? = Nothing

End Class
