' Regenerates diary entries for one activity from a master diary record and saves them. The single
' async method checks its inputs, then loads through a chain of proxies the activity plan year,
' the activity plan, its service type, an optional venue, the configuration and the academic year,
' each lookup keyed by the one before. It collects bank holidays, non-working times at several
' levels, term ranges, teachers and pupils into one SingleDiariseInfo. It hands that object to
' DiaryManager.DiariseSingle and sends every added, modified or deleted entry to the diary
' service. Any failed step returns that step's error at once, so nothing is saved unless every
' lookup and the diarising succeed.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class Schedule
  Implements IDisposable

  ''' <summary>
  ''' ExistingDiaryEntries must hold the master record and the related entries; entries flagged
  ''' IsAddedOrModifiedOrDeleted are treated as teacher diary records. The result is the reply from
  ''' the final diary update, or the first error met on the way.
  ''' </summary>
  Public Async Function DiariseSingleDiaryModelAsync(MasterDiaryID As Guid, ExistingDiaryEntries As List(Of DiaryModel)) As Task(Of ServerReplyContext)

    Dim ReturnServerReply As New ServerReplyContext
    Dim _activityPlanYearModel As Models.ActivityPlanYearModel = Nothing
    Dim _activityPlanModel As Models.ActivityPlanModel = Nothing
    Dim VenueContactModel As Models.ContactModel = Nothing
    Dim ConfigurationModel As Models.ConfigurationModel = Nothing
    Dim AcademicYearModel As Models.AcademicYearModel = Nothing

    ' These input checks run before any proxy is created, so a rejected call makes no service
    ' requests.
    If Me.APIKey = "" Then
      ReturnServerReply.SetError("Prepare Single Diarise From Master DiaryModel", "API Key not provided", "")
      Return ReturnServerReply
    End If

    ' A Nothing list is rejected here; an empty list fails at the next check because the master
    ' record cannot be found in it.
    If ExistingDiaryEntries Is Nothing Then
      ReturnServerReply.SetError("Prepare Single Diarise From Master DiaryModel", "Empty list of Existing Diary Items", "")
      Return ReturnServerReply
    End If

    'First, lets make sure that we HAVE the MasterDiary Record
    Dim MasterDiaryRecord As DiaryModel = ExistingDiaryEntries.Where(Function(x) x.DiaryID = MasterDiaryID).FirstOrDefault
    ' Every later lookup starts from this record's ActivityPlanYear, so the method cannot go on
    ' without it.
    If MasterDiaryRecord Is Nothing Then
      ReturnServerReply.SetError("Prepare Single Diarise From Master DiaryModel", "Master Diary Record not found", "")
      Return ReturnServerReply
    End If

    ' Each proxy is built from the same APIKey and UseUnauthorisedAPIService and is disposed by
    ' its Using block once its one call returns.
    Using ActivityPlanYearProxy As New ActivityPlanYearProxy(Me.APIKey, False, Me.UseUnauthorisedAPIService)
      Dim ActivityPlanYearReply As ServerModelReplyContext(Of Models.ActivityPlanYearModel) = Await ActivityPlanYearProxy.GetActivityPlanYearModelAsync(MasterDiaryRecord.ActivityPlanYear)
      If ActivityPlanYearReply.Success Then
        _activityPlanYearModel = ActivityPlanYearReply.Model
      Else
        ReturnServerReply.SetError("Prepare Single Diarise From Master DiaryModel - Get ActivityPlanYear", ActivityPlanYearReply, "")
        Return ReturnServerReply.ToServerReplyContext
      End If
    End Using

    Using ActivityPlanProxy As New ActivityPlanProxy(Me.APIKey, False, Me.UseUnauthorisedAPIService)
      ' The plan is found through the plan year fetched above, so this step must follow it.
      Dim ActivityPlanReply As ServerModelReplyContext(Of Models.ActivityPlanModel) = Await ActivityPlanProxy.GetActivityPlanModelAsync(_activityPlanYearModel.ActivityPlan, 0)
      If ActivityPlanReply.Success Then
        _activityPlanModel = ActivityPlanReply.Model
      Else
        ReturnServerReply.SetError("Prepare Single Diarise From Master DiaryModel - Get ActivityPlan", ActivityPlanReply, "")
        Return ReturnServerReply.ToServerReplyContext
      End If
    End Using

    Dim ServiceTypeModel As Models.ServiceTypeModel
    Using ServiceTypeProxy As New ServiceTypeProxy(Me.APIKey, False, Me.UseUnauthorisedAPIService)
      ' The service type category and the service-type non-working times further down both depend
      ' on this plan.
      Dim ServiceTypeReply As ServerModelReplyContext(Of Models.ServiceTypeModel) = Await ServiceTypeProxy.GetServiceTypeModelAsync(_activityPlanModel.ServiceType, 0)
      If ServiceTypeReply.Success Then
        ServiceTypeModel = ServiceTypeReply.Model
      Else
        ServiceTypeReply.SetError("Prepare Single Diarise From Master DiaryModel - Get ServiceType", ServiceTypeReply, "")
        Return ServiceTypeReply.ToServerReplyContext
      End If
    End Using

    ' The venue is optional. Without a VenueID, VenueContactModel stays Nothing and the venue
    ' fields of the info object are left unset further down.
    If _activityPlanModel.VenueID.HasValue Then
    Using ContactProxy As New ContactProxy(Me.APIKey, False, Me.UseUnauthorisedAPIService)
      Dim VenueContactReply As ServerModelReplyContext(Of Models.ContactModel) = Await ContactProxy.GetContactModelAsync(_activityPlanModel.VenueID)
      If VenueContactReply.Success Then
        VenueContactModel = VenueContactReply.Model
      Else
        ReturnServerReply.SetError("Prepare Single Diarise From Master DiaryModel - Get Venue Contact", VenueContactReply, "")
        Return ReturnServerReply.ToServerReplyContext
      End If
    End Using
    End If

    Using ConfigurationProxy As New ConfigurationProxy(Me.APIKey, False, Me.UseUnauthorisedAPIService)
      Dim ConfigurationReply As ServerModelReplyContext(Of Models.ConfigurationModel) = Await ConfigurationProxy.GetConfigurationModelAsync
      If ConfigurationReply.Success Then
        ConfigurationModel = ConfigurationReply.Model
      Else
        ReturnServerReply.SetError("Prepare Diarise From Master DiaryModel - Get Configuration", ConfigurationReply, "")
        Return ReturnServerReply.ToServerReplyContext
      End If
    End Using

    Using AcademicYearProxy As New AcademicYearProxy(Me.APIKey, False, Me.UseUnauthorisedAPIService)
      ' The academic year comes from the plan year, not from the master record. Its year number
      ' and terms feed both the schedule start date and the term list.
      Dim AcademicYearReply As ServerModelReplyContext(Of Models.AcademicYearModel) = Await AcademicYearProxy.GetAcademicYearModelAsync(_activityPlanYearModel.AcademicYear, 1)
      If AcademicYearReply.Success Then
        AcademicYearModel = AcademicYearReply.Model
      Else
        ReturnServerReply.SetError("Prepare Diarise From Master DiaryModel - Get AcademicYear", AcademicYearReply, "")
        Return ReturnServerReply.ToServerReplyContext
      End If
    End Using

    ' The schedule starts on day 1 of the configured start month in the academic year's number;
    ' for example, year number Y with month 9 gives the first of September in year Y. A month
    ' outside 1 to 12 makes the Date constructor throw.
    Dim ScheduleStartDate As New Date(AcademicYearModel.AcademicYearNo, ConfigurationModel.StartAcademicYearMonth, 1)

    'Create an AggregateList of BankHolidays....
    Dim AggregateBankHolidayModels As New List(Of Models.BankHolidayModel)

    'Fetch the Calendar wide BankHoliday list
    Using BankHolidayProxy As New BankHolidayProxy(Me.APIKey, False, True)
      ' Unlike the other proxies, this one is always created with True as its third argument. Only
      ' holidays with no AcademicYear are kept from the returned list.
      Dim CalendarBankHolidayReply As ServerModelListReplyContext(Of Models.BankHolidayModel) = Await BankHolidayProxy.GetBankHolidayModelListAsync(False, 0, 10000)
      If CalendarBankHolidayReply.Success = False Then
        CalendarBankHolidayReply.ErrorContext.MethodName = "ProcessAcademicYearDetailsChanged/GetBankHolidayListAsync"
        Return CalendarBankHolidayReply
      End If
      For Each _bh In (From x In CalendarBankHolidayReply.ModelList Where x.AcademicYear Is Nothing)
        AggregateBankHolidayModels.Add(_bh)
      Next
    End Using
    'Now add in the system day BankHolidays....
    'BankHolidays
    For Each _bh In DiaryManager.BankHolidayDates(ConfigurationModel.EducationSystem, AcademicYearModel.AcademicYearNo)
      ' Holidays from the education system's rules get a new random Guid on every call, so their
      ' IDs differ between runs and only HolidayDate carries meaning.
      AggregateBankHolidayModels.Add(New Models.BankHolidayModel With {.BankHoliday = Guid.NewGuid, .HolidayDate = _bh})
    Next

    'Corresponding list of OrganisationNon-WorkingTimes....
    Dim AggregateOrganisationNonWorkingTimes As New List(Of Models.NonWorkingTimeModel)
    'Org Wide Non-Working Times....
    Dim OrganisationNonWorkingTimeReply As ServerObjectListReplyContext(Of Models.NonWorkingTimeModel) = Await Me.GetNonWorkingTime(Guid.Parse("FFFFFFFF-FFFF-FFFF-FFFF-FFFFFFFFFFFF"), Nothing, ScheduleStartDate, False)

    'Get the Organisation-Wide NonWorkingTimes
    If OrganisationNonWorkingTimeReply.Success = False Then
      Return OrganisationNonWorkingTimeReply
    End If
    ' The reply's list replaces the empty list created above, and the same happens for the service
    ' type and venue lists below.
    AggregateOrganisationNonWorkingTimes = OrganisationNonWorkingTimeReply.ObjectList

    'Now get the ServiceType-Wide NonWorkingTimes....
    Dim AggregateServiceTypeNonWorkingTimes As New List(Of Models.NonWorkingTimeModel)
    ' Nothing is passed as the owner and the plan's ServiceType as the second argument, so only
    ' service-type level times are requested.
    Dim ServiceTypeNonWorkingTimeReply As ServerObjectListReplyContext(Of Models.NonWorkingTimeModel) = Await Me.GetNonWorkingTime(Nothing, _activityPlanModel.ServiceType, ScheduleStartDate, False)
    'Get the Service Type Level Non-Working Times....
    If ServiceTypeNonWorkingTimeReply.Success = False Then
      Return ServiceTypeNonWorkingTimeReply
    End If
    AggregateServiceTypeNonWorkingTimes = ServiceTypeNonWorkingTimeReply.ObjectList

    'If we have a venue then Get their Non Working Times:
    Dim AggregateVenueNonWorkingTimes As New List(Of Models.NonWorkingTimeModel)
    'Return the expanded nonworking times of the Venue the activity is schedule for.
    If _activityPlanModel.VenueID.HasValue Then
      ' Only queried when the plan has a venue; otherwise an empty list is passed on.
      Dim VenueNonWorkingTimeReply As ServerObjectListReplyContext(Of Models.NonWorkingTimeModel) = Await Me.GetNonWorkingTime(_activityPlanModel.VenueID, Nothing, ScheduleStartDate, False)
      If VenueNonWorkingTimeReply.Success = False Then
        Return VenueNonWorkingTimeReply
      End If
      AggregateVenueNonWorkingTimes = VenueNonWorkingTimeReply.ObjectList
    End If

    'Now get the Terms Infomation...
    Dim AggregateScheduleTermInfo As New List(Of Models.ScheduleTermInfo)
    ' Terms are copied only when the plan is linked to terms; otherwise DiariseSingle gets an
    ' empty ScheduleTermInfoList along with LinkedToTerms False.
    If _activityPlanModel.LinkedToTerms Then
      For Each _term As Models.AcademicYearTermModel In AcademicYearModel.AcademicYearTermModels
        Dim NewScheduleTermInfo As New Models.ScheduleTermInfo With {.AcademicYearTerm = _term.AcademicYearTerm,
                                                                       .TermNo = _term.TermNo,
                                                                       .DefaultFirstSession = _term.DefaultFirstSession,
                                                                       .FromDate = _term.FromDate,
                                                                       .ToDate = _term.ToDate,
                                                                       .BreakFromDate = _term.BreakFromDate,
                                                                       .BreakToDate = _term.BreakToDate}
        AggregateScheduleTermInfo.Add(NewScheduleTermInfo)
      Next
    End If

    'Create a SingleDiariseInfo Object - Add the AcademicYearTerm to the context, and then Iterate through the Diary Items - adding the TeacherIDs to the TeacherIDList/RAT
    Dim _singleDiariseInfo As Models.SingleDiariseInfo

    ' The diary list given to DiariseSingle is the one the caller passed in, and the entries to
    ' save are read back from it after diarising.
    _singleDiariseInfo = New Models.SingleDiariseInfo With {.DiaryModels = ExistingDiaryEntries}

    ' The stored start time is treated as UTC, moved to the server's local time, and then marked
    ' Unspecified. For example, 09:00 stored on a server one hour ahead of UTC becomes 10:00 with
    ' no kind attached.
    _singleDiariseInfo.ScheduledLocalTime = DateTime.SpecifyKind(DateTime.SpecifyKind(MasterDiaryRecord.StartDateTime.Value, DateTimeKind.Utc).ToLocalTime, DateTimeKind.Unspecified)
    _singleDiariseInfo.Duration = MasterDiaryRecord.Duration
    _singleDiariseInfo.VenueRoom = MasterDiaryRecord.VenueRoom
    If VenueContactModel IsNot Nothing Then
      ' Only the bits in mask &H18 of the venue's ContactCategory are kept.
      _singleDiariseInfo.VenueContactCategory = VenueContactModel.ContactCategory And &H18
      _singleDiariseInfo.VenueID = VenueContactModel.ContactID
      _singleDiariseInfo.VenueName = VenueContactModel.ContactName
    End If
    _singleDiariseInfo.ActivityPlanDsc = _activityPlanModel.ActivityPlanDsc
    _singleDiariseInfo.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategory
    _singleDiariseInfo.ActivityPlanYear = _activityPlanYearModel.ActivityPlanYear
    _singleDiariseInfo.FromSessionNo = MasterDiaryRecord.SessionNo
    _singleDiariseInfo.AcademicYear = MasterDiaryRecord.AcademicYear
    _singleDiariseInfo.AcademicYearTerm = MasterDiaryRecord.AcademicYearTerm
    _singleDiariseInfo.TeacherList = New Dictionary(Of Guid, Models.TeacherInfo)
    _singleDiariseInfo.PupilList = New List(Of Models.PupilInfo)

    _singleDiariseInfo.OrganisationNonWorkingTimeModelList = AggregateOrganisationNonWorkingTimes
    _singleDiariseInfo.ServiceTypeNonWorkingTimeModelList = AggregateServiceTypeNonWorkingTimes
    _singleDiariseInfo.VenueNonWorkingTimeModelList = AggregateVenueNonWorkingTimes
    _singleDiariseInfo.BankHolidayModelList = AggregateBankHolidayModels
    _singleDiariseInfo.IgnoreBankHolidays = _activityPlanModel.IgnoreBankHolidays
    'Add the Terms
    _singleDiariseInfo.ScheduleTermInfoList = AggregateScheduleTermInfo
    _singleDiariseInfo.LinkedToTerms = _activityPlanModel.LinkedToTerms

    ' Only flagged entries are checked. Each must match the master on both MadeUp and MakeUp, or
    ' the whole call fails before anything is saved.
    For Each _diaryItem In ExistingDiaryEntries.Where(Function(x) x.IsAddedOrModifiedOrDeleted)
      If MasterDiaryRecord.MadeUp <> _diaryItem.MadeUp OrElse MasterDiaryRecord.MakeUp <> _diaryItem.MakeUp Then
        ReturnServerReply.SetError("Prepare Single Diarise From Master DiaryModel", "Madeup/MakeUp of Provided on Teacher Diary Records does not match Master Diary Record", "")
        Return ReturnServerReply
      End If
      Dim _diaryTeacherContact As Models.ContactModel = Nothing
      Using _diaryTeacherContactProxy As New ContactProxy(Me.APIKey, False, Me.UseUnauthorisedAPIService)
        Dim DiaryOwnerReply As ServerModelReplyContext(Of Models.ContactModel) = Await _diaryTeacherContactProxy.GetContactModelAsync(_diaryItem.Owner)
        If DiaryOwnerReply.Success Then
          _diaryTeacherContact = DiaryOwnerReply.Model
        Else
          ReturnServerReply.SetError("Prepare Diarise From Master DiaryModel - Get Teacher Contact", DiaryOwnerReply, "")
          Return ReturnServerReply.ToServerReplyContext
        End If
      End Using

      Dim _teacherNonWorkingTimeModels As New List(Of Models.NonWorkingTimeModel)
      ' Teacher non-working times are requested with True as the last argument, where the
      ' organisation, service type and venue requests pass False.
      Dim TeacherNonWorkingTimeModelReply As ServerObjectListReplyContext(Of Models.NonWorkingTimeModel) = Await Me.GetNonWorkingTime(_diaryItem.Owner, Nothing, ScheduleStartDate, True)
      If TeacherNonWorkingTimeModelReply.Success Then
        _teacherNonWorkingTimeModels = TeacherNonWorkingTimeModelReply.ObjectList
      Else
        Return TeacherNonWorkingTimeModelReply
      End If

      ' The display name is first name, a space, then last name. The payment and allowance fields
      ' come from this diary entry rather than from the contact.
      Dim NewTeacherInfo As New Models.TeacherInfo With {.DisplayName = _diaryTeacherContact.FirstName & " " & _diaryTeacherContact.LastName,
                                                         .NonWorkingTimeModelList = _teacherNonWorkingTimeModels,
                                                         .PaymentType = _diaryItem.PaymentType, 'Teacher specific 
                                                         .TeacherContract = _diaryItem.TeacherContract,
                                                         .AdhocPayment = _diaryItem.AdhocPayment,
                                                         .BreakAllowance = _diaryItem.BreakAllowance,
                                                         .TravelAllowance = _diaryItem.TravelAllowance,
                                                         .TravelDistance = _diaryItem.TravelDistance}

      ' When several entries share an owner, the first entry's TeacherInfo is kept. Later entries
      ' for that owner still cause a contact lookup and a non-working-time request whose results
      ' are discarded.
      If Not _singleDiariseInfo.TeacherList.ContainsKey(_diaryItem.Owner) Then
        _singleDiariseInfo.TeacherList.Add(_diaryItem.Owner, NewTeacherInfo)
      End If
    Next

    Dim TuitionPupilsReply As ServerModelListReplyContext(Of Models.TuitionApplicantModel)
    Using PupilProxy As New TuitionApplicantProxy(Me.APIKey, False, Me.UseUnauthorisedAPIService)
      TuitionPupilsReply = Await PupilProxy.GetTuitionApplicantModelListByActivityPlanAsync(_activityPlanModel.ActivityPlan)
      If TuitionPupilsReply.Success Then
        ' Applicants are fetched for the whole activity plan and then filtered to the master's
        ' plan year.
        For Each _pupilEntry In TuitionPupilsReply.ModelList.Where(Function(x) x.ActivityPlanYear = _activityPlanYearModel.ActivityPlanYear)
          Dim PupilDsc As String = ""
          ' Linked pupils are named from their contact record, which costs one service call each.
          ' Unlinked applicants are named from their own first and last name fields.
          If _pupilEntry.PupilID.HasValue Then
            Using ContactProxy As New ContactProxy(Me.APIKey, False, Me.UseUnauthorisedAPIService)
              Dim ContactReply As ServerModelReplyContext(Of Models.ContactModel) = Await ContactProxy.GetContactModelAsync(_pupilEntry.PupilID)
              If ContactReply.Success Then
                PupilDsc = ContactReply.Model.FirstName & " " & ContactReply.Model.LastName
              Else
                ReturnServerReply.SetError("Prepare Diarise From Master DiaryModel - Get Pupil Contact", ContactReply, "")
                Return ReturnServerReply.ToServerReplyContext
              End If
            End Using
          Else
            PupilDsc = _pupilEntry.FirstName.CombineWithSpace(_pupilEntry.LastName)
          End If
          Dim NewPupilInfo As New Models.PupilInfo With {.PupilActivityID = _pupilEntry.TuitionApplicant,
                                                         .DisplayName = PupilDsc,
                                                         .StartDate = _pupilEntry.StartDate,
                                                         .FinishDate = _pupilEntry.FinishDate,
                                                         .Status = _pupilEntry.Status,
                                                         .NonWorkingTimeModelList = New List(Of Models.NonWorkingTimeModel)}
          _singleDiariseInfo.PupilList.Add(NewPupilInfo)
        Next

      Else
        ReturnServerReply.SetError("Prepare Diarise From Master DiaryModel - Get Teacher Contact", TuitionPupilsReply, "")
        Return ReturnServerReply.ToServerReplyContext
      End If
    End Using

    'Diarise!
    Dim _diaryManager As New Models.DiaryManager
    Using _diaryManager
      ' DiariseSingle is synchronous. Its reply replaces ReturnServerReply, and a failure here
      ' returns before any save.
      ReturnServerReply = _diaryManager.DiariseSingle(_singleDiariseInfo)
      If ReturnServerReply.Success = False Then
        Return ReturnServerReply
      End If
    End Using

    'Now Save the Diary Changes
    Using DiaryProxy As New DiaryProxy(Me.APIKey, False, Me.UseUnauthorisedAPIService)

      ' The list to save is read from the info object after diarising, so it holds entries that
      ' DiariseSingle has flagged.
      Dim DiaryUpserts As List(Of Models.DiaryModel) = _singleDiariseInfo.DiaryModels.Where(Function(x) x.IsAddedOrModifiedOrDeleted).ToList
      For Each _dm In DiaryUpserts
        ' Any existing SubLocation value on these entries is overwritten.
        _dm.SubLocation = "WebSingle" 'Apply Session type to all 
      Next

      ' Added, modified and deleted entries are sent together in one call. This reply is what the
      ' method returns.
      ReturnServerReply = Await DiaryProxy.UpdateDiaryModelListAsync(DiaryUpserts)

    End Using

    Return ReturnServerReply
  End Function

End Class
