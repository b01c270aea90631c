' Applies a batch of edited diary models to the diary view models of one activity plan year. For
' each new entry it builds a link-diary record, and for each modified entry it copies schedule
' fields into the existing link record. Pupil activity view models are first indexed by an ID that
' depends on the service category, so a pupil diary can find its pupil's names and, for tuition,
' the contact-time figures. Existing diary view models of the same year are indexed by DiaryID to
' tell new entries from known ones. Errors are collected in the returned ServerReplyContext rather
' than thrown, and change notifications for the venue and teacher diary lists are raised once
' after the loop.
Option Strict On
Option Explicit On

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.XperiosEnums


Partial Public Class ActivityPlanYearViewModel

  'We can only do anything here if we have a list that includes the DiaryModels for this ActivityPlanYear.  If not, simply ignore
  Public Function CommitDiaryChanges(ByVal DiaryModels As List(Of DiaryModel)) As ServerReplyContext
    ' Returned to the caller in every path. The SetError calls below record problems on it while
    ' processing carries on, so a caller must inspect it instead of relying on an exception.
    Dim retVal As New ServerReplyContext
    ' Any exception not caught by the inner handler leaves the loop at once; diaries handled
    ' before it keep their changes and later ones are not processed.
    Try
      'First find the Task PupilActivity that we can use as the originator of the Diary.    
      Dim PupilActivityViewModelDictionary As Dictionary(Of Guid, IPupilActivityViewModel)
      ' The dictionary key depends on the service category: the group member for training,
      ' the applicant for examinations, otherwise the pupil activity's own key (its lookup row's,
      ' the row the link list holds, as a tuition place's TuitionApplicant). The pupil lookup further down uses
      ' the diary Owner as the key, so Owner must hold the same kind of ID. Only view models with
      ' at least one link entry are included, and a duplicate key makes ToDictionary throw before
      ' any diary is handled.
      If ActivityPlanViewModel.ServiceType_ServiceTypeCategory = ServiceTypeCategoryEnum.Training Then
        ' Each included view model is cast to GroupMemberViewModel for its key, so an item of
        ' another type in this collection makes the cast throw and ends the method through the
        ' outer handler.
        PupilActivityViewModelDictionary = (From PupilActivityViewModel In ActivityPlanViewModel.PupilActivityViewModelCollection.VmList
                                            Where PupilActivityViewModel.LKTrainingParticipantViewModelCollection.VmList.Count > 0).Select(Function(PAVM) CType(PAVM, IPupilActivityViewModel)) _
                                                                                                                                   .ToDictionary(Function(PAVM) CType(PAVM, GroupMemberViewModel).GroupMemberID,
                                                                                                                                                 Function(PAVM) PAVM)
      ElseIf ActivityPlanViewModel.ServiceType_ServiceTypeCategory = ServiceTypeCategoryEnum.Examinations Then
        'Use the TuitionApplicantViewModel here
        PupilActivityViewModelDictionary = (From PupilActivityViewModel In ActivityPlanViewModel.PupilActivityViewModelCollection.VmList
                                            Where PupilActivityViewModel.LKProvisionViewModelCollection.VmList.Count > 0).Select(Function(PAVM) CType(PAVM, IPupilActivityViewModel)) _
                                                                                                                                         .ToDictionary(Function(PAVM) CType(PAVM, TuitionApplicantViewModel).TuitionApplicant,
                                                                                                                                                       Function(PAVM) PAVM)
      Else
        ' The key is the ID of the pupil activity's own LK view model; a pupil diary whose Owner
        ' holds a different ID will not be found at the lookup further down.
        PupilActivityViewModelDictionary = (From PupilActivityViewModel In ActivityPlanViewModel.PupilActivityViewModelCollection.VmList
                                            Where PupilActivityViewModel.LKTaskViewModelCollection.VmList.Count > 0).Select(Function(PAVM) CType(PAVM, IPupilActivityViewModel)) _
                                                                                                                                    .ToDictionary(Function(PAVM) PAVM.LKViewModel.ID,
                                                                                                                                                  Function(PAVM) PAVM)
      End If
      Dim DiaryCount As Integer = 0
      ' Only diary view models already in the collection for this year are indexed, and
      ' ToDictionary throws if two of them share a DiaryID.
      Dim DiaryViewModelDictionary As Dictionary(Of Guid, DiaryViewModel) = (From x In ActivityPlanViewModelCollection.DiaryViewModelCollection.VmList
                                                                             Where x.ActivityPlanYear = Me.ActivityPlanYear).ToDictionary(Function(x) x.DiaryID)
      ' Ordering by SessionNo then ContactCategory means, for example, that every session 1 entry
      ' is handled before any session 2 entry, whatever order the caller passed them in.
      For Each MyDiaryModel As DiaryModel In (From x In DiaryModels Where x.ActivityPlanYear = Me.ActivityPlanYear Order By x.SessionNo, x.ContactCategory)
        DiaryCount += 1
        Dim SomeDiaryViewModel As DiaryViewModel = Nothing
        ' A DiaryID not already in the collection is treated as new whatever its IsModified or
        ' IsDeleted flags say; only known diaries reach the modified and deleted branches.
        If Not (DiaryViewModelDictionary.TryGetValue(MyDiaryModel.DiaryID, SomeDiaryViewModel)) Then
          ' The link-diary fields below are read back from this new view model rather than from
          ' the incoming model. DiaryEntryType is fixed as S and the contact-time figures start at
          ' zero; only the tuition pupil branch fills them.
          SomeDiaryViewModel = New DiaryViewModel(ActivityPlanViewModelCollection.DiaryViewModelCollection, True, MyDiaryModel, Nothing, False)

          'Need to add LKDiaryViewModel
          Dim aNewLKDiaryModel As New LKDiaryModel With {.DiaryID = SomeDiaryViewModel.DiaryID,
                                                           .Owner = SomeDiaryViewModel.Owner,
                                                           .Subject = SomeDiaryViewModel.Subject,
                                                           .Location = SomeDiaryViewModel.Location,
                                                           .SubLocation = SomeDiaryViewModel.SubLocation,
                                                           .Description = SomeDiaryViewModel.Description,
                                                           .ContactCategory = CInt(SomeDiaryViewModel.ContactCategory),
                                                           .ActivityPlan = ActivityPlan,
                                                           .ActivityPlanYear = SomeDiaryViewModel.ActivityPlanYear,
                                                           .AcademicYearTerm = SomeDiaryViewModel.AcademicYearTerm,
                                                           .SessionNo = SomeDiaryViewModel.SessionNo,
                                                           .DiaryEntryType = "S",
                                                           .Duration = SomeDiaryViewModel.Duration,
                                                           .StartDateTime = SomeDiaryViewModel.StartDateTime,
                                                           .VenueRoom = SomeDiaryViewModel.VenueRoom,
                                                           .TaskResult = SomeDiaryViewModel.TaskResult,
                                                           .AllDayEvent = SomeDiaryViewModel.AllDayEvent,
                                                           .Reminder = SomeDiaryViewModel.Reminder,
                                                           .ReminderMinutesBeforeStart = SomeDiaryViewModel.ReminderMinutesBeforeStart,
                                                           .RegisterKey = SomeDiaryViewModel.RegisterKey,
                                                           .Assessment = SomeDiaryViewModel.Assessment,
                                                           .TeachingGroup = SomeDiaryViewModel.TeachingGroup,
                                                           .Cost = SomeDiaryViewModel.Cost,
                                                           .PaymentType = SomeDiaryViewModel.PaymentType,
                                                           .TeacherContract = SomeDiaryViewModel.TeacherContract,
                                                           .AdhocPayment = SomeDiaryViewModel.AdhocPayment,
                                                           .TravelDistance = SomeDiaryViewModel.TravelDistance,
                                                           .TravelAllowance = SomeDiaryViewModel.TravelAllowance,
                                                           .BreakAllowance = SomeDiaryViewModel.BreakAllowance,
                                                           .AcademicYear = SomeDiaryViewModel.AcademicYear,
                                                           .CustomerConfirmed = SomeDiaryViewModel.CustomerConfirmed,
                                                           .CustomerDisputed = SomeDiaryViewModel.CustomerDisputed,
                                                           .CustomerDisputedReason = SomeDiaryViewModel.CustomerDisputedReason,
                                                           .MadeUp = SomeDiaryViewModel.MadeUp,
                                                           .MakeUp = SomeDiaryViewModel.MakeUp,
                                                           .PupilDuration = 0,
                                                           .ContactTimeEquiv = 0,
                                                           .BandTimeEquivType = False,
                                                           .ContactTimeBand1Pupils = 0,
                                                           .ContactTimeBand1Duration = 0,
                                                           .ContactTimeBand2Duration = 0}

          ' For tuition lessons and training sessions, only closure entries get an owning
          ' resource, and it is the schedule owner. For other owner types, a diary whose Owner is
          ' the schedule owner gets it. In both cases the ID is written as upper-case text and the
          ' calendar as cal1.
          If ActivityPlanViewModelCollection.ScheduleOwnerType = ScheduleOwnerTypeEnum.TuitionLesson OrElse
             ActivityPlanViewModelCollection.ScheduleOwnerType = ScheduleOwnerTypeEnum.TrainingSession Then
            If SomeDiaryViewModel.ContactCategory = ContactCategoryEnum.SchoolClosed OrElse
               SomeDiaryViewModel.ContactCategory = ContactCategoryEnum.CentreClosed Then
              SomeDiaryViewModel.OwningResourceId = ActivityPlanViewModelCollection.ScheduleOwnerID.ToString.ToUpper
              SomeDiaryViewModel.OwningCalendarId = "cal1"
            End If
          ElseIf SomeDiaryViewModel.Owner = ActivityPlanViewModelCollection.ScheduleOwnerID Then
            SomeDiaryViewModel.OwningResourceId = SomeDiaryViewModel.Owner.ToString.ToUpper
            SomeDiaryViewModel.OwningCalendarId = "cal1"
          End If

          ' For closure entries the diary Owner is taken as the school or centre ID of the link
          ' record.
          If SomeDiaryViewModel.ContactCategory = ContactCategoryEnum.SchoolClosed Then
            aNewLKDiaryModel.SchoolID = SomeDiaryViewModel.Owner
          End If
          If SomeDiaryViewModel.ContactCategory = ContactCategoryEnum.CentreClosed Then
            aNewLKDiaryModel.CentreID = SomeDiaryViewModel.Owner
          End If
          ' The teacher's names come from the diary's TeacherLK list matched on Owner; when no
          ' entry matches, TeacherID is still set but the names are left unset.
          If SomeDiaryViewModel.ContactCategory = ContactCategoryEnum.Teacher Then
            Dim aLKTeacherViewModel As LKTeacherViewModel = (From x In SomeDiaryViewModel.TeacherLK
                                                             Where x.ID = SomeDiaryViewModel.Owner).FirstOrDefault
            aNewLKDiaryModel.TeacherID = SomeDiaryViewModel.Owner
            If aLKTeacherViewModel IsNot Nothing Then
              aNewLKDiaryModel.FirstName = aLKTeacherViewModel.FirstName
              aNewLKDiaryModel.LastName = aLKTeacherViewModel.LastName
            End If
            ' Looks the diary up again in the collection by DiaryID rather than using
            ' SomeDiaryViewModel, and clears TeacherNames only if an entry is found.
            Dim myDiary As DiaryViewModel = (From x In ActivityPlanViewModelCollection.DiaryViewModelCollection.VmList
                                             Where x.DiaryID = MyDiaryModel.DiaryID).FirstOrDefault
            If myDiary IsNot Nothing Then myDiary.TeacherNames = Nothing
          End If
          If SomeDiaryViewModel.ContactCategory = ContactCategoryEnum.Pupil Then
            Dim MyIPupilActivityViewModel As IPupilActivityViewModel = Nothing
            ' Owner must match a key of the dictionary built above. On a miss the error is
            ' recorded, and the link record is still attached below without names or pupil IDs.
            If PupilActivityViewModelDictionary.TryGetValue(SomeDiaryViewModel.Owner, MyIPupilActivityViewModel) Then
              aNewLKDiaryModel.FirstName = MyIPupilActivityViewModel.FirstName
              aNewLKDiaryModel.LastName = MyIPupilActivityViewModel.LastName
              ' Training and examination diaries record the Owner as GroupMemberID or
              ' EventDelegate and reset the contact-time figures to zero with an empty
              ' ActivityPlanType; only other categories copy figures from the tuition applicant.
              If ActivityPlanViewModel.ServiceType_ServiceTypeCategory = ServiceTypeCategoryEnum.Training Then
                aNewLKDiaryModel.GroupMemberID = SomeDiaryViewModel.Owner
                aNewLKDiaryModel.PupilDuration = 0
                aNewLKDiaryModel.ContactTimeEquiv = 0
                aNewLKDiaryModel.BandTimeEquivType = False
                aNewLKDiaryModel.ContactTimeBand1Pupils = 0
                aNewLKDiaryModel.ContactTimeBand1Duration = 0
                aNewLKDiaryModel.ActivityPlanType = ""
              ElseIf ActivityPlanViewModel.ServiceType_ServiceTypeCategory = ServiceTypeCategoryEnum.Examinations Then
                aNewLKDiaryModel.EventDelegate = SomeDiaryViewModel.Owner
                aNewLKDiaryModel.PupilDuration = 0
                aNewLKDiaryModel.ContactTimeEquiv = 0
                aNewLKDiaryModel.BandTimeEquivType = False
                aNewLKDiaryModel.ContactTimeBand1Pupils = 0
                aNewLKDiaryModel.ContactTimeBand1Duration = 0
                aNewLKDiaryModel.ActivityPlanType = ""
              Else
                ' This cast sits outside the inner Try, so a pupil activity of another type fails
                ' into the outer handler and stops the loop.
                Dim TheTuitionApplicantViewModel As TuitionApplicantViewModel = CType(MyIPupilActivityViewModel, TuitionApplicantViewModel)
                ' A failure here is recorded on the reply but the loop goes on, leaving the fields
                ' assigned before the failure in place and the rest as they were.
                Try
                  aNewLKDiaryModel.TuitionApplicant = SomeDiaryViewModel.Owner
                  ' For example, if LKTuitionApplicantViewModel is Nothing, this first read
                  ' throws, so TuitionApplicant is already set while PupilDuration and the later
                  ' figures keep their zeros.
                  aNewLKDiaryModel.PupilDuration = TheTuitionApplicantViewModel.LKTuitionApplicantViewModel.PupilDuration
                  aNewLKDiaryModel.ContactTimeEquiv = TheTuitionApplicantViewModel.LKTuitionApplicantViewModel.ContactTimeEquiv
                  aNewLKDiaryModel.BandTimeEquivType = TheTuitionApplicantViewModel.LKTuitionApplicantViewModel.BandTimeEquivType
                  aNewLKDiaryModel.ContactTimeBand1Pupils = TheTuitionApplicantViewModel.LKTuitionApplicantViewModel.ContactTimeBand1Pupils
                  aNewLKDiaryModel.ContactTimeBand1Duration = TheTuitionApplicantViewModel.LKTuitionApplicantViewModel.ContactTimeBand1Duration
                  aNewLKDiaryModel.ContactTimeBand2Duration = TheTuitionApplicantViewModel.LKTuitionApplicantViewModel.ContactTimeBand2Duration
                  aNewLKDiaryModel.ActivityPlanType = MyIPupilActivityViewModel.ActivityPlanType
                Catch ex As Exception
                  retVal.SetError("Commit Diary Changes", ex, "CommitDiaryChanges", "")
                End Try
              End If
            Else
              ' This overload takes a title and message text rather than an exception; the message
              ' identifies the pupil by the diary Owner.
              retVal.SetError("Tuition Applicant Not Found",
                              "The Tuition Applicant for the Pupil with ID " & SomeDiaryViewModel.Owner.ToString & " was not found in the LKTuitionApplicantModelList." &
                              "  Please ensure that the Tuition Applicant has been created before creating a diary entry for them.", "")
            End If
          End If
          ' Attaching the link view model is the last step for a new diary, and it runs whether or
          ' not the pupil lookup succeeded.
          Dim LKDiaryViewModel As New LKDiaryViewModel
          LKDiaryViewModel.LKDiaryModel = aNewLKDiaryModel
          SomeDiaryViewModel.LKViewModel = LKDiaryViewModel

        ElseIf CType(MyDiaryModel, BaseModel).IsModified Then
          ' A known, modified diary gets only its scheduling fields (start, subject, location,
          ' sub-location, room, duration, term and session) copied into its existing link record;
          ' names, IDs and contact-time figures stay as they were. Because modified is tested
          ' first, a known diary flagged both modified and deleted is handled here, not as a
          ' deletion.
          If SomeDiaryViewModel.LKDiaryViewModel Is Nothing Then Debugger.Break()
          With SomeDiaryViewModel.LKDiaryViewModel.LKDiaryModel
            .StartDateTime = MyDiaryModel.StartDateTime
            .Subject = MyDiaryModel.Subject
            .Location = MyDiaryModel.Location
            .SubLocation = MyDiaryModel.SubLocation
            .VenueRoom = MyDiaryModel.VenueRoom
            .Duration = MyDiaryModel.Duration
            .AcademicYearTerm = MyDiaryModel.AcademicYearTerm
            .SessionNo = MyDiaryModel.SessionNo
          End With
        ElseIf CType(MyDiaryModel, BaseModel).IsDeleted Then
          ' A deletion only clears TeacherNames on a teacher diary's collection entry; the link
          ' record and view model are left unchanged here.
          If MyDiaryModel.ContactCategory = ContactCategoryEnum.Teacher Then
            Dim myDiary As DiaryViewModel = (From x In ActivityPlanViewModelCollection.DiaryViewModelCollection.VmList
                                             Where x.DiaryID = MyDiaryModel.DiaryID).FirstOrDefault
            If myDiary IsNot Nothing Then myDiary.TeacherNames = Nothing
          End If
        End If
        ' Runs for every diary handled in the loop, whether new, modified, deleted or unflagged,
        ' so closure entries notify listeners of TeacherNames even when neither branch above
        ' changed them.
        If SomeDiaryViewModel.ContactCategory = ContactCategoryEnum.SchoolClosed OrElse
           SomeDiaryViewModel.ContactCategory = ContactCategoryEnum.CentreClosed Then
          SomeDiaryViewModel.RaisePropertyChanged("TeacherNames")
        End If
      Next
      ' Raised once after the loop rather than per diary; if the loop throws, the handler is
      ' reached first and these two notifications are skipped.
      ActivityPlanViewModelCollection.DiaryViewModelCollection.RaisePropertyChanged("ActivityPlanYearVenueDiaryList")
      ActivityPlanViewModelCollection.DiaryViewModelCollection.RaisePropertyChanged("ActivityPlanYearTeacherDiaryList")
    Catch ex As Exception
      ' The exception is recorded on the reply instead of being rethrown, so the caller only
      ' learns of it through the returned context.
      retVal.SetError("Commit Diary Changes", ex, "CommitDiaryChanges", "")
    End Try
    Return retVal
  End Function


End Class
