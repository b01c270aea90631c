' Loads study members into this collection from one of four sources: a single member ID, a study,
' a pupil or a debtor. Each loader awaits a StudyMemberProxy call, replaces vmList with a new
' empty ObservableCollection, and wraps each returned LKStudyMemberModel in an
' LKStudyMemberViewModel attached to a new StudyMemberViewModel created with this collection.
' Shared state such as FinanceManager and LeaveReasonLK is set by every loader, and SetSelected
' runs after the list is rebuilt. Only the single-ID loader fetches the leave reason and study
' lookups itself; the other loaders take leave reasons from the caller.
Imports System.Collections.ObjectModel
Imports System.Data.SqlClient
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.ViewModels


Partial Public Class StudyMemberViewModelCollection
    Inherits PupilActivityViewModelCollection


#Region "Methods"

    ''' <summary>
    ''' Stops at the first failing step, shows an error message and returns that step's reply. If
    ''' the member lookup itself fails, nothing else runs and its failed reply is returned with no
    ''' message. On full success the returned reply is the member lookup's own.
    ''' </summary>
    Public Async Function LoadMembersByIDAsync(StudyMember As Guid, FinanceManager As FinanceManager) As Task(Of ServerReplyContext)
        Me.FinanceManager = FinanceManager
        Dim vmStudyMember As StudyMemberViewModel
        Dim dp As New StudyMemberProxy
        Dim Reply1 As ServerLKModelReplyContext(Of LKStudyMemberModel)
        Dim sm As LKStudyMemberModel
        Dim lk As LKStudyMemberViewModel
        Reply1 = Await dp.StudyMemberLookupItemAsync(StudyMember, False)
        ' The list is reset only after the await, so the previous contents stay in place until the
        ' lookup completes.
        Me.vmList = New ObservableCollection(Of IPupilActivityViewModel)
        If Reply1.Success = True Then
            sm = Reply1.Model
            vmStudyMember = New StudyMemberViewModel(Me, True)
            With vmStudyMember
                lk = New LKStudyMemberViewModel
                lk.LKStudyMemberModel = sm
                .LKViewModel = lk
            End With

            ' The leave reason and study lookups are loaded only after this call succeeds; on
            ' failure Reply2 itself is returned.
            Dim Reply2 = Await vmStudyMember.GetItem(0)
            If Reply2.Success = False Then
                DisplayErrorMessage("Error Study Member", Reply2.ErrorContext.ToString)
                Return Reply2

            Else

                Dim dpLeaveReason As New LeaveReasonProxy
                Dim ReplyPr = Await dpLeaveReason.LeaveReasonLookupAsync("", False)
                If ReplyPr.Success = False Then
                    DisplayErrorMessage("Error Loading LeaveReason Lookup", ReplyPr.ErrorContext.ToString)
                    Return ReplyPr.ToServerReplyContext

                Else

                    ' A new list is built on each call, so repeated loads do not accumulate leave
                    ' reasons.
                    Me.LeaveReasonLK = New List(Of LKLeaveReasonViewModel)
                    For Each lr In ReplyPr.ModelList
                        Me.LeaveReasonLK.Add(
                            New LKLeaveReasonViewModel With {.LKLeaveReasonModel = lr})
                    Next

                End If

                ' Get Study LK
                Dim RPS = New StudyProxy
                ' This needs sm from the first lookup, which is why it runs after it. The
                ' resulting StudyLK holds exactly one entry, the member's own study.
                Dim ReplyId = Await RPS.StudyLookupItemAsync(sm.Study, False)
                If ReplyId.Success = False Then
                    DisplayErrorMessage("Error Loading Study Lookup", ReplyId.ErrorContext.ToString)
                    Return ReplyId.ToServerReplyContext

                Else

                    Me.StudyLK = New List(Of LKStudyViewModel)
                    Me.StudyLK.Add(New LKStudyViewModel With {.LKStudyModel = ReplyId.Model})

                End If

                Me.SetSelected(-1, True)

            End If
        End If
        Return Reply1.ToServerReplyContext
    End Function


    ''' <summary>
    ''' No lookups are fetched here; the leave reasons and the study item collection are stored
    ''' exactly as the caller passes them. If the lookup fails, the list stays empty, no message is
    ''' shown, and the failed reply is returned for the caller to handle.
    ''' </summary>
    Public Async Function LoadStudyMembersByStudyAsync(Study As Guid, LeaveReasonLK As List(Of LKLeaveReasonViewModel), StudyItemViewModelCollection As StudyItemViewModelCollection, FinanceManager As FinanceManager) As Task(Of ServerReplyContext)

        Me.FinanceManager = FinanceManager
        Me.LeaveReasonLK = LeaveReasonLK
        Me.StudyItemViewModelCollection = StudyItemViewModelCollection
        Dim vmStudyMember As StudyMemberViewModel
        Dim rps As New StudyMemberProxy
        Dim ReplyLookups = Await rps.StudyMemberLookupByStudyAsync(Study, False)
        Dim StudyMember As LKStudyMemberModel
        Dim lk As LKStudyMemberViewModel
        Me.vmList = New ObservableCollection(Of IPupilActivityViewModel)

        If ReplyLookups.Success Then
            For Each StudyMember In ReplyLookups.ModelList

                ' Carry out transform to view model
                vmStudyMember = New StudyMemberViewModel(Me, True)
                With vmStudyMember
                    lk = New LKStudyMemberViewModel
                    lk.LKStudyMemberModel = StudyMember
                    .LKViewModel = lk
                End With

            Next

        End If

        ' Raised whether or not the lookup succeeded, so bindings to the filtered list refresh in
        ' either case.
        Me.RaisePropertyChanged(NameOf(vmFilteredList))
        Me.SetSelected(-1, True)
        Return ReplyLookups

    End Function


    Public Async Function LoadStudyMembersByPupilAsync(LeaveReasonLK As List(Of LKLeaveReasonViewModel), PupilID As Guid, FinanceManager As FinanceManager) As Task(Of ServerReplyContext)

        Me.FinanceManager = FinanceManager
        ' CType throws InvalidCastException if ParentViewModel is not Nothing and does not
        ' implement IRecordCardBaseViewModel. The cast must run before the FinanceManager below is
        ' built from it.
        Me.ParentRecordCardViewModel = CType(Me.ParentViewModel, IRecordCardBaseViewModel)
        Me.LeaveReasonLK = LeaveReasonLK

        ' After this line, Me.FinanceManager is this new instance rather than the argument
        ' assigned just above.
        Me.FinanceManager = New FinanceManager(Me.ParentRecordCardViewModel, Me.ParentContainerViewModel)

        Dim vmStudyMember As StudyMemberViewModel
        Dim dp As New StudyMemberProxy
        Dim ReplyPC As ServerModelListReplyContext(Of LKStudyMemberModel)
        Dim StudyMemberModel As LKStudyMemberModel
        Dim lk As LKStudyMemberViewModel
        Dim StudyMemberVM As StudyMemberViewModel

        ReplyPC = Await dp.StudyMemberLookupByPupilIDAsync(PupilID, False)
        Me.vmList = New ObservableCollection(Of IPupilActivityViewModel)
        If ReplyPC.Success Then
            For Each StudyMemberModel In ReplyPC.ModelList
                ' Carry out transform to view model
                vmStudyMember = New StudyMemberViewModel(Me, True)
                With vmStudyMember
                    lk = New LKStudyMemberViewModel
                    lk.LKStudyMemberModel = StudyMemberModel
                    .LKViewModel = lk
                End With
                StudyMemberVM = vmStudyMember

            Next

        End If

        ' As in the other loaders, the notification and SetSelected run even when ReplyPC reports
        ' failure and the list is empty.
        Me.RaisePropertyChanged(NameOf(vmFilteredList))
        Me.SetSelected(-1, True)
        FinanceManager = New FinanceManager(Me.ParentRecordCardViewModel, Me.ParentContainerViewModel)
        Return ReplyPC

    End Function


    ''' <summary>
    ''' This follows the same steps as the pupil loader but is keyed by debtor.
    ''' ParentRecordCardViewModel is not reassigned here, so the new FinanceManager uses whatever
    ''' value that property already holds.
    ''' </summary>
    Public Async Function LoadStudyMembersByDebtorAsync(LeaveReasonLK As List(Of LKLeaveReasonViewModel), Debtor As Guid, FinanceManager As FinanceManager) As Task(Of ServerReplyContext)
        Me.FinanceManager = FinanceManager
        Me.LeaveReasonLK = LeaveReasonLK
        Me.FinanceManager = New FinanceManager(Me.ParentRecordCardViewModel, Me.ParentContainerViewModel)

        Dim vmStudyMember As StudyMemberViewModel
        Dim dp As New StudyMemberProxy
        Dim ReplyDP As ServerModelListReplyContext(Of LKStudyMemberModel)
        Dim StudyMemberModel As LKStudyMemberModel
        Dim lk As LKStudyMemberViewModel
        Dim StudyMemberVM As StudyMemberViewModel

        ReplyDP = Await dp.StudyMemberLookupByDebtorAsync(Debtor, False)
        ' Replaced after the await, so a failed debtor lookup leaves an empty list rather than the
        ' previous members.
        Me.vmList = New ObservableCollection(Of IPupilActivityViewModel)
        If ReplyDP.Success Then
            For Each StudyMemberModel In ReplyDP.ModelList
                ' Carry out transform to view model
                vmStudyMember = New StudyMemberViewModel(Me, True)
                With vmStudyMember
                    lk = New LKStudyMemberViewModel
                    lk.LKStudyMemberModel = StudyMemberModel
                    .LKViewModel = lk
                End With
                StudyMemberVM = vmStudyMember

            Next

        End If

        Me.RaisePropertyChanged(NameOf(vmFilteredList))
        Me.SetSelected(-1, True)
        FinanceManager = New FinanceManager(Me.ParentRecordCardViewModel, Me.ParentContainerViewModel)
        Return ReplyDP

    End Function

#End Region

End Class
