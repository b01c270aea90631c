' Carries one vision-assignment record as auto-properties on a ListBaseModel subclass: period,
' workflow, teacher, and the partner's and moderator's request dates, responses, notes and names.
' It has no methods, so there is no call order to keep, and each property holds its initializer
' until a caller assigns it.
Imports System.Runtime.Serialization

Public Class VisionAssignment_Select_VisionAssignmentByPartnerModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    <DataMember()>
    Public Property VisionAssignment As Guid = Guid.NewGuid()

    <DataMember()>
    Public Property VisionPeriod As Guid = Guid.Empty

    <DataMember()>
    Public Property VisionWorkflow As Guid = Guid.Empty

    <DataMember()>
    Public Property VisionPeriodDsc As String = ""

    <DataMember()>
    Public Property VisionWorkflowDsc As String = ""

    <DataMember()>
    Public Property TeacherID As Guid = Guid.Empty

    <DataMember()>
    Public Property Partner As Guid? = Nothing

    <DataMember()>
    Public Property PartnerRequested As DateTime? = Nothing

    <DataMember()>
    Public Property PartnerResponseDate As DateTime? = Nothing

    <DataMember()>
    Public Property PartnerResponse As Byte? = Nothing

    <DataMember()>
    Public Property PartnerResponseNote As String = ""

    <DataMember()>
    Public Property Moderator As Guid? = Nothing

    <DataMember()>
    Public Property ModeratorRequested As DateTime? = Nothing

    <DataMember()>
    Public Property ModeratorResponseDate As DateTime? = Nothing

    ''' <summary>
    ''' Unlike the nullable PartnerResponse, this Byte cannot hold Nothing, so the initializer
    ''' yields 0 and a new instance reads 0 rather than no value.
    ''' </summary>
    <DataMember()>
    Public Property ModeratorResponse As Byte = Nothing

    <DataMember()>
    Public Property ModeratorResponseNote As String = ""

    ''' <summary>
    ''' Moderator and partner names start as Nothing while teacher names start empty, so code
    ''' reading them must handle both.
    ''' </summary>
    <DataMember()>
    Public Property ModeratorFirstName As String = Nothing

    <DataMember()>
    Public Property ModeratorLastName As String = Nothing

    <DataMember()>
    Public Property PartnerFirstName As String = Nothing

    <DataMember()>
    Public Property PartnerLastname As String = Nothing

    <DataMember()>
    Public Property TeacherFirstName As String = ""

    <DataMember()>
    Public Property TeacherLastName As String = ""

End Class
