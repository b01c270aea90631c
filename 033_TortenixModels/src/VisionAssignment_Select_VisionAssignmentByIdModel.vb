' Holds one vision assignment as serializable properties: its period and workflow with
' descriptions, the teacher, and the partner and moderator with request date, response date,
' response code, note and names. Each auto-property has an initializer, so a new instance starts
' with defaults and unset partner and moderator fields.
Imports System.Runtime.Serialization

Public Class VisionAssignment_Select_VisionAssignmentByIdModel
    Inherits Tortenix.Xperios.Core.ListBaseModel
    ''' <summary>
    ''' Each new instance draws a fresh random key, so two unfilled models never share an assignment
    ''' key.
    ''' </summary>
    <DataMember()> Public Property VisionAssignment As Guid = Guid.NewGuid
    <DataMember()> Public Property VisionPeriod As Guid = Guid.Empty
    <DataMember()> Public Property VisionWorkflow As Guid = Guid.Empty
    <DataMember()> Public Property VisionPeriodDsc As String = String.Empty
    <DataMember()> Public Property VisionWorkflowDsc As String = String.Empty
    <DataMember()> Public Property TeacherID As Guid = Guid.Empty
    <DataMember()> Public Property Partner As Guid?
    <DataMember()> Public Property PartnerRequested As Date?
    <DataMember()> Public Property PartnerResponseDate As Date?
    <DataMember()> Public Property PartnerResponse As Byte?
    <DataMember()> Public Property PartnerResponseNote As String = String.Empty
    <DataMember()> Public Property Moderator As Guid?
    <DataMember()> Public Property ModeratorRequested As Date?
    <DataMember()> Public Property ModeratorResponseDate As Date?
    ''' <summary>
    ''' Unlike PartnerResponse, which is nullable, an unanswered moderator response reads as 0
    ''' rather than Nothing.
    ''' </summary>
    <DataMember()> Public Property ModeratorResponse As Byte = 0
    <DataMember()> Public Property ModeratorResponseNote As String = String.Empty
    <DataMember()> Public Property ModeratorFirstName As String = Nothing
    <DataMember()> Public Property ModeratorLastName As String = Nothing
    <DataMember()> Public Property PartnerFirstName As String = Nothing
    <DataMember()> Public Property PartnerLastname As String = Nothing
    <DataMember()> Public Property TeacherFirstName As String = String.Empty
    <DataMember()> Public Property TeacherLastname As String = String.Empty

End Class
