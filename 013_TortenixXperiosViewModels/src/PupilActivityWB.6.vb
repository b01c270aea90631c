' CommitAsync turns one imported pupil-activity row into a saved tuition application and, unless
' the pupil is waiting-listed, into pupil diary entries copied from the matching activity plan's
' sessions for the parent's academic year. Parent supplies the academic year, VAT code and loaded
' activity plans. Each step that calls a service stops at the first failure, passing a localized
' message plus the service's error text to ErrorAction and returning False.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Partial Class PupilActivityWB
    Inherits ImportModelBase

    Public Overrides Async Function CommitAsync(Parent As DataImportViewModel, ErrorAction As Action(Of String)) As Task(Of Boolean)
        ' The application key is generated here, before saving, because the diary entries built
        ' later use it as their Owner.
        Dim tuition As New TuitionApplicantModel With {.TuitionApplicant = Guid.NewGuid}
        tuition.PupilID = Me.PupilID
        tuition.Booker = Nothing
        tuition.Debtor = Me.Debtor
        ' The application date is the start of the parent's academic year, using the configured
        ' start month, rather than the import row's FromDate.
        tuition.ApplicationDateTime = CoreFunctions.AcademicYearStarts(Parent.AcademicYearViewModel.AcademicYearNo, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth)
        tuition.ApplicationRef = ""
        tuition.InterestSource = Nothing
        tuition.HireRequired = False
        tuition.CurrentLevel = ""
        tuition.AdditionalInformationForm = Nothing
        tuition.AdditionalInformationXML = ""
        tuition.FinishDate = Nothing
        tuition.LeaveReason = Nothing
        tuition.VenueContactID = Me.VenueID
        tuition.ServiceType = Me.ServiceType
        tuition.DiscountDsc = ""

        tuition.Activity = Me.ActivityID
        tuition.VATCode = Parent.VatCode
        tuition.AcademicYear = Parent.AcademicYearViewModel.AcademicYear

        ' Waiting-listed rows get status "W" with no start, offer or accepted date and no plan;
        ' other rows get status "A" with all three dates set to FromDate.
        If Me.OnWaitingList Then
            tuition.Status = "W"
        Else
            tuition.Status = "A"

            tuition.StartDate = Me.FromDate
            tuition.OfferDate = Me.FromDate
            tuition.AcceptedDate = Me.FromDate
            tuition.ActivityPlan = Me.ActivityPlan
        End If
        ' An empty Guid in TeacherID or Remission leaves the model's own value untouched.
        If Me.TeacherID <> Guid.Empty Then
            tuition.TeacherID = Me.TeacherID
        End If
        If Me.Remission <> Guid.Empty Then
            tuition.Remission = Me.Remission
        End If

        Using tuitionProxy As New TuitionApplicantProxy
            Dim tuitionReply = Await tuitionProxy.UpdateTuitionApplicantModelAsync(tuition)
            If Not tuitionReply.Success Then
                ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CommitFailedTuition_Label", "Commit failed creating Tuition Application") & " " & tuitionReply.ErrorContext.Message)
                Return False
            End If
        End Using

        ' Diary entries are created only for rows that are not waiting-listed.
        If Not OnWaitingList Then


            'create diary records:
            Dim actPlan = Parent.ActivityPlanViewModelCollection.VmList.Where(Function(x) x.VenueID = Me.VenueID AndAlso x.Activity = Me.ActivityID AndAlso x.ActivityPlan = Me.ActivityPlan).FirstOrDefault
            ' If no plan matches venue, activity and plan, a new plan view model is loaded
            ' instead.
            If actPlan Is Nothing Then
                actPlan = New ActivityPlanViewModel(Parent.ActivityPlanViewModelCollection, True, Nothing, Nothing, False)
                Dim itemReply = Await actPlan.GetItemAsync(1)
                If Not itemReply.Success Then
                    ErrorAction(XperiosLanguage.GetLanguageString("CommitFailedActivityPlan_Label", "Commit failed reading activity plan") & " " & itemReply.ErrorContext.Message)
                    Return False
                End If
            End If

            ' The plan must have a year record for the parent's academic year, since its key
            ' selects the sessions to copy.
            Dim actPlanYear = actPlan.ActivityPlanYearViewModelCollection.VmList.Where(Function(x) x.AcademicYear = Parent.AcademicYearViewModel.AcademicYear).FirstOrDefault
            If actPlanYear Is Nothing Then
                ErrorAction(XperiosLanguage.GetLanguageString("CommitFailedActivityPlanYear_Label", "Commit failed reading activity plan year"))
                Return False
            End If
            Dim diaryMods As New List(Of DiaryModel)

            Using diaryProxy As New DiaryProxy
                Dim diaryDataReply = Await diaryProxy.DiaryLookupByActivityPlanYearAsync(actPlanYear.ActivityPlanYear)
                If Not diaryDataReply.Success Then
                    ErrorAction(XperiosLanguage.GetLanguageString("CommitFailedReadingDiary_Label", "Commit failed reading diary") & " " & diaryDataReply.ErrorContext.Message)
                    Return False
                End If
                ' Only the plan's centre and school sessions are copied (not its teacher entries), taken in start-time order.
                For Each diaryMod In diaryDataReply.ModelList.Where(Function(x) x.ContactCategory = ContactCategoryEnum.Centre OrElse x.ContactCategory = ContactCategoryEnum.School).OrderBy(Function(x) x.StartDateTime)

                    ' The comparison uses only the date part and is strictly greater, so a session
                    ' on the FromDate day itself is not copied; only sessions from the following
                    ' day onward are.
                    If diaryMod.StartDateTime.Value.Date > Me.FromDate Then
                        ' Each copy becomes a pupil session entry of type "S". It keeps the
                        ' source's session number, start time, term and sub-location, but takes
                        ' its duration and location from the import row.
                        Dim mod0 As New DiaryModel With {.DiaryID = Guid.NewGuid, .Owner = tuition.TuitionApplicant, .Subject = actPlan.ActivityPlanDsc, .Location = Me.VenueName, .SubLocation = diaryMod.SubLocation, .Description = actPlan.ActivityPlanDsc & " at " & actPlan.VenueID_ContactName, .ActivityPlanYear = actPlanYear.ActivityPlanYear, .SessionNo = diaryMod.SessionNo, .DiaryEntryType = "S", .ContactCategory = ContactCategoryEnum.Pupil, .Duration = Me.Duration, .StartDateTime = diaryMod.StartDateTime, .TaskResult = Nothing, .AllDayEvent = False, .Reminder = False, .ReminderMinutesBeforeStart = 0, .RegisterKey = Nothing, .AcademicYear = actPlanYear.AcademicYear, .AcademicYearTerm = diaryMod.AcademicYearTerm}
                        diaryMods.Add(mod0)
                    End If
                Next
            End Using

            Using diaryProxy As New DiaryProxy
                ' All qualifying entries are saved in a single list call. When no session
                ' qualifies, the list passed is empty.
                Dim updateReply = Await diaryProxy.UpdateDiaryModelListAsync(diaryMods)
                ' If this fails, the tuition application saved earlier is left in place.
                If Not updateReply.Success Then
                    ErrorAction(XperiosLanguage.GetLanguageString("CommitFailedUpdate_Label", "Commit failed on Update") & " " & updateReply.ErrorContext.Message)
                    Return False
                End If
            End Using
        End If

        ' Reached only when every save above succeeded.
        Return True
    End Function

End Class
