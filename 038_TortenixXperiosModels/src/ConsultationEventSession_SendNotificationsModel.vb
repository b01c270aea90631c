' Groups identifiers, event dates, pupil, teacher and parent names, email addresses and business
' contact details into one serializable row on a ListBaseModel subclass. It holds data only.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class ConsultationEventSession_SendNotificationsModel
    Inherits ListBaseModel

    ''' <summary>
    ''' The session, debtor and pupil identifiers are nullable, so a row can leave them out.
    ''' ConsultationEvent and TuitionApplicant always hold a Guid, which is Guid.Empty when unset.
    ''' </summary>
    <DataMember> Public Property ConsultationEventSession As Guid? = Nothing
    <DataMember> Public Property ConsultationEvent As Guid = Guid.Empty
    <DataMember> Public Property TuitionApplicant As Guid = Guid.Empty
    <DataMember> Public Property Debtor As Guid? = Nothing
    <DataMember> Public Property PupilID As Guid? = Nothing
    <DataMember> Public Property ActivityPlanDsc As String = ""
    <DataMember> Public Property TeacherFirstName As String = ""
    <DataMember> Public Property TeacherLastName As String = ""
    <DataMember> Public Property ParentFirstName As String = ""
    <DataMember> Public Property ParentLastName As String = ""
    <DataMember> Public Property ParentEmail As String = ""
    <DataMember> Public Property ConsultationEventDsc As String = ""
    <DataMember> Public Property FromDate As Date = Date.Now
    <DataMember> Public Property ToDate As Date = Date.Now
    <DataMember> Public Property PupilFirstName As String = ""
    <DataMember> Public Property PupilLastName As String = ""
    <DataMember> Public Property BusinessName As String = ""
    <DataMember> Public Property BusinessTelNo As String = ""
    ''' <summary>
    ''' Both addresses default to an empty string, so reading them gives text rather than Nothing
    ''' unless Nothing is assigned.
    ''' </summary>
    <DataMember> Public Property FromEmail As String = ""
    <DataMember> Public Property ReplyEmail As String = ""

End Class
