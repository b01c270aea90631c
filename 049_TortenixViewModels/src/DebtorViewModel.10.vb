' Builds a combined activity list for one debtor and keeps it in PupilActivityViewModelCollection.
' It first loads the list lookups, then runs seven fetches in a fixed order: audition applicants,
' event delegates, exam applicants, study members, group members, tuition applicants and hires.
' Each fetch uses its own collection, and its items are appended to the shared vmList. A failed
' fetch shows an error message, but the fetches after it still run. The whole load is guarded by
' the shared collection being Nothing, so it runs at most once per view model.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class DebtorViewModel
    Inherits RecordCardBaseViewModel(Of DebtorModel)
    Implements IContactTypeViewModel

#Region "Regions"

#Region "Enumerations"

    ''' <summary>
    ''' Values are numbered explicitly from 0 to 8 and passed to LoadListLookups. The activity load
    ''' below requests only six of them.
    ''' </summary>
    Public Enum vmDebtorListLookupEnum
        ExamBoard = 0
        LeaveReason = 1
        DiscountCode = 2
        LearningDuration = 3
        Genre = 4
        Subject = 5
        LedgerCode = 6
        VATCode = 7
        ServiceType = 8
    End Enum

    ''' <summary>
    ''' No values are given, so by declaration order TabDetail is 0, TabActivity is 1 and TabLedger
    ''' is 2.
    ''' </summary>
    Private Enum TabIndexEnum
        TabDetail
        TabActivity
        TabLedger
    End Enum

#End Region

#End Region

    ''' <summary>
    ''' Every fetch is awaited in sequence, so the activity kinds are appended in a fixed order and
    ''' never interleave. The result is the reply of the last fetch that ran, which is the hires
    ''' fetch. An earlier failure is shown to the user but is not carried in the returned reply.
    ''' </summary>
    Public Async Function LoadDebtorActivityAsync() As Task(Of ServerReplyContext)

        Dim ServerReply As New ServerReplyContext

        ' The collection is created only inside this block, so once it exists, later calls skip
        ' all loading. They return the fresh ServerReplyContext created above, untouched.
        If PupilActivityViewModelCollection Is Nothing Then
            'load lookups for pupil fields.
            Await LoadListLookups(vmDebtorListLookupEnum.LeaveReason)

            ' The lookups are awaited one at a time before any fetch starts. The audition fetch
            ' below takes LearningDurationLK, GenreLK, SubjectLK and ExamBoardLK as arguments, so
            ' it needs them loaded first.
            Await LoadListLookups(vmDebtorListLookupEnum.ExamBoard)

            Await LoadListLookups(vmDebtorListLookupEnum.DiscountCode)

            Await LoadListLookups(vmDebtorListLookupEnum.LearningDuration)

            Await LoadListLookups(vmDebtorListLookupEnum.Genre)

            Await LoadListLookups(vmDebtorListLookupEnum.Subject)

            'PupilActivityViewModelCollection is an Observable collection of PupilActivityViewModel(s)
            PupilActivityViewModelCollection = New PupilActivityViewModelCollection

            ' Every item added below is loaded by Me.Debtor, so the grid is set to show pupil
            ' details but not the debtor.
            PupilActivityViewModelCollection.ShowPupilDetailsInGrid = True

            PupilActivityViewModelCollection.ShowDebtor = False

            'get audition applicants 
            Dim vmAuditionApplicantViewModelCollection As _
                New AuditionApplicantViewModelCollection(Me,
                                                          Me.ParentContainerViewModel,
                                                          Me,
                                                          False)

            vmAuditionApplicantViewModelCollection.ShowDebtor = False

            ' The reply variable is overwritten by each fetch in turn. Only the success flag of
            ' the fetch just made decides whether its items are copied.
            ServerReply = Await vmAuditionApplicantViewModelCollection.LoadApplicantsByDebtorAsync(Me.Debtor,
                                                                            Me.LearningDurationLK,
                                                                            Me.GenreLK,
                                                                            Me.SubjectLK,
                                                                            Me.ExamBoardLK, Me.FinanceManager)

            ' On success, each loaded item is added as an IPupilActivityViewModel. The interface
            ' is what lets all seven activity types share one list.
            If ServerReply.Success Then


                For Each vmAuditionApplicant As IPupilActivityViewModel In vmAuditionApplicantViewModelCollection.vmList

                    PupilActivityViewModelCollection.vmList.Add(vmAuditionApplicant)

                Next
            Else
                ' Failure only reports the error. Processing goes on to the event delegates, so
                ' the list may be partial.
                BaseViewModel.DisplayErrorMessage("Get Audition Applicants", ServerReply.ErrorContext)
            End If

            'get event delegates
            Dim vmEventDelegateViewModelCollection As _
               New EventDelegateViewModelCollection(Me,
                                                         Me.ParentContainerViewModel,
                                                         Me,
                                                         False)

            vmEventDelegateViewModelCollection.ShowDebtor = False

            ' Event delegates need only the debtor and finance manager; no lookups are passed.
            ServerReply = Await vmEventDelegateViewModelCollection.LoadDelegatesByDebtorAsync(Me.Debtor, Me.FinanceManager)

            If ServerReply.Success Then


                For Each vmEventDelegate As IPupilActivityViewModel In vmEventDelegateViewModelCollection.vmList

                    PupilActivityViewModelCollection.vmList.Add(vmEventDelegate)

                Next
            Else
                BaseViewModel.DisplayErrorMessage("Get Event Delegates", ServerReply.ErrorContext)
            End If

            'get exam applicants
            Dim vmExamSessionApplicantViewModelCollection As _
                New ExamSessionApplicantViewModelCollection(Me,
                                                      Me.ParentContainerViewModel,
                                                      Me,
                                                           False)

            ' This collection is used without a ShowDebtor setting, unlike the other fetches here.
            ServerReply = Await vmExamSessionApplicantViewModelCollection.LoadApplicantsByDebtorAsync(Me.Debtor, Me.FinanceManager)
            If ServerReply.Success Then


                For Each vmExamSessionApplicant As IPupilActivityViewModel In vmExamSessionApplicantViewModelCollection.vmList

                    PupilActivityViewModelCollection.vmList.Add(vmExamSessionApplicant)

                Next
            Else
                BaseViewModel.DisplayErrorMessage("Get Exam Applicants", ServerReply.ErrorContext)
            End If

            'get study members
            Dim vmStudyMemberViewModelCollection As _
               New StudyMemberViewModelCollection(Me,
                                                     Me.ParentContainerViewModel,
                                                     Me,
                                                     False)

            vmStudyMemberViewModelCollection.ShowDebtor = False

            ' Study members are the one fetch that takes AvailableLeaveReasonLK, passed ahead of
            ' the debtor.
            ServerReply = Await vmStudyMemberViewModelCollection.LoadStudyMembersByDebtorAsync(Me.AvailableLeaveReasonLK, Me.Debtor, Me.FinanceManager)
            If ServerReply.Success Then


                ' The loop variable is typed as StudyMemberViewModel rather than the interface so
                ' that UseAs can be set before the item is added.
                For Each vmStudyMember As StudyMemberViewModel In vmStudyMemberViewModelCollection.vmList

                    ' Each study member is tagged as reached through a pupil before it enters the
                    ' shared list.
                    vmStudyMember.UseAs = StudyMemberViewModel.UseAsEnum.StudyMemberViaPupil

                    PupilActivityViewModelCollection.vmList.Add(vmStudyMember)

                Next
            Else
                BaseViewModel.DisplayErrorMessage("Get Study Members", ServerReply.ErrorContext)
            End If

            'get group members
            Dim vmGroupMemberViewModelCollection As _
               New GroupMemberViewModelCollection(Me,
                                                     Me.ParentContainerViewModel,
                                                     Me,
                                                     False)


            vmGroupMemberViewModelCollection.ShowDebtor = False

            ' Group members follow the same pattern: load by debtor, then append on success.
            ServerReply = Await vmGroupMemberViewModelCollection.LoadMembersByDebtorAsync(Me.Debtor, Me.FinanceManager)
            If ServerReply.Success Then


                For Each vmGroupMember As IPupilActivityViewModel In vmGroupMemberViewModelCollection.vmList

                    PupilActivityViewModelCollection.vmList.Add(vmGroupMember)

                Next
            Else
                BaseViewModel.DisplayErrorMessage("Get Group Members", ServerReply.ErrorContext)
            End If

            'get tuition applicants
            Dim vmTuitionApplicantViewModelCollection As _
                New TuitionApplicantViewModelCollection(Me,
                                                      Me.ParentContainerViewModel,
                                                      Me,
                                                           False)

            vmTuitionApplicantViewModelCollection.ShowDebtor = False

            ' Tuition applicants are appended after group members, keeping the fixed source order
            ' in vmList.
            ServerReply = Await vmTuitionApplicantViewModelCollection.LoadApplicantsByDebtorAsync(Me.Debtor, Me.FinanceManager)
            If ServerReply.Success Then


                For Each vmTuitionApplicant As IPupilActivityViewModel In vmTuitionApplicantViewModelCollection.vmList

                    PupilActivityViewModelCollection.vmList.Add(vmTuitionApplicant)

                Next
            Else
                BaseViewModel.DisplayErrorMessage("Get Tuition", ServerReply.ErrorContext)
            End If

            'get Hires
            Dim vmHireViewModelCollection As _
                New HireViewModelCollection(Me,
                                                      Me.ParentContainerViewModel,
                                                      Me,
                                                           False)

            vmHireViewModelCollection.ShowDebtor = False

            ' Hires are the last fetch, so their reply is the one this method returns.
            ServerReply = Await vmHireViewModelCollection.LoadHiresByDebtorAsync(Me.Debtor, Me.FinanceManager)
            If ServerReply.Success Then


                For Each vmHire As IPupilActivityViewModel In vmHireViewModelCollection.vmList

                    PupilActivityViewModelCollection.vmList.Add(vmHire)

                Next
            Else
                BaseViewModel.DisplayErrorMessage("Get Hires", ServerReply.ErrorContext)
            End If



            ' This runs only after all seven sources have been appended, so the selection call
            ' sees the complete list. It runs even if some fetches failed.
            Me.PupilActivityViewModelCollection.SetSelected(-1, True)
            ' Items were added straight into vmList, so a change notification for vmFilteredList
            ' is raised here so that bindings re-read the filtered view.
            PupilActivityViewModelCollection.RaisePropertyChanged("vmFilteredList")

        End If

        ' On a repeat call this is the untouched reply created at the start, not the result of an
        ' earlier load.
        Return ServerReply


    End Function

End Class
