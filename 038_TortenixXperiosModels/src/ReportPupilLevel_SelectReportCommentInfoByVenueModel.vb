Imports System.Runtime.Serialization

''' <summary>
''' ReportPupil defaults to Guid.NewGuid, so every new instance carries a distinct key, never
''' Guid.Empty. The nullable members default to Nothing, so absence stays distinct from a real
''' value. ReportAuthorisedBy holds no key until it is set. AttendedSessionsCount and
''' TotalSessionsCount are Nothing rather than 0, so any ratio must check both first. For
''' example, 8 attended of 10 gives 80%, while a TotalSessionsCount of 0 would divide by zero.
''' StartAssessmentCode and EndAssessmentCode default to Nothing, unlike the other strings here,
''' which default to an empty string. Callers must therefore handle Nothing for these two codes
''' and for both dates.
''' </summary>
Public Class [ReportPupilLevel_SelectReportCommentInfoByVenueModel]
    Inherits Tortenix.Xperios.Core.ListBaseModel
    ''' <summary>
    ''' Pupil Report Key.
    ''' </summary>
    <DataMember()> Public Property ReportPupil() As System.Guid = System.Guid.NewGuid
    ''' <summary>
    ''' The Report teacher comment
    ''' </summary>
    <DataMember()> Public Property ReportTeacherComment() As String = ""
    ''' <summary>
    ''' The Report manager comment
    ''' </summary>
    <DataMember()> Public Property ReportManagerComment() As String = ""
    ''' <summary>
    ''' Authorised By key
    ''' </summary>
    <DataMember()> Public Property ReportAuthorisedBy() As System.Guid? = Nothing
    ''' <summary>
    ''' The status of the Report
    ''' </summary>
    <DataMember()> Public Property ReportStatus() As String = ""
    ''' <summary>
    ''' The source of the Level
    ''' </summary>
    <DataMember()> Public Property SourceType() As Integer = 0
    ''' <summary>
    ''' The TeacherFirstName
    ''' </summary>
    <DataMember()> Public Property TeacherFirstName() As String = ""
    ''' <summary>
    ''' The TeacherLastName
    ''' </summary>
    <DataMember()> Public Property TeacherLastName() As String = ""
    ''' <summary>
    ''' The Venue name
    ''' </summary>
    <DataMember()> Public Property VenueName() As String = ""
    ''' <summary>
    ''' The course session
    ''' </summary>
    <DataMember()> Public Property ActivityPlanDsc() As String = ""
    ''' <summary>
    ''' The pupil's name
    ''' </summary>
    <DataMember()> Public Property FirstName() As String = ""
    ''' <summary>
    ''' The pupil's last name
    ''' </summary>
    <DataMember()> Public Property LastName() As String = ""
    ''' <summary>
    ''' The attended sessions count
    ''' </summary>
    <DataMember()> Public Property AttendedSessionsCount() As Integer? = Nothing
    ''' <summary>
    ''' The total Session count
    ''' </summary>
    <DataMember()> Public Property TotalSessionsCount() As Integer? = Nothing
    ''' <summary>
    ''' The AssesmentCode tied to the report that is effected.
    ''' </summary>
    <DataMember()> Public Property StartAssessmentCode() As String = Nothing
    ''' <summary>
    ''' the Date according to the 'Top' Level's associated Code
    ''' </summary>
    ''' <remarks>
    ''' We are going off the premise that the highest level is the 'Latest' grade being assigned for the Report...
    ''' 'Top' level assumes options existing for most recent being on the top.
    ''' 'Top' also assumes the top of the list is the Most Recent but the Value is based off very existing
    ''' Report... basically this relates a level with a code 
    ''' </remarks>
    <DataMember()> Public Property StartAssessmentCodeDate() As DateTime? = Nothing
    ''' <summary>
    ''' The End AssessmentCode
    ''' </summary>
    <DataMember()> Public Property EndAssessmentCode() As String = Nothing
    ''' <summary>
    ''' the Date according to the 'Bottom' Level's associated Code
    ''' </summary>
    ''' <remarks>
    ''' We are going off the premise that the Bottom level is also the first Level created for a Report...
    ''' 'Top' level assumes options existing for most recent being on the top.
    ''' 'Top' also assumes the top of the list is the Most Recent but the Value is based off very existing
    ''' Report... basically this relates a level with a code 
    ''' </remarks>
    <DataMember()> Public Property EndAssessmentCodeDate() As DateTime? = Nothing

End Class
