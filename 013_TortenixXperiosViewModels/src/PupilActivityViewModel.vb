' Declares the enumerations that the pupil activity view model collection uses for start dates,
' sort orders, filters and lookup lists. This is one part of a partial class that implements the
' pupil activity collection, activity client and Excel view model interfaces. The members those
' interfaces need sit in the other parts of the class.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.Utilities
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports SkiaSharp

Partial Public Class PupilActivityViewModelCollection
    Implements IPupilActivityViewModelCollection
    Implements IActivityClientViewModel
    Implements IExcelViewModel

#Region "Private Variables"

#End Region

#Region "Private Functions"


#End Region

#Region "Public Enumerations"

    ''' <summary>
    ''' No values are assigned, so members number from 0 in the order declared. Reordering them
    ''' changes any stored or compared integer value.
    ''' </summary>
    Public Enum StartDateOptionEnum
        YearStart
        TermStart
        TodayStart
        NextTermStart
    End Enum

    Public Enum ApplicationSortOrderEnum
        ApplicationDate
        ApplcationName
        ApplicationActivity
        ApplicationTeacher
    End Enum

    ''' <summary>
    ''' [None] is 0, so an uninitialised FilterByEnum field or variable means no filter is applied.
    ''' </summary>
    Public Enum FilterByEnum
        [None]
        FilterByActivityPlan
        FilterByPupil
        FilterByDebtor
        FilterByEvent
        FilterByGroup
        FilterByStudy
        FilterByAudition
    End Enum

    ''' <summary>
    ''' Square brackets on [Event] and [Group] let these keyword names stand as member names.
    ''' Callers refer to them as Event and Group.
    ''' </summary>
    Public Enum VMPupilActivityListLookupEnum
        AcademicYearTerm
        AcademicYear
        ActivityRate
        Audition
        Bursary
        Centre
        DiscountCode
        [Event]
        ExamBoard
        ExamBoardCentre
        ExamBoardGrade
        ExamSession
        Genre
        [Group]
        InterestSource
        LearningDuration
        LeaveReason
        LedgerCode
        TortenixForm
        ProspectusItem
        Pupil
        Remission
        Subsidy
        ResourceGroup
        School
        ServiceType
        Study
        Subject
        Teacher
        User
        VATCode
        Activity
        ResourceType
        Gender
    End Enum

#End Region

End Class
