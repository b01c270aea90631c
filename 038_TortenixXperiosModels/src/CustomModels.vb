' Defines three serializable row models, each inheriting ListBaseModel: one for user rights looked
' up by function key, and two with identical members for vision assignments, selected by id or by
' moderator. They hold no logic. Nullable members default to no value, while most identifiers
' default to Guid.Empty.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class UserRight_SelectByUserFunctionKeyModel
    Inherits ListBaseModel

    ''' <summary>
    ''' New Guid? yields a nullable with no value, so an unset identifier is Nothing rather than
    ''' Guid.Empty.
    ''' </summary>
    <DataMember()> Public Property UserRight As Guid? = New Guid?
    <DataMember()> Public Property UserID As Guid? = New Guid?
    <DataMember()> Public Property UserGroup As Guid? = New Guid?
    <DataMember()> Public Property FunctionKey As String = Nothing
    ''' <summary>
    ''' The three access counts default to 0, so a row that never sets them carries 0 for each.
    ''' </summary>
    <DataMember()> Public Property ReadAccess As Integer = 0
    <DataMember()> Public Property WriteAccess As Integer = 0
    <DataMember()> Public Property ExecuteAccess As Integer = 0

End Class


Public Class VisionAssignment_Select_VisionAssignmentByIdModel
    Inherits ListBaseModel

    ''' <summary>
    ''' Each new instance gets a fresh, non-empty key from Guid.NewGuid(); the other identifiers
    ''' below start as Guid.Empty until assigned.
    ''' </summary>
    <DataMember()> Public Property VisionAssignment As Guid = Guid.NewGuid()
    <DataMember()> Public Property VisionPeriod As Guid = Guid.Empty
        <DataMember()> Public Property VisionWorkflow As Guid = Guid.Empty
        <DataMember()> Public Property VisionPeriodDsc As String = ""
        <DataMember()> Public Property VisionWorkflowDsc As String = ""

        <DataMember()> Public Property TeacherID As Guid = Guid.Empty
        <DataMember()> Public Property Partner As Guid? = New Guid?

        <DataMember()> Public Property PartnerRequested As Date? = New Date?
        <DataMember()> Public Property PartnerResponseDate As Date? = New Date?
        ''' <summary>
        ''' PartnerResponse is nullable and starts with no value, so "no response yet" stays
        ''' distinct from a response of 0.
        ''' </summary>
        <DataMember()> Public Property PartnerResponse As Byte? = New Byte?
        <DataMember()> Public Property PartnerResponseNote As String = ""

        <DataMember()> Public Property Moderator As Guid? = New Guid?
        <DataMember()> Public Property ModeratorRequested As Date? = New Date?
        <DataMember()> Public Property ModeratorResponseDate As Date? = New Date?
        ''' <summary>
        ''' Unlike PartnerResponse, this is a plain Byte defaulting to 0, so an unset moderator
        ''' response reads the same as a stored 0.
        ''' </summary>
        <DataMember()> Public Property ModeratorResponse As Byte = 0
        <DataMember()> Public Property ModeratorResponseNote As String = ""

        ''' <summary>
        ''' Moderator and partner names default to Nothing, while teacher names default to "", so
        ''' callers must handle null for the first four.
        ''' </summary>
        <DataMember()> Public Property ModeratorFirstName As String = Nothing
        <DataMember()> Public Property ModeratorLastName As String = Nothing

        <DataMember()> Public Property PartnerFirstName As String = Nothing
        ''' <summary>
        ''' DataMember uses the property name by default, so renaming PartnerLastname also changes
        ''' its serialized member name.
        ''' </summary>
        <DataMember()> Public Property PartnerLastname As String = Nothing
        <DataMember()> Public Property TeacherFirstName As String = ""
        <DataMember()> Public Property TeacherLastName As String = ""


    End Class


    ''' <summary>
    ''' This class repeats the by-id model's members and defaults exactly, so a change to one does
    ''' not carry over to the other.
    ''' </summary>
    Public Class VisionAssignment_Select_VisionAssignmentByModeratorModel
        Inherits ListBaseModel

        <DataMember()> Public Property VisionAssignment As Guid = Guid.NewGuid()
        <DataMember()> Public Property VisionPeriod As Guid = Guid.Empty
        <DataMember()> Public Property VisionWorkflow As Guid = Guid.Empty
        <DataMember()> Public Property VisionPeriodDsc As String = ""
        <DataMember()> Public Property VisionWorkflowDsc As String = ""

        <DataMember()> Public Property TeacherID As Guid = Guid.Empty
        <DataMember()> Public Property Partner As Guid? = New Guid?

        <DataMember()> Public Property PartnerRequested As Date? = New Date?
        <DataMember()> Public Property PartnerResponseDate As Date? = New Date?
        <DataMember()> Public Property PartnerResponse As Byte? = New Byte?
        <DataMember()> Public Property PartnerResponseNote As String = ""

        <DataMember()> Public Property Moderator As Guid? = New Guid?
        <DataMember()> Public Property ModeratorRequested As Date? = New Date?
        <DataMember()> Public Property ModeratorResponseDate As Date? = New Date?
        <DataMember()> Public Property ModeratorResponse As Byte = 0
        <DataMember()> Public Property ModeratorResponseNote As String = ""

        <DataMember()> Public Property ModeratorFirstName As String = Nothing
        <DataMember()> Public Property ModeratorLastName As String = Nothing

        <DataMember()> Public Property PartnerFirstName As String = Nothing
        <DataMember()> Public Property PartnerLastname As String = Nothing
        <DataMember()> Public Property TeacherFirstName As String = ""
        <DataMember()> Public Property TeacherLastName As String = ""


    End Class
