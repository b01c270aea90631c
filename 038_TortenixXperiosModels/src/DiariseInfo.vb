''' <summary>
''' All the general properties which will be used when tasking the diarise process for multiple diary entries
''' </summary>
Public Class DiariseInfo
    Implements IDiariseInfo

    ''' <summary>
    ''' Booleans already default to False in Visual Basic, so these assignments only make the
    ''' starting state explicit. Every list and dictionary is still Nothing until assigned, so
    ''' it must be set before anything enumerates it.
    ''' </summary>
    Public Sub New()
        EditRecurrenceMode = False
        ForceEdit = False
        EnforceSessions = False
    End Sub

#Region " IDiariseInfo fields "

    Public Property DiaryModels As List(Of DiaryModel) Implements IDiariseInfo.DiaryModels
    Public Property ScheduledLocalTime As Date Implements IDiariseInfo.ScheduledLocalTime
    Public Property Duration As Integer Implements IDiariseInfo.Duration
    ''' <summary>
    ''' Nullable, as is VenueID below, so an entry can carry no room or venue at all.
    ''' </summary>
    Public Property VenueRoom As Guid? Implements IDiariseInfo.VenueRoom
    Public Property VenueContactCategory As Integer Implements IDiariseInfo.VenueContactCategory
    Public Property VenueID As Guid? Implements IDiariseInfo.VenueID
    Public Property VenueName As String Implements IDiariseInfo.VenueName
    Public Property ActivityPlanDsc As String Implements IDiariseInfo.ActivityPlanDsc
    Public Property ServiceTypeCategory As ServiceTypeModel.ServiceTypeCategoryEnum Implements IDiariseInfo.ServiceTypeCategory
    ''' <summary>
    ''' Also a plain Guid, so an unset value is Guid.Empty, not Nothing.
    ''' </summary>
    Public Property ActivityPlanYear As Guid Implements IDiariseInfo.ActivityPlanYear
    Public Property SessionNoOfFirstDiaryEntryPassed As Integer Implements IDiariseInfo.SessionNoOfFirstDiaryEntryPassed

    Public Property FromSessionNo As Integer Implements IDiariseInfo.FromSessionNo
    Public Property FromSessionWeekStartDate As Date Implements IDiariseInfo.FromSessionWeekStartDate

    ''' <summary>
    ''' This is not nullable, so an unassigned year reads as Guid.Empty rather than Nothing, and
    ''' a null check cannot detect it. AcademicYearTerm below is nullable, so a missing term can
    ''' be told apart.
    ''' </summary>
    Public Property AcademicYear As Guid Implements IDiariseInfo.AcademicYear
    Public Property AcademicYearTerm As Guid? Implements IDiariseInfo.AcademicYearTerm

    ''' <summary>
    ''' One TeacherInfo per teacher Guid. Dictionary.Add throws ArgumentException when the same
    ''' Guid is added twice, while assigning through the indexer silently replaces the earlier
    ''' entry.
    ''' </summary>
    Public Property TeacherList As Dictionary(Of Guid, TeacherInfo) Implements IDiariseInfo.TeacherList
    ''' <summary>
    ''' A List allows the same pupil to appear twice. Nothing here enforces unique
    ''' PupilActivityID values.
    ''' </summary>
    Public Property PupilList As List(Of PupilInfo) Implements IDiariseInfo.PupilList

    ''' <summary>
    ''' Non-working time is held at organisation, service type and venue level here. Each
    ''' TeacherInfo and PupilInfo carries its own list too, so a free slot has to clear every
    ''' one of them.
    ''' </summary>
    Public Property OrganisationNonWorkingTimeModelList As List(Of NonWorkingTimeModel) Implements IDiariseInfo.OrganisationNonWorkingTimeModelList
    Public Property ServiceTypeNonWorkingTimeModelList As List(Of NonWorkingTimeModel) Implements IDiariseInfo.ServiceTypeNonWorkingTimeModelList
    Public Property VenueNonWorkingTimeModelList As List(Of NonWorkingTimeModel) Implements IDiariseInfo.VenueNonWorkingTimeModelList
    Public Property BankHolidayModelList As List(Of BankHolidayModel) Implements IDiariseInfo.BankHolidayModelList

    Public Property TaskResult As Guid? Implements IDiariseInfo.TaskResult
    Public Property IgnoreBankHolidays As Boolean Implements IDiariseInfo.IgnoreBankHolidays
    Public Property ScheduleTermInfoList As List(Of ScheduleTermInfo) Implements IDiariseInfo.ScheduleTermInfoList
    Public Property LinkedToTerms As Boolean Implements IDiariseInfo.LinkedToTerms

    Public Property EditRecurrenceMode As Boolean Implements IDiariseInfo.EditRecurrenceMode
    Public Property ForceEdit As Boolean Implements IDiariseInfo.ForceEdit
    Public Property EnforceSessions As Boolean Implements IDiariseInfo.EnforceSessions

#End Region

    ''' <summary>
    ''' The weekday
    ''' </summary>
    Public Property DayNo As Integer

    ''' <summary>
    ''' The frequency of the event
    ''' </summary>
    Public Property Frequency As String

    Public Property AcademicYearNo As Integer

    ''' <summary>
    ''' The academic year start month
    ''' </summary>
    Public Property StartAcademicYearMonth As Integer

    ''' <summary>
    ''' The date of the first session of the academic year
    ''' </summary>
    Public Property AcademicYearDefaultFirstSession As Date

    ''' <summary>
    ''' The number of sessions (diary instances) in term 1 (or entirely for scheduled by month)
    ''' </summary>
    Public Property Term1Sessions As Integer

    ''' <summary>
    ''' The number of sessions (diary instances) in term 2 (0 if scheduled by month)
    ''' </summary>
    Public Property Term2Sessions As Integer

    ''' <summary>
    ''' The number of sessions (diary instances) in term 3 (0 if scheduled by month)
    ''' </summary>
    Public Property Term3Sessions As Integer

    ''' <summary>
    ''' The number of sessions (diary instances) in term 4 (0 if scheduled by month)
    ''' </summary>
    Public Property Term4Sessions As Integer

    ''' <summary>
    ''' The number of sessions (diary instances) in term 5 (0 if scheduled by month)
    ''' </summary>
    Public Property Term5Sessions As Integer

    ''' <summary>
    ''' The number of sessions (diary instances) in term 6 (0 if scheduled by month)
    ''' </summary>
    Public Property Term6Sessions As Integer

    ''' <summary>
    ''' The start date of the respective term.  Null if scheduled by month.
    ''' </summary>
    Public Property Term1Start As Date?

    ''' <summary>
    ''' The start date of the respective term.  Null if scheduled by month.
    ''' </summary>
    Public Property Term2Start As Date?

    ''' <summary>
    ''' The start date of the respective term.  Null if scheduled by month.
    ''' </summary>
    Public Property Term3Start As Date?

    ''' <summary>
    ''' The start date of the respective term.  Null if scheduled by month.
    ''' </summary>
    Public Property Term4Start As Date?

    ''' <summary>
    ''' The start date of the respective term.  Null if scheduled by month.
    ''' </summary>
    Public Property Term5Start As Date?

    ''' <summary>
    ''' The start date of the respective term.  Null if scheduled by month.
    ''' </summary>
    Public Property Term6Start As Date?

    ''' <summary>
    ''' The date the series starts from
    ''' </summary>
    Public Property StartDate As Date

    ''' <summary>
    ''' The maximum date for the series
    ''' </summary>
    Public Property EndDate As Date?

End Class

''' <summary>
''' All the general properties which will be used when tasking the diarise process for a single diary entry
''' </summary>
Public Class SingleDiariseInfo
    Implements IDiariseInfo

    ''' <summary>
    ''' Unlike DiariseInfo, this class has only the IDiariseInfo members. Anything that needs
    ''' DayNo, Frequency, the term session counts or StartDate and EndDate must be given a
    ''' DiariseInfo instead.
    ''' </summary>
    Public Sub New()
        EditRecurrenceMode = False
        ForceEdit = False
        EnforceSessions = False
    End Sub

#Region " IDiariseInfo fields "

    Public Property DiaryModels As List(Of DiaryModel) Implements IDiariseInfo.DiaryModels
    Public Property ScheduledLocalTime As Date Implements IDiariseInfo.ScheduledLocalTime
    Public Property Duration As Integer Implements IDiariseInfo.Duration
    Public Property VenueRoom As Guid? Implements IDiariseInfo.VenueRoom
    Public Property VenueContactCategory As Integer Implements IDiariseInfo.VenueContactCategory
    Public Property VenueID As Guid? Implements IDiariseInfo.VenueID
    Public Property VenueName As String Implements IDiariseInfo.VenueName
    Public Property ActivityPlanDsc As String Implements IDiariseInfo.ActivityPlanDsc
    Public Property ServiceTypeCategory As ServiceTypeModel.ServiceTypeCategoryEnum Implements IDiariseInfo.ServiceTypeCategory
    Public Property ActivityPlanYear As Guid Implements IDiariseInfo.ActivityPlanYear

    Public Property FromSessionNo As Integer Implements IDiariseInfo.FromSessionNo
    Public Property FromSessionWeekStartDate As Date Implements IDiariseInfo.FromSessionWeekStartDate

    Public Property AcademicYear As Guid Implements IDiariseInfo.AcademicYear
    Public Property AcademicYearTerm As Guid? Implements IDiariseInfo.AcademicYearTerm

    Public Property TeacherList As Dictionary(Of Guid, TeacherInfo) Implements IDiariseInfo.TeacherList
    Public Property PupilList As List(Of PupilInfo) Implements IDiariseInfo.PupilList

    Public Property OrganisationNonWorkingTimeModelList As List(Of NonWorkingTimeModel) Implements IDiariseInfo.OrganisationNonWorkingTimeModelList
    Public Property ServiceTypeNonWorkingTimeModelList As List(Of NonWorkingTimeModel) Implements IDiariseInfo.ServiceTypeNonWorkingTimeModelList
    Public Property VenueNonWorkingTimeModelList As List(Of NonWorkingTimeModel) Implements IDiariseInfo.VenueNonWorkingTimeModelList
    Public Property BankHolidayModelList As List(Of BankHolidayModel) Implements IDiariseInfo.BankHolidayModelList

    Public Property TaskResult As Guid? Implements IDiariseInfo.TaskResult
    Public Property IgnoreBankHolidays As Boolean Implements IDiariseInfo.IgnoreBankHolidays
    Public Property ScheduleTermInfoList As List(Of ScheduleTermInfo) Implements IDiariseInfo.ScheduleTermInfoList

    Public Property LinkedToTerms As Boolean Implements IDiariseInfo.LinkedToTerms

    Public Property SessionNoOfFirstDiaryEntryPassed As Integer Implements IDiariseInfo.SessionNoOfFirstDiaryEntryPassed
    Public Property EditRecurrenceMode As Boolean Implements IDiariseInfo.EditRecurrenceMode
    Public Property ForceEdit As Boolean Implements IDiariseInfo.ForceEdit
    Public Property EnforceSessions As Boolean Implements IDiariseInfo.EnforceSessions

#End Region

End Class

''' <summary>
''' Public fields rather than properties, as in TeacherInfo and PupilInfo, so they cannot
''' implement interface members.
''' </summary>
Public Class ScheduleTermInfo

    ''' <summary>
    ''' Here the term Guid is required, whereas IDiariseInfo.AcademicYearTerm is nullable.
    ''' </summary>
    Public AcademicYearTerm As Guid
    Public TermNo As Integer
    Public DefaultFirstSession As Date
    ''' <summary>
    ''' These are not nullable. An unassigned term range reads as Date.MinValue at both ends
    ''' rather than as missing.
    ''' </summary>
    Public FromDate As Date
    Public ToDate As Date
    ''' <summary>
    ''' Nullable, so a term can have no break. The two break ends are separate values and
    ''' nothing here keeps them paired, so either may be set without the other.
    ''' </summary>
    Public BreakFromDate As Date?
    Public BreakToDate As Date?
    Public DefaultSessions As Integer

    ''' <summary>
    ''' Nothing is initialised. Both break dates start as Nothing, and DefaultSessions and
    ''' TermNo start at 0.
    ''' </summary>
    Public Sub New()
    End Sub

End Class

Public Class TeacherInfo

    ''' <summary>
    ''' Starts as Nothing because the constructor does not create it.
    ''' </summary>
    Public NonWorkingTimeModelList As List(Of NonWorkingTimeModel)
    ''' <summary>
    ''' The teacher name
    ''' </summary>
    Public DisplayName As String

    ''' <summary>
    ''' The teacher's preferred payment type
    ''' </summary>
    Public PaymentType As String
    ''' <summary>
    ''' The teacher's contract with their employing organisation
    ''' </summary>
    Public TeacherContract As Guid?
    ''' <summary>
    ''' The teacher's ad-hoc payment rate
    ''' </summary>
    Public AdhocPayment As Decimal
    ''' <summary>
    ''' The teacher's break allowance for this activity
    ''' </summary>
    Public BreakAllowance As Integer
    ''' <summary>
    ''' The teacher's travel allowance for this activity
    ''' </summary>
    Public TravelAllowance As Integer
    ''' <summary>
    ''' The distance the teacher needs to travel for this activity
    ''' </summary>
    Public TravelDistance As Decimal

    ''' <summary>
    ''' Fields keep their defaults. AdhocPayment, TravelDistance, BreakAllowance and
    ''' TravelAllowance are 0, and TeacherContract is Nothing.
    ''' </summary>
    Public Sub New()
    End Sub

End Class

Public Class PupilInfo

    Public PupilActivityID As Guid
    ''' <summary>
    ''' Starts as Nothing because the constructor does not create it.
    ''' </summary>
    Public NonWorkingTimeModelList As List(Of NonWorkingTimeModel)

    ''' <summary>
    ''' The student name
    ''' </summary>
    Public DisplayName As String

    ''' <summary>
    ''' The student annual enrolment date
    ''' </summary>
    Public StartDate As Date

    ''' <summary>
    ''' The date until which the student should be registered with the activity plan
    ''' </summary>
    Public FinishDate As Date?

    ''' <summary>
    ''' Determines wether the student is present for this episode
    ''' </summary>
    Public Status As String

    ''' <summary>
    ''' StartDate stays Date.MinValue and FinishDate Nothing until assigned, so an unset
    ''' FinishDate looks the same as an open-ended enrolment.
    ''' </summary>
    Public Sub New()
    End Sub

End Class
