' Data-only model holding parent or guardian, pupil and business contact fields for one row, plus
' an adult flag and pupil and contact IDs. Every string starts as empty rather than Nothing, so
' unset text fields read as "".
Imports System.Runtime.Serialization

Public Class ReportPupil_SendNotificationsModel
    Inherits Core.ListBaseModel

    <DataMember>
    Public Property ReportPupil() As Guid = Guid.NewGuid

    <DataMember>
    Public Property ParentGuardianFirstName() As String = ""

    <DataMember>
    Public Property ParentGuardianLastName() As String = ""

    <DataMember>
    Public Property ParentGuardianEmail() As String = ""

    <DataMember>
    Public Property PupilName() As String = ""

    <DataMember>
    Public Property PupilEmail() As String = ""

    <DataMember>
    Public Property BusinessName() As String = ""

    <DataMember>
    Public Property BusinessTelNo() As String = ""

    <DataMember>
    Public Property BusinessEmailAddress() As String = ""

    <DataMember>
    Public Property ServiceTypeReplyEmail() As String = ""

    <DataMember>
    Public Property ServiceTypeEmail() As String = ""

    <DataMember>
    Public Property ServiceTypeTelNo() As String = ""

    <DataMember>
    Public Property Adult() As Boolean = False

    <DataMember>
    Public Property PupilID() As Guid = Guid.Empty

    <DataMember>
    Public Property Contact1ID() As Guid?

End Class
