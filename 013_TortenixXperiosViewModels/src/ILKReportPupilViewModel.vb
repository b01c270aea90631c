' Declares a read-only view of a pupil report over an LKReportPupilModel. It carries the comments,
' status, notification date and source references.
Imports System
Imports Tortenix.Xperios.Models


Public Interface ILKReportPupilViewModel
    Inherits ILKBaseViewModel

    Property LKReportPupilModel As LKReportPupilModel

    ReadOnly Property ReportPeriod As Guid
    ''' <summary>
    ''' SourceType is a plain Integer paired with a required SourceID, and the interface gives
    ''' SourceType's values no meaning.
    ''' </summary>
    ReadOnly Property SourceType As Integer
    ReadOnly Property SourceID As Guid
    ReadOnly Property ReportTeacherComment As String
    ReadOnly Property ReportManagerAnnotation As String
    ReadOnly Property ReportManagerComment As String
    ReadOnly Property ReportAuthorisedBy As Guid?
    ReadOnly Property ReportStatus As String
    ReadOnly Property ReportTeacherID As Guid
    ReadOnly Property NotificationSent As DateTime?
    ''' <summary>
    ''' The five applicant, delegate and member identifiers from here down are all nullable, so any
    ''' combination of them can be empty.
    ''' </summary>
    ReadOnly Property TuitionApplicant As Guid?
    ReadOnly Property AuditionApplicant As Guid?
    ReadOnly Property EventDelegate As Guid?
    ReadOnly Property StudyMember As Guid?
    ReadOnly Property GroupMemberID As Guid?

End Interface
