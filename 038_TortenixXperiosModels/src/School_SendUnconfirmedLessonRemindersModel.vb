' Holds one row of data for a lesson reminder email: the recipient contact, the teacher, the
' lesson plan, start time and venue, and the business details and sender addresses. It has no
' logic of its own. Every value is a DataMember property, so a serializer can carry the whole row.
Imports Tortenix.Xperios.Core

Public Class School_SendUnconfirmedLessonRemindersModel
    Inherits ListBaseModel

#Region "Properties"

    <Runtime.Serialization.DataMember()>
    Public Property ContactID As Guid = System.Guid.NewGuid
    <Runtime.Serialization.DataMember()>
    Public Property FirstName As String = ""
    <Runtime.Serialization.DataMember()>
    Public Property LastName As String = ""
    <Runtime.Serialization.DataMember()>
    Public Property Email As String = ""
    <Runtime.Serialization.DataMember()>
    Public Property TeacherFirstName As String = ""
    <Runtime.Serialization.DataMember()>
    Public Property TeacherLastName As String = ""
    <Runtime.Serialization.DataMember()>
    Public Property SchoolID As Guid = System.Guid.Empty
    <Runtime.Serialization.DataMember()>
    Public Property ActivityPlanDsc As String = ""
    <Runtime.Serialization.DataMember()>
    Public Property StartDateTime As Date? = Nothing
    <Runtime.Serialization.DataMember()>
    Public Property VenueName As String = ""
    <Runtime.Serialization.DataMember()>
    Public Property BusinessName As String = ""
    <Runtime.Serialization.DataMember()>
    Public Property BusinessTelNo As String = ""
    <Runtime.Serialization.DataMember()>
    Public Property FromEmail As String = ""
    <Runtime.Serialization.DataMember()>
    Public Property ReplyEmail As String = ""
    <Runtime.Serialization.DataMember()>
    Public Property VenueDiaryID As Guid = System.Guid.Empty
    <Runtime.Serialization.DataMember()>
    Public Property TeacherDiaryID As Guid = System.Guid.Empty

#End Region


End Class
