' Builds pupil activity view models for a debtor or a hire by querying server proxies one after
' another. LoadDebtorActivityAsync raises the loading flag on PupilActivityViewModelCollection and
' awaits seven lookups in sequence. Each lookup sits in its own Using block, so its proxy is
' disposed before the next one is created. For every returned model it constructs a view model
' with this collection as the first argument. TuitionApplicantLookupByHireIDAsync runs a single
' lookup and creates view models only for IDs not already in VmList.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core

Partial Public Class PupilActivityViewModelCollection
    Inherits ListBaseViewModelCollection(Of IPupilActivityViewModel)
    Implements IPupilActivityViewModelCollection, IActivityClientViewModel, IExcelViewModel

    Public Async Function LoadDebtorActivityAsync(ByVal Debtor As Guid) As Task(Of ServerReplyContext)

        ' The flag is set before the first await, so it reads True while the lookups run. It is
        ' cleared at the end only if all seven lookups finish without throwing.
        Me.PupilActivityViewModelCollection.LoadingPupilActivitytList = True

        Using AuditionProxy As New AuditionApplicantProxy

            Dim auditionReply As ServerLKModelListReplyContext(Of LKAuditionApplicantModel) = Await AuditionProxy.AuditionApplicantLookupByDebtorAsync(Debtor)
            ' A failed reply is skipped without being reported, and the method moves on to the
            ' next proxy. Callers therefore cannot tell from the returned result which lookups
            ' failed.
            If auditionReply.Success Then
                For Each model As LKAuditionApplicantModel In auditionReply.ModelList
                    ' Each view model is given this collection as its first argument and an LK
                    ' wrapper around the returned model.
                    Dim vm As AuditionApplicantViewModel = New AuditionApplicantViewModel(Me, True, Nothing, New LKAuditionApplicantViewModel With {.LKAuditionApplicantModel = model}, False)
                Next
            End If

        End Using

        Using EventDelegateProxy As New EventDelegateProxy

            Dim eventDelegateReply As ServerLKModelListReplyContext(Of LKEventDelegateModel) = Await EventDelegateProxy.EventDelegateLookupByDebtorAsync(Debtor)
            If eventDelegateReply.Success Then
                For Each model As LKEventDelegateModel In eventDelegateReply.ModelList
                    Dim vm As EventDelegateViewModel = New EventDelegateViewModel(Me, True, Nothing, New LKEventDelegateViewModel With {.LKEventDelegateModel = model}, False)
                Next
            End If

        End Using

        Using ExamSessionApplicantProxy As New ExamSessionApplicantProxy

            Dim examSessionApplicantReply As ServerLKModelListReplyContext(Of LKExamSessionApplicantModel) = Await ExamSessionApplicantProxy.ExamSessionApplicantLookupByDebtorAsync(Debtor)
            If examSessionApplicantReply.Success Then
                For Each model As LKExamSessionApplicantModel In examSessionApplicantReply.ModelList
                    Dim vm As ExamSessionApplicantViewModel = New ExamSessionApplicantViewModel(Me, True, Nothing, New LKExamSessionApplicantViewModel With {.LKExamSessionApplicantModel = model}, False)
                Next
            End If

        End Using

        Using StudyMemberProxy As New StudyMemberProxy

            Dim studyMemberReply As ServerLKModelListReplyContext(Of LKStudyMemberModel) = Await StudyMemberProxy.StudyMemberLookupByDebtorAsync(Debtor)
            If studyMemberReply.Success Then
                For Each model As LKStudyMemberModel In studyMemberReply.ModelList
                    Dim vm As StudyMemberViewModel = New StudyMemberViewModel(Me, True, Nothing, New LKStudyMemberViewModel With {.LKStudyMemberModel = model}, False)
                Next
            End If

        End Using

        Using GroupMemberProxy As New GroupMemberProxy

            Dim groupMemberReply As ServerLKModelListReplyContext(Of LKGroupMemberModel) = Await GroupMemberProxy.GroupMemberLookupByDebtorAsync(Debtor)
            If groupMemberReply.Success Then
                For Each model As LKGroupMemberModel In groupMemberReply.ModelList
                    Dim vm As GroupMemberViewModel = New GroupMemberViewModel(Me, True, Nothing, New LKGroupMemberViewModel With {.LKGroupMemberModel = model}, False)
                Next
            End If

        End Using

        Using TuitionApplicantProxy As New TuitionApplicantProxy

            Dim tuitionApplicantReply As ServerLKModelListReplyContext(Of LKTuitionApplicantModel) = Await TuitionApplicantProxy.TuitionApplicantLookupByDebtorAsync(Debtor)
            If tuitionApplicantReply.Success Then
                For Each model As LKTuitionApplicantModel In tuitionApplicantReply.ModelList
                    ' Unlike the other activity kinds, the LK wrapper is passed as Nothing here
                    ' and assigned through LKViewModel after construction.
                    Dim vm As TuitionApplicantViewModel = New TuitionApplicantViewModel(Me, True, Nothing, Nothing, False)
                    vm.LKViewModel = New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = model}
                Next
            End If

        End Using
        Using HireProxy As New HireProxy

            Dim hireReply As ServerLKModelListReplyContext(Of LKHireModel) = Await HireProxy.HireLookupByDebtorAsync(Debtor)
            If hireReply.Success Then
                For Each model As LKHireModel In hireReply.ModelList
                    Dim vm As HireViewModel = New HireViewModel(Me, True, Nothing, New LKHireViewModel With {.LKHireModel = model}, False)
                Next
            End If

        End Using


        ' Reached only after every lookup has been awaited in turn; none of them run in parallel.
        Me.PupilActivityViewModelCollection.LoadingPupilActivitytList = False

        ' A fresh reply is returned whatever the individual Success values were.
        Return New ServerReplyContext

    End Function

    Public Async Function TuitionApplicantLookupByHireIDAsync(ByVal HireID As Guid) As Task(Of ServerReplyContext)

        Using TuitionApplicantProxy As New TuitionApplicantProxy

            Dim tuitionApplicantReply As ServerLKModelListReplyContext(Of LKTuitionApplicantModel) = Await TuitionApplicantProxy.TuitionApplicantLookupByHireIDAsync(HireID)
            If tuitionApplicantReply.Success Then
                ' ToList copies VmList once, before the loop. View models created inside the loop
                ' are never added to vms, so two models with the same ID in one reply are not
                ' filtered against each other. For example, if VmList holds IDs A and B and the
                ' reply returns A and C, only C gets a new view model.
                Dim vms As List(Of IPupilActivityViewModel) = Me.VmList.ToList
                For Each model As LKTuitionApplicantModel In tuitionApplicantReply.ModelList
                    ' Matching is by ID only.
                    If Not vms.Where(Function(v) v.ID = model.ID).Any Then
                        Dim vm As TuitionApplicantViewModel = New TuitionApplicantViewModel(Me, True, Nothing, New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = model}, False)
                    End If
                Next
            Else
                ' On failure the lookup reply is converted and returned from inside the Using
                ' block, so the proxy is still disposed.
                Return tuitionApplicantReply.ToServerReplyContext
            End If

        End Using

        ' Reached on success, including when every returned model was already present and nothing
        ' was created.
        Return New ServerReplyContext

    End Function

End Class
