' Carries one vision assignment row as serializable properties: period and workflow keys with
' descriptions, the teacher, and partner and moderator request dates, response dates, response
' codes, notes and names. All members are initialized auto-properties, so a fresh instance has a
' new assignment key, empty keys and text, and unset partner and moderator data.
Imports System.Runtime.Serialization

Public Class VisionAssignment_Select_VisionAssignmentByModeratorModel
    Inherits Tortenix.Xperios.Core.ListBaseModel
    ''' <summary>
    ''' A new random key is drawn per instance, not Guid.Empty.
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
    ''' A non-nullable byte defaulting to 0, so no answer and a stored 0 look alike here.
    ''' </summary>
    <DataMember()> Public Property ModeratorResponse As Byte = 0
    <DataMember()> Public Property ModeratorResponseNote As String = String.Empty
    ''' <summary>
    ''' Moderator and partner names default to Nothing, while teacher names default to an empty
    ''' string.
    ''' </summary>
    <DataMember()> Public Property ModeratorFirstName As String = Nothing
    <DataMember()> Public Property ModeratorLastName As String = Nothing
    <DataMember()> Public Property PartnerFirstName As String = Nothing
    <DataMember()> Public Property PartnerLastname As String = Nothing
    <DataMember()> Public Property TeacherFirstName As String = String.Empty
    <DataMember()> Public Property TeacherLastname As String = String.Empty

End Class
