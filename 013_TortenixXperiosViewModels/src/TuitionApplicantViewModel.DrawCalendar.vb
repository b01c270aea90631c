' What LoadDiaryAsync (.52.2) draws the application's diary with: its progress icon, the plan
' year's diary rows (LKDiariesViewModel), the plan's sessions and the plan year's working days.
Partial Public Class TuitionApplicantViewModel

    Private m_DisplayProgressIcon As Boolean

    ''' <summary>
    ''' Shown while the application's diary loads.
    ''' </summary>
    Public Property DisplayProgressIcon As Boolean
        Get
            Return m_DisplayProgressIcon
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_DisplayProgressIcon, value, String.Empty) Then
                RaisePropertyChanged(NameOf(DisplayProgressIcon))
            End If
        End Set
    End Property

    Private m_LKDiariesViewModel As LKDiariesViewModel

    Public ReadOnly Property LKDiariesViewModel As LKDiariesViewModel
        Get
            If m_LKDiariesViewModel Is Nothing Then m_LKDiariesViewModel = New LKDiariesViewModel(Me)
            Return m_LKDiariesViewModel
        End Get
    End Property

    ''' <summary>
    ''' The plan year's diary rows LKDiariesViewModel loaded.
    ''' </summary>
    Public ReadOnly Property LKDiariesViewModelList As List(Of LKDiariesModel)
        Get
            Return LKDiariesViewModel.LKDiariesModelList
        End Get
    End Property

    ''' <summary>
    ''' The plan's working sessions its diary holds: a weekday session when an entry falls on a
    ''' weekday, a weekend session when one falls at the weekend.
    ''' </summary>
    Public ReadOnly Property Diary_SessionList As List(Of CalendarModel)
        Get
            Dim Sessions As New List(Of CalendarModel)
            Dim IsWeekend = Function(Day As Date) Day.DayOfWeek = DayOfWeek.Saturday OrElse Day.DayOfWeek = DayOfWeek.Sunday
            If LKDiariesViewModelList.Any(Function(x) Not IsWeekend(x.EventDay)) Then Sessions.Add(New CalendarModel With {.CalendarModelType = CalendarModel.CalendarTypeEnum.Working, .Weekend = False})
            If LKDiariesViewModelList.Any(Function(x) IsWeekend(x.EventDay)) Then Sessions.Add(New CalendarModel With {.CalendarModelType = CalendarModel.CalendarTypeEnum.Working, .Weekend = True})
            Return Sessions
        End Get
    End Property

    ''' <summary>
    ''' The working days of the application's academic year (its terms, as the lookup holds them).
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ActivityPlanYear_WorkdaySessionLK As WorkdaySessionLK
        Get
            Return New WorkdaySessionLK(If(AcademicYearTermLK, New List(Of LKAcademicYearTermViewModel)).Where(Function(t) AcademicYear.HasValue AndAlso t.AcademicYear = AcademicYear.Value))
        End Get
    End Property

End Class
