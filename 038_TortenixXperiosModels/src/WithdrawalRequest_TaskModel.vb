' Holds one serializable row of a withdrawal-request task list: the task ID, the leave request
' date, the pupil's names, the venue, and the pupil activity the request concerns. PupilActivityID
' only makes sense together with PupilActivityType, and each property is a plain get/set over a
' private field.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class WithdrawalRequest_TaskModel
    Inherits ListBaseModel

#Region "Dependant Enums"
    ''' <summary>
    ''' The seven canonical kinds take implicit values 0 to 6 in declaration order, and each alias
    ''' reuses one of them; for example, Activity and Tuition both equal TuitionApplicant, which is
    ''' 5. Inserting or reordering a canonical member renumbers it and every later one. Where values
    ''' are duplicated, ToString may return any name that shares the number.
    ''' </summary>
    Public Enum PupilActivityTypeEnum
        AuditionApplicant 'Point to [vw_tmcPupilAudition].[ID]
        EventDelegate 'Point to [vw_EventDelegate].[ID]
        ExamSessionApplicant 'Point to [vw_tmcPupilExamApp].[ID]
        GroupMember 'Point to [vw_tmcPupilgroup].[ID]
        StudyMember 'Point to [vw_tmcPupilStudy].[ID] 
        TuitionApplicant 'Point to [vw_tmcPupiltuition].[ID]
        Hire 'Point to [vw_tmcPupilhire].[ID]
        ' Names the proxies use for the same kinds.
        Audition = AuditionApplicant
        ''' <summary>
        ''' The brackets are needed because Event is a Visual Basic keyword; Events below is another
        ''' alias of the same value, 1.
        ''' </summary>
        [Event] = EventDelegate
        GroupMembership = GroupMember
        Tuition = TuitionApplicant
        Hire_Request = Hire
        Events = EventDelegate
        ExamSession = ExamSessionApplicant
        Group = GroupMember
        Study = StudyMember
        Activity = TuitionApplicant
        Resource = Hire
    End Enum
#End Region

#Region "Dependant Properties"

#Region "note"
    ''' <summary>
    ''' Poll Task View always contains the columns below obtained from vw_TaskChangeRequest.
    ''' </summary>
    ''' <remarks></remarks>

    ''' <summary>
    ''' ID column will always reference the column called [Task.ID] in vw_TaskChangeRequest.
    ''' </summary>
    ''' <remarks></remarks>
    Private _ID As Guid = Guid.Empty
    <DataMember()> _
    Public Property ID As Guid
        Get
            Return _ID
        End Get
        Set(value As Guid)
            _ID = value
        End Set
    End Property
#End Region
    'Column Definitions
    Private _LeaveRequestDate As Date
    ''' <summary>
    ''' This is a plain Date rather than a nullable one, so a row without a date reads as Date's
    ''' default value instead of Nothing.
    ''' </summary>
    <DataMember()> _
    Public Property LeaveRequestDate As Date
        Get
            Return _LeaveRequestDate
        End Get
        Set(value As Date)
            _LeaveRequestDate = value
        End Set
    End Property

    Private _PupilFirstName As String = ""
    <DataMember()> _
    Public Property PupilFirstName As String
        Get
            Return _PupilFirstName
        End Get
        Set(value As String)
            _PupilFirstName = value
        End Set
    End Property

    Private _PupilLastName As String = ""
    <DataMember()> _
    Public Property PupilLastName As String
        Get
            Return _PupilLastName
        End Get
        Set(value As String)
            _PupilLastName = value
        End Set
    End Property

    Private _VenueName As String = ""
    <DataMember()> _
    Public Property VenueName As String
        Get
            Return _VenueName
        End Get
        Set(value As String)
            _VenueName = value
        End Set
    End Property

    Private _PupilActivityDsc As String = ""
    <DataMember()> _
    Public Property PupilActivityDsc As String
        Get
            Return _PupilActivityDsc
        End Get
        Set(value As String)
            _PupilActivityDsc = value
        End Set
    End Property

    ''' <summary>
    ''' Read this together with PupilActivityType, because the enum's comments point each kind at a
    ''' different view.
    ''' </summary>
    Private _PupilActivityID As Guid
    <DataMember()> _
    Public Property PupilActivityID As Guid
        Get
            Return _PupilActivityID
        End Get
        Set(value As Guid)
            _PupilActivityID = value
        End Set
    End Property

    ''' <summary>
    ''' The default is AuditionApplicant, which is 0, so a row whose type was never set looks the
    ''' same as a real audition applicant.
    ''' </summary>
    Private _PupilActivityType As PupilActivityTypeEnum = PupilActivityTypeEnum.AuditionApplicant
    <DataMember()> _
    Public Property PupilActivityType As PupilActivityTypeEnum
        Get
            Return _PupilActivityType
        End Get
        Set(value As PupilActivityTypeEnum)
            _PupilActivityType = value
        End Set
    End Property

#End Region

End Class
