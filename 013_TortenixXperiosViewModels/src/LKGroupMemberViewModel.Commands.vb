''' <summary>
''' The commands a group member's card sends to its member lookup (LKGroupMemberViewModel
''' .ExecuteGlobalCommandAsync), one key a job.
''' </summary>
Public Module LKGroupMemberCommands
    Public Const LK_GroupMemberCommand_DefineStartDate As String = "DefineStartDate"
    Public Const LK_GroupMemberCommand_ReschedulePupilDiary As String = "ReschedulePupilDiary"
    Public Const LK_GroupMemberCommand_SendGroupInvitation As String = "SendGroupInvitation"
    Public Const LK_GroupMemberCommand_SendGroupAuditionInvitation As String = "SendGroupAuditionInvitation"
End Module

Partial Public Class LKGroupMemberViewModel

    ''' <summary>
    ''' The membership's card that reads this lookup (GroupMemberViewModel.LKGroupMemberViewModel),
    ''' on which the commands work.
    ''' </summary>
    Public Property GroupMemberViewModel As GroupMemberViewModel

    ''' <summary>
    ''' Runs one of the membership's commands (LK_GroupMemberCommand_*) on its card, with the
    ''' command's own arguments, and returns the reply as it comes:
    ''' DefineStartDate readies a new start date as a tuition application's is readied: it begins at
    ''' the current one and, for a member in the group, may move within the academic year it falls
    ''' in, up to the finish date where one is set, with the pupil's diary read;
    ''' ReschedulePupilDiary takes the sessions before the start date or after the finish date out
    ''' of the pupil's diary and saves it;
    ''' SendGroupInvitation (service type, group) invites the member again: invited today, status RI,
    ''' and the group's offer sent to the booker, or to the debtor where there is no booker;
    ''' SendGroupAuditionInvitation (audition) sends the audition invitation the same way and notes
    ''' the day it went.
    ''' </summary>
    Public Async Function ExecuteGlobalCommandAsync(Command As String, ParamArray Args() As Object) As Task(Of ServerReplyContext)
        Dim Member = GroupMemberViewModel
        Select Case Command
            Case LK_GroupMemberCommand_DefineStartDate
                Member.StartDateTo = Nothing
                Member.StartDateFrom = Nothing
                Dim Reply = Await Member.EnsureItemLoadedAsync()
                If Not Reply.Success OrElse Not Member.StartDate.HasValue Then Return Reply
                Member.NewStartDate = Member.StartDate.Value
                If Member.IsInActivity Then
                    Reply = Await Member.LoadPupilDiaryAsync()
                    If Not Reply.Success Then Return Reply
                    Dim YearStartMonth = XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth
                    Dim PeriodStart = If(Member.StartDate.Value.Month >= YearStartMonth, Member.StartDate.Value.Year, Member.StartDate.Value.Year - 1)
                    Member.StartDateFrom = New Date(PeriodStart, YearStartMonth, 1)
                    Member.StartDateTo = If(Member.FinishDate, New Date(PeriodStart + 1, YearStartMonth, 1).AddDays(-1))
                End If
                Return Reply

            Case LK_GroupMemberCommand_ReschedulePupilDiary
                For Each Entry In Member.PupilDiaryViewModels.Where(Function(d) d.ItemModel IsNot Nothing AndAlso d.ItemModel.StartDateTime.HasValue AndAlso
                        (d.ItemModel.StartDateTime.Value.Date < Member.StartDate.GetValueOrDefault OrElse (Member.FinishDate.HasValue AndAlso d.ItemModel.StartDateTime.Value.Date > Member.FinishDate.Value))).ToList()
                    Entry.ItemModel.MarkAsDeleted()
                Next
                Return Await Member.ParentCollection.DiaryViewModelCollection.UpdateListAsync()

            Case LK_GroupMemberCommand_SendGroupInvitation
                Dim Reply = Await Member.EnsureItemLoadedAsync()
                If Not Reply.Success Then Return Reply
                Member.ItemModel.InviteDate = Date.Now.Date
                Member.Status = "RI"
                Await SendMemberEmailAsync(Member, "Group Invitation for " & CStr(Args(1)), MessageContentTemplateModel.MessageContentTypeEnum.GroupOffer)
                Return Reply

            Case LK_GroupMemberCommand_SendGroupAuditionInvitation
                Dim Reply = Await Member.EnsureItemLoadedAsync()
                If Not Reply.Success Then Return Reply
                Member.InviteAuditionSent = Date.Now.Date
                Await SendMemberEmailAsync(Member, "Audition for " & CStr(Args(0)), MessageContentTemplateModel.MessageContentTypeEnum.GroupAuditionInvite)
                Return Reply

            Case Else
                Throw New ArgumentOutOfRangeException(NameOf(Command), Command, "No group member command of that name")
        End Select
    End Function

    ''' <summary>
    ''' A group email to the member's booker, or to its debtor where there is no booker, open for
    ''' five days; none goes when no debtor is set.
    ''' </summary>
    Private Shared Async Function SendMemberEmailAsync(Member As GroupMemberViewModel, Subject As String, MessageContentType As MessageContentTemplateModel.MessageContentTypeEnum) As Task
        If Member.Debtor Is Nothing Then Exit Function
        Await Member.ParentCollection.SendPupilActivityEmailAsync(Member, Not Member.Booker.HasValue, Subject, MessageContentType, CommunicationInfoModel.CommunicationLinkTypeEnum.GroupInvite, String.Format("{0:dd-MMM-yy}", DateTime.Now.AddDays(5)))
    End Function

End Class
