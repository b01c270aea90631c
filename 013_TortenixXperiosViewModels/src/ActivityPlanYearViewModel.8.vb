' Builds the view data for one activity plan year. VenueDiaryViewModels filters the shared diary
' collection, MaxSessions reads the highest session number from it, and VenueRegister lays those
' diaries into a session-indexed array. The term lookups for TermNo 1 to 6 feed the paired
' date-range properties. The remaining members are bindable selections, private Org-prefixed
' storage, discount formatting and chart setup. None of the derived getters cache their results,
' so each access re-runs its query against the parent collections.
Imports System.Data
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Partial Public Class ActivityPlanYearViewModel

#Region "Properties"

    ''' <summary>
    ''' Takes the diaries from ActivityPlanViewModelCollection that belong to this ActivityPlanYear
    ''' and have ContactCategory Centre or School, then sorts them by SessionNo ascending. The query
    ''' is lazy, so it is re-evaluated every time the result is enumerated or counted.
    ''' </summary>
    Public ReadOnly Property VenueDiaryViewModels As IEnumerable(Of DiaryViewModel)
        Get
            Dim diaryCollection As DiaryViewModelCollection = ActivityPlanViewModelCollection.DiaryViewModelCollection
            ' Returns Nothing rather than an empty sequence when there is no diary collection, so
            ' callers such as MaxSessions must test for Nothing before calling Count.
            If diaryCollection Is Nothing Then
                Return Nothing
            End If
            Dim diaries As IEnumerable(Of DiaryViewModel) = diaryCollection.VmList.Where(Function(x) x.ActivityPlanYear = ActivityPlanYear AndAlso (x.ContactCategory = ContactCategoryEnum.Centre OrElse x.ContactCategory = ContactCategoryEnum.School))
            Return diaries.OrderBy(Function(x) x.SessionNo)
        End Get
    End Property

    ''' <summary>
    ''' Gives the highest SessionNo among the venue diaries, or 0 when there are none; for sessions
    ''' 1, 2 and 5 it returns 5. Each mention of VenueDiaryViewModels rebuilds the filtered query,
    ''' so one read can evaluate it up to three times.
    ''' </summary>
    Public ReadOnly Property MaxSessions As Integer
        Get
            If VenueDiaryViewModels Is Nothing OrElse VenueDiaryViewModels.Count = 0 Then
                Return 0
            Else
                ' First cannot throw here because the Count check above guarantees at least one
                ' diary.
                Dim lastDiary As DiaryViewModel = VenueDiaryViewModels.OrderByDescending(Function(x) x.SessionNo).First
                Return If(lastDiary Is Nothing, 0, lastDiary.SessionNo)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Builds an array of MaxSessions slots where index i holds the diary for session i+1. For
    ''' sessions 1, 2 and 5, the array has five slots, indices 0, 1 and 4 are filled, and 2 and 3
    ''' stay Nothing. Every SessionNo must be at least 1 to land inside the array. If two diaries
    ''' share a SessionNo, the later one in the sorted order overwrites the earlier. Returns
    ''' Nothing, not an empty array, when MaxSessions is 0.
    ''' </summary>
    Public ReadOnly Property VenueRegister As IEnumerable(Of DiaryViewModel)
        Get
            If MaxSessions = 0 Then
                Return Nothing
            Else
                ' A VB array declaration gives the upper index, so MaxSessions - 1 yields exactly
                ' MaxSessions slots.
                Dim register(MaxSessions - 1) As DiaryViewModel
                For Each diary As DiaryViewModel In VenueDiaryViewModels.Where(Function(x) x.ActivityPlanYear = ActivityPlanYear)
                    register(diary.SessionNo - 1) = diary
                Next
                Return register
            End If
        End Get
    End Property

    ''' <summary>
    ''' Each TermN lookup scans the parent's LKAcademicYearTermViewModelList for that TermNo and
    ''' returns Nothing when no such term exists. The list is reached through ParentCollection,
    ''' whereas the diaries above come from ActivityPlanViewModelCollection directly.
    ''' </summary>
    Public ReadOnly Property LKAcademicYearTerm1ViewModel As LKAcademicYearTermViewModel
        Get
            Return ParentCollection.ActivityPlanViewModelCollection.LKAcademicYearTermViewModelList.Where(Function(x) x.TermNo = 1).FirstOrDefault
        End Get
    End Property

    Public ReadOnly Property LKAcademicYearTerm2ViewModel As LKAcademicYearTermViewModel
        Get
            Return ParentCollection.ActivityPlanViewModelCollection.LKAcademicYearTermViewModelList.Where(Function(x) x.TermNo = 2).FirstOrDefault
        End Get
    End Property

    Public ReadOnly Property LKAcademicYearTerm3ViewModel As LKAcademicYearTermViewModel
        Get
            Return ParentCollection.ActivityPlanViewModelCollection.LKAcademicYearTermViewModelList.Where(Function(x) x.TermNo = 3).FirstOrDefault
        End Get
    End Property

    Public ReadOnly Property LKAcademicYearTerm4ViewModel As LKAcademicYearTermViewModel
        Get
            Return ParentCollection.ActivityPlanViewModelCollection.LKAcademicYearTermViewModelList.Where(Function(x) x.TermNo = 4).FirstOrDefault
        End Get
    End Property

    Public ReadOnly Property LKAcademicYearTerm5ViewModel As LKAcademicYearTermViewModel
        Get
            Return ParentCollection.ActivityPlanViewModelCollection.LKAcademicYearTermViewModelList.Where(Function(x) x.TermNo = 5).FirstOrDefault
        End Get
    End Property

    Public ReadOnly Property LKAcademicYearTerm6ViewModel As LKAcademicYearTermViewModel
        Get
            Return ParentCollection.ActivityPlanViewModelCollection.LKAcademicYearTermViewModelList.Where(Function(x) x.TermNo = 6).FirstOrDefault
        End Get
    End Property

    Public ReadOnly Property StartDate_ToolTip As String
        Get
            Return "The date of the first diary session in the term"
        End Get
    End Property

    ''' <summary>
    ''' Gives term 1's FromDate, but never earlier than the plan's StartDate: if the term begins
    ''' before the plan starts, the plan's StartDate is returned instead. When term 1 is missing,
    ''' the Date.MinValue fallback is always earlier, so the plan's StartDate is returned.
    ''' </summary>
    Public ReadOnly Property Term1StartDate_DisplayDateStart As Date
        Get
            Dim fromDate As Date = If(LKAcademicYearTerm1ViewModel Is Nothing, Date.MinValue, LKAcademicYearTerm1ViewModel.FromDate)
            If fromDate < Me.ActivityPlanViewModel.StartDate Then
                Return Me.ActivityPlanViewModel.StartDate
            End If
            Return fromDate
        End Get
    End Property

    ''' <summary>
    ''' The upper end of term 1's range is its ToDate, with no clamping against the plan;
    ''' Date.MinValue is returned when term 1 is absent.
    ''' </summary>
    Public ReadOnly Property Term1StartDate_DisplayDateEnd As Date
        Get
            If LKAcademicYearTerm1ViewModel IsNot Nothing Then
                Return LKAcademicYearTerm1ViewModel.ToDate
            End If
            Return Date.MinValue
        End Get
    End Property

    ''' <summary>
    ''' For terms 2 to 6, the start and end pairs return the term's FromDate and ToDate unchanged,
    ''' with no clamp to the plan's StartDate. Each falls back to Date.MinValue when the term is
    ''' missing.
    ''' </summary>
    Public ReadOnly Property Term2StartDate_DisplayDateStart As Date
        Get
            If LKAcademicYearTerm2ViewModel IsNot Nothing Then
                Return LKAcademicYearTerm2ViewModel.FromDate
            End If
            Return Date.MinValue
        End Get
    End Property

    Public ReadOnly Property Term2StartDate_DisplayDateEnd As Date
        Get
            If LKAcademicYearTerm2ViewModel IsNot Nothing Then
                Return LKAcademicYearTerm2ViewModel.ToDate
            End If
            Return Date.MinValue
        End Get
    End Property

    Public ReadOnly Property Term3StartDate_DisplayDateStart As Date
        Get
            If LKAcademicYearTerm3ViewModel IsNot Nothing Then
                Return LKAcademicYearTerm3ViewModel.FromDate
            End If
            Return Date.MinValue
        End Get
    End Property

    Public ReadOnly Property Term3StartDate_DisplayDateEnd As Date
        Get
            If LKAcademicYearTerm3ViewModel IsNot Nothing Then
                Return LKAcademicYearTerm3ViewModel.ToDate
            End If
            Return Date.MinValue
        End Get
    End Property

    Public ReadOnly Property Term4StartDate_DisplayDateStart As Date
        Get
            If LKAcademicYearTerm4ViewModel IsNot Nothing Then
                Return LKAcademicYearTerm4ViewModel.FromDate
            End If
            Return Date.MinValue
        End Get
    End Property

    Public ReadOnly Property Term4StartDate_DisplayDateEnd As Date
        Get
            If LKAcademicYearTerm4ViewModel IsNot Nothing Then
                Return LKAcademicYearTerm4ViewModel.ToDate
            End If
            Return Date.MinValue
        End Get
    End Property

    Public ReadOnly Property Term5StartDate_DisplayDateStart As Date
        Get
            If LKAcademicYearTerm5ViewModel IsNot Nothing Then
                Return LKAcademicYearTerm5ViewModel.FromDate
            End If
            Return Date.MinValue
        End Get
    End Property

    Public ReadOnly Property Term5StartDate_DisplayDateEnd As Date
        Get
            If LKAcademicYearTerm5ViewModel IsNot Nothing Then
                Return LKAcademicYearTerm5ViewModel.ToDate
            End If
            Return Date.MinValue
        End Get
    End Property

    Public ReadOnly Property Term6StartDate_DisplayDateStart As Date
        Get
            If LKAcademicYearTerm6ViewModel IsNot Nothing Then
                Return LKAcademicYearTerm6ViewModel.FromDate
            End If
            Return Date.MinValue
        End Get
    End Property

    Public ReadOnly Property Term6StartDate_DisplayDateEnd As Date
        Get
            If LKAcademicYearTerm6ViewModel IsNot Nothing Then
                Return LKAcademicYearTerm6ViewModel.ToDate
            End If
            Return Date.MinValue
        End Get
    End Property

    Public ReadOnly Property ApplythefollowingChangesDate_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ApplythefollowingChangesDate", "Apply the following Changes as from")
        End Get
    End Property

    Public ReadOnly Property ApplyTheFollowingChangesDate_ToolTip As String
        Get
            Return "Only Diary records from this date will be changed"
        End Get
    End Property

    ''' <summary>
    ''' PropertyChanged is raised only when ChangePropertyValue reports that the stored value was
    ''' replaced; the same pattern is used by SelectedWeekStart, EnforceSessions and
    ''' LKTeacherViewModel.
    ''' </summary>
    Public Property DiariseFromAcademicYearTerm As Guid?
        Get
            Return m_DiariseFromAcademicYearTerm
        End Get
        Set(value As Guid?)
            If Me.ChangePropertyValue(m_DiariseFromAcademicYearTerm, value, "") Then
                RaisePropertyChanged("DiariseFromAcademicYearTerm")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns a freshly sorted copy of m_WeekStartList, ordered by WeekStartDate, on every read.
    ''' Adding to or removing from the returned list therefore never changes the stored list. An
    ''' empty list is returned when the field is unset.
    ''' </summary>
    Public ReadOnly Property WeekStartList As List(Of WeekStartViewModel)
        Get
            If m_WeekStartList IsNot Nothing Then
                Return m_WeekStartList.OrderBy(Function(x) x.WeekStartDate).ToList
            End If
            Return New List(Of WeekStartViewModel)
        End Get
    End Property

    Public Property SelectedWeekStart As WeekStartViewModel
        Get
            Return m_SelectedWeekStart
        End Get
        Set(value As WeekStartViewModel)
            If Me.ChangePropertyValue(m_SelectedWeekStart, value, "") Then
                RaisePropertyChanged("SelectedWeekStart")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Rebuilt on every access from the current configuration's education system, cast to
    ''' ConfigurationModel.EducationSystemEnum, and from its AllowNotCurrentlyAtSchool setting.
    ''' </summary>
    Public ReadOnly Property AvailableSchoolYearsLK As Dictionary(Of Integer, String)
        Get
            Return PupilModel.GetSchoolYears(CType(XperiosViewModel.CurrentConfiguration.EducationSystem, ConfigurationModel.EducationSystemEnum), XperiosViewModel.CurrentConfiguration.AllowNotCurrentlyAtSchool, False)
        End Get
    End Property

    ''' <summary>
    ''' Finds the entry whose key equals SchoolYear. With no match, FirstOrDefault yields the
    ''' default pair, which has key 0 and value Nothing. The setter writes the key and flags
    ''' Modified directly, and raises no change notification itself.
    ''' </summary>
    Public Property SchoolYear_SchoolYearLK As KeyValuePair(Of Integer, String)
        Get
            Return AvailableSchoolYearsLK.Where(Function(x) x.Key = SchoolYear).FirstOrDefault
        End Get
        Set(value As KeyValuePair(Of Integer, String))
            SchoolYear = value.Key
            Modified = True
        End Set
    End Property

    ''' <summary>
    ''' A SchoolYear of 0 means no school year is set. Checking the box picks the first available
    ''' key; if the dictionary is empty, that key is 0, so the box reads unchecked again. Both
    ''' branches notify SchoolYear_IsChecked and SchoolYear_Visible, but only checking also notifies
    ''' the selected pair.
    ''' </summary>
    Public Property SchoolYear_IsChecked As Boolean
        Get
            Return SchoolYear <> 0
        End Get
        Set(value As Boolean)
            If Not value Then
                SchoolYear = 0
            Else
                SchoolYear = AvailableSchoolYearsLK.FirstOrDefault.Key
                RaisePropertyChanged("SchoolYear_SchoolYearLK")
            End If
            RaisePropertyChanged("SchoolYear_IsChecked")
            RaisePropertyChanged("SchoolYear_Visible")
        End Set
    End Property

    ''' <summary>
    ''' DiscountType "P" shows the percentage field and "V" the value field; any other code,
    ''' including Nothing, hides both.
    ''' </summary>
    Public ReadOnly Property ShowDiscountPercentage As Boolean
        Get
            Return DiscountType = "P"
        End Get
    End Property

    Public ReadOnly Property ShowDiscountValue As Boolean
        Get
            Return DiscountType = "V"
        End Get
    End Property

    Public ReadOnly Property Enforce_ToolTip As String
        Get
            Return TortenixLanguage.GetLanguageString("Enforce_ToolTip", "Enforce the number of sessions when period not long enough")
        End Get
    End Property

    Public ReadOnly Property Enforce_Label As String
        Get
            Return TortenixLanguage.GetLanguageString("Enforce_Label", "Enforce")
        End Get
    End Property

    ''' <summary>
    ''' The flag only applies when the plan is linked to terms, which is what
    ''' EnforceSessions_Visible reports.
    ''' </summary>
    Public Property EnforceSessions As Boolean
        Get
            Return m_EnforceSessions
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(m_EnforceSessions, value, "") Then
                RaisePropertyChanged("EnforceSessions")
            End If
        End Set
    End Property

    Public ReadOnly Property EnforceSessions_Visible As Boolean
        Get
            Return Me.ActivityPlanViewModel.LinkedToTerms
        End Get
    End Property

#End Region

#Region "iListModifySearchItem"

#End Region

#Region "Other"

    ''' <summary>
    ''' The column labels return their backing fields as stored, with no language lookup here,
    ''' unlike Enforce_Label and ApplythefollowingChangesDate_Label.
    ''' </summary>
    Public ReadOnly Property FromDate_ColLabel As String
        Get
            Return _FromDate_ColLabel
        End Get
    End Property

    Public ReadOnly Property DayOfWeek_ColLabel As String
        Get
            Return _DayOfWeek_ColLabel
        End Get
    End Property

    Public ReadOnly Property StartTime_ColLabel As String
        Get
            Return _StartTime_ColLabel
        End Get
    End Property

    Public ReadOnly Property EndTime_ColLabel As String
        Get
            Return _EndTime_ColLabel
        End Get
    End Property

    Public ReadOnly Property Duration_ColLabel As String
        Get
            Return _Duration_ColLabel
        End Get
    End Property

    Public ReadOnly Property TeacherNames_ColLabel As String
        Get
            Return _TeacherNames_ColLabel
        End Get
    End Property

    Public ReadOnly Property Term_ColLabel As String
        Get
            Return _Term_ColLabel
        End Get
    End Property

    Public ReadOnly Property TermSessions_ToolTip As String
        Get
            Return "Enter number of Sessions to schedule for this term"
        End Get
    End Property

    Public Property LKTeacherViewModel As LKTeacherViewModel
        Get
            Return m_LKTeacherViewModel
        End Get
        Set(value As LKTeacherViewModel)
            If Me.ChangePropertyValue(m_LKTeacherViewModel, value, "") Then
                RaisePropertyChanged("LKTeacherViewModel")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Org-prefixed properties are plain private storage for the diarise flag, frequency,
    ''' per-term session counts and start dates, day number, schedule time and duration. Setting
    ''' them raises no PropertyChanged and does not touch Modified.
    ''' </summary>
    Private Property orgDiarise As Boolean
        Get
            Return _orgDiarise
        End Get
        Set(value As Boolean)
            _orgDiarise = value
        End Set
    End Property

    Private Property OrgFrequency As String
        Get
            Return _OrgFrequency
        End Get
        Set(value As String)
            _OrgFrequency = value
        End Set
    End Property

    Private Property OrgTerm1Sessions As Integer
        Get
            Return _OrgTerm1Sessions
        End Get
        Set(value As Integer)
            _OrgTerm1Sessions = value
        End Set
    End Property

    Private Property OrgTerm2Sessions As Integer
        Get
            Return _OrgTerm2Sessions
        End Get
        Set(value As Integer)
            _OrgTerm2Sessions = value
        End Set
    End Property

    Private Property OrgTerm3Sessions As Integer
        Get
            Return _OrgTerm3Sessions
        End Get
        Set(value As Integer)
            _OrgTerm3Sessions = value
        End Set
    End Property

    Private Property OrgTerm4Sessions As Integer
        Get
            Return _OrgTerm4Sessions
        End Get
        Set(value As Integer)
            _OrgTerm4Sessions = value
        End Set
    End Property

    Private Property OrgTerm5Sessions As Integer
        Get
            Return _OrgTerm5Sessions
        End Get
        Set(value As Integer)
            _OrgTerm5Sessions = value
        End Set
    End Property

    Private Property OrgTerm6Sessions As Integer
        Get
            Return _OrgTerm6Sessions
        End Get
        Set(value As Integer)
            _OrgTerm6Sessions = value
        End Set
    End Property

    Private Property OrgTerm1Start As Date?
        Get
            Return _OrgTerm1Start
        End Get
        Set(value As Date?)
            _OrgTerm1Start = value
        End Set
    End Property

    Private Property OrgTerm2Start As Date?
        Get
            Return _OrgTerm2Start
        End Get
        Set(value As Date?)
            _OrgTerm2Start = value
        End Set
    End Property

    Private Property OrgTerm3Start As Date?
        Get
            Return _OrgTerm3Start
        End Get
        Set(value As Date?)
            _OrgTerm3Start = value
        End Set
    End Property

    Private Property OrgTerm4Start As Date?
        Get
            Return _OrgTerm4Start
        End Get
        Set(value As Date?)
            _OrgTerm4Start = value
        End Set
    End Property

    Private Property OrgTerm5Start As Date?
        Get
            Return _OrgTerm5Start
        End Get
        Set(value As Date?)
            _OrgTerm5Start = value
        End Set
    End Property

    Private Property OrgTerm6Start As Date?
        Get
            Return _OrgTerm6Start
        End Get
        Set(value As Date?)
            _OrgTerm6Start = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike its neighbours, OrgTeachers is public and hands out the stored dictionary itself, so
    ''' a caller can change its entries without going through the setter.
    ''' </summary>
    Public Property OrgTeachers As Dictionary(Of Guid, String)
        Get
            Return _OrgTeachers
        End Get
        Set(value As Dictionary(Of Guid, String))
            _OrgTeachers = value
        End Set
    End Property

    Private Property OrgDayNo As Int16
        Get
            Return _OrgDayNo
        End Get
        Set(value As Int16)
            _OrgDayNo = value
        End Set
    End Property

    Private Property OrgScheduleTime As DateTime
        Get
            Return _OrgScheduleTime
        End Get
        Set(value As DateTime)
            _OrgScheduleTime = value
        End Set
    End Property

    Private Property OrgDuration As Integer
        Get
            Return _OrgDuration
        End Get
        Set(value As Integer)
            _OrgDuration = value
        End Set
    End Property

#End Region

#Region "UserDefined Calculated Fields"

    ''' <summary>
    ''' Formats Discount as currency in the current culture when DiscountType is "V", and as a
    ''' percentage for every other type. It returns True to show that the value was handled; any
    ''' other property name falls through to the base implementation.
    ''' </summary>
    Public Overrides Function UserGetFormattedValue(propertyName As String, ByRef FormattedValue As String) As Boolean
        Select Case propertyName
            Case "Discount"
                If Me.DiscountType = "V" Then
                    FormattedValue = String.Format("{0:c}", Me.Discount)
                Else
                    ' The # digits are optional, so 12.5 becomes "12.50%", 0.5 becomes ".50%" and
                    ' 0 becomes ".00%".
                    FormattedValue = String.Format("{0:##.00}%", Me.Discount)
                End If
                Return True
            Case Else
        End Select
        Return MyBase.UserGetFormattedValue(propertyName, FormattedValue)
    End Function

#End Region

    ''' <summary>
    ''' Runs the base initialisation first, then creates fresh delivery and attendance charts with
    ''' the legend shown, an OthersCategoryThreshold of 1 and empty collections. Calling it again
    ''' replaces any charts that already exist.
    ''' </summary>
    Public Overrides Sub InitialiseViewModel()
        MyBase.InitialiseViewModel()
        DeliveryChart = New ChartDataViewModel With {.LegendVisible = True, .OthersCategoryThreshold = 1, .ChartCollection = New List(Of ChartStringValuePair)}
        AttendanceChart = New ChartDataViewModel With {.LegendVisible = True, .OthersCategoryThreshold = 1, .ChartCollection = New List(Of ChartStringValuePair)}
    End Sub

End Class
