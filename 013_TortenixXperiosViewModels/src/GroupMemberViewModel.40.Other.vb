Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberViewModel

    Private m_AddPupilToGroupMemberViewModel As ProcessGroupMemberViewModel
    Public Property ProcessGroupMemberViewModel As ProcessGroupMemberViewModel
        Get
            Return m_AddPupilToGroupMemberViewModel
        End Get
        Set(value As ProcessGroupMemberViewModel)
            If ChangePropertyValue(Of ProcessGroupMemberViewModel)(m_AddPupilToGroupMemberViewModel, value) Then
                RaisePropertyChanged(NameOf(ProcessGroupMemberViewModel))
            End If
        End Set
    End Property

            Case NameOf(Remission)
                ' Only non-archived remissions of the group type are offered.
                Return LKList.Where(Function(x) x.Archive = False AndAlso CType(x, ILKRemissionViewModel).RemissionType = Enum_Remission.RemissionType_GroupType).ToList
    Private Sub PupilViewModelPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        Select Case e.PropertyName
            Case NameOf(PupilViewModel.ContactConsentViewModelCollection)
                ' This visibility depends on the consent collection, so it is re-raised whenever
                ' that collection changes.
                RaisePropertyChanged("PupilConsentDetails_Visible")
        End Select
    End Sub

    ''' <summary>
    ''' Send the member a reinvite email, define a new inviation date and set the members status to RI
    ''' </summary>
    ''' <returns>ServerReplyContext</returns>
    Public Async Function ReInviteAsync(ByVal ServiceType_ServiceTypeLK As LKServiceTypeModel, ByVal GroupDsc As String) As Task(Of ServerReplyContext)

        ' The invitation command runs only when the member lookup, group and pupil are all
        ' present. Otherwise a failure reply is returned and nothing is sent.
        If LKGroupMemberViewModel IsNot Nothing AndAlso GroupViewModel IsNot Nothing AndAlso PupilViewModel IsNot Nothing Then
            Return Await LKGroupMemberViewModel.ExecuteGlobalCommandAsync(LK_GroupMemberCommand_SendGroupInvitation, ServiceType_ServiceTypeLK, GroupDsc)

        End If
        Return New ServerReplyContext(False)

    End Function

    ''' <summary>
    ''' Send the member an Audition email, that prompts for a boolean success response
    ''' </summary>
    ''' <returns>ServerReplyContext</returns>
    Protected Friend Async Function SendAuditionInviteEmailAsync(AuditionDsc As String) As Task(Of ServerReplyContext)
        ' The audition command has the same precondition as the re-invite, with the same failure
        ' reply when it is not met.
        If LKGroupMemberViewModel IsNot Nothing AndAlso GroupViewModel IsNot Nothing AndAlso PupilViewModel IsNot Nothing Then
            Return Await LKGroupMemberViewModel.ExecuteGlobalCommandAsync(LK_GroupMemberCommand_SendGroupAuditionInvitation, AuditionDsc)
        End If
        Return New ServerReplyContext(False)
    End Function

    Public Async Function LoadPupilDiaryAsync() As Task(Of ServerReplyContext)
        ' The mask is 1 + 2 + 4 + 8 = 15, all four bits, where a plain item load uses only 1.
        Return Await LoadLKActivityItemAsync(NameOf(LKGroupMemberViewModel), 1 + 2 + 4 + 8)
    End Function

    Public Async Function ReschedulePupilDiaryAsync() As Task(Of ServerReplyContext)
        ' The diary is reloaded with the full mask before rescheduling. If that load fails, its
        ' reply is returned and the reschedule command is never sent.
        Dim loadResult As ServerReplyContext = Await LoadPupilDiaryAsync()

        If loadResult.Success Then
            Return Await LKGroupMemberViewModel.ExecuteGlobalCommandAsync(LK_GroupMemberCommand_ReschedulePupilDiary)
        Else
            Return loadResult
        End If

    End Function

    Public Overrides Async Function EnsurePupilActivityItemLoadedAsync() As Task(Of ServerReplyContext)
        ' BeforeGetItem must come first so the item load uses mask 1.
        BeforeGetItem()
        Return Await LoadLKActivityItemAsync(NameOf(LKGroupMemberViewModel))
    End Function

    Public Overloads Async Function LoadLookupGroupEvidenceAsync() As Task(Of ServerReplyContext)

        Dim tcs As New TaskCompletionSource(Of ServerReplyContext)()

        ReloadVm("LUGroupEvidenceList")

        Return Await tcs.Task

    End Function
    Public Async Function DefineEditStartDateAsync() As Task(Of ServerReplyContext)

        ' On failure the command's reply is passed back. On success it is replaced by a plain
        ' success reply.
        Dim result = Await LKGroupMemberViewModel.ExecuteGlobalCommandAsync(LK_GroupMemberCommand_DefineStartDate)
        If result.Success Then

        Else
            Return result
        End If


        Return New ServerReplyContext
    End Function
End Class
