' Sends this view model's working-time record to a WorkingTimeProxy. An added or modified item has
' its full weekly schedule copied into a new WorkingTimeModel and sent as an update, while a
' deleted item sends only its WorkingTime value. Lookup loading marks itself done and fetches
' nothing.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class WorkingTimeViewModel

    Public Async Function UpdateLKDataAsync(WorkingTimeProxy As WorkingTimeProxy) As Task

        ' The added-or-modified check runs first, so an item flagged both ways is updated, not
        ' deleted, and an item with neither flag sends nothing.
        If ItemModel.WasAddedOrModified Then
            ' Every AM/PM flag and start and finish time for all seven days is copied, so the
            ' update carries the whole schedule.
            Dim UpdateWorkingTime As New WorkingTimeModel() With {
            .WorkingTime = WorkingTime, .ContactID = ContactID,
            .AsFrom = AsFrom, .SundayAM = SundayAM,
            .SundayAMStart = SundayAMStart, .SundayAMFinish = SundayAMFinish, .SundayPM = SundayPM,
            .SundayPMStart = SundayPMStart, .SundayPMFinish = SundayPMFinish, .MondayAM = MondayAM,
            .MondayAMStart = MondayAMStart, .MondayAMFinish = MondayAMFinish, .MondayPM = MondayPM,
            .MondayPMStart = MondayPMStart, .MondayPMFinish = MondayPMFinish, .TuesdayAM = TuesdayAM,
            .TuesdayAMStart = TuesdayAMStart, .TuesdayAMFinish = TuesdayAMFinish, .TuesdayPM = TuesdayPM,
            .TuesdayPMStart = TuesdayPMStart, .TuesdayPMFinish = TuesdayPMFinish, .WednesdayAM = WednesdayAM,
            .WednesdayAMStart = WednesdayAMStart, .WednesdayAMFinish = WednesdayAMFinish, .WednesdayPM = WednesdayPM,
            .WednesdayPMStart = WednesdayPMStart, .WednesdayPMFinish = WednesdayPMFinish, .ThursdayAM = ThursdayAM,
            .ThursdayAMStart = ThursdayAMStart, .ThursdayAMFinish = ThursdayAMFinish, .ThursdayPM = ThursdayPM,
            .ThursdayPMStart = ThursdayPMStart, .ThursdayPMFinish = ThursdayPMFinish, .FridayAM = FridayAM,
            .FridayAMStart = FridayAMStart, .FridayAMFinish = FridayAMFinish, .FridayPM = FridayPM,
            .FridayPMStart = FridayPMStart, .FridayPMFinish = FridayPMFinish, .SaturdayAM = SaturdayAM,
            .SaturdayAMStart = SaturdayAMStart, .SaturdayAMFinish = SaturdayAMFinish, .SaturdayPM = SaturdayPM,
                .SaturdayPMStart = SaturdayPMStart, .SaturdayPMFinish = SaturdayPMFinish}
            Await WorkingTimeProxy.UpdateWorkingTimeToSyncAsync(True, UpdateWorkingTime)
        ElseIf ItemModel.WasDeleted Then
            ' Deletion needs only the WorkingTime value, not the schedule.
            Await WorkingTimeProxy.DeleteWorkingTimeToSyncAsync(True, WorkingTime)
        End If

    End Function


    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' The flag is set with no data fetched, so this always returns True.
        LookupsLoaded = True


        Return Await Task.FromResult(True)
    End Function

    Private Async Function EnsureContactLookupLoadedAsync() As Task
        Await EnsureContactID_ContactLKLoadedAsync()
    End Function
End Class
