Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports Xunit

' The activity plan (a partial of ActivityPlanAndImportTests, sharing its set-up): the schedule's
' Delete Activity key refuses a plan whose year holds a made-up session with a task result
' (ProcessCommandAsync's diary check over the plan year's diary).
Partial Public Class ActivityPlanAndImportTests

    <Fact>
    Public Async Function DeletingAPlanWithAMadeUpResultedSessionIsRefused() As Task
        Await PickDatabaseAsync(SignedIn:=True, Syncing:=True)
        Dim School = Await SeedSchoolAsync()
        Dim Plan As New ActivityPlanModel With {.ActivityPlanDsc = "Year 4 violin", .ServiceType = ServiceTypeID, .VenueID = School.ContactID,
            .Activity = ActivityID, .LedgerCode = LedgerCodeID, .StartDate = ThisYear.DefaultFirstSession}
        Dim PlanYear As New ActivityPlanYearModel With {.ActivityPlan = Plan.ActivityPlan, .AcademicYear = ThisYear.AcademicYear, .Frequency = "W",
            .Term1Sessions = 1, .Term1StartDate = ThisYear.DefaultFirstSession}
        ' The year's one session, already made up and given a task result.
        Dim Session As New DiaryModel With {.Owner = School.ContactID, .ContactCategory = XperiosEnums.ContactCategoryEnum.School,
            .Subject = Plan.ActivityPlanDsc, .Location = School.ContactName, .ActivityPlanYear = PlanYear.ActivityPlanYear, .AcademicYear = ThisYear.AcademicYear,
            .SessionNo = 1, .DiaryEntryType = "S", .Duration = 30, .StartDateTime = Date.Today.AddHours(9), .MadeUp = True, .TaskResult = Guid.NewGuid}
        Using Proxy As New ActivityPlanProxy
            Assert.True((Await Proxy.UpdateActivityPlanModelAsync(Plan)).Success)
        End Using
        Using Proxy As New ActivityPlanYearProxy
            Assert.True((Await Proxy.UpdateActivityPlanYearModelAsync(PlanYear)).Success)
        End Using
        Using Proxy As New DiaryProxy
            Assert.True((Await Proxy.UpdateDiaryModelListAsync(New List(Of DiaryModel) From {Session})).Success)
        End Using
        Await SyncOnceAsync()
        CreateLocalTables()
        Dim Card = Await OpenScheduleAsync(School)
        Dim Schedule = Card.ActivityPlanViewModelCollection
        Dim Shown = Schedule.VmList.Single(Function(x) x.ActivityPlan = Plan.ActivityPlan)
        Await Schedule.SetCurrentListItemAsync(Shown)
        Dim Current = Assert.Single(Shown.ActivityPlanYearViewModelCollection.VmList)
        Await Shown.ActivityPlanYearViewModelCollection.SetCurrentListItemAsync(Current)

        Assert.True((Await Within("DeleteActivity", Schedule.ProcessCommandAsync("DeleteActivity"))).CommandProcessed)

        Dim Message = Assert.Single(Platform.Messages)
        Assert.Contains("assigned Task Result and a scheduled Makeup", Message)
        Assert.Contains(Shown, Schedule.VmList)
        Using Proxy As New ActivityPlanProxy
            Dim Stored = Await Proxy.GetActivityPlanModelAsync(Plan.ActivityPlan, 0)
            Assert.True(Stored.Success, Stored.ErrorContext?.Message)
            Assert.NotNull(Stored.Model)
        End Using
    End Function

End Class
