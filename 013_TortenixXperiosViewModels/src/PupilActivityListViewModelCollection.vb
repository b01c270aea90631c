' Prepares the pupil activity list view model for use: shared lookups load once, then, unless the
' instance is a dependancy view model, each list lookup loads in turn and the academic year filter
' defaults to the current year. Every step awaits the previous one, so later steps can read
' lookups that earlier steps fetched.
Imports Tortenix.Xperios.Client.Extensions
Imports Tortenix.Xperios.Core

Partial Public Class PupilActivityViewModelCollection : Inherits ListBaseViewModelCollection(Of IPupilActivityViewModel) : Implements IPupilActivityViewModelCollection, IActivityClientViewModel, IExcelViewModel

    ''' <summary>
    ''' Safe to call repeatedly for shared lookups, but each call reloads every list lookup and
    ''' resets the academic year filter.
    ''' </summary>
    Public Async Function InitViewModelAsync() As System.Threading.Tasks.Task(Of ServerReplyContext)

        ' LookupsLoaded gates the shared lookups so a second call skips that round trip.
        If Not Me.LookupsLoaded Then

            Await Me.LoadLookupsAsync()

        End If

        ' A dependancy view model skips every list lookup and keeps whatever FilteredAcademicYear
        ' it already had.
        If Not Me.IsDependancyViewModel Then

            ' Each load is awaited before the next starts, so the loads run one after another,
            ' never in parallel, and a failing load stops the ones after it.
            Await Me.LoadListLookupsAsync(VMPupilActivityListLookupEnum.ExamBoard)
            Await Me.LoadListLookupsAsync(VMPupilActivityListLookupEnum.Genre)
            Await Me.LoadListLookupsAsync(VMPupilActivityListLookupEnum.LearningDuration)
            Await Me.LoadListLookupsAsync(VMPupilActivityListLookupEnum.Subject)
            Await Me.LoadListLookupsAsync(VMPupilActivityListLookupEnum.Activity)
            Await Me.LoadListLookupsAsync(VMPupilActivityListLookupEnum.ServiceType)

            Await Me.LoadListLookupsAsync(VMPupilActivityListLookupEnum.AcademicYear)

            Await Me.LoadListLookupsAsync(VMPupilActivityListLookupEnum.AcademicYearTerm)
            Await Me.LoadListLookupsAsync(VMPupilActivityListLookupEnum.ActivityRate)
            Await Me.LoadListLookupsAsync(VMPupilActivityListLookupEnum.Audition)
            Await Me.LoadListLookupsAsync(VMPupilActivityListLookupEnum.Bursary)
            Await Me.LoadListLookupsAsync(VMPupilActivityListLookupEnum.Centre)
            Await Me.LoadListLookupsAsync(VMPupilActivityListLookupEnum.Event)

            Await Me.LoadListLookupsAsync(VMPupilActivityListLookupEnum.ExamBoardCentre)
            Await Me.LoadListLookupsAsync(VMPupilActivityListLookupEnum.ExamBoardGrade)
            Await Me.LoadListLookupsAsync(VMPupilActivityListLookupEnum.ExamSession)
            Await Me.LoadListLookupsAsync(VMPupilActivityListLookupEnum.[Group])

            Await Me.LoadListLookupsAsync(VMPupilActivityListLookupEnum.LedgerCode)
            Await Me.LoadListLookupsAsync(VMPupilActivityListLookupEnum.TortenixForm)
            Await Me.LoadListLookupsAsync(VMPupilActivityListLookupEnum.ProspectusItem)
            Await Me.LoadListLookupsAsync(VMPupilActivityListLookupEnum.Pupil)
            Await Me.LoadListLookupsAsync(VMPupilActivityListLookupEnum.Remission)
            Await Me.LoadListLookupsAsync(VMPupilActivityListLookupEnum.Subsidy)
            Await Me.LoadListLookupsAsync(VMPupilActivityListLookupEnum.ResourceGroup)

            Await Me.LoadListLookupsAsync(VMPupilActivityListLookupEnum.ResourceType)
            Await Me.LoadListLookupsAsync(VMPupilActivityListLookupEnum.School)
            Await Me.LoadListLookupsAsync(VMPupilActivityListLookupEnum.[Study])

            Await Me.LoadListLookupsAsync(VMPupilActivityListLookupEnum.Teacher)

            Await Me.LoadListLookupsAsync(VMPupilActivityListLookupEnum.User)

            ' The query reads AvailableAcademicYearLK only after every load above has finished.
            ' FirstOrDefault leaves FilteredAcademicYear as Nothing when no year matches; with
            ' years 2023 and 2024 and current number 2024, the 2024 entry is chosen.
            Me.FilteredAcademicYear = (From o In Me.AvailableAcademicYearLK Where o.AcademicYearNo = ViewModels.XperiosViewModel.CurrentAcademicYearNo).FirstOrDefault

        End If

        ' The reply is always a new context; nothing from the loads is passed back in it.
        Return New ServerReplyContext

    End Function

End Class
