Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

' The rate charges of an activity plan year's diary instance (013 ActivityPlanYearViewModel.RecalculateCostAsync).
Partial Public Class ActivityRateChargeProxy

    ''' <summary>
    ''' Resets the rate charges of an activity plan year's diary entries: the entries on the
    ''' standard charge (ActivityRateChargeGuid Guid.Empty) take the charge of the plan year's
    ''' activity rate for its academic year. The reply lists that year's charges of the rate (none
    ''' for a plan year with no rate). The flags, totals, VAT and currency are the caller's figures
    ''' for the charges; the entries keep their own costs.
    ''' </summary>
    Public Async Function UpdateDiaryInstanceActivityRateChargeModelListAsync(CalcExtraCharge As Boolean, CalcOverheadCharge As Boolean, CalcFreeTimeCharge As Boolean, CalcSLACharge As Boolean, CalcInsetAndTravel As Boolean,
                                                                              PupilSlaTotal As Decimal, TotalMinutesClocked As Decimal, FreeTimeDuration As Decimal, DiaryModelList As List(Of DiaryModel),
                                                                              VatCalculatedAtRate As Boolean, VatRateCharge As Decimal, CurrencySymbol As String, ActivityPlanYear As Guid,
                                                                              ActivityRateChargeSetModel As ActivityRateChargeSetModel, LearningHours As Decimal, SelfDirectedHours As Decimal,
                                                                              TotalPupilHours As Decimal, TotalSessionHours As Decimal, InsetDuration As Decimal, TravelDuration As Decimal) As Task(Of ServerLKModelListReplyContext(Of LKActivityRateChargeModel))
        Dim PlanYear As ServerModelReplyContext(Of ActivityPlanYearModel)
        Using Proxy As New ActivityPlanYearProxy(UseMasterDatabase, UseUnauthorisedAPIService)
            PlanYear = Await Proxy.GetActivityPlanYearModelAsync(ActivityPlanYear)
        End Using
        Dim Reply As New ServerLKModelListReplyContext(Of LKActivityRateChargeModel)
        If Not PlanYear.Success Then
            Reply.SetError(PlanYear.ErrorContext, "")
            Return Reply
        End If
        If PlanYear.Model?.ActivityRate Is Nothing Then Return Reply

        Reply = Await ActivityRateChargeLookupByActivityRateAcademicYearAsync(PlanYear.Model.ActivityRate.Value, PlanYear.Model.AcademicYear)
        Dim Standard = If(Reply.Success, Reply.ModelList.FirstOrDefault(Function(x) x.Archive = False), Nothing)
        If Standard IsNot Nothing Then
            For Each Entry In DiaryModelList.Where(Function(x) Nullable.Equals(x.ActivityRateChargeGuid, CType(Guid.Empty, Guid?)))
                Entry.ActivityRateChargeGuid = Standard.ActivityRateCharge
            Next
        End If
        Return Reply
    End Function

End Class
