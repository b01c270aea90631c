' Supplies the display strings, lookups and linked entries for one diary entry in a collection of
' entries. Times are kept as a UTC StartDateTime plus a Duration in minutes, and the time strings
' convert them to local time and format them with the current UI culture. Make-up partners, child
' teacher and pupil entries and the parent venue entry are found by searching
' ParentCollection.VmList for entries with the same ActivityPlanYear and SessionNo. Plan data
' comes from LKDiaryViewModel, with an empty or zero default when it is absent. The plan and
' plan-year view models are looked up on first use and cached in fields.
Imports System.Collections.Immutable
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.CoreFunctions
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Partial Public Class DiaryViewModel


#Region "Constructors - Destructors"


#End Region 'Constructors - Destructors

#Region "Properties - Declarations"

#End Region 'Properties - Declarations

    ''' <summary>
    ''' Builds the make-up label. A made-up entry shows its partner's start, and a make-up entry
    ''' shows its original's start, where the partner is another entry (different DiaryID) with the
    ''' same plan year, session and category; with no partner only the bare tag is shown. MadeUp is
    ''' checked before MakeUp, and both are checked before the make-up-required flag.
    ''' </summary>
    Public ReadOnly Property MakeUpMadeUp As String
        Get
            Dim strMadeup As String = ""
            If MadeUp Then
                ' List.Find returns the first match in list order, or Nothing. The DiaryID test
                ' stops the entry from matching itself.
                Dim makeupvm = ParentCollection.VmList.Find(Function(x) x.ActivityPlanYear = ActivityPlanYear AndAlso x.SessionNo = SessionNo AndAlso x.ContactCategory = ContactCategory AndAlso x.DiaryID <> DiaryID)
                If makeupvm Is Nothing Then
                    strMadeup = "(Madeup)"
                Else
                    strMadeup = $"(Madeup {makeupvm.StartDateTime_Formatted})"
                End If
            ElseIf MakeUp Then
                Dim madeupvm = ParentCollection.VmList.Find(Function(x) x.ActivityPlanYear = ActivityPlanYear AndAlso x.SessionNo = SessionNo AndAlso x.ContactCategory = ContactCategory AndAlso x.DiaryID <> DiaryID)
                If madeupvm Is Nothing Then
                    strMadeup = "(Makeup)"
                Else
                    strMadeup = $"(Makeup {madeupvm.StartDateTime_Formatted})"
                End If
            ElseIf TaskResult.HasValue AndAlso TaskResult_MakeupRequired Then
                strMadeup = "(Makeup Required)"

            Else
                strMadeup = ""
            End If
            Return strMadeup
        End Get
    End Property

    ''' <summary>
    ''' Matches partners by Owner rather than by category, and uses the partner's MakeUp flag
    ''' instead of DiaryID. Dates use the short date pattern "d" applied to StartDateTime without
    ''' local conversion. A made-up entry with no partner gets an empty string.
    ''' </summary>
    Public ReadOnly Property MadeupMakeup As String
        Get
            Dim strMadeup As String = ""
            If MadeUp Then
                Dim makeupvm = ParentCollection.VmList.Find(Function(x) x.ActivityPlanYear = ActivityPlanYear AndAlso x.Owner = Owner AndAlso x.SessionNo = SessionNo AndAlso x.MakeUp)
                If makeupvm IsNot Nothing Then
                    strMadeup = $"(Made up on {makeupvm.StartDateTime:d})"
                End If
            ElseIf MakeUp Then
                ' This default stays when no original entry is found.
                strMadeup = "(Makeup)"
                ' This entry has MakeUp set, so the MakeUp = False condition can never match the
                ' entry itself.
                Dim madeupvm = ParentCollection.VmList.Find(Function(x) x.ActivityPlanYear = ActivityPlanYear AndAlso x.Owner = Owner AndAlso x.SessionNo = SessionNo AndAlso x.MakeUp = False)
                If madeupvm IsNot Nothing Then
                    strMadeup = $"(Makeup from {madeupvm.StartDateTime:d})"
                End If
            End If
            Return strMadeup
        End Get

    End Property

#Region "Properties - Declarations"


    Public ReadOnly Property AvailableTeachingGroups As List(Of String)
        Get

            ' A new list is built on every get. The leading empty string lets a binding show "no
            ' group".
            Return New List(Of String) From {"", "A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", "M", "N", "O", "P", "P", "Q", "R", "S", "T", "W", "X", "Y", "Z"}
        End Get
    End Property


#End Region 'Properties - Declarations

#Region "Properties - Queries"

    ''' <summary>
    ''' Entries with no plan year are Plain. Otherwise category 32 gives Teacher, 512 gives Pupil,
    ''' and any other value, including 16 and 8, gives Venue.
    ''' </summary>
    Public ReadOnly Property DiaryType As DiaryViewModel.DiaryTypeEnum
        Get
            If ActivityPlanYear.HasValue Then
                If ContactCategory = 32 Then
                    Return DiaryViewModel.DiaryTypeEnum.Teacher
                ElseIf ContactCategory = 512 Then
                    Return DiaryViewModel.DiaryTypeEnum.Pupil
                Else
                    Return DiaryViewModel.DiaryTypeEnum.Venue
                End If
            Else
                Return DiaryViewModel.DiaryTypeEnum.Plain
            End If
        End Get
    End Property

    Public ReadOnly Property DayOfWeek As String
        Get
            If Not StartDateTime.HasValue Then Return ""
            ' ToLocalTime treats StartDateTime as UTC, and "ddd" gives the abbreviated day name.
            Return $"{StartDateTime.Value.ToLocalTime:ddd}"
        End Get
    End Property

    Public ReadOnly Property StartTime As String
        Get
            If Not StartDateTime.HasValue Then Return ""
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:HH:mm}", StartDateTime.Value.ToLocalTime)
        End Get
    End Property
    Public ReadOnly Property StartTimeUTC As String
        Get
            If Not StartDateTime.HasValue Then Return ""
            ' Shows the stored UTC clock time, with no conversion to local time.
            Return $"{StartDateTime:HH:mm}"
        End Get
    End Property

    ''' <summary>
    ''' The getter shows the local start moved on by PupilOffset minutes. The setter turns a typed
    ''' time of day back into an offset. Blank input, or an entry with no start, resets the offset
    ''' to 0, and text that cannot be parsed leaves it unchanged.
    ''' </summary>
    Public Property PupilTime() As String
        Get
            If Not StartDateTime.HasValue Then
                Return ""
            End If
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:HH:mm}", StartDateTime.Value.ToLocalTime.AddMinutes(PupilOffset))
        End Get
        Set(value As String)
            If String.IsNullOrWhiteSpace(value) OrElse Not StartDateTime.HasValue Then
                PupilOffset = 0
            Else
                Dim pupilOffsetSpan As TimeSpan
                If TimeSpan.TryParse(value, pupilOffsetSpan) Then
                    ' Adds the typed time to local midnight on the start date and subtracts the
                    ' local start. For a 09:00 start, "09:20" gives 20 minutes.
                    Dim offset = CInt((StartDateTime.Value.ToLocalTime.Date.Add(pupilOffsetSpan) - StartDateTime.Value.ToLocalTime).TotalMinutes)
                    ' The offset must fall inside the session, from 0 to Duration. Out-of-range
                    ' values are ignored and the old offset stays.
                    If offset >= 0 And offset <= Duration Then
                        PupilOffset = offset
                    End If
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property EndTime As String
        Get
            If Not StartDateTime.HasValue Then Return ""
            ' Duration is added to the UTC start before converting. For example, 08:30 UTC plus 90
            ' minutes is 10:00 UTC, which is then shown in local time.
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:HH:mm}", StartDateTime.Value.AddMinutes(Duration).ToLocalTime())
        End Get
    End Property

    Public ReadOnly Property StartDateLocal As Date?
        Get
            ' Returns Date.MinValue rather than Nothing when there is no start. Otherwise it
            ' returns the start plus Duration in local time.
            If Not StartDateTime.HasValue Then Return Date.MinValue
            Return StartDateTime.Value.AddMinutes(Duration).ToLocalTime
        End Get
    End Property

#End Region 'Properties - Queries

    Public Property AppointmentStartUTC As Date
        Get
            If Not StartDateTime.HasValue Then Return Date.MinValue
            Return StartDateTime.Value
        End Get
        Set(value As Date)
            ' The notifications and the parent's Modified flag are raised only when
            ' ChangePropertyValue reports a change. Dependent names are raised too, so bound time
            ' strings refresh.
            If ChangePropertyValue(StartDateTime, value) Then
                RaisePropertyChanged("AppointmentStartUTC")
                RaisePropertyChanged("StartDateTime")
                RaisePropertyChanged("AppointmentStartTime")
                ParentCollection.ParentViewModel.Modified = True
            End If
        End Set
    End Property

    Public ReadOnly Property AppointmentStartDate As String
        Get
            If Not StartDateTime.HasValue Then Return ""
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:d}", StartDateTime.Value.ToLocalTime)
        End Get
    End Property
    Public ReadOnly Property AppointmentStartTime As String
        Get
            If Not StartDateTime.HasValue Then Return ""
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:HH:mm}", StartDateTime.Value.ToLocalTime)
        End Get
    End Property

    ''' <summary>
    ''' Defined as start plus Duration, so setting it changes Duration, not StartDateTime.
    ''' </summary>
    Public Property AppointmentEndUTC As Date
        Get
            If Not StartDateTime.HasValue Then Return Date.MinValue
            Return StartDateTime.Value.AddMinutes(Duration)
        End Get
        Set(value As Date)

            Dim tmSpan As TimeSpan
            tmSpan = value - AppointmentStartUTC
            ' Whole minutes only, with seconds dropped. From a 09:00 start, an end of 10:45:30
            ' gives 105. An end before the start gives a negative Duration, since all TimeSpan
            ' parts share its sign.
            Duration = tmSpan.Days * 1440 + tmSpan.Hours * 60 + tmSpan.Minutes
            ' Raised and marked modified on every set, even when Duration does not change.
            RaisePropertyChanged("AppointmentEndUTC")
            ParentCollection.ParentViewModel.Modified = True

        End Set
    End Property


#Region "Properties - Additional"

    ''' <summary>
    ''' The entry was inserted here (a new record, not yet saved). Delete Makeup works on the
    ''' stored entries: it loads each one's record, refuses a make-up already paid and marks the
    ''' make-ups deleted for the save.
    ''' </summary>
    Public ReadOnly Property MacIdInserted As Boolean
        Get
            ' Gives False when there is no ItemModel.
            Return ItemModel IsNot Nothing AndAlso ItemModel.IsAdded
        End Get
    End Property

    Public Property OwningCalendarId As String
        Get
            Return m_OwningCalendarId
        End Get
        Set(value As String)
            If ChangePropertyValue(m_OwningCalendarId, value) Then
                RaisePropertyChanged("OwningCalendarId")
            End If
        End Set
    End Property

    Public Property OwningResourceId As String
        Get
            Return m_OwningResourceId
        End Get
        Set(value As String)
            If ChangePropertyValue(m_OwningResourceId, value) Then
                RaisePropertyChanged("OwningResourceId")
            End If
        End Set
    End Property

    Public Property ActivityPlan As Guid
        Get
            ' The value lives on LKDiaryViewModel, and unlike the read-only lookups below this
            ' property has no Nothing check on it.
            Return LKDiaryViewModel.ActivityPlan
        End Get
        Set(value As Guid)
            If ChangePropertyValue(LKDiaryViewModel.ActivityPlan, value) Then
                RaisePropertyChanged("ActivityPlan")
            End If

        End Set
    End Property

    Public ReadOnly Property ActivityPlanViewModelCollection As ActivityPlanViewModelCollection
        Get
            If ParentCollection.ParentViewModel IsNot Nothing Then
                ' CType throws if the parent view model does not implement
                ' IActivityServiceViewModel.
                Return CType(ParentCollection.ParentViewModel, IActivityServiceViewModel).ActivityPlanViewModelCollection
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ActivityPlanViewModel As ActivityPlanViewModel
        Get
            ' The result is cached once found, so a later change to ActivityPlan does not refresh
            ' it. While no match exists, the search runs again on each get.
            If m_ActivityPlanViewModel Is Nothing AndAlso LKDiaryViewModel IsNot Nothing Then
                If LKDiaryViewModel.ActivityPlan.HasValue AndAlso ActivityPlanViewModelCollection IsNot Nothing Then
                    m_ActivityPlanViewModel = ActivityPlanViewModelCollection.VmList.Where(Function(x) x.ActivityPlan = ActivityPlan).FirstOrDefault
                End If

            End If
            Return m_ActivityPlanViewModel

        End Get
    End Property

    Public ReadOnly Property ActivityPlanYearViewModel As ActivityPlanYearViewModel
        Get
            If m_ActivityPlanYearViewModel Is Nothing AndAlso ActivityPlanViewModel IsNot Nothing Then
                ' Resolves only after ActivityPlanViewModel does, and is cached in the same way.
                m_ActivityPlanYearViewModel = ActivityPlanViewModel.ActivityPlanYearViewModelCollection.VmList.Where(Function(x) x.ActivityPlanYear = ActivityPlanYear).FirstOrDefault
            End If
            Return m_ActivityPlanYearViewModel
        End Get
    End Property
    Public ReadOnly Property Duration_Formatted As String
        Get
            Return MinutesAsHoursAndMinutes(Duration)
        End Get
    End Property

    Public ReadOnly Property ChildTeacherDiaryViewModelList As IEnumerable(Of DiaryViewModel)
        Get
            ' Only venue-level entries (categories 16 and 8) have child teachers. The children are
            ' teacher entries (32) in the same plan year and session with the same MakeUp flag,
            ' sorted by last name and then first name.
            If ContactCategory = 16 OrElse ContactCategory = 8 Then
                Try
                    ' The query is deferred, so it runs when the caller enumerates it, outside
                    ' this Try block.
                    Return ParentCollection.VmList.
                               Where(Function(x) x.ActivityPlanYear = ActivityPlanYear AndAlso x.SessionNo = SessionNo AndAlso x.ContactCategory = 32 AndAlso x.MakeUp = MakeUp).
                               OrderBy(Function(x) x.TeacherID_LastName).ThenBy(Function(x) x.TeacherID_FirstName)
                Catch ex As Exception
                    Return Nothing
                End Try
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property AvailableChildTeacherDiaryViewModelList As IEnumerable(Of DiaryViewModel)
        Get
            Dim lstAvail = ChildTeacherDiaryViewModelList
            If lstAvail Is Nothing Then Return Nothing
            ' Leaves out entries marked X210_Deleted.
            Return lstAvail.Where(Function(x) x.ObjectState <> ObjectStateEnum.X210_Deleted)
        End Get
    End Property

    Public ReadOnly Property ChildPupilDiaryViewModelList As IEnumerable(Of DiaryViewModel)
        Get
            ' Every category except pupil (512) returns the pupil entries of the same plan year
            ' and session, ordered by Owner.
            If ContactCategory <> 512 Then
                Return ParentCollection.VmList.
                       Where(Function(x) x.ActivityPlanYear = ActivityPlanYear AndAlso x.SessionNo = SessionNo AndAlso x.ContactCategory = 512).
                       OrderBy(Function(x) x.Owner)
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property AvailableChildPupilDiaryViewModelList As IEnumerable(Of DiaryViewModel)
        Get
            ' Calls the getter twice, and each call builds a fresh query.
            Return If(ChildPupilDiaryViewModelList Is Nothing, Nothing, ChildPupilDiaryViewModelList.Where(Function(x) x.ObjectState <> ObjectStateEnum.X210_Deleted))
        End Get
    End Property

    Public ReadOnly Property ParentVenueDiaryViewModel As DiaryViewModel
        Get
            ' Non-venue entries return the first entry of the same plan year and session with
            ' category 16 or 8, or Nothing if there is none. Venue entries return Nothing.
            If ContactCategory <> 16 AndAlso ContactCategory <> 8 Then
                Return ParentCollection.VmList.
                       Where(Function(x) x.ActivityPlanYear = ActivityPlanYear AndAlso x.SessionNo = SessionNo AndAlso (x.ContactCategory = 16 OrElse x.ContactCategory = 8)).
                       FirstOrDefault()
            End If
            Return Nothing
        End Get
    End Property

#End Region 'Properties - Additional

#Region "ReadOnly Additional Properties"

    Public ReadOnly Property ActivityPlanType As String
        Get
            ' The lookups from here on fall back to an empty string, zero or False when
            ' LKDiaryViewModel is Nothing.
            If LKDiaryViewModel IsNot Nothing Then
                Return LKDiaryViewModel.ActivityPlanType
            Else
                Return ""
            End If
        End Get
    End Property
    Public ReadOnly Property PupilDuration As Integer
        Get
            If LKDiaryViewModel IsNot Nothing Then
                Return LKDiaryViewModel.PupilDuration
            Else
                Return 0
            End If
        End Get
    End Property
    Public ReadOnly Property ContactTimeEquiv As Integer
        Get
            ' CInt rounds any fraction to the nearest integer, with halves going to the even
            ' number, so 2.5 becomes 2.
            Return CInt(If(LKDiaryViewModel Is Nothing, 0.0F, LKDiaryViewModel.ContactTimeEquiv))
        End Get
    End Property
    Public ReadOnly Property BandTimeEquivType As Boolean
        Get
            Return (LKDiaryViewModel IsNot Nothing AndAlso LKDiaryViewModel.BandTimeEquivType)
        End Get
    End Property
    Public ReadOnly Property ContactTimeBand1Pupils As Integer
        Get
            If LKDiaryViewModel IsNot Nothing Then
                Return LKDiaryViewModel.ContactTimeBand1Pupils
            Else
                Return 0
            End If
        End Get
    End Property
    Public ReadOnly Property ContactTimeBand1Duration As Integer
        Get
            Return CInt(If(LKDiaryViewModel Is Nothing, 0.0F, LKDiaryViewModel.ContactTimeBand1Duration))
        End Get
    End Property
    Public ReadOnly Property ContactTimeBand2Duration As Integer
        Get
            Return CInt(If(LKDiaryViewModel Is Nothing, 0.0F, LKDiaryViewModel.ContactTimeBand2Duration))
        End Get
    End Property
    Public ReadOnly Property SubjectDsc As String
        Get
            If LKDiaryViewModel IsNot Nothing Then
                Return LKDiaryViewModel.SubjectDsc
            Else
                Return ""
            End If
        End Get
    End Property

#End Region 'Read Only Additional Properties


End Class
