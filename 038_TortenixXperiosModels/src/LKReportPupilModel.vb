' Holds one pupil's report within a report period: teacher and manager texts, status, authoriser,
' teacher, notification date, a source type and ID, and several optional Guid links to related
' records. ReportPupil is the key returned as ID for ILKRowBaseModel code.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core


Public Class LKReportPupilModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember>
    Public Property ReportPupil As Guid
    <DataMember>
    Public Property ReportPeriod As Guid
    <DataMember>
    Public Property SourceType As Integer
    <DataMember>
    Public Property SourceID As Guid
    <DataMember>
    Public Property ReportTeacherComment As String
    <DataMember>
    Public Property ReportManagerAnnotation As String
    <DataMember>
    Public Property ReportManagerComment As String
    ''' <summary>
    ''' Nullable, so a report can have no authoriser recorded; NotificationSent below can likewise
    ''' be Nothing.
    ''' </summary>
    <DataMember>
    Public Property ReportAuthorisedBy As Guid?
    <DataMember>
    Public Property ReportStatus As String
    <DataMember>
    Public Property ReportTeacherID As Guid
    <DataMember>
    Public Property NotificationSent As Date?

    ''' <summary>
    ''' Each of these links is a nullable Guid, and this class enforces no rule on which or how many
    ''' are set.
    ''' </summary>
    <DataMember>
    Public Property TuitionApplicant As Guid?
    <DataMember>
    Public Property AuditionApplicant As Guid?
    <DataMember>
    Public Property EventDelegate As Guid?
    <DataMember>
    Public Property StudyMember As Guid?
    <DataMember>
    Public Property GroupMemberID As Guid?

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ReportPupil
        End Get
    End Property
End Class
