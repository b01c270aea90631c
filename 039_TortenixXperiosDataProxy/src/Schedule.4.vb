' Rebuilds the diary of one activity plan year from its existing diary records, then saves only
' the records that changed. ReDiariseAsync loads, one after another, the configuration, the plan
' year, its activity plan, service type and academic year, and the venue contact when one is set.
' It then collects bank holidays and non-working time for the organisation, service type, venue
' and each teacher. All of this goes into a single DiariseInfo, together with the first session's
' time and day, teacher and pupil details and, for term-linked plans, the term dates.
' DiaryManager.Diarise works on that DiariseInfo, and the resulting diary list is sent back
' through DiaryProxy. Any failed lookup stops the method at once and returns that failure's reply.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class Schedule : Implements IDisposable
#Region "Re-Diarise"
    ''' <summary>
    ''' Returns the update reply from the diary save when everything succeeds, otherwise the first
    ''' error met; nothing is written unless every lookup and the Diarise step succeed.
    ''' FromAcademicYearTerm is passed through unchanged as DiariseInfo.AcademicYearTerm and is
    ''' Nothing when omitted.
    ''' </summary>
    Public Async Function ReDiariseAsync(ByVal ActivityPlanYear As Guid, Optional ByVal FromAcademicYearTerm As Guid? = Nothing) As Task(Of ServerReplyContext)
        ' Shared error carrier: each failed proxy call copies its error into this reply with a
        ' step label, then returns it converted by ToServerReplyContext.
        Dim ServerReply As New ServerReplyContext

        Dim ActivityPlanYear_Model As ActivityPlanYearModel = Nothing
        Dim ActivityPlan_Model As ActivityPlanModel = Nothing
        Dim ServiceType_Model As ServiceTypeModel = Nothing
        Dim AcademicYear_Model As AcademicYearModel = Nothing
        Dim VenueContact_Model As ContactModel = Nothing
        Dim Config_Model As ConfigurationModel = Nothing

        ' Without a key no proxy can be built, so the method fails before any call is made.
        If Me.APIKey = "" Then
            ServerReply.SetError("Re-Diarise", "API Key not provided", "")
            Return ServerReply
        End If

        ' Configuration is needed later for StartAcademicYearMonth and EducationSystem, which
        ' drive the schedule start date and the computed bank holidays.
        Using ConfigProxy = New ConfigurationProxy(Me.APIKey, False, True)
            Dim ConfigServerReply = Await ConfigProxy.GetConfigurationModelAsync
            If ConfigServerReply.Success Then
                Config_Model = ConfigServerReply.Model
            Else
                ServerReply.SetError("Re-Diarise - Get Configuration", ConfigServerReply, "")
                Return ServerReply.ToServerReplyContext
            End If
        End Using

        ' The plan year must load first because its ActivityPlan and AcademicYear IDs are the keys
        ' for the next two lookups.
        Using AcademicYearPlanProxy = New ActivityPlanYearProxy(Me.APIKey, False, True)
            Dim ActivityPlanYearServerReply = Await AcademicYearPlanProxy.GetActivityPlanYearModelAsync(ActivityPlanYear)
            If ActivityPlanYearServerReply.Success Then
                ActivityPlanYear_Model = ActivityPlanYearServerReply.Model
            Else
                ServerReply.SetError("Re-Diarise - Get ActivityPlanYear", ActivityPlanYearServerReply, "")
                Return ServerReply.ToServerReplyContext
            End If
        End Using

        ' The activity plan supplies the service type, the optional venue, the term-linking and
        ' bank-holiday flags and the plan date range.
        Using ActivityPlanProxy = New ActivityPlanProxy(Me.APIKey, False, True)
            Dim ActivityPlanServerReply = Await ActivityPlanProxy.GetActivityPlanModelAsync(ActivityPlanYear_Model.ActivityPlan, 0)
            If ActivityPlanServerReply.Success Then
                ActivityPlan_Model = ActivityPlanServerReply.Model
            Else
                ServerReply.SetError("Re-Diarise - Get ActivityPlan", ActivityPlanServerReply, "")
                Return ServerReply.ToServerReplyContext
            End If
        End Using

        ' This proxy and the teacher, pupil and final save proxies pass
        ' Me.UseUnauthorisedAPIService as the third argument, where the other lookups pass True.
        Using ServiceTypeProxy = New ServiceTypeProxy(Me.APIKey, False, Me.UseUnauthorisedAPIService)
            Dim ServiceTypeServerReply = Await ServiceTypeProxy.GetServiceTypeModelAsync(ActivityPlan_Model.ServiceType, 0)
            If ServiceTypeServerReply.Success Then
                ServiceType_Model = ServiceTypeServerReply.Model
            Else
                ServiceTypeServerReply.SetError("Re-Diarise - Get ServiceType", ServiceTypeServerReply, "")
                Return ServiceTypeServerReply.ToServerReplyContext
            End If
        End Using

        ' The academic year supplies AcademicYearNo, the default first session and, for
        ' term-linked plans, the term models read near the end.
        Using AcademicYearProxy = New AcademicYearProxy(Me.APIKey, False, True)
            Dim AcademicYearServerReply = Await AcademicYearProxy.GetAcademicYearModelAsync(ActivityPlanYear_Model.AcademicYear, 1)
            If AcademicYearServerReply.Success Then
                AcademicYear_Model = AcademicYearServerReply.Model
            Else
                ServerReply.SetError("Re-Diarise - Get AcademicYear", AcademicYearServerReply, "")
                Return ServerReply.ToServerReplyContext
            End If
        End Using

        ' The venue contact is optional; when VenueID is Nothing, VenueContact_Model stays
        ' Nothing, so DiariseInfo gets category 0 and a null venue ID and name.
        If ActivityPlan_Model.VenueID IsNot Nothing Then
        Using ContactProxy = New ContactProxy(Me.APIKey, False, True)
            Dim ContactServerReply = Await ContactProxy.GetContactModelAsync(ActivityPlan_Model.VenueID)
            If ContactServerReply.Success Then
                VenueContact_Model = ContactServerReply.Model
            Else
                ServerReply.SetError("Re-Diarise - Get Venue Contact", ContactServerReply, "")
                Return ServerReply.ToServerReplyContext
            End If
        End Using
        End If

        ' Day 1 of the configured start month in the academic year number; for example
        ' StartAcademicYearMonth 9 gives the first day of month 9 of AcademicYearNo. A month
        ' outside 1 to 12 makes the Date constructor throw.
        Dim ScheduleStartDate As New Date(AcademicYear_Model.AcademicYearNo, Config_Model.StartAcademicYearMonth, 1)

        Dim BankHolidays As New List(Of BankHolidayModel)

        Using BankHolidayProxy = New BankHolidayProxy(Me.APIKey, False, True)
            ' On failure this reply is returned as is, with only its MethodName relabelled, rather
            ' than copied into ServerReply.
            Dim BankHolidayServerReply = Await BankHolidayProxy.GetBankHolidayModelListAsync(False, 0, 10000)
            If Not BankHolidayServerReply.Success Then
                BankHolidayServerReply.ErrorContext.MethodName = "Re-Diarise/GetBankHolidayListAsync"
                Return BankHolidayServerReply
            End If

            ' Stored holidays flagged IgnoreBankHoliday are dropped here, so they never reach the
            ' Diarise step.
            For Each BankHoliday In BankHolidayServerReply.ModelList.Where(Function(bh) bh.IgnoreBankHoliday = False)
                BankHolidays.Add(BankHoliday)
            Next
        End Using

        ' Computed holidays for the education system and year are appended, each with a fresh GUID
        ' so every entry carries its own ID.
        For Each BankHoliday In DiaryManager.BankHolidayDates(Config_Model.EducationSystem, AcademicYear_Model.AcademicYearNo)
            BankHolidays.Add(New BankHolidayModel With {.BankHoliday = Guid.NewGuid, .HolidayDate = BankHoliday})
        Next

        Dim OrganisationNonWorkingTimeModelList As New List(Of NonWorkingTimeModel)
        ' The organisation-wide list is requested with a fixed all-F GUID as owner and no service
        ' type; all non-working-time lookups use ScheduleStartDate as the starting point.
        Dim OrganisationNonWorkingTimeServerReply = Await GetNonWorkingTime(Guid.Parse("FFFFFFFF-FFFF-FFFF-FFFF-FFFFFFFFFFFF"), Nothing, ScheduleStartDate, False)
        If OrganisationNonWorkingTimeServerReply.Success Then
            OrganisationNonWorkingTimeModelList = OrganisationNonWorkingTimeServerReply.ObjectList
        Else
            Return OrganisationNonWorkingTimeServerReply
        End If

        Dim ServiceTypeNonWorkingTimeModelList As New List(Of NonWorkingTimeModel)
        ' Service-type non-working time is keyed by service type only, with no owner.
        Dim ServiceTypeNonWorkingTimeServerReply = Await GetNonWorkingTime(Nothing, ActivityPlan_Model.ServiceType, ScheduleStartDate, False)
        If ServiceTypeNonWorkingTimeServerReply.Success Then
            ServiceTypeNonWorkingTimeModelList = ServiceTypeNonWorkingTimeServerReply.ObjectList
        Else
            Return ServiceTypeNonWorkingTimeServerReply
        End If

        Dim VenueNonWorkingTimeModelList As New List(Of NonWorkingTimeModel)
        ' The venue list stays empty when the plan has no venue.
        If ActivityPlan_Model.VenueID IsNot Nothing Then
            Dim VenueNonWorkingTimeServerReply = Await GetNonWorkingTime(ActivityPlan_Model.VenueID, Nothing, ScheduleStartDate, False)
            If VenueNonWorkingTimeServerReply.Success Then
                VenueNonWorkingTimeModelList = VenueNonWorkingTimeServerReply.ObjectList
            Else
                Return VenueNonWorkingTimeServerReply
            End If
        End If

        Dim FirstSession As DiaryModel
        Dim Diaries As List(Of DiaryModel)
        Using DiaryProxy = New DiaryProxy(Me.APIKey, False, True)
            ' The existing diary records for the plan year are both the template for the new
            ' schedule and the list that Diarise changes.
            Dim DiaryServerReply = Await DiaryProxy.GetDiaryModelListByActivityPlanYearAsync(ActivityPlanYear)
            If DiaryServerReply.Success Then
                Diaries = DiaryServerReply.ModelList
            Else
                ServerReply.SetError("Re-Diarise - Get Diary", DiaryServerReply, "")
                Return ServerReply.ToServerReplyContext
            End If
        End Using

        ' The template is the first non-make-up session: for a plan without a venue, the one owned
        ' by an organisation-category contact; otherwise, the one owned by the venue.
        FirstSession = If(ActivityPlan_Model.VenueID Is Nothing,
                          Diaries.Where(Function(x) x.SessionNo = 1 AndAlso x.ContactCategory = ContactModel.ContactCategoryEnum.Organisation AndAlso x.MakeUp = False).FirstOrDefault,
                          Diaries.Where(Function(x) x.SessionNo = 1 AndAlso x.Owner = ActivityPlan_Model.VenueID AndAlso x.MakeUp = False).FirstOrDefault)

        ' Re-diarising needs an existing first session to copy time, day, duration and room from,
        ' so a plan year never diarised is rejected.
        If FirstSession Is Nothing Then
            ServerReply.SetError("Rediarise Process", "Activity Plan Year " & ActivityPlanYear.ToString & " can not be Re-Diarised as there are no existing diary records", "")
            Return ServerReply.ToServerReplyContext
        End If

        ' The stored start is treated as UTC and turned into server local time with its kind
        ' cleared. DayNo is the DayOfWeek number of the stored value (Sunday 0, Monday 1 and so
        ' on), or -1 when there is no start time. TeacherList, PupilList and ScheduleTermInfoList
        ' start empty and are filled below.
        Dim DiariseInfo = New DiariseInfo With {.DiaryModels = Diaries,
                                                .ScheduledLocalTime = If(FirstSession.StartDateTime Is Nothing, Nothing, DateTime.SpecifyKind(DateTime.SpecifyKind(FirstSession.StartDateTime.Value, DateTimeKind.Utc).ToLocalTime, DateTimeKind.Unspecified)),
                                                .DayNo = If(FirstSession.StartDateTime Is Nothing, -1, CInt(FirstSession.StartDateTime.Value.DayOfWeek)),
                                                .Duration = FirstSession.Duration,
                                                .VenueRoom = FirstSession.VenueRoom,
                                                .VenueContactCategory = If(VenueContact_Model Is Nothing, 0, VenueContact_Model.ContactCategory),
                                                .VenueID = VenueContact_Model?.ContactID,
                                                .VenueName = VenueContact_Model?.ContactName,
                                                .ActivityPlanDsc = ActivityPlan_Model.ActivityPlanDsc,
                                                .ServiceTypeCategory = ServiceType_Model.ServiceTypeCategory,
                                                .LinkedToTerms = ActivityPlan_Model.LinkedToTerms,
                                                .IgnoreBankHolidays = ActivityPlan_Model.IgnoreBankHolidays,
                                                .StartDate = ActivityPlan_Model.StartDate,
                                                .EndDate = ActivityPlan_Model.EndDate,
                                                .ActivityPlanYear = ActivityPlanYear_Model.ActivityPlanYear,
                                                .AcademicYear = ActivityPlanYear_Model.AcademicYear,
                                                .AcademicYearTerm = FromAcademicYearTerm,
                                                .Frequency = ActivityPlanYear_Model.Frequency,
                                                .Term1Sessions = ActivityPlanYear_Model.Term1Sessions,
                                                .Term2Sessions = ActivityPlanYear_Model.Term2Sessions,
                                                .Term3Sessions = ActivityPlanYear_Model.Term3Sessions,
                                                .Term4Sessions = ActivityPlanYear_Model.Term4Sessions,
                                                .Term5Sessions = ActivityPlanYear_Model.Term5Sessions,
                                                .Term6Sessions = ActivityPlanYear_Model.Term6Sessions,
                                                .Term1Start = ActivityPlanYear_Model.Term1StartDate,
                                                .Term2Start = ActivityPlanYear_Model.Term2StartDate,
                                                .Term3Start = ActivityPlanYear_Model.Term3StartDate,
                                                .Term4Start = ActivityPlanYear_Model.Term4StartDate,
                                                .Term5Start = ActivityPlanYear_Model.Term5StartDate,
                                                .Term6Start = ActivityPlanYear_Model.Term6StartDate,
                                                .AcademicYearDefaultFirstSession = AcademicYear_Model.DefaultFirstSession,
                                                .AcademicYearNo = AcademicYear_Model.AcademicYearNo,
                                                .StartAcademicYearMonth = Config_Model.StartAcademicYearMonth,
                                                .ScheduleTermInfoList = New List(Of ScheduleTermInfo),
                                                .OrganisationNonWorkingTimeModelList = OrganisationNonWorkingTimeModelList,
                                                .ServiceTypeNonWorkingTimeModelList = ServiceTypeNonWorkingTimeModelList,
                                                .BankHolidayModelList = BankHolidays,
                                                .VenueNonWorkingTimeModelList = VenueNonWorkingTimeModelList,
                                                .TeacherList = New Dictionary(Of Guid, TeacherInfo),
                                                .PupilList = New List(Of PupilInfo),
                                                .EditRecurrenceMode = False,
                                                .ForceEdit = True,
                                                .EnforceSessions = True
                                             }

        ' Teachers are the person-owned diary records; ContainsKey skips repeat owners, so each
        ' teacher is fetched once, and payment fields come from the first of that teacher's
        ' records met in the list.
        For Each Teacher In Diaries.Where(Function(x) x.ContactCategory = ContactModel.ContactCategoryEnum.Person)
            If DiariseInfo.TeacherList.ContainsKey(Teacher.Owner) Then Continue For

            Dim Teacher_Model As ContactModel = Nothing
            Using ContactProxy = New ContactProxy(Me.APIKey, False, Me.UseUnauthorisedAPIService)
                Dim ContactServerReply = Await ContactProxy.GetContactModelAsync(Teacher.Owner)
                If ContactServerReply.Success Then
                    Teacher_Model = ContactServerReply.Model
                Else
                    ServerReply.SetError("Prepare Diarise From Master DiaryModel - Get Teacher Contact", ContactServerReply, "")
                    Return ServerReply.ToServerReplyContext
                End If
            End Using

            Dim NonWorkingTimeModelList As New List(Of NonWorkingTimeModel)
            ' Unlike the organisation, service-type and venue lookups, teacher lookups pass True
            ' as the last argument.
            Dim NonWorkingTimeServerReply = Await GetNonWorkingTime(Teacher.Owner, Nothing, ScheduleStartDate, True)
            If NonWorkingTimeServerReply.Success Then
                NonWorkingTimeModelList = NonWorkingTimeServerReply.ObjectList
            Else
                Return NonWorkingTimeServerReply
            End If

            ' The display name is first and last name joined by one space, so a missing part
            ' leaves a leading or trailing space.
            Dim TeacherInfo = New TeacherInfo With {.DisplayName = Teacher_Model.FirstName & " " & Teacher_Model.LastName,
                                                    .NonWorkingTimeModelList = NonWorkingTimeModelList,
                                                    .PaymentType = Teacher.PaymentType,
                                                    .TeacherContract = Teacher.TeacherContract,
                                                    .AdhocPayment = Teacher.AdhocPayment,
                                                    .BreakAllowance = Teacher.BreakAllowance,
                                                    .TravelAllowance = Teacher.TravelAllowance,
                                                    .TravelDistance = Teacher.TravelDistance
                                                   }

            ' Keyed by owner ID, which the ContainsKey check above keeps unique, so Add cannot
            ' meet a duplicate key.
            DiariseInfo.TeacherList.Add(Teacher.Owner, TeacherInfo)
        Next

        Using TuitionApplicantProxy = New TuitionApplicantProxy(Me.APIKey, False, Me.UseUnauthorisedAPIService)
            ' Applicants are fetched by the activity plan, not the plan year, and only the pupil
            ' category is kept.
            Dim TuitionApplicantServerReply = Await TuitionApplicantProxy.GetTuitionApplicantModelListByActivityPlanAsync(ActivityPlan_Model.ActivityPlan)
            If Not TuitionApplicantServerReply.Success Then
                ServerReply.SetError("Prepare Diarise From Master DiaryModel - Get Teacher Contact", TuitionApplicantServerReply, "")
                Return ServerReply.ToServerReplyContext
            End If

            For Each TuitionApplicant In TuitionApplicantServerReply.ModelList.Where(Function(ta) ta.ApplicantCategory = TuitionApplicantModel.ApplicantCategoryEnum.Pupil)
                Dim PupilName As String = ""
                ' A linked pupil contact supplies the name from the contact record; without one,
                ' the applicant's own first and last names are combined.
                If TuitionApplicant.PupilID IsNot Nothing Then
                    Using ContactProxy = New ContactProxy(Me.APIKey, False, Me.UseUnauthorisedAPIService)
                        Dim ContactServerReply = Await ContactProxy.GetContactModelAsync(TuitionApplicant.PupilID)
                        If ContactServerReply.Success Then
                            PupilName = ContactServerReply.Model.FirstName & " " & ContactServerReply.Model.LastName
                        Else
                            ServerReply.SetError("Prepare Diarise From Master DiaryModel - Get Pupil Contact", ContactServerReply, "")
                            Return ServerReply.ToServerReplyContext
                        End If
                    End Using
                Else
                    PupilName = CombineWithSpace(TuitionApplicant.FirstName, TuitionApplicant.LastName)
                End If

                ' Pupils get an empty non-working-time list, so no pupil absences are passed to
                ' Diarise from here.
                DiariseInfo.PupilList.Add(New PupilInfo With {.PupilActivityID = TuitionApplicant.TuitionApplicant,
                                                              .DisplayName = PupilName,
                                                              .StartDate = TuitionApplicant.StartDate,
                                                              .FinishDate = TuitionApplicant.FinishDate,
                                                              .Status = TuitionApplicant.Status,
                                                              .NonWorkingTimeModelList = New List(Of NonWorkingTimeModel)
                                              })
            Next
        End Using

        ' Terms are copied only for term-linked plans; otherwise ScheduleTermInfoList stays empty.
        If ActivityPlan_Model.LinkedToTerms Then
            For Each Term In AcademicYear_Model.AcademicYearTermModels
                Dim ScheduleTermInfo = New ScheduleTermInfo With {.AcademicYearTerm = Term.AcademicYearTerm,
                                                                  .TermNo = Term.TermNo,
                                                                  .DefaultFirstSession = Term.DefaultFirstSession,
                                                                  .FromDate = Term.FromDate,
                                                                  .ToDate = Term.ToDate,
                                                                  .BreakFromDate = Term.BreakFromDate,
                                                                  .BreakToDate = Term.BreakToDate
                                                                 }
                DiariseInfo.ScheduleTermInfoList.Add(ScheduleTermInfo)
            Next
        End If

        Using DiaryManager As New DiaryManager
            ' Diarise works on the DiariseInfo built above; a failed result is returned before any
            ' diary record is saved.
            ServerReply = DiaryManager.Diarise(DiariseInfo, Nothing)
            If Not ServerReply.Success Then
                Return ServerReply
            End If
        End Using

        Using DiaryProxy = New DiaryProxy(Me.APIKey, False, Me.UseUnauthorisedAPIService)
            ' Only records whose IsAddedOrModifiedOrDeleted flag is set are sent, so untouched
            ' diaries are not rewritten; this reply replaces the Diarise reply as the method's
            ' result.
            ServerReply = Await DiaryProxy.UpdateDiaryModelListAsync(DiariseInfo.DiaryModels.Where(Function(x) x.IsAddedOrModifiedOrDeleted).ToList)
        End Using

        Return ServerReply
    End Function

#End Region
End Class
