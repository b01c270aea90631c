Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports Xunit

' The activity plan (a partial of ActivityPlanAndImportTests, sharing its set-up): an existing plan
' edited and committed through the schedule's own command keys, which runs the plan's
' CommitExistingActivityAsync (each year committed, then the plan).
Partial Public Class ActivityPlanAndImportTests

    <Fact>
    Public Async Function AnEditedPlanIsStoredWithItsYearOnCommit() As Task
        Await PickDatabaseAsync(SignedIn:=True, Syncing:=True)
        Dim School = Await SeedSchoolAsync()
        Dim Plan As New ActivityPlanModel With {.ActivityPlanDsc = "Year 4 violin", .ServiceType = ServiceTypeID, .VenueID = School.ContactID,
            .Activity = ActivityID, .LedgerCode = LedgerCodeID, .StartDate = ThisYear.DefaultFirstSession}
        Dim PlanYear As New ActivityPlanYearModel With {.ActivityPlan = Plan.ActivityPlan, .AcademicYear = ThisYear.AcademicYear, .Frequency = "W",
            .Term1Sessions = 2, .Term1StartDate = ThisYear.DefaultFirstSession}
        Using Proxy As New ActivityPlanProxy
            Assert.True((Await Proxy.UpdateActivityPlanModelAsync(Plan)).Success)
        End Using
        Using Proxy As New ActivityPlanYearProxy
            Assert.True((Await Proxy.UpdateActivityPlanYearModelAsync(PlanYear)).Success)
        End Using
        Await SyncOnceAsync()
        CreateLocalTables()
        Dim Card = Await OpenScheduleAsync(School)
        Dim Schedule = Card.ActivityPlanViewModelCollection
        Dim Shown = Schedule.VmList.Single(Function(x) x.ActivityPlan = Plan.ActivityPlan)
        Await Schedule.SetCurrentListItemAsync(Shown)
        Dim Current = Assert.Single(Shown.ActivityPlanYearViewModelCollection.VmList)
        Await Shown.ActivityPlanYearViewModelCollection.SetCurrentListItemAsync(Current)
        ' The year's diary as the schedule shows it.
        Assert.True((Await Current.LoadDiaryAsync()).Success)

        Assert.True((Await Within("EditActivityPlan", Schedule.ProcessCommandAsync("EditActivityPlan"))).CommandProcessed)
        Assert.Equal(ActivityPlanViewModelCollection.ActivityPlanModeEnum.EditMode, Schedule.ActivityPlanMode)
        ' The user renames the plan and gives its year a third session.
        Shown.ActivityPlanDsc = "Year 5 violin"
        Current.Term1Sessions = 3
        Assert.True((Await Within("CommitActivity", Schedule.ProcessCommandAsync("CommitActivity"))).CommandProcessed)

        Assert.True(Platform.Messages.IsEmpty, String.Join(" | ", Platform.Messages))
        Assert.Equal(ActivityPlanViewModelCollection.ActivityPlanModeEnum.ViewMode, Schedule.ActivityPlanMode)
        Using Proxy As New ActivityPlanProxy
            Dim Stored = Await Proxy.GetActivityPlanModelAsync(Plan.ActivityPlan, 0)
            Assert.True(Stored.Success, Stored.ErrorContext?.Message)
            Assert.Equal("Year 5 violin", Stored.Model.ActivityPlanDsc)
        End Using
        Using Proxy As New ActivityPlanYearProxy
            Dim Stored = Await Proxy.GetActivityPlanYearModelAsync(PlanYear.ActivityPlanYear)
            Assert.True(Stored.Success, Stored.ErrorContext?.Message)
            Assert.Equal(3, Stored.Model.Term1Sessions)
        End Using
    End Function

End Class
