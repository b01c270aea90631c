' Carries one serializable row of tuition-appraisee data, like the line-manager model but with a
' subject description in place of the teacher fields, and inherits list behaviour from
' ListBaseModel.
Imports System.Runtime.Serialization

Public Class [ReportPeriod_SelectTuitionAppraiseesModel]
    Inherits Tortenix.Xperios.Core.ListBaseModel

    ''' <summary>
    ''' The ContactName of the line manager
    ''' </summary>
    <DataMember()> Public Property ContactName() As String = ""
    <DataMember()> Public Property ActivityPlanDsc() As String = ""
    <DataMember()> Public Property SubjectDsc() As String = ""
    <DataMember()> Public Property FirstName() As String = ""
    <DataMember()> Public Property LastName() As String = ""
    <DataMember()> Public Property ReportStatus() As String = ""
    ''' <summary>
    ''' Guid keys start as Guid.Empty rather than a newly generated Guid, so an unassigned key holds
    ''' a fixed value instead of a random one.
    ''' </summary>
    <DataMember()> Public Property VenueID() As System.Guid = System.Guid.Empty
    <DataMember()> Public Property TuitionApplicant() As System.Guid = System.Guid.Empty
    <DataMember()> Public Property ActivityPlan() As System.Guid = System.Guid.Empty

End Class
