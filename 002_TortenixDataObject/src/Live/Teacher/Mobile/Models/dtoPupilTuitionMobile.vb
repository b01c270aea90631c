' Defines the serializable shapes a mobile client receives for a pupil's tuition and for a
' waiting-list entry. Each constructor creates an empty pupil object, so the nested pupil is not
' Nothing on a freshly built instance. The provision and attendance lists come from their As New
' initializers. Neither the constructors nor the initializers run when DataContractSerializer
' deserializes, so after deserialization these members hold only what the payload supplied.
Option Strict On
Option Explicit On

Imports System.ComponentModel.Design
Imports System.Runtime.Serialization

Namespace Live.Teacher.Mobile.Models
<DataContract> Public Class dtoPupilTuitionMobile

    <DataMember> Public Property ID As Guid
    <DataMember> Public Property StartDate As Date
    ''' <summary>
    ''' This is nullable, so a tuition can be sent without a finish date or leave reason.
    ''' </summary>
    <DataMember> Public Property FinishDate As Date?
    <DataMember> Public Property LeaveReason As Guid?
    <DataMember> Public Property dtoPupilMobile As dtoPupilMobile

    <DataMember> Public Property dtoPupilProvisionMobileList As New List(Of dtoPupilProvisionMobile)
    <DataMember> Public Property dtoPupilAttendanceMobileList As New List(Of dtoPupilAttendanceMobile)

    Public Sub New()
        Me.dtoPupilMobile = New dtoPupilMobile
    End Sub

End Class

'Waiting List is not part of Pupil Tuition
Public Class dtoPupilWaitingListMobile

    <DataMember> Public Property ID As Guid
    <DataMember> Public Property VenueContactID As Guid
    <DataMember> Public Property ActivityID As Guid
    <DataMember> Public Property ActivityDsc As String
    <DataMember> Public Property Subject As Guid
    <DataMember> Public Property StartDate As Date?
    <DataMember> Public Property PupilTuitionID As Guid?
    <DataMember> Public Property dtoPupilMobile As dtoPupilMobile

    <DataMember> Public Property ActivityRate As Guid

    Public Sub New()
        Me.dtoPupilMobile = New dtoPupilMobile
    End Sub

End Class

End Namespace
