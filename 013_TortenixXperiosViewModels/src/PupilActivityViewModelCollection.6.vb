Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Records


Partial Public Class PupilActivityViewModelCollection
    Inherits ListBaseViewModelCollection(Of IPupilActivityViewModel)
    Implements IPupilActivityViewModelCollection, IActivityClientViewModel, IExcelViewModel

    ''' <summary>
    ''' Makes the activity current and the chosen related invoice the ledger's current item.
    ''' </summary>
    Public Async Function ChangeCurrentPupilActivity(PupilActivityViewModel As IPupilActivityViewModel, RelatedInvoice As DLInvoiceViewModel) As Task
        If Not Equals(CurrentListViewModel, PupilActivityViewModel) Then Await SetCurrentListItemAsync(PupilActivityViewModel)
        Await ContactLedgerViewModelCollection.SetCurrentListItemAsync(RelatedInvoice)
    End Function

    ''' <summary>
    ''' Loads the tuition applications of the plan year's activity plan and academic year
    ''' </summary>
    Public Async Function PupilActivityLookupByActivityPlanAsync(ActivityPlanYearViewModel As ActivityPlanYearViewModel) As Task(Of ServerReplyContext)

        Using TuitionApplicantProxy = New TuitionApplicantProxy
            Dim LKTuitionList = Await TuitionApplicantProxy.TuitionApplicantLookupByActivityPlanAcademicYearAsync(ActivityPlanYearViewModel.ActivityPlan, ActivityPlanYearViewModel.AcademicYear)
            If Not LKTuitionList.Success Then Return LKTuitionList.ToServerReplyContext
            For Each LKModel In LKTuitionList.ModelList
                If Not (From VM In Me.VmList Where VM.ID = LKModel.ID).Any Then
                    Dim VM = New TuitionApplicantViewModel(Me, True, Nothing, Nothing, False)
                    VM.LKViewModel = New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = LKModel}
                End If
            Next
        End Using

        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Loads a list of all activity for a specific pupil and store it in a list
    ''' </summary>
    Public Async Function LoadPupilActivityAsync(PupilID As Guid) As Task(Of ServerReplyContext)

        ' The loading flag stays set across all seven lookups and is cleared only after the
        ' last one.
        Me.LoadingPupilActivitytList = True

        'Load audition applications
        Using AuditionProxy = New AuditionApplicantProxy
            Dim LKList = Await AuditionProxy.AuditionApplicantLookupByPupilIDAsync(PupilID)
            ' A failed lookup skips only this kind of activity; the remaining kinds still
            ' load.
            If LKList.Success Then
                For Each LKModel In LKList.ModelList
                    ' The check covers every item in VmList, whatever its kind, so an ID
                    ' already held by any activity is skipped.
                    If Not (From VM In Me.VmList Where VM.ID = LKModel.ID).Any Then
                        Dim LKViewModel = New LKAuditionApplicantViewModel With {.LKAuditionApplicantModel = LKModel}
                        Dim VM = New AuditionApplicantViewModel(Me, True, Nothing, LKViewModel, False)
                    End If
                Next
            End If
        End Using
        'Load event delegate
        Using EventDelegateProxy = New EventDelegateProxy
            Dim LKList = Await EventDelegateProxy.EventDelegateLookupByPupilIDAsync(PupilID)
            If LKList.Success Then
                For Each LKModel In LKList.ModelList
                    If Not (From VM In Me.VmList Where VM.ID = LKModel.ID).Any Then
                        Dim LKViewModel = New LKEventDelegateViewModel With {.LKEventDelegateModel = LKModel}
                        Dim VM = New EventDelegateViewModel(Me, True, Nothing, LKViewModel, False)
                    End If
                Next
            End If
        End Using
        'Load exam session applications
        Using ExamSessionApplicantProxy = New ExamSessionApplicantProxy
            Dim LKListExamSessionApplicant = Await ExamSessionApplicantProxy.ExamSessionApplicantLookupByPupilIDAsync(PupilID)
            If LKListExamSessionApplicant.Success Then
                For Each LKModel In LKListExamSessionApplicant.ModelList
                    If Not (From VM In Me.VmList Where VM.ID = LKModel.ID).Any Then
                        Dim LKViewModel = New LKExamSessionApplicantViewModel With {.LKExamSessionApplicantModel = LKModel}
                        Dim VM = New ExamSessionApplicantViewModel(Me, True, Nothing, LKViewModel, False)
                    End If
                Next
            End If
        End Using
        'Load study member
        Using StudyMemberProxy = New StudyMemberProxy
            Dim LKStudyMemberList = Await StudyMemberProxy.StudyMemberLookupByPupilIDAsync(PupilID)
            If LKStudyMemberList.Success Then
                For Each LKModel In LKStudyMemberList.ModelList
                    If Not (From VM In Me.VmList Where VM.ID = LKModel.ID).Any Then
                        Dim LKViewModel = New LKStudyMemberViewModel With {.LKStudyMemberModel = LKModel}
                        Dim VM = New StudyMemberViewModel(Me, True, Nothing, LKViewModel, False)
                    End If
                Next
            End If
        End Using
        'Load group member
        Using GroupMemberProxy = New GroupMemberProxy
            Dim LKGroupMemberList = Await GroupMemberProxy.GroupMemberLookupByPupilIDAsync(PupilID)
            If LKGroupMemberList.Success Then
                For Each LKModel In LKGroupMemberList.ModelList
                    If Not (From VM In Me.VmList Where VM.ID = LKModel.ID).Any Then
                        ' The LK view model is given after construction, because the
                        ' constructor receives Nothing in that slot.
                        Dim VM = New GroupMemberViewModel(Me, True, Nothing, Nothing, False)
                        VM.LKViewModel = New LKGroupMemberViewModel With {.LKGroupMemberModel = LKModel}
                    End If
                Next
            End If
        End Using
        'Load tuition application
        Using TuitionApplicantProxy = New TuitionApplicantProxy
            Dim LKTuitionList = Await TuitionApplicantProxy.TuitionApplicantLookupByPupilIDAsync(PupilID)
            If LKTuitionList.Success Then
                For Each LKModel In LKTuitionList.ModelList
                    If Not (From VM In Me.VmList Where VM.ID = LKModel.ID).Any Then
                        ' As with group members, the LK view model is set after construction
                        ' rather than passed in.
                        Dim VM = New TuitionApplicantViewModel(Me, True, Nothing, Nothing, False)
                        VM.LKViewModel = New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = LKModel}
                    End If
                Next
            End If
        End Using
        'Load hire
        Using HireProxy = New HireProxy
            Dim LKHireList = Await HireProxy.HireLookupByPupilIDAsync(PupilID)
            If LKHireList.Success Then
                For Each LKModel In LKHireList.ModelList
                    If Not (From VM In Me.VmList Where VM.ID = LKModel.HireID).Any Then
                        Dim LKViewModel = New LKHireViewModel With {.LKHireModel = LKModel}
                        Dim VM = New HireViewModel(Me, True, Nothing, LKViewModel, False)
                    End If
                Next
            End If
        End Using

        Me.LoadingPupilActivitytList = False

        ' The caller gets a fresh reply context, so a failed lookup is not reported through
        ' the return value.
        Return New ServerReplyContext()

    End Function

End Class
