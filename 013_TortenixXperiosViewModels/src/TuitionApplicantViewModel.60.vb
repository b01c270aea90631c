' Lazily loads what a tuition applicant's view shows: the teachers of its activity plan with the
' applicant's current teaching group and lesson time, the pupil and teacher diaries held by the
' parent collection, and achievements. Each loader skips work when its data is already present and
' returns a ServerReplyContext. On a failed server reply it stops and returns that reply, so
' callers must check Success. The diary loaders set their loaded flags only after success, so a
' failed load is attempted again on the next call. Private predicates choose which diary supplies
' the group and lesson time.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel

    Public Async Function LoadActivityPlanTeachers() As Task(Of ServerReplyContext)
        ' TeacherSummaryList serves as the loaded marker. Once it is non-Nothing, later calls
        ' return an empty reply without contacting the server.
        If Me.ActivityPlan IsNot Nothing AndAlso Me.TeacherSummaryList Is Nothing Then

            ' Nothing for a Guid is Guid.Empty. If the server replies with an empty ID, the check
            ' further down skips all diary and teacher loading.
            Dim apActivityPlanID As Guid = Nothing

            Using actPlanPx As New ActivityPlanYearProxy

                Dim actPlanReply = Await actPlanPx.GetCurrentActivityPlanYear(Me.ActivityPlan.Value, CurrentAcademicYearNo)
                If Not actPlanReply.Success Then
                    Return actPlanReply.ToServerReplyContext
                End If

                apActivityPlanID = actPlanReply.ReplyObject

            End Using

            If apActivityPlanID <> Nothing Then

                Dim diaryList As List(Of LKDiaryModel) = Nothing

                Using diaryPx As New DiaryProxy

                    ' Today's session number within the plan year selects which diaries are read
                    ' next.
                    Dim sessionReply = Await diaryPx.GetCurrentSessionNoAsync(apActivityPlanID, Date.Now.Date)
                    If Not sessionReply.Success Then
                        Return sessionReply.ToServerReplyContext
                    End If

                    Dim diaryReply = Await diaryPx.DiaryLookupByActivityPlanYearSessionNoAsync(apActivityPlanID, sessionReply.ReplyObject)
                    If Not diaryReply.Success Then
                        Return diaryReply.ToServerReplyContext
                    End If

                    diaryList = diaryReply.ModelList

                    Me.TeacherSummaryList = New List(Of Models.ITeacherSummary)
                    ' Diaries without an owner are ignored. An owner who appears on several
                    ' diaries is looked up and added once per diary, each with its own
                    ' ContactProxy.
                    For Each ownerDiary In diaryList.Where(Function(x) x.Owner <> Guid.Empty)

                        Using contactPx As New ContactProxy
                            Dim contactReply = Await contactPx.GetContactModelAsync(ownerDiary.Owner)
                            If Not contactReply.Success Then
                                Return contactReply.ToServerReplyContext
                            End If

                            Me.TeacherSummaryList.Add(New TeacherSummaryModel With {
                                .TeacherID = contactReply.Model.ContactID,
                                .FirstName = contactReply.Model.FirstName,
                                .LastName = contactReply.Model.LastName,
                                .WorkEmail = contactReply.Model.WorkEmail
                            })
                        End Using
                    Next


                    ' Notifies the derived name properties, which depend on the list just filled.
                    Me.RaisePropertyChanged("ResolvedTeacherNames")
                    Me.RaisePropertyChanged("ResolvedTeacherNames_Visible")

                    ' A diary of today's session that belongs to this applicant takes priority.
                    ' The applicant's own diaries are read only when there is none.
                    Dim diaryModel As LKDiaryModel = diaryList.Where(AddressOf Me.LessonDiaryPredicate).FirstOrDefault
                    If diaryModel Is Nothing Then

                        Dim applicantDiaryReply = Await diaryPx.DiaryLookupByOwnerAsync(Me.TuitionApplicant)
                        If Not applicantDiaryReply.Success Then
                            Return applicantDiaryReply.ToServerReplyContext
                        End If

                        If Not Me.FinishDate.HasValue Then
                            ' With no finish date, the earliest-ending diary that has not yet
                            ' finished is used. For example, at 09:30 a 09:00 diary lasting 60
                            ' minutes (ending 10:00) wins over a 14:00 one.
                            diaryModel = applicantDiaryReply.ModelList.OrderBy(Function(x) DiaryFinishDateTime(x)).Where(AddressOf Me.ApplicantActiveDiaryPredicate).FirstOrDefault
                        Else
                            ' With a finish date, the latest-starting diary on or before that day
                            ' is used.
                            diaryModel = applicantDiaryReply.ModelList.OrderByDescending(Function(x) x.StartDateTime).Where(AddressOf Me.ApplicantFinishDateDiaryPredicate).FirstOrDefault
                        End If
                    End If

                    If diaryModel IsNot Nothing Then
                        Me.CurrentTeachingGroup = diaryModel.TeachingGroup

                        ' The stored start is treated as UTC, converted to local time and
                        ' formatted by CStr using the current culture.
                        Me.CurrentLessonTime = CStr(DateTime.SpecifyKind(diaryModel.StartDateTime.Value, DateTimeKind.Utc).ToLocalTime)
                    End If
                End Using
            End If

        End If

        ' The same empty reply is returned whether loading was skipped or completed.
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' A diary's finish: its start plus its duration in minutes; Nothing without a start.
    ''' </summary>
    Private Shared Function DiaryFinishDateTime(diary As LKDiaryModel) As Date?
        ' For example, a 09:00 start with a Duration of 45 yields 09:45.
        Return diary.StartDateTime?.AddMinutes(diary.Duration)
    End Function

    ''' <summary>
    ''' A diary of today's session that is this applicant's lesson.
    ''' </summary>
    Private Function LessonDiaryPredicate(diary As LKDiaryModel) As Boolean
        Return diary.TuitionApplicant.HasValue AndAlso diary.TuitionApplicant.Value = Me.TuitionApplicant
    End Function

    ''' <summary>
    ''' One of the applicant's diaries that has not finished yet.
    ''' </summary>
    Private Function ApplicantActiveDiaryPredicate(diary As LKDiaryModel) As Boolean
        Dim finish As Date? = DiaryFinishDateTime(diary)
        ' A diary whose finish equals the current time still counts as active.
        Return finish.HasValue AndAlso finish.Value >= Date.Now
    End Function

    ''' <summary>
    ''' One of the applicant's diaries that starts on or before the applicant's finish date.
    ''' </summary>
    Private Function ApplicantFinishDateDiaryPredicate(diary As LKDiaryModel) As Boolean
        ' Only the dates are compared, so a diary starting late on the finish day still qualifies.
        Return diary.StartDateTime.HasValue AndAlso Me.FinishDate.HasValue AndAlso diary.StartDateTime.Value.Date <= Me.FinishDate.Value.Date
    End Function

    Public Async Function EnsurePupilDiaryIsLoaded() As Task(Of ServerReplyContext)

        ' Nothing is loaded when the flag is already set or the parent has no diary collection.
        If Me.IsPupilDiaryLoaded OrElse Me.ParentCollection.DiaryViewModelCollection Is Nothing Then Return New ServerReplyContext

        Dim diaryReply = Await Me.ParentCollection.DiaryViewModelCollection.GetLookupByTuitionApplicantAsync(Me.TuitionApplicant, ClearList:=False)
        If Not diaryReply.Success Then
            ' The error is shown to the user, and the flag stays False.
            BaseViewModel.DisplayErrorMessage("Read Diary", diaryReply.ErrorContext, Nothing)
            Return diaryReply
        End If

        Me.IsPupilDiaryLoaded = True
        Me.RaisePropertyChanged("PupilDiaryViewModels")

        Return diaryReply
    End Function

    Public Async Function EnsureTeacherDiaryIsLoaded(activityPlanYearID As Guid) As Task(Of ServerReplyContext)

        If Me.IsTeacherDiaryLoaded OrElse Me.ParentCollection.DiaryViewModelCollection Is Nothing Then Return New ServerReplyContext

        Dim diaryReply = Await Me.ParentCollection.DiaryViewModelCollection.GetDiaryByActivityPlanYearLookupAsync(activityPlanYearID)
        If Not diaryReply.Success Then
            BaseViewModel.DisplayErrorMessage("Read Diary", diaryReply.ErrorContext, Nothing)
            Return diaryReply
        End If

        Me.IsTeacherDiaryLoaded = True
        ' Uses the same PupilDiaryViewModels notification as the pupil loader, so views bound to
        ' it refresh after either load.
        Me.RaisePropertyChanged("PupilDiaryViewModels")

        Return diaryReply
    End Function


    Public Async Function LoadAchievements() As Task(Of ServerReplyContext)
        ' A present ItemModel counts as already loaded. Otherwise GetItemAsync(0) supplies the
        ' reply.
        If Me.ItemModel IsNot Nothing Then Return New ServerReplyContext

        Dim achieveReply = Await Me.GetItemAsync(0)

        Return achieveReply
    End Function


    ''' <summary>
    ''' Set once the pupil's diary is loaded (EnsurePupilDiaryIsLoaded).
    ''' </summary>
    Public Property IsPupilDiaryLoaded As Boolean
        Get
            Return m_IsPupilDiaryLoaded
        End Get
        Set
            ' The change notification is raised only when ChangePropertyValue returns True.
            If ChangePropertyValue(m_IsPupilDiaryLoaded, value, String.Empty) Then
                RaisePropertyChanged(NameOf(IsPupilDiaryLoaded))
            End If
        End Set
    End Property
    Private m_IsPupilDiaryLoaded As Boolean

    ''' <summary>
    ''' Set once the teacher's diary for the activity plan year is loaded (EnsureTeacherDiaryIsLoaded).
    ''' </summary>
    Public Property IsTeacherDiaryLoaded As Boolean
        Get
            Return m_IsTeacherDiaryLoaded
        End Get
        Set
            If ChangePropertyValue(m_IsTeacherDiaryLoaded, value, String.Empty) Then
                RaisePropertyChanged(NameOf(IsTeacherDiaryLoaded))
            End If
        End Set
    End Property
    Private m_IsTeacherDiaryLoaded As Boolean

End Class
