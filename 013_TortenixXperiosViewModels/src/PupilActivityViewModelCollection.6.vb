' Builds a pupil's activity list from several server lookups, and keeps the current activity in
' step with the contact ledger. LoadPupilActivityAsync queries seven activity kinds by pupil ID in
' a fixed order. PupilActivityLookupByActivityPlanAsync reads diary entries, event delegates and,
' through TuitionApplicantLookupByActivityPlanYearAsync, tuition applications for one plan year.
' Each loader wraps a reply item in a typed view model that is built with this collection. It
' skips any item whose ID is already in VmList, so an ID already held keeps its existing view
' model.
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
        ' The equality check avoids setting the same activity current again. The ledger line below
        ' still runs either way.
        If Not Equals(CurrentListViewModel, PupilActivityViewModel) Then Await SetCurrentListItemAsync(PupilActivityViewModel)
        ' This runs even when the activity was already current, so picking another invoice on the
        ' same activity still moves the ledger.
        Await ContactLedgerViewModelCollection.SetCurrentListItemAsync(RelatedInvoice)
    End Function

    Public Async Function PupilActivityLookupByActivityPlanAsync(ActivityPlanYearViewModel As ActivityPlanYearViewModel) As Task(Of ServerReplyContext)

        Dim DiaryProxy As DiaryProxy

        DiaryProxy = New DiaryProxy

        ' Both diary reads are sent before either reply is checked, so a failed count does not
        ' stop the list request from being made.
        Dim ServerModelRCDiaryCount = Await DiaryProxy.DiaryCountByActivityplanYearIDAsync(ActivityPlanYearViewModel.ActivityPlanYearID, True) 'newest before oldest
        ' The request asks for page 1 with a page size of 100000, so in practice one call returns
        ' the whole plan year.
        Dim ServerModelRCDiary = Await DiaryProxy.DiarySummaryLKListByActivityPlanYearIDAsync(ActivityPlanYearViewModel.ActivityPlanYearID, 1, 100000, True) 'newest before oldest

        ' Diary items are only walked when both the count and the list reads succeed. A failed
        ' count skips the loop even if the list came back.
        If ServerModelRCDiaryCount.Success Then
            If ServerModelRCDiary.Success Then

                For Each LKDiaryItem As LKDiaryModel In ServerModelRCDiary.ModelList

                    Dim TeacherSummaryList As New List(Of ITeacherSummary)

                    ' A missing teacher summary list leaves an empty list for every diary item.
                    ' When it is present, only summaries whose EntityID equals this diary's ID are
                    ' kept.
                    If ServerModelRCDiary.TeacherSummaryList IsNot Nothing Then
                        TeacherSummaryList = (From item In ServerModelRCDiary.TeacherSummaryList.ToList
                                              Where item.EntityID = LKDiaryItem.DiaryID).ToList
                    End If

                    Dim LKContact As LKContactModel

                    ' The responsible creator is preferred. The plain creator is only looked for
                    ' when no responsible creator is listed. If several match, the first one in
                    ' LKContactList wins.
                    LKContact = (From item In LKDiaryItem.LKContactList
                                 Where item.ContactTypeID = CORE_CONTACTTYPEENUM.RESPONSIBLECREATOR).FirstOrDefault()

                    If LKContact Is Nothing Then
                        LKContact = (From item In LKDiaryItem.LKContactList
                                     Where item.ContactTypeID = CORE_CONTACTTYPEENUM.CREATOR).FirstOrDefault()
                    End If

                    ' The contact is only fetched from the server when either kind of creator was
                    ' found, so diaries with neither cost no extra call.
                    If LKContact IsNot Nothing Then

                        Dim ContactProxy = New ContactProxy
                        Dim ContactServerRC As ServerModelReplyContext(Of ContactModel)

                        ContactServerRC = Await ContactProxy.ContactByIDAsync(LKContact.ContactID)

                        If ContactServerRC.Success = True Then

                        End If

                    End If

                    ' The ID check is made against every view model in VmList, whatever its kind.
                    If Not (From item In Me.VmList Where item.ID = LKDiaryItem.DiaryID).Any Then


                    End If


                Next
            End If

        End If

        Dim ServerModelRCDiaryEvent As ServerLKModelListReplyContext(Of LKEventDelegateModel)

        Dim EventDelegateProxy As EventDelegateProxy

        EventDelegateProxy = New EventDelegateProxy


        ' Event delegates are read whatever happened to the diary reads. Their outcome, like the
        ' diary outcome, never reaches the returned reply.
        ServerModelRCDiaryEvent = Await EventDelegateProxy.EventDelegateLookupByActivityPlanYearIDAsync(ActivityPlanYearViewModel.ActivityPlanYearID, True) 'newest before oldest

        If ServerModelRCDiaryEvent.Success Then

            For Each LKDiaryeventItem As LKEventDelegateModel In ServerModelRCDiaryEvent.ModelList

                If Not (From item In Me.VmList Where item.ID = LKDiaryeventItem.EventDelegateID).Any Then


                End If

            Next
        End If

        ' The plan year's tuition applications go into the list beside what the diary gives; a
        ' failed read of them is the reply.
        Dim Applications = Await TuitionApplicantLookupByActivityPlanYearAsync(ActivityPlanYearViewModel)
        ' Only the tuition read can make this method report failure. Its failed reply is passed
        ' back unchanged.
        If Not Applications.Success Then Return Applications

        ' A fresh reply is returned once the tuition read has succeeded, regardless of how the
        ' diary and event reads went.
        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Loads the tuition applications of the plan year's activity plan and academic year
    ''' </summary>
    Private Async Function TuitionApplicantLookupByActivityPlanYearAsync(ActivityPlanYearViewModel As ActivityPlanYearViewModel) As Task(Of ServerReplyContext)

        ' The Using block disposes the proxy on every exit, including the early return on failure.
        Using TuitionApplicantProxy = New TuitionApplicantProxy
            Dim LKTuitionList = Await TuitionApplicantProxy.TuitionApplicantLookupByActivityPlanAcademicYearAsync(ActivityPlanYearViewModel.ActivityPlan, ActivityPlanYearViewModel.AcademicYear)
            ' If the read fails, nothing is added and the proxy reply is converted for the caller.
            If Not LKTuitionList.Success Then Return LKTuitionList.ToServerReplyContext
            For Each LKModel In LKTuitionList.ModelList
                ' This is a linear scan of VmList for each reply item, so the cost grows with list
                ' size times reply size.
                If Not (From VM In Me.VmList Where VM.ID = LKModel.ID).Any Then
                    ' The lookup view model is assigned after construction here, whereas audition,
                    ' event, exam and study loaders pass it as the fourth constructor argument.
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

        ' The flag is raised for the whole run of seven lookups. It is only cleared at the end if
        ' every await completes without throwing.
        Me.LoadingPupilActivitytList = True

        'Load audition applications
        Using AuditionProxy = New AuditionApplicantProxy
            ' Each kind has its own Using block, so each proxy is disposed before the next kind is
            ' queried. The kinds load one after another, not in parallel.
            Dim LKList = Await AuditionProxy.AuditionApplicantLookupByPupilIDAsync(PupilID)
            ' A failed read for one kind adds nothing for that kind and is not reported. Loading
            ' carries on with the next kind.
            If LKList.Success Then
                For Each LKModel In LKList.ModelList
                    ' The ID test spans all kinds in VmList. For example, an audition whose ID
                    ' equals a hire already listed is skipped.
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
                    ' Hire models are matched on HireID rather than ID, unlike every other kind
                    ' here.
                    If Not (From VM In Me.VmList Where VM.ID = LKModel.HireID).Any Then
                        Dim LKViewModel = New LKHireViewModel With {.LKHireModel = LKModel}
                        Dim VM = New HireViewModel(Me, True, Nothing, LKViewModel, False)
                    End If
                Next
            End If
        End Using

        ' Lowering the flag here means it stays raised if any await above throws.
        Me.LoadingPupilActivitytList = False

        ' The reply is built fresh, so failures of individual kinds never reach the caller.
        Return New ServerReplyContext()

    End Function

End Class
