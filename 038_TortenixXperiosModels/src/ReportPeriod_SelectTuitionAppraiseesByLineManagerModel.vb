' Carries one serializable row of tuition-appraisee data for a line manager. It holds display text
' such as teacher names, activity plan and report status alongside Guid keys, and inherits list
' behaviour from ListBaseModel.
Imports System.Runtime.Serialization

Public Class [ReportPeriod_SelectTuitionAppraiseesByLineManagerModel]
    Inherits Tortenix.Xperios.Core.ListBaseModel
    ''' <summary>
    ''' The ContactName of the line manager
    ''' </summary>
    <DataMember()> Public Property ContactName() As String = ""
    ''' <summary>
    ''' String members default to an empty string, so reading them needs no Nothing check when a
    ''' value was never assigned.
    ''' </summary>
    <DataMember()> Public Property ActivityPlanDsc() As String = ""
    <DataMember()> Public Property TeacherID() As System.Guid = System.Guid.Empty
    ''' <summary>
    ''' The FirstName of the Teacher related to this TeacherID
    ''' </summary>
    <DataMember()> Public Property TeacherFirstName() As String = ""
    <DataMember()> Public Property TeacherLastName() As String = ""
    <DataMember()> Public Property FirstName() As String = ""
    <DataMember()> Public Property LastName() As String = ""
    <DataMember()> Public Property ReportStatus() As String = ""
    <DataMember()> Public Property VenueID() As System.Guid = System.Guid.Empty
    <DataMember()> Public Property TuitionApplicant() As System.Guid = System.Guid.Empty
    <DataMember()> Public Property ActivityPlan() As System.Guid = System.Guid.Empty
End Class
