Imports Tortenix.Xperios.ListPackage
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Utils
Imports Tortenix.Xperios.ViewModels.PAS.Reports
Imports SkiaSharp

Partial Public Class ActivityPlanViewModelCollection

    Private Async Function CreatePending1to1ActivityPlanAsync(TuitionApplicantViewModel As TuitionApplicantViewModel) As Task(Of ServerModelReplyContext(Of Models.ActivityPlanModel))
        Try
            Dim schedule As ScheduleViewModel = TuitionApplicantViewModel.Schedule
            Dim startdate As Date = TuitionApplicantViewModel.StartDate
            ' This is the Date default value, so the plan is created with no real end date.
            Dim enddate As Date = Nothing
            ' This stays Nothing, so the plan is not tied to any academic year term.
            Dim AcademicYearTermId As Guid?

            Dim NWT_ServerReply As ServerObjectListReplyContext(Of Models.NonWorkingTimeModel)

            Dim TeacherInfo As Models.TeacherInfo = Await schedule.GetTeacherInfoAsync
            ' Excluded times depend on the teacher info, so that is fetched first. A failure
            ' returns before any plan is built.
            NWT_ServerReply = Await schedule.GetExcludedDateTimesAsync(TeacherInfo)
            If Not NWT_ServerReply.Success Then
                DisplayErrorMessage(NWT_ServerReply)
                Return NWT_ServerReply.ToServerModelReplyContext
            End If
            Dim exceptionList1 As New List(Of Models.NonWorkingTimeModel)
            exceptionList1 = NWT_ServerReply.ObjectList

            Dim exceptionList2 As New List(Of Models.NonWorkingTimeModel)
            ' Each academic year term becomes an exclusion from its start to end date during the
            ' schedule's session times. For example, three terms add three exclusions, and an
            ' empty term lookup adds none.
            For Each academicYearTerm In Me.PupilActivityViewModelCollection.VmAcademicYearTerm
                exceptionList2.Add(New Models.NonWorkingTimeModel(schedule.SessionStartTime,
                                   schedule.SessionEndTime,
                                   academicYearTerm.StartDate,
                                   academicYearTerm.EndDate))
            Next

            ' Exclusions are the teacher's non-working times followed by the term periods.
            ' Existing schedule events are kept.
            Dim NewActivityPlan As New Models.ActivityPlanModel(schedule.ScheduleID,
                                          TuitionApplicantViewModel.ObjectID,
                                          startdate,
                                          enddate,
                                          pRegisterTypeEnum:=Models.XperiosEnums.RegisterTypeEnum.Session,
                                          pTuitionApplicantID:=TuitionApplicantViewModel.TuitionApplicantID,
                                          pAcademicYearTermID:=AcademicYearTermId,
                                          pCancelThisScheduleEvents:=False,
                                          pExceptionList_NonWorkingTimes:=exceptionList1.Concat(exceptionList2.AsEnumerable).ToList)

            Dim ActivityPlanProxy As New DataProxy.ActivityPlanProxy(Me.UseMaster, True)

            ValidateNewActivityPlanModel(NewActivityPlan)

            Dim InsertReplyContext As ServerModelReplyContext(Of Models.ActivityPlanModel)
            ' The insert reply is passed back unchanged, so the caller must check Success.
            InsertReplyContext = Await ActivityPlanProxy.InsertActivityPlanModelAsync(NewActivityPlan)

            Return InsertReplyContext

        Catch ex As Exception
            Throw

        End Try
    End Function

End Class
