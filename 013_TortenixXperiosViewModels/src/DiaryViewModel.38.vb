' Adds display-ready view models for a diary's schedule. DiaryVariationViewModel holds one
' schedule row: a start time, a length in minutes and counts of delivered, non-delivered,
' unconfirmed and unconfirmed-by-teacher sessions, and it derives day, time and length strings
' from them. DiaryTermSummaryViewModel groups those rows for one academic term. It checks their
' totals against the year's activity plan through the term lookup's TermNo, which drives three
' warning flags with localized texts. The partial DiaryViewModel also gains a diary type enum and
' the hooks that refresh an entry after outside changes.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Collections.ObjectModel
Imports System.ComponentModel

Partial Public Class DiaryViewModel

    Public Enum DiaryTypeEnum
        Plain = 0
        Venue = 1
        Teacher = 2
        Pupil = 3
    End Enum

    ''' <summary>
    ''' Clears the errors shown on the entry before it is checked again (Validate), as a hire's
    ''' withdrawal does for the entries whose hired resource it cleared
    ''' (PupilActivityViewModelCollection.WithdrawalPupilActivityAsync): this program keeps no errors on
    ''' a diary entry, so there are none to clear.
    ''' </summary>
    Public Sub ClearErrors()
    End Sub

    ''' <summary>
    ''' Checks the entry again after a change made outside its card: what shows it reads it again.
    ''' </summary>
    Public Sub Validate()
        ' By the INotifyPropertyChanged convention an empty property name means every property
        ' changed, so one call refreshes all bindings on the entry instead of naming each one.
        RaisePropertyChanged(String.Empty)
    End Sub

End Class

Public Class DiaryVariationViewModel
    Inherits BaseViewModel

    Public Sub New()
    End Sub

    Private m_StartDateTime As Date
    Public Property StartDateTime() As Date
        Get
            Return m_StartDateTime
        End Get
        Set(value As Date)
            ' The change notice is raised only when ChangePropertyValue returns True, and the
            ' other backed setters in this document follow the same pattern; derived read-only
            ' values are recomputed on each read.
            If ChangePropertyValue(Of Date)(m_StartDateTime, value) Then
                RaisePropertyChanged("StartDateTime")
            End If
        End Set
    End Property

    Public ReadOnly Property StartDateTime_Formatted() As String
        Get
            ' Formats the stored value without conversion, while the Local variant below first
            ' calls ToLocalTime, which treats an Unspecified kind as UTC.
            Return String.Format("{0:dd-MMM-yy}", StartDateTime)
        End Get
    End Property

    Public ReadOnly Property StartDateTimeLocal_Formatted() As String
        Get
            Return String.Format("{0:dd-MMM-yy}", StartDateTime.ToLocalTime)
        End Get
    End Property

    Private m_Sessions As Int32
    Public Property Sessions() As Int32
        Get
            Return m_Sessions
        End Get
        Set(value As Int32)
            If ChangePropertyValue(Of Int32)(m_Sessions, value) Then
                RaisePropertyChanged("Sessions")
            End If
        End Set
    End Property

    Private m_Duration As Int32
    Public Property Duration() As Int32
        Get
            Return m_Duration
        End Get
        Set(value As Int32)
            If ChangePropertyValue(Of Int32)(m_Duration, value) Then
                RaisePropertyChanged("Duration")
            End If
        End Set
    End Property

    Public ReadOnly Property Duration_Formatted() As String
        Get
            Dim result As String
            ' Worked values: 45 gives "45mins", 60 gives "1hr" and 120 gives "2hrs"; the custom
            ' "#" format prints nothing for zero, so a Duration of 0 reads "mins".
            If Duration < 60 Then
                result = String.Format("{0:#}mins", Duration)
            ElseIf Duration Mod 60 = 0 Then
                If Duration \ 60 = 1 Then
                    result = String.Format("{0:#}hr", Duration \ 60)
                Else
                    result = String.Format("{0:#}hrs", Duration \ 60)
                End If
            Else
                ' Uses integer division and Mod for whole hours and leftover minutes, so 150 gives
                ' 150 \ 60 = 2 and 150 Mod 60 = 30, shown as "2hrs 30mins".
                result = String.Format("{0:#}hrs {1:#}mins", Duration \ 60, Duration Mod 60)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property DayOfWeek() As String
        Get
            ' The weekday is taken after converting to local time, so a late-evening UTC start can
            ' show the next or previous day compared with the stored value.
            Return String.Format("{0:ddd}", StartDateTime.ToLocalTime)
        End Get
    End Property

    Public ReadOnly Property StartTime() As String
        Get
            Return String.Format("{0:HH:mm}", StartDateTime.ToLocalTime)
        End Get
    End Property

    Public ReadOnly Property StartTimeUTC() As String
        Get
            ' Shows the stored value unconverted, so it reads as UTC only when StartDateTime
            ' itself holds a UTC time.
            Return String.Format("{0:HH:mm}", StartDateTime)
        End Get
    End Property

    Public ReadOnly Property EndTime() As String
        Get
            ' The end is computed from the stored start before converting, so a start of 09:00 UTC
            ' with Duration 90 gives 10:30 UTC, shown in local time.
            Return String.Format("{0:HH:mm}", StartDateTime.AddMinutes(Duration).ToLocalTime)
        End Get
    End Property

    ''' <summary>
    ''' The Days, Hours and Minutes parts of the span are kept, so only seconds are dropped;
    ''' an end 1h30 after the start sets Duration to 90, and an end 25 hours later sets 1500.
    ''' </summary>
    Public Property EndDateTime() As Date
        Get
            Return StartDateTime.AddMinutes(Duration)
        End Get
        Set(value As Date)
            Dim span As TimeSpan = value - StartDateTime
            ' Only Duration is rewritten, through its property so its own notice fires, and the
            ' start stays put; an end 30 minutes before the start gives Duration -30.
            Duration = span.Days * 1440 + span.Hours * 60 + span.Minutes
            ' Raises a StartDateTime notice after Duration has changed, although the start value
            ' itself is unchanged.
            RaisePropertyChanged("StartDateTime")
        End Set
    End Property

    Private m_TeacherNames As String
    Public Property TeacherNames() As String
        Get
            Return m_TeacherNames
        End Get
        Set(value As String)
            If ChangePropertyValue(Of String)(m_TeacherNames, value) Then
                RaisePropertyChanged("TeacherNames")
            End If
        End Set
    End Property

    Private m_TeacherContractInfo As String
    Public Property TeacherContractInfo() As String
        Get
            Return m_TeacherContractInfo
        End Get
        Set(value As String)
            If ChangePropertyValue(Of String)(m_TeacherContractInfo, value) Then
                RaisePropertyChanged("TeacherContractInfo")
            End If
        End Set
    End Property

    Private m_TeachersHash As String
    Public Property TeachersHash() As String
        Get
            Return m_TeachersHash
        End Get
        Set(value As String)
            If ChangePropertyValue(Of String)(m_TeachersHash, value) Then
                RaisePropertyChanged("TeachersHash")
            End If
        End Set
    End Property

    Public Property DeliveredSessions As Int32
    Public Property NonDeliveredSessions As Int32
    Public Property UnconfimedSessions As Int32
    Public Property MissingConfirmation As Int32

    Public ReadOnly Property CountedSessions() As Int32
        Get
            ' MissingConfirmation is left out of this total; the plain auto properties it adds
            ' raise no change notice when set.
            Return DeliveredSessions + NonDeliveredSessions + UnconfimedSessions
        End Get
    End Property

End Class

Public Class DiaryTermSummaryViewModel
    Inherits BaseViewModel

    Private m_ActivityPlanYear As ActivityPlanYearViewModel
    Public Property ActivityPlanYear() As ActivityPlanYearViewModel
        Get
            Return m_ActivityPlanYear
        End Get
        Set(ByVal value As ActivityPlanYearViewModel)
            If ChangePropertyValue(Of ActivityPlanYearViewModel)(m_ActivityPlanYear, value) Then
                RaisePropertyChanged("ActivityPlanYear")
            End If
        End Set
    End Property

    Private m_AcademicYearTerm As Nullable(Of Guid)
    Public Property AcademicYearTerm() As Nullable(Of Guid)
        Get
            Return m_AcademicYearTerm
        End Get
        Set(ByVal value As Nullable(Of Guid))
            If ChangePropertyValue(Of Nullable(Of Guid))(m_AcademicYearTerm, value) Then
                RaisePropertyChanged("AcademicYearTerm")
            End If
        End Set
    End Property

    Private m_LKAcademicYearTermViewModel As LKAcademicYearTermViewModel
    Public Property LKAcademicYearTermViewModel() As LKAcademicYearTermViewModel
        Get
            Return m_LKAcademicYearTermViewModel
        End Get
        Set(value As LKAcademicYearTermViewModel)
            If ChangePropertyValue(Of LKAcademicYearTermViewModel)(m_LKAcademicYearTermViewModel, value) Then
                RaisePropertyChanged("LKAcademicYearTermViewModel")
            End If
        End Set
    End Property

    Public ReadOnly Property AcademicYearTermDsc() As String
        Get
            ' The null-conditional operator returns Nothing when no term lookup is attached,
            ' instead of throwing.
            Return LKAcademicYearTermViewModel?.AcademicYearTermDsc
        End Get
    End Property

    Public ReadOnly Property ShowAcademicTermDsc() As Boolean
        Get
            ' Keyed on the term Guid, not on the lookup object, so the flag can be True while
            ' AcademicYearTermDsc is still Nothing.
            Return AcademicYearTerm.HasValue
        End Get
    End Property

    Private m_FromDate As Date
    Public Property FromDate() As Date
        Get
            Return m_FromDate
        End Get
        Set(value As Date)
            If ChangePropertyValue(Of Date)(m_FromDate, value) Then
                RaisePropertyChanged("FromDate")
            End If
        End Set
    End Property

    Public ReadOnly Property FromDateLocal() As Date
        Get
            Return FromDate.ToLocalTime
        End Get
    End Property

    Public ReadOnly Property FromDate_Formatted() As String
        Get
            Return String.Format("{0:dd-MMM-yy}", FromDate)
        End Get
    End Property

    Private m_LastDate As Date
    Public Property LastDate() As Date
        Get
            Return m_LastDate
        End Get
        Set(value As Date)
            If ChangePropertyValue(Of Date)(m_LastDate, value) Then
                RaisePropertyChanged("LastDate")
            End If
        End Set
    End Property

    Public ReadOnly Property ScheduledSessions() As Int32
        Get

            ' When a term Guid is set, both LKAcademicYearTermViewModel and ActivityPlanYear must
            ' already be assigned, because their members are read without null checks;
            ' ActivityPlanYear is needed on every path.
            If Me.AcademicYearTerm.HasValue Then
                Select Case Me.LKAcademicYearTermViewModel.TermNo
                    Case 1
                        Return Me.ActivityPlanYear.Term1Sessions
                    Case 2
                        Return Me.ActivityPlanYear.Term2Sessions
                    Case 3
                        Return Me.ActivityPlanYear.Term3Sessions
                    Case 4
                        Return Me.ActivityPlanYear.Term4Sessions
                    Case 5
                        Return Me.ActivityPlanYear.Term5Sessions
                    ' Any TermNo other than 1 to 5, including 0 or 7, falls through to the sixth
                    ' term's count.
                    Case Else
                        Return Me.ActivityPlanYear.Term6Sessions
                End Select
            Else
                ' With no term selected, the first term's planned count is used.
                Return Me.ActivityPlanYear.Term1Sessions
            End If

        End Get
    End Property

    Public ReadOnly Property SessionWarning() As String
        Get
            Return XperiosLanguage.GetLanguageString("SessionWarning", "Sessions count does not match original Schedule")
        End Get
    End Property

    Public ReadOnly Property ShowSessionWarning() As Boolean
        Get
            If Me.DiaryVariationViewModelList IsNot Nothing Then
                ' Example: rows of 4 and 6 sessions total 10, and against a planned 12 the warning
                ' shows; an empty list totals 0 and warns unless the plan is also 0.
                Return Me.DiaryVariationViewModelList.Sum(Function(x) x.Sessions) <> Me.ScheduledSessions
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property DeliveryWarning() As String
        Get
            Return XperiosLanguage.GetLanguageString("DeliveryWarning", "Not all sessions are being delivered i.e. Some sessions have been marked as not delivered and a makeup not scheduled")
        End Get
    End Property

    Public ReadOnly Property ShowDeliveryWarning() As Boolean
        Get
            If Me.DiaryVariationViewModelList IsNot Nothing Then
                If Me.DiaryVariationViewModelList IsNot Nothing Then
                    ' Each row adds Sessions minus its delivered, non-delivered and unconfirmed
                    ' total, so a row short by one and another over by one cancel to 0 and show no
                    ' warning.
                    Return Me.DiaryVariationViewModelList.Sum(Function(x) x.Sessions - x.CountedSessions) <> 0
                End If
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property ConfirmationWarning() As String
        Get
            Return XperiosLanguage.GetLanguageString("ConfirmationWarning", "Not all due lessons have been acknowledged by the Teacher")
        End Get
    End Property


    Public ReadOnly Property ShowConfirmationWarning() As Boolean
        Get
            If Me.DiaryVariationViewModelList IsNot Nothing Then
                ' Any nonzero total of MissingConfirmation across the rows raises the flag; a list
                ' with no rows totals 0.
                Return Me.DiaryVariationViewModelList.Sum(Function(x) x.MissingConfirmation) <> 0
            Else
                Return False
            End If
        End Get
    End Property

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The collection is created once with the instance and exposed read-only, so callers fill or
    ''' clear it in place rather than replacing it.
    ''' </summary>
    Private m_DiaryVariationViewModelList As New ObservableCollection(Of DiaryVariationViewModel)
    Public ReadOnly Property DiaryVariationViewModelList() As ObservableCollection(Of DiaryVariationViewModel)
        Get
            Return m_DiaryVariationViewModelList
        End Get
    End Property

    Private m_CurrentDiaryVariationViewModel As DiaryVariationViewModel
    Public Property CurrentDiaryVariationViewModel() As DiaryVariationViewModel
        Get
            Return m_CurrentDiaryVariationViewModel
        End Get
        Set(ByVal value As DiaryVariationViewModel)
            If ChangePropertyValue(Of DiaryVariationViewModel)(m_CurrentDiaryVariationViewModel, value) Then
                RaisePropertyChanged("CurrentDiaryVariationViewModel")
            End If
        End Set
    End Property

    Public ReadOnly Property LatestDiaryVariationViewModel() As DiaryVariationViewModel
        Get
            Dim viewmodelList = Me.DiaryVariationViewModelList
            If viewmodelList Is Nothing Then Return Nothing

            ' Gives the row last in collection order, not the one with the latest start, and
            ' Nothing when the list is empty.
            Return viewmodelList.LastOrDefault

        End Get
    End Property


End Class
