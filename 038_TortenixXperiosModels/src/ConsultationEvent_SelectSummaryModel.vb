' Holds consultation event totals as integers that default to zero, together with a teacher id and
' names, on a ListBaseModel subclass.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class ConsultationEvent_SelectSummaryModel
    Inherits ListBaseModel

    ''' <summary>
    ''' TeacherID is nullable and starts as Nothing, so a row can exist without a teacher.
    ''' </summary>
    <DataMember> Public Property TeacherID As Guid? = Nothing
    <DataMember> Public Property FirstName As String = ""
    <DataMember> Public Property LastName As String = ""
    <DataMember> Public Property RequiredDuration As Integer = 0
    <DataMember> Public Property PlannedDuration As Integer = 0
    <DataMember> Public Property RequiredBookings As Integer = 0
    <DataMember> Public Property Bookings As Integer = 0
    <DataMember> Public Property CompletedBookings As Integer = 0
    <DataMember> Public Property MissedBookings As Integer = 0
    <DataMember> Public Property AveRating As Integer = 0

End Class
