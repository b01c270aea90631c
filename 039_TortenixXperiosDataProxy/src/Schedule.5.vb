' Builds pupil diary entries from a master venue diary. It loads the chosen master entry, fetches
' the diaries sharing its activity plan year and owner, and copies each "Master" kind entry into a
' new LKDiaryModel. The list then goes to DiaryManager for checking before a second DiaryProxy
' saves it. The first proxy is disposed before the manager runs, so only the prepared list links
' the read and write phases. A failed reply at any step is returned to the caller as is.
Imports System.Text.Json
Imports System.IO.Compression

Imports Azure.Storage.Blobs
Imports Azure.Storage.Blobs.Models

Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Imports Newtonsoft.Json

Imports Microsoft.VisualBasic.FileIO

Partial Public Class Schedule
    Implements IDisposable

    Public Async Function AddPupilDiaryFromMasterVenueDiary(MasterDiaryID As Guid, PupilActivityID As Guid, VenueName As String, ActivityPlanDsc As String) As Task(Of ServerReplyContext)

        Dim preparedDiaries As New List(Of LKDiaryModel)

        ' In VB a Nothing key also compares equal to "", so both stop the call before any proxy is
        ' created.
        If Me.APIKey = "" Then
            Dim err As New ServerReplyContext
            err.SetError("Prepare Diarise From Master DiaryModel", "API Key not provided")

            Return err
        End If

        Using DiaryDP As New DiaryProxy(Me.APIKey, False, True)

            'Get the Master Diary 
            Dim gotMasterDiary = Await DiaryDP.GetDiaryModelAsync(MasterDiaryID)

            If gotMasterDiary.Success = False Then Return gotMasterDiary

            Dim masterDiary = gotMasterDiary.Model

            ' A successful reply can still carry no model, so an ID that matched nothing is caught
            ' here and reported on the same reply object.
            If masterDiary Is Nothing Then
                gotMasterDiary.SetError("Get Master Diary", "Master Diary entry not found")
                Return gotMasterDiary
            End If

            'Get all Master Diary entries from the same activity plan, owner
            Dim owner As String = masterDiary.Owner
            Dim ActivityPlanYear As String = masterDiary.ActivityPlanYear

            ' Siblings are matched on plan year and owner, not venue. Non-Master kinds are
            ' filtered out just below.
            Dim gotDiaries = Await DiaryDP.GetDiaryModelListByActivityPlanYearOwnerAsync(ActivityPlanYear, owner)

            If gotDiaries.Success = False Then Return gotDiaries

            'For each Master Diary entry create a corresponding LK entry
            For Each diary In gotDiaries.ModelList.Where(Function(d) d.DiaryKind = "Master").ToList()
                ' No identifier of the source entry is copied, and SubLocation marks where the
                ' entry came from.
                preparedDiaries.Add(New LKDiaryModel With {.AcademicYear = diary.AcademicYear,
                                                           .AcademicYearTerm = diary.AcademicYearTerm,
                                                           .ActivityPlanYear = diary.ActivityPlanYear,
                                                           .ContactCategory = diary.ContactCategory,
                                                           .Owner = diary.Owner,
                                                           .StartDateTime = diary.StartDateTime,
                                                           .Duration = diary.Duration,
                                                           .VenueRoom = diary.VenueRoom,
                                                           .SessionNo = diary.SessionNo,
                                                           .MakeUp = diary.MakeUp,
                                                           .SubLocation = "WebAddPupilFromMasterVenue"})
            Next

        End Using

        'Call the Schedule Manager to make sure that the schedule changes are allowed and to log the changes.
        Using scheduleMana As New DiaryManager

            ' If no Master entries were found, an empty list is still passed on.
            Dim okToWrite = scheduleMana.AddPupilToDiary(preparedDiaries, ActivityPlanDsc, VenueName, PupilActivityID)

            If okToWrite.Success = False Then Return okToWrite

            Using DiaryDP As New DiaryProxy(Me.APIKey, False, True)
                ' Saves the manager's returned list rather than preparedDiaries, so whatever it
                ' changed is what gets written.
                Return Await DiaryDP.UpdateDiaryModelListAsync(okToWrite.ModelList)
            End Using

        End Using

    End Function

End Class
