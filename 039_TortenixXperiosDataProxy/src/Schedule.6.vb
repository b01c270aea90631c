' Builds a pending one-to-one activity plan for a tuition applicant by loading the reference data
' the scheduling step needs and handing it to an overload of the same name. The lookups run one
' after another through short-lived proxies, each built with APIKey and disposed at the end of its
' Using block. A failed lookup or a missing required field writes an error into one shared reply
' Context and returns it at once, so no later lookup runs. Configuration and academic year
' together give the academic-year start date, which bounds the bank-holiday filter and the
' non-working-time queries. A teacher is optional; without one, no teacher data is loaded.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class Schedule
    Implements IDisposable

    ''' <summary>
    ''' Returns a reply context that holds either the error from the first failing step or the reply
    ''' produced by the scheduling overload called at the end. The applicant must supply PupilID,
    ''' VenueContactID, Activity, ServiceType, ActivityRate, AcademicYear, VenueID and a StartDate
    ''' with a value, while TeacherID may be Nothing.
    ''' </summary>
    Public Async Function CreatePending1to1ActivityPlan(TuitionApplicantModel As TuitionApplicantModel) As Task(Of ServerModelReplyContext(Of ActivityPlanModel))
        Dim Context As New ServerModelReplyContext(Of ActivityPlanModel)

        ' Checked before anything else because every proxy below is constructed with APIKey, so
        ' with no key the method returns before any proxy is created.
        If APIKey = "" Then
            Context.SetError("Create Pending 1 to 1 ActivityPlan", "API Key not provided", "")

            Return Context
        End If

        '-----------------------------------------------------------------------------------------------------------------
        '== Get Configuration
        '-----------------------------------------------------------------------------------------------------------------
        Dim ConfigurationModel As ConfigurationModel

        ' Configuration is loaded first because its StartAcademicYearMonth is needed later to
        ' build the academic-year start date. A Return inside a Using block still disposes the
        ' proxy.
        Using ConfigurationProxy = New ConfigurationProxy(APIKey, False, True)
            Dim ConfigurationModelReplyContext = Await ConfigurationProxy.GetConfigurationModelAsync

            If ConfigurationModelReplyContext.Success Then
                ConfigurationModel = ConfigurationModelReplyContext.Model
            Else
                ' This SetError overload takes the failed reply, so its error details are kept
                ' under a step label that names where the chain stopped.
                Context.SetError("CreatePending1to1ActivityPlan - Get Configuration", ConfigurationModelReplyContext, "")

                Return Context
            End If
        End Using

        '-----------------------------------------------------------------------------------------------------------------
        '== Get Pupil Contact
        '-----------------------------------------------------------------------------------------------------------------
        Dim PupilContactModel As ContactModel = Nothing
        Dim VenueContactModel As ContactModel = Nothing

        Using ContactProxy = New ContactProxy(APIKey, False, True)
            ' The pupil and venue contacts are fetched through one proxy instance. Only the
            ' pupil's names and the venue's ContactName are used later, as display text passed to
            ' the scheduling overload.
            Dim ContactModelReplyContext = Await ContactProxy.GetContactModelAsync(TuitionApplicantModel.PupilID)

            If ContactModelReplyContext.Success Then
                PupilContactModel = ContactModelReplyContext.Model
            Else
                Context.SetError("CreatePending1to1ActivityPlan - Get Pupil", ContactModelReplyContext, "")

                Return Context
            End If

            ' Reuses the reply variable because the pupil model has already been copied out and
            ' the earlier reply is no longer needed.
            ContactModelReplyContext = Await ContactProxy.GetContactModelAsync(TuitionApplicantModel.VenueContactID)

            If ContactModelReplyContext.Success Then
                VenueContactModel = ContactModelReplyContext.Model
            Else
                Context.SetError("CreatePending1to1ActivityPlan - Get Venue", ContactModelReplyContext, "")

                Return Context
            End If
        End Using

        '-----------------------------------------------------------------------------------------------------------------
        '== Get Activity
        '-----------------------------------------------------------------------------------------------------------------
        Dim ActivityModel As ActivityModel = Nothing

        Using ActivityProxy = New ActivityProxy(APIKey, False, True)
            ' Only ActivityDsc from this model is passed on to the scheduling overload.
            Dim ActivityModelReplyContext = Await ActivityProxy.GetActivityModelAsync(TuitionApplicantModel.Activity)

            If ActivityModelReplyContext.Success Then
                ActivityModel = ActivityModelReplyContext.Model
            Else
                Context.SetError("CreatePending1to1ActivityPlan - Get Activity", ActivityModelReplyContext, "")

                Return Context
            End If
        End Using

        '-----------------------------------------------------------------------------------------------------------------
        '== Get Service Type
        '-----------------------------------------------------------------------------------------------------------------
        Using ServiceTypeProxy = New ServiceTypeProxy(APIKey, False, True)
            ' Only the success of this lookup affects the result: if the service type fails to
            ' load, the method stops here.
            Dim ServiceTypeModelReplyContext = Await ServiceTypeProxy.GetServiceTypeModelAsync(TuitionApplicantModel.ServiceType, 0)

            If ServiceTypeModelReplyContext.Success Then
                Dim ServiceTypeModel = ServiceTypeModelReplyContext.Model
            Else
                Context.SetError("CreatePending1to1ActivityPlan - Get ServiceType", ServiceTypeModelReplyContext, "")

                Return Context
            End If
        End Using

        '-----------------------------------------------------------------------------------------------------------------
        '== Get ActivityRate
        '-----------------------------------------------------------------------------------------------------------------
        If TuitionApplicantModel.ActivityRate Is Nothing Then
            ' Checked before the proxy is created, so a missing rate stops the method without a
            ' remote call. The rate's Duration is passed to the scheduling overload later.
            Context.SetError("Create Pending 1 to 1 ActivityPlan", "Activity Rate not provided", "")

            Return Context
        End If

        Dim ActivityRateModel As ActivityRateModel

        Using ActivityRateProxy = New ActivityRateProxy(APIKey, False, True)
            Dim ActivityRateModelReplyContext = Await ActivityRateProxy.GetActivityRateModelAsync(TuitionApplicantModel.ActivityRate, 0)

            If ActivityRateModelReplyContext.Success Then
                ActivityRateModel = ActivityRateModelReplyContext.Model
            Else
                Context.SetError("CreatePending1to1ActivityPlan - Get ActivityRate", ActivityRateModelReplyContext, "")

                Return Context
            End If
        End Using

        '-----------------------------------------------------------------------------------------------------------------
        '== Get Academic Year
        '-----------------------------------------------------------------------------------------------------------------
        If TuitionApplicantModel.AcademicYear Is Nothing Then
            ' Follows the same pattern as the rate check. AcademicYear must be present because the
            ' year number, its DefaultFirstSession and its terms all come from the model loaded
            ' below.
            Context.SetError("Create Pending 1 to 1 ActivityPlan", "AcademicYear not provided", "")

            Return Context
        End If

        Dim AcademicYearModel As AcademicYearModel

        Using AcademicYearProxy = New AcademicYearProxy(APIKey, False, True)
            Dim AcademicYearModelReplyContext = Await AcademicYearProxy.GetAcademicYearModelAsync(TuitionApplicantModel.AcademicYear, 1)

            If AcademicYearModelReplyContext.Success Then
                AcademicYearModel = AcademicYearModelReplyContext.Model
            Else
                Context.SetError("CreatePending1to1ActivityPlan - Get Academic Year", AcademicYearModelReplyContext, "")

                Return Context
            End If
        End Using

        ' First day of the configured start month in the academic year's number. For example,
        ' AcademicYearNo 2023 with StartAcademicYearMonth 9 gives 1 September 2023. A month
        ' outside 1 to 12 makes the Date constructor throw. This date must exist before the
        ' bank-holiday and non-working-time steps, which all use it as their lower bound.
        Dim StartAcademicYearDate As Date = New Date(AcademicYearModel.AcademicYearNo, ConfigurationModel.StartAcademicYearMonth, 1)

        '-----------------------------------------------------------------------------------------------------------------
        '== Get Academic Year Terms
        '-----------------------------------------------------------------------------------------------------------------
        Dim AcademicYearTerms As New List(Of ScheduleTermInfo)

        ' Copies each term's dates and session defaults into ScheduleTermInfo objects, in the
        ' order the model lists them. A year with no terms yields an empty list, which is still
        ' passed on.
        For Each AcademicYearTermModel In AcademicYearModel.AcademicYearTermModels
            Dim ScheduleTermInfo = New ScheduleTermInfo With {.AcademicYearTerm = AcademicYearTermModel.AcademicYearTerm,
                                                                .TermNo = AcademicYearTermModel.TermNo,
                                                                .DefaultFirstSession = AcademicYearTermModel.DefaultFirstSession,
                                                                .ToDate = AcademicYearTermModel.ToDate,
                                                                .BreakFromDate = AcademicYearTermModel.BreakFromDate,
                                                                .BreakToDate = AcademicYearTermModel.BreakToDate,
                                                                .DefaultSessions = AcademicYearTermModel.DefaultSessions}

            AcademicYearTerms.Add(ScheduleTermInfo)
        Next

        '-----------------------------------------------------------------------------------------------------------------
        '== Get TeacherInfo
        '-----------------------------------------------------------------------------------------------------------------
        Dim TeacherInfo As TeacherInfo = Nothing

        ' When TeacherID is Nothing this whole block is skipped, and TeacherInfo is still Nothing
        ' when it is handed to the scheduling overload.
        If TuitionApplicantModel.TeacherID IsNot Nothing Then
            Dim TeacherContactModel As ContactModel = Nothing

            '-- Teacher Contact....
            Using ContactProxy = New ContactProxy(APIKey, False, True)
                Dim ContactModelReplyContext = Await ContactProxy.GetContactModelAsync(TuitionApplicantModel.TeacherID)

                If ContactModelReplyContext.Success Then
                    TeacherContactModel = ContactModelReplyContext.Model
                Else
                    Context.SetError("CreatePending1to1ActivityPlan - Get Teacher", ContactModelReplyContext, "")

                    Return Context
                End If
            End Using

            '-----------------------------------------------------------------------------------------------------------------
            '== Get Teacher's Non WorkingTime (all activiy types)
            '-----------------------------------------------------------------------------------------------------------------
            Dim TeacherNonWorkingTimes As New List(Of NonWorkingTimeModel)

            ' Teacher non-working time is fetched for all activity types from the academic year
            ' start. On failure, the error is set on Context, which is returned.
            Dim NonWorkingTimeModelReplyContext1 = Await GetNonWorkingTime(TuitionApplicantModel.TeacherID, Nothing, StartAcademicYearDate, True)

            If Not NonWorkingTimeModelReplyContext1.Success Then
                Context.SetError("CreatePending1to1ActivityPlan - Get Teacher", NonWorkingTimeModelReplyContext1, "")

                Return Context
            End If

            ' Replaces the empty list created above with the list from the reply.
            TeacherNonWorkingTimes = NonWorkingTimeModelReplyContext1.ObjectList

            '-----------------------------------------------------------------------------------------------------------------
            '== Get TeacherInfo
            '-----------------------------------------------------------------------------------------------------------------
            Dim TeacherContractModel As TeacherContractModel

            Using TeacherContractProxy = New TeacherContractProxy(APIKey, False, True)
                Dim TeacherContractModelReplyContext = Await TeacherContractProxy.GetTeacherContractModelListByTeacherIDAsync(TuitionApplicantModel.TeacherID, 0)

                If TeacherContractModelReplyContext.Success Then
                    ' Only a contract flagged PrimaryContract is used. If several are flagged, the
                    ' first in the returned order wins. If none is, FirstOrDefault gives Nothing,
                    ' which the check below turns into an error.
                    TeacherContractModel = TeacherContractModelReplyContext.ModelList.Where(Function(x) x.PrimaryContract = True).FirstOrDefault
                Else
                    Context.SetError("CreatePending1to1ActivityPlan - Get Teacher", TeacherContractModelReplyContext, "")

                    Return Context
                End If
            End Using

            ' A teacher whose contracts all load but include no primary one ends the method here,
            ' even though every fetch succeeded.
            If TeacherContractModel Is Nothing Then
                Context.SetError("Create Pending 1 to 1 ActivityPlan", "Primary Teacher Contract not assigned", "")

                Return Context
            End If

            ' The display name joins first and last name with a space. VB's & treats a Nothing
            ' part as an empty string, so a missing first name leaves a leading space. Payment
            ' type is set to "C", and the allowance and distance fields start at zero.
            TeacherInfo = New TeacherInfo With {.DisplayName = TeacherContactModel.FirstName & " " & TeacherContactModel.LastName,
                                    .NonWorkingTimeModelList = TeacherNonWorkingTimes,
                                    .PaymentType = "C",
                                    .TeacherContract = TeacherContractModel.TeacherContract,
                                    .AdhocPayment = 0,
                                    .BreakAllowance = 0,
                                    .TravelAllowance = 0,
                                    .TravelDistance = 0}
        End If
        '-----------------------------------------------------------------------------------------------------------------
        '== Get Bank Holidays
        '-----------------------------------------------------------------------------------------------------------------
        Dim BankHolidayModels As New List(Of BankHolidayModel)

        Using BankHolidayProxy = New BankHolidayProxy(APIKey, False, True)
            ' The returned list is filtered in memory to holidays on or after the academic-year
            ' start. With a start of 1 September 2023, a holiday on 28 August 2023 is dropped and
            ' one on 25 December 2023 is kept.
            Dim BankHolidayModelListReplyContext = Await BankHolidayProxy.GetBankHolidayModelListAsync(False, 0, 10000)

            If BankHolidayModelListReplyContext.Success Then
                For Each BankHolidayModel In BankHolidayModelListReplyContext.ModelList.Where(Function(x) x.HolidayDate >= StartAcademicYearDate)
                    BankHolidayModels.Add(BankHolidayModel)
                Next
            Else
                Context.SetError("CreatePending1to1ActivityPlan - Get Bank Bolidays", BankHolidayModelListReplyContext, "")

                Return Context
            End If
        End Using

        '-- Add any Bank Holidays set in Tortenix Config
        For Each DateTime In DiaryManager.BankHolidayDates(ConfigurationModel.EducationSystem, AcademicYearModel.AcademicYearNo)
            ' Dates from DiaryManager for the configured education system and year are appended,
            ' each with a fresh Guid. Nothing checks them against dates already in the list, so a
            ' date present in both sources appears twice.
            BankHolidayModels.Add(New BankHolidayModel With {.BankHoliday = Guid.NewGuid, .HolidayDate = DateTime})
        Next

        '-----------------------------------------------------------------------------------------------------------------
        '== Get School Non WorkingTime (Global)
        '-----------------------------------------------------------------------------------------------------------------
        Dim GlobalSchoolNonWorkingTimes As New List(Of NonWorkingTimeModel)

        ' Global school times are queried with a fixed all-F GUID in the owner position instead of
        ' a contact ID. The flag is False here, unlike the teacher query.
        Dim NonTeachingTimeModelReplyContext2 = Await GetNonWorkingTime(System.Guid.Parse("FFFFFFFF-FFFF-FFFF-FFFF-FFFFFFFFFFFF"), Nothing, StartAcademicYearDate, False)

        If Not NonTeachingTimeModelReplyContext2.Success Then
            ' These three lookups return the reply's own error on Context, with no step label
            ' added.
            Context.SetError(NonTeachingTimeModelReplyContext2.ErrorContext)
            Return Context
        End If

        GlobalSchoolNonWorkingTimes = NonTeachingTimeModelReplyContext2.ObjectList

        '-----------------------------------------------------------------------------------------------------------------
        '== Get Other Non WorkingTime (ServiceType)
        '-----------------------------------------------------------------------------------------------------------------
        Dim OtherNonWorkingTimes As New List(Of NonWorkingTimeModel)

        ' Here the owner ID is Nothing and the lookup is keyed on the applicant's ServiceType
        ' instead.
        Dim NonWorkingTimeModelReplyContext3 = Await GetNonWorkingTime(Nothing, TuitionApplicantModel.ServiceType, StartAcademicYearDate, False)

        If Not NonWorkingTimeModelReplyContext3.Success Then
            Context.SetError(NonWorkingTimeModelReplyContext3.ErrorContext)
            Return Context
        End If

        OtherNonWorkingTimes = NonWorkingTimeModelReplyContext3.ObjectList

        '-----------------------------------------------------------------------------------------------------------------
        '== Get Activity Venue Non WorkingTime (GroupLessonVenue)
        '-----------------------------------------------------------------------------------------------------------------
        Dim VenueNonWorkingTimes As New List(Of NonWorkingTimeModel)

        ' Keyed on VenueID, which is separate from the VenueContactID used for the venue's display
        ' name above.
        Dim NonWorkingTimeModelReplyContext4 = Await GetNonWorkingTime(TuitionApplicantModel.VenueID, Nothing, StartAcademicYearDate, False)

        If Not NonWorkingTimeModelReplyContext4.Success Then
            Context.SetError(NonWorkingTimeModelReplyContext4.ErrorContext)
            Return Context
        End If
        VenueNonWorkingTimes = NonWorkingTimeModelReplyContext4.ObjectList

        '-----------------------------------------------------------------------------------------------------------------
        '== Get ActivityPlanModel (ClassAttend)
        '-----------------------------------------------------------------------------------------------------------------
        Dim GroupID As Guid?

        ' All gathered data goes to the overload in a fixed order: weekday and date from
        ' StartDate, the rate's Duration, the year settings, the display names, GroupID,
        ' TeacherInfo and the activity description, then the three non-working-time lists, the
        ' bank holidays and the terms. StartDate.Value throws if StartDate has no value, so a
        ' start date is required by this point. GroupID is passed as declared, without a value
        ' assigned.
        Dim ActivityPlanModelReplyContext = Await CreatePending1to1ActivityPlan(TuitionApplicantModel, TuitionApplicantModel.StartDate.Value.DayOfWeek, TuitionApplicantModel.StartDate, ActivityRateModel.Duration, AcademicYearModel.DefaultFirstSession, AcademicYearModel.AcademicYearNo, ConfigurationModel.StartAcademicYearMonth,
                                                                                            PupilContactModel.FirstName.CombineWithSpace(PupilContactModel.LastName), VenueContactModel.ContactName, GroupID, TeacherInfo, ActivityModel.ActivityDsc,
                                                                                            GlobalSchoolNonWorkingTimes,
                                                                                            OtherNonWorkingTimes,
                                                                                            VenueNonWorkingTimes,
                                                                                            BankHolidayModels,
                                                                                            AcademicYearTerms)

        ' The overload's reply is returned unchanged, so its success or error reaches the caller
        ' as it is.
        Return ActivityPlanModelReplyContext
    End Function

End Class
