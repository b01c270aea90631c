' Holds one row of vision-assignment list data: period and workflow ids with their descriptions,
' the teacher, and request dates, response codes, notes and names for an optional partner and an
' optional moderator. Every property carries DataMember, so it takes part in data-contract
' serialization. The class adds only state with initial values to ListBaseModel, so no call order
' applies.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class VisionAssignment_Select_VisionAssignmentByPartnerModel
    Inherits ListBaseModel

    <DataMember>
    Public Overloads Property VisionAssignment As Guid = Guid.NewGuid
    <DataMember>
    Public Overloads Property VisionPeriod As Guid = Guid.Empty
    <DataMember>
    Public Overloads Property VisionWorkflow As Guid = Guid.Empty
    <DataMember>
    Public Overloads Property VisionPeriodDsc As String = ""
    <DataMember>
    Public Overloads Property VisionWorkflowDsc As String = ""
    <DataMember>
    Public Overloads Property TeacherID As Guid = Guid.Empty
    <DataMember>
    Public Overloads Property Partner As Guid? = Nothing
    <DataMember>
    Public Overloads Property PartnerRequested As Date? = Nothing
    <DataMember>
    Public Overloads Property PartnerResponseDate As Date? = Nothing
    <DataMember>
    Public Overloads Property PartnerResponse As Byte? = Nothing
    <DataMember>
    Public Overloads Property PartnerResponseNote As String = ""
    <DataMember>
    Public Overloads Property Moderator As Guid? = Nothing
    <DataMember>
    Public Overloads Property ModeratorRequested As Date? = Nothing
    <DataMember>
    Public Overloads Property ModeratorResponseDate As Date? = Nothing
    <DataMember>
    Public Overloads Property ModeratorResponse As Byte = 0
    <DataMember>
    Public Overloads Property ModeratorResponseNote As String = ""
    <DataMember>
    Public Overloads Property ModeratorFirstName As String = Nothing
    <DataMember>
    Public Overloads Property ModeratorLastName As String = Nothing
    <DataMember>
    Public Overloads Property PartnerFirstName As String = Nothing
    <DataMember>
    Public Overloads Property PartnerLastname As String = Nothing
    <DataMember>
    Public Overloads Property TeacherFirstName As String = ""
    <DataMember>
    Public Overloads Property TeacherLastname As String = ""
End Class
