' Holds one booking of a contact into a consultation event session, with attendance, rating and
' notification details. ConsultationEventSession, ContactID and TuitionApplicant are non-nullable
' Guids, so each is Guid.Empty until set. ID returns ConsultationEventBooking for ILKRowBaseModel.
Imports System.Runtime.Serialization

Imports Tortenix.Xperios.Core

Public Class LKConsultationEventBookingModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember()> Public Property ConsultationEventBooking As Guid

    <DataMember()> Public Property ConsultationEventSession As Guid

    <DataMember()> Public Property ContactID As Guid

    <DataMember()> Public Property TuitionApplicant As Guid

    <DataMember()> Public Property SessionNo() As Integer

    <DataMember()> Public Property DateBooked As Date

    <DataMember()> Public Property Notes As String

    ''' <summary>
    ''' ContactJoined, NotificationSent and ReminderSent are nullable, so Nothing can be stored
    ''' where no date has been set.
    ''' </summary>
    <DataMember()> Public Property ContactJoined As Date?

    <DataMember()> Public Property TeacherPresentAtStart As Boolean

    ''' <summary>
    ''' Byte limits Rating to the range 0 through 255.
    ''' </summary>
    <DataMember()> Public Property Rating As Byte

    <DataMember()> Public Property Comment As String

    <DataMember()> Public Property NotificationSent As Date?

    <DataMember()> Public Property ReminderSent As Date?

    Public Property Archive() As Boolean Implements ILKRowBaseModel.Archive

    ''' <remarks>
    ''' Takes the Value of the ConsultationEventBooking
    ''' </remarks>
    Public ReadOnly Property ID() As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.ConsultationEventBooking
        End Get
    End Property

End Class
