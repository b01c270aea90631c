' Regenerates the diary for an activity plan from one chosen master diary entry, then saves
' whatever entries the regeneration adds, changes or deletes. The lookups form a fixed chain: the
' master entry gives the plan year; the plan year gives the plan and the academic year; the plan
' gives the service type and the optional venue. Configuration, bank holidays, non-working times,
' teachers and pupils are then gathered into one DiariseInfo. That object goes to
' DiaryManager.Diarise, and the changed entries go back through DiaryProxy in a single batch. The
' first failing step ends the call and its error reply is returned.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class Schedule
    Implements IDisposable

    ''' <summary>
    ''' Returns the reply of the final batch update on success, or the first error met. The master
    ''' entry is looked up inside ExistingDiaryEntries, so the list must already hold every entry of
    ''' the plan, the master included. The three flags are copied unchanged into the DiariseInfo:
    ''' EditDayAndTime becomes EditRecurrenceMode, ForceEdit stays ForceEdit and ForceSessionNo
    ''' becomes EnforceSessions.
    ''' </summary>
    Public Async Function DiariseFromMasterDiaryModelAsync(MasterDiaryID As Guid, EditDayAndTime As Boolean, ForceEdit As Boolean, ForceSessionNo As Boolean,
                                               ExistingDiaryEntries As List(Of DiaryModel)) As Task(Of ServerReplyContext)
        'diarise this date span

        'Authorise/Permit: Access to - Schedule - Organisation, Update - Confirm/Auth
        'we should also make sure that we have the following access - Access to - Schedule - Venue, Update 

        'populate everything we need to send off
        '1) Diary record chosen for master
        '2) Config
        '3) ActivityPlanYear record
        '4) ActivityPlan
        '5) ServiceType
        '6) OrgNonWorking Times
        '7) ServiceType Nonworking Times
        '8) Venue Non working times
        '9) TotalTeachersNonWorkingTimes
        '10) PupilNonWorkingTimes
        '12) Term dates if we are using them
        '13) Pupil activity and teacher activity

        'loop over teachers 
        '- create teacher info incl. pay details

        Dim scrc As New ServerReplyContext
        ' ayp, apm, cm, masterAcademicYearModel and stm are filled one after another, and each
        ' later lookup reads the earlier ones, so the order of the blocks below cannot be changed.
        Dim ayp As ActivityPlanYearModel = Nothing
        Dim apm As ActivityPlanModel = Nothing
        ' Stays Nothing when the plan has no VenueID; the venue fields of the DiariseInfo are then
        ' left unset.
        Dim tXpvh As ContactModel = Nothing
        Dim cm As ConfigurationModel = Nothing
        Dim masterDiaryRecord As DiaryModel
        Dim dtFirstSessionDate As Date
        Dim masterAcademicYearModel As AcademicYearModel = Nothing
        Dim stm As ServiceTypeModel

        ' Every proxy below is built from APIKey, so an empty key stops the call before any
        ' request is made.
        If APIKey = "" Then
            scrc.SetError("Prepare Diarise From Master DiaryModel", "API Key not provided", "")
            Return scrc
        End If

        ' An empty list passes this check but then fails the master lookup below with a different
        ' message.
        If ExistingDiaryEntries Is Nothing Then
            scrc.SetError("Prepare Diarise From Master DiaryModel", "Empty list of Existing Diary Items", "")
            Return scrc
        End If

        ' Matches on RowID and takes the first hit, so with duplicate RowIDs the earliest one in
        ' the list is used.
        masterDiaryRecord = ExistingDiaryEntries.Where(Function(x) x.RowID = MasterDiaryID).FirstOrDefault
        If masterDiaryRecord Is Nothing Then
            scrc.SetError("Prepare Diarise From Master DiaryModel", "Master Diary Record not found", "")
            Return scrc
        End If

        ' The configuration supplies StartAcademicYearMonth and EducationSystem, which later feed
        ' the first session date and the computed bank holidays.
        Using oConfigManager As New ConfigurationProxy(APIKey,, True)
            Dim oConfigReplyContext As ServerModelReplyContext(Of ConfigurationModel) = Await oConfigManager.GetConfigurationModelAsync

            If oConfigReplyContext.Success Then
                cm = oConfigReplyContext.Model
            Else
                scrc.SetError("Prepare Diarise From Master DiaryModel - Get Configuration", oConfigReplyContext, "")
                Return scrc.ToServerReplyContext
            End If
        End Using

        Using oActivityPlanYearProxy As New ActivityPlanYearProxy(APIKey,, True)
            ' ActivityPlanYear is a nullable value and .Value is read directly, so the master
            ' entry must carry a plan year.
            Dim oActivityPlanYearModelReplyContext As ServerModelReplyContext(Of ActivityPlanYearModel) = Await oActivityPlanYearProxy.GetActivityPlanYearModelAsync(masterDiaryRecord.ActivityPlanYear.Value)

            If oActivityPlanYearModelReplyContext.Success Then
                ayp = oActivityPlanYearModelReplyContext.Model
            Else
                scrc.SetError("Prepare Diarise From Master DiaryModel - Get ActivityPlanYear", oActivityPlanYearModelReplyContext, "")
                Return scrc.ToServerReplyContext
            End If
        End Using

        Using oActivityPlanProxy As New ActivityPlanProxy(APIKey,, True)
            ' The plan read here supplies ServiceType, VenueID, LinkedToTerms and the plan dates
            ' used later.
            Dim oActivityPlanModelReplyContext As ServerModelReplyContext(Of ActivityPlanModel) = Await oActivityPlanProxy.GetActivityPlanModelAsync(ayp.ActivityPlan, 0)

            If oActivityPlanModelReplyContext.Success Then
                apm = oActivityPlanModelReplyContext.Model
            Else
                scrc.SetError("Prepare Diarise From Master DiaryModel - Get ActivityPlan", oActivityPlanModelReplyContext, "")
                Return scrc.ToServerReplyContext
            End If
        End Using

        Using oServiceTypeManager As New ServiceTypeProxy(APIKey,, UseUnauthorisedAPIService)
            ' Only ServiceTypeCategory from this model is used, cast to the category enum when the
            ' DiariseInfo is filled.
            Dim oServiceTypeReplyContext As ServerModelReplyContext(Of ServiceTypeModel) = Await oServiceTypeManager.GetServiceTypeModelAsync(apm.ServiceType, 0)

            If oServiceTypeReplyContext.Success Then
                stm = oServiceTypeReplyContext.Model
            Else
                oServiceTypeReplyContext.SetError("Prepare Single Diarise From Master DiaryModel - Get ServiceType", oServiceTypeReplyContext, "")
                Return oServiceTypeReplyContext.ToServerReplyContext
            End If
        End Using

        ' The academic year is requested for the PlanAndDiary phase; its AcademicYearNo filters
        ' bank holidays and sets the first session date, and its term models are used only when
        ' the plan is linked to terms.
        Using oAcademicYearProxy As New AcademicYearProxy(APIKey,, True)
            'get the AcademicYear record
            Dim oAcademicYearReplyContext As ServerModelReplyContext(Of AcademicYearModel) = Await oAcademicYearProxy.GetAcademicYearModelAsync(
                                                                                                                                       ayp.AcademicYear,
                                                                                                                                       ConfigurationModel.AcademicYearPhaseEnum.PlanAndDiary)
            If oAcademicYearReplyContext.Success Then
                masterAcademicYearModel = oAcademicYearReplyContext.Model
            Else
                scrc.SetError("Prepare Diarise From Master DiaryModel - Get AcademicYear", oAcademicYearReplyContext, "")
                Return scrc.ToServerReplyContext
            End If
        End Using

        ' Without a VenueID no venue contact is fetched and no venue non-working times are
        ' gathered further down.
        If apm.VenueID.HasValue Then
        Using oTeacherXpvhProxy As New ContactProxy(APIKey,, True)
            ' The venue contact is only read when the plan has a VenueID.
            Dim oTeacherXpvhModelReplyContext As ServerModelReplyContext(Of ContactModel) = Await oTeacherXpvhProxy.GetContactModelAsync(apm.VenueID.Value)

            If oTeacherXpvhModelReplyContext.Success Then
                tXpvh = oTeacherXpvhModelReplyContext.Model
            Else
                scrc.SetError("Prepare Diarise From Master DiaryModel - Get Venue Contact", oTeacherXpvhModelReplyContext, "")
                Return scrc.ToServerReplyContext
            End If
        End Using
        End If

        'get first session date
        dtFirstSessionDate = New DateTime(masterAcademicYearModel.AcademicYearNo, cm.StartAcademicYearMonth, 1)

        'the FirstSessionAsk should now have the 'ask' date
        'get the bank holidays, careful this is the academic YEAR not this year
        Dim lstBankHolidays As New List(Of BankHolidayModel)

        ' The first session date used below is day 1 of StartAcademicYearMonth in year
        ' AcademicYearNo; for example, a start month of 9 gives the first of September of that
        ' academic year number.
        Using oBankHolidayManager As New BankHolidayProxy(APIKey,, True)

            Dim lstBankHolidayModelListReplyContext As ServerModelListReplyContext(Of BankHolidayModel) = Await oBankHolidayManager.GetBankHolidayModelListAsync(False, 0, 10000)

            ' On failure this list reply is handed back directly, without being wrapped in scrc.
            If lstBankHolidayModelListReplyContext.Success = False Then
                lstBankHolidayModelListReplyContext.ErrorContext.MethodName = "ProcessAcademicYearDetailsChanged/GetBankHolidayListAsync"
                Return lstBankHolidayModelListReplyContext
            End If

            ' Only stored holidays whose HolidayYear equals AcademicYearNo are kept; stored
            ' holidays for any other year are dropped.
            For Each oBankHolidayRecord In lstBankHolidayModelListReplyContext.ModelList.Where(Function(x) x.HolidayYear = masterAcademicYearModel.AcademicYearNo)
                lstBankHolidays.Add(oBankHolidayRecord)
            Next

        End Using

        ' Computed holiday dates for the education system are added next to the stored ones, each
        ' with a new random Guid; no duplicate check is done, so a date found in both sources
        ' appears twice.
        For Each oBankHolidayDate In DiaryManager.BankHolidayDates(cm.EducationSystem, masterAcademicYearModel.AcademicYearNo)
            lstBankHolidays.Add(New BankHolidayModel With {
                .BankHoliday = Guid.NewGuid,
                .HolidayDate = oBankHolidayDate
            }
            )
        Next

        'first lets get the non-working week
        Dim lstONWTM As New List(Of NonWorkingTimeModel)

        Dim organisationNonWorkingTimeModelListReplyContext As ServerObjectListReplyContext(Of NonWorkingTimeModel)
        ' Organisation-wide non-working time is read with this fixed Guid as its owner and no
        ' service type, starting from the first session date.
        organisationNonWorkingTimeModelListReplyContext = Await GetNonWorkingTime(Guid.Parse("FFFFFFFF-FFFF-FFFF-FFFF-FFFFFFFFFFFF"), Nothing, dtFirstSessionDate, False)

        If organisationNonWorkingTimeModelListReplyContext.Success Then
            lstONWTM = organisationNonWorkingTimeModelListReplyContext.ObjectList
        Else
            Return organisationNonWorkingTimeModelListReplyContext
        End If

        Dim lstSTNWTM As New List(Of NonWorkingTimeModel)

        Dim serviceTypeNonWorkingTimeModelListReplyContext As ServerObjectListReplyContext(Of NonWorkingTimeModel)
        ' The same lookup keyed by the plan's service type instead of an owner.
        serviceTypeNonWorkingTimeModelListReplyContext = Await GetNonWorkingTime(Nothing, apm.ServiceType, dtFirstSessionDate, False)

        If serviceTypeNonWorkingTimeModelListReplyContext.Success Then
            lstSTNWTM = serviceTypeNonWorkingTimeModelListReplyContext.ObjectList 'This is wrong as we need to run for every teacher
        Else
            Return serviceTypeNonWorkingTimeModelListReplyContext
        End If

        Dim lstVNWM As New List(Of NonWorkingTimeModel)

        If apm.VenueID.HasValue Then

            Dim venueNonWorkingTimeModelListReplyContext As ServerObjectListReplyContext(Of NonWorkingTimeModel)
            ' Venue non-working times are read only when the plan has a venue; otherwise the list
            ' stays empty.
            venueNonWorkingTimeModelListReplyContext = Await GetNonWorkingTime(apm.VenueID, Nothing, dtFirstSessionDate, False)

            If venueNonWorkingTimeModelListReplyContext.Success Then
                lstVNWM = venueNonWorkingTimeModelListReplyContext.ObjectList
            Else
                Return venueNonWorkingTimeModelListReplyContext
            End If

        End If

        'loop over teacher paid activity, and look for the first teacher idea for now, then just teachers
        Dim lstTeacherNonWorkingTimeModel As List(Of NonWorkingTimeModel)
        Dim teacherXpvhModel As ContactModel
        Dim oTeacher As TeacherInfo

        ' The stored start is taken as UTC, converted to local time, and then marked Unspecified
        ' so that later code treats it as a plain wall-clock time. With no start, the result is
        ' Nothing, which for a DateTime is DateTime.MinValue.
        Dim convertedTime As DateTime = If(masterDiaryRecord.StartDateTime.HasValue, DateTime.SpecifyKind(DateTime.SpecifyKind(masterDiaryRecord.StartDateTime.Value, DateTimeKind.Utc).ToLocalTime(), DateTimeKind.Unspecified), Nothing)

        ' DiaryModels holds the same list object as ExistingDiaryEntries, so records that Diarise
        ' flags in that list are the ones picked up for saving at the end.
        Dim r As New DiariseInfo With {
        .DiaryModels = ExistingDiaryEntries,
         .ScheduledLocalTime = convertedTime
        }
        ' -1 marks a master entry with no start time; otherwise this is the local day of the week,
        ' with Sunday as 0.
        r.DayNo = If(masterDiaryRecord.StartDateTime.HasValue, convertedTime.DayOfWeek, -1)
        r.Duration = masterDiaryRecord.Duration
        r.VenueRoom = masterDiaryRecord.VenueRoom
        If tXpvh IsNot Nothing Then
            r.VenueContactCategory = tXpvh.ContactCategory
            r.VenueID = tXpvh.ContactID
            r.VenueName = tXpvh.ContactName
        End If
        r.ActivityPlanDsc = apm.ActivityPlanDsc
        ' The stored category value is cast straight to the enum, so it must match one of the
        ' enum's members.
        r.ServiceTypeCategory = CType(stm.ServiceTypeCategory, ServiceTypeModel.ServiceTypeCategoryEnum)
        r.LinkedToTerms = apm.LinkedToTerms
        r.IgnoreBankHolidays = apm.IgnoreBankHolidays
        r.StartDate = apm.StartDate
        r.EndDate = apm.EndDate
        r.ActivityPlanYear = ayp.ActivityPlanYear
        r.AcademicYear = ayp.AcademicYear
        r.Frequency = ayp.Frequency
        r.Term1Sessions = ayp.Term1Sessions
        r.Term2Sessions = ayp.Term2Sessions
        r.Term3Sessions = ayp.Term3Sessions
        r.Term4Sessions = ayp.Term4Sessions
        r.Term5Sessions = ayp.Term5Sessions
        r.Term6Sessions = ayp.Term6Sessions
        r.Term1Start = ayp.Term1StartDate
        r.Term2Start = ayp.Term2StartDate
        r.Term3Start = ayp.Term3StartDate
        r.Term4Start = ayp.Term4StartDate
        r.Term5Start = ayp.Term5StartDate
        r.Term6Start = ayp.Term6StartDate
        r.AcademicYearDefaultFirstSession = masterAcademicYearModel.DefaultFirstSession
        r.AcademicYearNo = masterAcademicYearModel.AcademicYearNo
        r.StartAcademicYearMonth = cm.StartAcademicYearMonth
        ' Created empty here and filled only when the plan is linked to terms.
        r.ScheduleTermInfoList = New List(Of ScheduleTermInfo)
        r.OrganisationNonWorkingTimeModelList = lstONWTM
        r.ServiceTypeNonWorkingTimeModelList = lstSTNWTM
        r.BankHolidayModelList = lstBankHolidays
        r.VenueNonWorkingTimeModelList = lstVNWM
        ' Keyed by teacher contact Guid, which lets the teacher loop skip owners it has already
        ' seen.
        r.TeacherList = New Dictionary(Of Guid, TeacherInfo)
        r.PupilList = New List(Of PupilInfo)
        ' The master entry's session number sets both the session to start from and the session
        ' number reported as passed in.
        r.FromSessionNo = CInt(masterDiaryRecord.SessionNo)

        'can you tell me which session number has been passed
        r.SessionNoOfFirstDiaryEntryPassed = CInt(masterDiaryRecord.SessionNo)

        r.EditRecurrenceMode = EditDayAndTime
        r.ForceEdit = ForceEdit
        r.EnforceSessions = ForceSessionNo


        'FromSessionWeekStartDate
        'this needs the start date of this WEEK

        If masterDiaryRecord.StartDateTime.HasValue Then
            Dim StartDateForSession As Date = masterDiaryRecord.StartDateTime.Value.Date
            ' Steps back to the Sunday of the same week: a Wednesday start (DayOfWeek 3) moves
            ' back three days, while a Sunday start stays where it is.
            If StartDateForSession.DayOfWeek > DayOfWeek.Sunday Then StartDateForSession = StartDateForSession.AddDays(-1 * StartDateForSession.DayOfWeek)
            r.FromSessionWeekStartDate = StartDateForSession
        End If

        'for each teacher find the rules
        For Each oDiary As DiaryModel In ExistingDiaryEntries.Where(Function(x) x.DiaryType = DiaryModel.DiaryTypeEnum.Paid_Teacher)
            ' Only the first Paid_Teacher entry for each owner is used, so pay details on later
            ' entries for the same teacher are ignored.
            If r.TeacherList.ContainsKey(oDiary.Owner) Then Continue For

            teacherXpvhModel = Nothing

            'loop over each teacher
            Using oTeacherContactProxy As New ContactProxy(APIKey,, UseUnauthorisedAPIService)
                ' The contact is needed for the display name; a failed lookup ends the whole call
                ' instead of skipping this teacher.
                Dim oTeacherXpvhModelReplyContext As ServerModelReplyContext(Of ContactModel) = Await oTeacherContactProxy.GetContactModelAsync(oDiary.Owner)

                If oTeacherXpvhModelReplyContext.Success Then
                    teacherXpvhModel = oTeacherXpvhModelReplyContext.Model
                Else
                    scrc.SetError("Prepare Diarise From Master DiaryModel - Get Teacher Contact", oTeacherXpvhModelReplyContext, "")
                    Return scrc.ToServerReplyContext
                End If
            End Using

            lstTeacherNonWorkingTimeModel = New List(Of NonWorkingTimeModel)

            Dim teacherNonWorkingTimeModelListReplyContext As ServerObjectListReplyContext(Of NonWorkingTimeModel)
            ' Teacher non-working time is read per teacher from the same first session date, and
            ' is the only lookup here called with True as the last argument.
            teacherNonWorkingTimeModelListReplyContext = Await GetNonWorkingTime(oDiary.Owner, Nothing, dtFirstSessionDate, True)

            If teacherNonWorkingTimeModelListReplyContext.Success Then
                lstTeacherNonWorkingTimeModel = teacherNonWorkingTimeModelListReplyContext.ObjectList
            Else
                Return teacherNonWorkingTimeModelListReplyContext
            End If

            ' Pay fields are copied from this diary entry, not from the contact record.
            oTeacher = New TeacherInfo With {
            .DisplayName = teacherXpvhModel.FirstName & " " & teacherXpvhModel.LastName,
            .NonWorkingTimeModelList = lstTeacherNonWorkingTimeModel,
            .PaymentType = oDiary.PaymentType,
            .TeacherContract = oDiary.TeacherContract,
            .AdhocPayment = oDiary.AdhocPayment,
            .BreakAllowance = oDiary.BreakAllowance,
            .TravelAllowance = oDiary.TravelAllowance,
            .TravelDistance = oDiary.TravelDistance
        }
            ' A teacher with Paid_Teacher entries for several sessions is added once, from the
            ' first of them.
            r.TeacherList.Add(oDiary.Owner, oTeacher)
        Next

        'now lets add the pupils and their non working weeks
        Using oPupilProxy As New TuitionApplicantProxy(APIKey,, UseUnauthorisedAPIService)

            ' Applicants are fetched by activity plan, so every pupil on the plan is included,
            ' whatever the state of their diary entries.
            Dim oPupilReturn As ServerModelListReplyContext(Of TuitionApplicantModel) = Await oPupilProxy.GetTuitionApplicantModelListByActivityPlanAsync(apm.ActivityPlan)

            If oPupilReturn.Success Then

                Dim pupName As String

                'for each pupil
                For Each oPA As TuitionApplicantModel In oPupilReturn.ModelList.Where(Function(x)
                                                                                                      ' The filter accepts every applicant, so the loop
                                                                                                      ' visits the whole list.
                                                                                                      Return True
                                                                                                  End Function)

                    pupName = ""

                    ' A linked pupil contact takes priority for the name; otherwise the name is
                    ' built from the names stored on the applicant record.
                    If oPA.PupilID.HasValue Then

                        Using oPupilXpvhProxy As New ContactProxy(APIKey,, UseUnauthorisedAPIService)
                            Dim oPupilXpvhReplyContext As ServerModelReplyContext(Of ContactModel) = Await oPupilXpvhProxy.GetContactModelAsync(oPA.PupilID.Value)

                            If oPupilXpvhReplyContext.Success Then
                                pupName = oPupilXpvhReplyContext.Model.FirstName & " " & oPupilXpvhReplyContext.Model.LastName
                            Else
                                scrc.SetError("Prepare Diarise From Master DiaryModel - Get Pupil Contact", oPupilXpvhReplyContext, "")
                                ' A failed pupil contact lookup ends the whole call, just as a
                                ' failed teacher lookup does.
                                Return scrc.ToServerReplyContext
                            End If
                        End Using
                    Else
                        pupName = oPA.FirstName.CombineWithSpace(oPA.LastName)
                    End If

                    ' StartDate is read with .Value, so each applicant must have a start date,
                    ' while FinishDate may stay empty. Pupils start with an empty non-working
                    ' list, since no pupil non-working times are fetched.
                    Dim oPup As New PupilInfo With {
                   .PupilActivityID = oPA.TuitionApplicant,
                   .DisplayName = pupName,
                   .StartDate = oPA.StartDate.Value,
                   .FinishDate = oPA.FinishDate,
                   .Status = oPA.Status,
                   .NonWorkingTimeModelList = New List(Of NonWorkingTimeModel)
               }

                    r.PupilList.Add(oPup)

                Next

            Else
                scrc.SetError("Prepare Diarise From Master DiaryModel - Get Teacher Contact", oPupilReturn, "")
                Return scrc.ToServerReplyContext
            End If

        End Using

        ' Term rows are copied only when the plan is linked to terms; otherwise
        ' ScheduleTermInfoList stays empty.
        If apm.LinkedToTerms = True Then

            ' Each academic-year term becomes one ScheduleTermInfo row, copied in the order the
            ' academic year lists them.
            For Each oAYTM As AcademicYearTermModel In masterAcademicYearModel.AcademicYearTermModels

                Dim nTermInfo As New ScheduleTermInfo With {
                    .AcademicYearTerm = oAYTM.AcademicYearTerm,
                    .TermNo = oAYTM.TermNo,
                    .DefaultFirstSession = oAYTM.DefaultFirstSession,
                    .ToDate = oAYTM.ToDate,
                    .BreakFromDate = oAYTM.BreakFromDate,
                    .BreakToDate = oAYTM.BreakToDate
                }
                r.ScheduleTermInfoList.Add(nTermInfo)

            Next

        End If

        'Need to send all diary items

        'update diary sheets
        Using diariser As New DiaryManager
            ' Diarise receives the fully built DiariseInfo and reports success or failure through
            ' scrc; a failure returns before anything is saved.
            scrc = diariser.Diarise(r, Nothing) 'Full diarise.

            If scrc.Success = False Then
                Return scrc
            End If
        End Using

        'lets now update them 
        Using oDiaryProxy As New DiaryProxy(APIKey,, UseUnauthorisedAPIService)

            ' Only records flagged as added, modified or deleted are sent, so entries that Diarise
            ' left untouched are not written back.
            Dim diaryModelsWithChanges As List(Of DiaryModel) = r.DiaryModels.Where(Function(x) x.IsAddedOrModifiedOrDeleted).ToList
            For Each oRecord In diaryModelsWithChanges
                ' Every record sent from this path is tagged with the same SubLocation value
                ' before the update.
                oRecord.SubLocation = "WebFromMaster"
            Next
            ' All changes go out in one list update, and its reply replaces scrc as the method's
            ' result.
            scrc = Await oDiaryProxy.UpdateDiaryModelListAsync(diaryModelsWithChanges)

        End Using

        ' On the success path this is the reply from the diary update, not from the Diarise step.
        Return scrc

    End Function

End Class
