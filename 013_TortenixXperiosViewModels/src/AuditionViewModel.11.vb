' Drives an audition record's tabs, loading applicant lists and lookups only when a tab first
' needs them, and autosaves the audition with its related lists. Tab 1 sets PupilActivityLoaded so
' its full load runs once. Tab 7 shares the same applicant collection with the statistics view
' model. Tabs other than 1, 7 and 8 clear OnPupilActivityListTab, so tab 7 reloads applicants on
' its next visit. Saving runs applicants, contact ledger and contact activities, then the
' audition's own lists through SaveRelatedRecordsAsync.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.CoreEnums
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.GlobalDefaultsKey
Imports Tortenix.Xperios.Core.Utils.Generic
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Partial Public Class AuditionViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityServiceViewModel

    Public Overrides Async Function TabIndexChangedAsync(NewTabIndex As Integer) As Task

        Select Case NewTabIndex
            Case 1
                ' On later visits to tab 1 only the list flag is set; the lookups, the filter and
                ' the applicant load run on the first visit only.
                If PupilActivityLoaded Then
                    AuditionApplicantViewModelCollection.OnPupilActivityListTab = True
                Else
                    PupilActivityLoaded = True
                    ' The three lookups are each awaited in turn before the applicant load starts.
                    Await LoadListLookupsAsync(VMAuditionListLookupEnum.LeaveReason)
                    Await LoadListLookupsAsync(VMAuditionListLookupEnum.DiscountCode)
                    Await LoadListLookupsAsync(VMAuditionListLookupEnum.LearningDuration)

                    AuditionApplicantViewModelCollection.FilterBy = PupilActivityViewModelCollection.FilterByEnum.FilterByAudition
                    AuditionApplicantViewModelCollection.FilteredKey = Audition
                    ' Takes the first academic year entry whose number matches the current one;
                    ' FirstOrDefault gives Nothing when none matches.
                    AuditionApplicantViewModelCollection.FilteredAcademicYear = AvailableAcademicYearLK.Where(Function(x) x.AcademicYearNo = XperiosViewModel.CurrentAcademicYearNo).FirstOrDefault
                    Await AuditionApplicantViewModelCollection.LoadAuditionApplicantsByAuditionAsync(Audition, LearningDurationLK, GenreLK, SubjectLK, ExamBoardLK)
                    AuditionApplicantViewModelCollection.OnPupilActivityListTab = True
                    AuditionApplicantViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.SetToCurrent)
                    ToolbarCoordinator.RefreshToolbarOnce()
                End If
                AuditionApplicantViewModelCollection.OnPupilActivityListTab = True
            Case 7
                ' If tab 1 has already loaded and flagged the applicant list, it is reused as it
                ' is. Otherwise the collection is created if missing, loaded with two lookups,
                ' flagged, and given to the statistics view model.
                If AuditionApplicantViewModelCollection.OnPupilActivityListTab Then

                Else
                    If AuditionApplicantViewModelCollection Is Nothing Then
                        AuditionApplicantViewModelCollection = New AuditionApplicantViewModelCollection(Me, Me, True)
                    End If
                    Await LoadListLookupsAsync(VMAuditionListLookupEnum.LeaveReason)
                    Await LoadListLookupsAsync(VMAuditionListLookupEnum.DiscountCode)
                    Await AuditionApplicantViewModelCollection.LoadAuditionApplicantsByAuditionAsync(Audition, LearningDurationLK, GenreLK, SubjectLK, ExamBoardLK)
                    AuditionApplicantViewModelCollection.OnPupilActivityListTab = True
                    AttendeesStatisticsViewModel.PupilActivityViewModelCollection = AuditionApplicantViewModelCollection

                End If
                ' Statistics are worked out once; after StatsCalculated is set, later visits to
                ' tab 7 skip the calculation.
                If AttendeesStatisticsViewModel.StatsCalculated Then

                Else
                    Await AttendeesStatisticsViewModel.CalculateStatisticsAsync
                End If
            Case 8
                If PupilActivityLoaded Then
                Else
                    ' Runs only while PupilActivityLoaded is false and passes Nothing for all four
                    ' lookups. Because this branch does not set the flag, each visit reloads until
                    ' tab 1 has been opened.
                    Await AuditionApplicantViewModelCollection.LoadAuditionApplicantsByAuditionAsync(Audition, Nothing, Nothing, Nothing, Nothing)

                    ' Raised so that bindings read TimeSlotApplicantLists again after the reload.
                    RaisePropertyChanged(NameOf(TimeSlotApplicantLists))
                End If
            Case Else
                ' Clearing the flag here makes tab 7 take its loading branch the next time it is
                ' opened.
                AuditionApplicantViewModelCollection.OnPupilActivityListTab = False
        End Select
        ' The toolbar is refreshed after every tab change, whichever case ran.
        ToolbarCoordinator.RefreshToolbarOnce()
    End Function

    Public Overrides Async Function SelectCheckBoxAsync() As Task

        ' Toggles the check boxes. When they are hidden, the selected item is made the current
        ' list item again.
        AuditionApplicantViewModelCollection.ShowSelectCheckBox = Not AuditionApplicantViewModelCollection.ShowSelectCheckBox
        If AuditionApplicantViewModelCollection.ShowSelectCheckBox = False Then
            Await AuditionApplicantViewModelCollection.SetCurrentListItemAsync(AuditionApplicantViewModelCollection.SelectedDataItem, True)
        End If
    End Function

    Public Overrides Async Function AfterUpdateUserCodeAsync() As Task(Of ServerReplyContext)
        ' Replaced only when an applicant collection exists; the code below never reads this
        ' reply.
        Dim NewContext As New ServerReplyContext
        If AuditionApplicantViewModelCollection IsNot Nothing Then
            NewContext = Await AuditionApplicantViewModelCollection.UpdateListAsync(ObjectStateActionEnum.AutosaveRecord)
        End If

        ' Only the ledger's reply and the later replies decide whether saving goes on.
        Dim ReplyContext = Await ContactLedgerViewModelCollection.UpdateListAsync(ObjectStateActionEnum.AutosaveRecord)

        If ReplyContext.Success Then

            ' When there is no activity collection, the ledger's reply carries forward unchanged.
            If ContactActivityViewModelCollection Is Nothing Then
            Else
                ReplyContext = Await ContactActivityViewModelCollection.UpdateListAsync(ObjectStateActionEnum.AutosaveRecord)
            End If

        End If
        ' The related lists are saved only after every earlier reply that was checked succeeded;
        ' otherwise the failing reply is returned.
        Return If(ReplyContext.Success, Await SaveRelatedRecordsAsync(), ReplyContext)

    End Function
    Public Overrides Async Function DropExecuteAsync(DropDetail As DropDetail) As Task


    End Function

    ''' <summary>
    ''' The audition's own lists (subjects, genres, time slots, items and exam boards) are written
    ''' after its applicants, ledger and activities. The first failing list stops the rest and its
    ''' reply is returned.
    ''' </summary>
    Private Async Function SaveRelatedRecordsAsync() As Task(Of ServerReplyContext)
        ' If every collection is Nothing, this new context is returned as it is.
        Dim ReplyContext As New ServerReplyContext
        If AuditionSubjectViewModelCollection IsNot Nothing Then ReplyContext = Await AuditionSubjectViewModelCollection.UpdateListAsync(ObjectStateActionEnum.AutosaveRecord)
        If ReplyContext.Success AndAlso AuditionGenreViewModelCollection IsNot Nothing Then ReplyContext = Await AuditionGenreViewModelCollection.UpdateListAsync(ObjectStateActionEnum.AutosaveRecord)
        If ReplyContext.Success AndAlso AuditionTimeSlotViewModelCollection IsNot Nothing Then ReplyContext = Await AuditionTimeSlotViewModelCollection.UpdateListAsync(ObjectStateActionEnum.AutosaveRecord)
        If ReplyContext.Success AndAlso AuditionItemViewModelCollection IsNot Nothing Then ReplyContext = Await AuditionItemViewModelCollection.UpdateListAsync(ObjectStateActionEnum.AutosaveRecord)
        If ReplyContext.Success AndAlso AuditionExamBoardViewModelCollection IsNot Nothing Then ReplyContext = Await AuditionExamBoardViewModelCollection.UpdateListAsync(ObjectStateActionEnum.AutosaveRecord)
        Return ReplyContext
    End Function
End Class
