Imports System.Collections.Concurrent
Imports System.Collections.ObjectModel
Imports System.Runtime.InteropServices
Imports System.Text.Json.Serialization
Imports System.Threading
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class PupilActivityViewModelCollection
    Inherits ListBaseViewModelCollection(Of IPupilActivityViewModel)
    Implements IPupilActivityViewModelCollection, IActivityClientViewModel, IExcelViewModel

    ''' <summary>
    ''' Processes a command that may be called from the UI.
    ''' </summary>
    ''' <payload>The command payload</payload>
    ''' <returns>A reply context containing a response to the command.</returns>
    Public Overrides Async Function ProcessCommandAsync(ByVal Param As Object) As Task(Of CommandReplyContext)
        ' Toolbar keys of DefineMenuToolBar come as strings: each goes to its handler, any other to
        ' the base; a command with its value comes as a CommandParameterModel.
        If TypeOf Param Is String Then
            Select Case CStr(Param)
                Case "ResourceReturn"
                    Return (Await ResourceReturnAsync(CType(CurrentListViewModel, HireViewModel))).ToCommandReplyContext(True)
                Case "ReOffer"
                    Return (Await ReOfferAsync()).ToCommandReplyContext(True)
                Case "ReInvite"
                    Return (Await ReInviteAsync()).ToCommandReplyContext(True)
                Case "EditStartDate"
                    Return (Await EditStartDateAsync()).ToCommandReplyContext(True)
                Case "UpdateStartDate"
                    Return (Await UpdateStartDateAsync()).ToCommandReplyContext(True)
                Case "RequestAcceptance"
                    Return (Await RequestAcceptanceAsync()).ToCommandReplyContext(True)
                Case "Withdrawal", "WithdrawalHire"
                    ' The withdrawal gives no reply of its own.
                    Await PrepareWithdrawalPupilActivityAsync(CurrentListViewModel)
                    Return New CommandReplyContext(True)
                Case "RejectWithdrawal"
                    Return (Await PrepareWithdrawalRejectPupilActivityAsync(CurrentListViewModel)).ToCommandReplyContext(True)
                Case "EditDetail"
                    Return (Await EditDetailAsync()).ToCommandReplyContext(True)
                Case "CancelApplication"
                    Return (Await CancelApplicationAsync()).ToCommandReplyContext(True)
                Case "RevokeItem"
                    Return (Await RevokeOfferAsync()).ToCommandReplyContext(True)
                Case "ApproveRemissionSubsidy"
                    Return (Await ApproveRemissionSubsidyAsync()).ToCommandReplyContext(True)
                Case "RejectRemission", "RejectSubsidy"
                    Await RejectRemissionSubsidyAsync(CStr(Param) = "RejectSubsidy")
                    Return New CommandReplyContext(True)
                Case Else
                    Return Await MyBase.ProcessCommandAsync(Param)
            End Select
        End If
        Dim ReplyContext As CommandReplyContext
        ' A non-null Param that is not a CommandParameterModel makes the CType below throw, so
        ' only a null Param gets the missing-parameter reply.
        Dim CommandParameter As CommandParameterModel = Nothing

        'Prepare the return value
        ReplyContext = New CommandReplyContext(Param)
        'Get the command payload
        If Not Param Is Nothing Then CommandParameter = CType(Param, CommandParameterModel)

        'If it is empty then
        If CommandParameter Is Nothing Then
            'Set command response
            ReplyContext.Success = False
            ' This reply skips the success block below, so the token is not cancelled and the
            ' filter is not saved.
            ReplyContext.Response = ViewModelResources.GetMissingParameter()
        Else
            ' There is no Case Else, so an unknown command leaves Success as the reply context
            ' was constructed.
            Select Case CommandParameter.Command
                ' Refresh replaces CancelToken. A successful command then cancels it below, so
                ' each refresh's token lives only for that one call.
                Case ListBaseViewModelCollection(Of IPupilActivityViewModel).RefreshCommand
                    'Prepare a new cancellation token 
                    CancelToken = New CancellationTokenSource()
                    'Reload all activity information
                    ReplyContext.Success = ProcessReloadActivities(CancelToken.Token)
                    'Prepare the response
                    ReplyContext.Response = ViewModelResources.CommandSuccess
                    'Check for change in filter and update flag
                    CheckFilter()
                    'Update user info
                    ReplyContext.Success = ReplyContext.Success AndAlso ProcessSetCurrentFilter(CommandParameter)
                ' This uses the token from the latest refresh and creates no new source.
                Case PrepareBulkSMSCommand
                    'Prepare the response
                    ReplyContext.Success = PrepareBulkSMS(CommunicationsViewModel.CommunicationModeEnum.SMS, CancelToken.Token)
                    'Set command response
                    ReplyContext.Success = ReplyContext.Success AndAlso SetChanged()
                ' AndAlso skips SetChanged when the title update fails, so a failed update is
                ' never marked as changed.
                Case CommandParameterModel.UpDateTitle
                    'Prepare the response
                    ReplyContext.Success = UpdateCollectionTitle(CommandParameter)
                    'Set command response
                    ReplyContext.Success = ReplyContext.Success AndAlso SetChanged()
                ' These commands report success without doing anything, so the cleanup and
                ' filter save below still run for them.
                Case PrepareCommunicationCommand
                    'Ingore this
                    ReplyContext.Success = True
                Case PrintCommand
                    'Ingore this
                    ReplyContext.Success = True
                ' The result of SetReport alone decides success here.
                Case ExportExcelCommand
                    'We need to export the collection
                    ReplyContext.Success = AttachmentHelper.SetReport(Me, CommandParameter, ReplyContext.Response)
                Case CommandParameterModel.UpdateActivityOutcome
                    'Update user info
                    ReplyContext.Success = ProcessActivityOutcome(CommandParameter)
                Case UpDateResources
                    'Update user info
                    ReplyContext.Success = Await ProcessResources(CommandParameter)
                    ' CalculatePosition runs even when ProcessResources fails.
                    Await CalculatePosition(ActivityTime)

            End Select
            'Check success
            If ReplyContext.Success Then
                'Clean up
                CancelToken?.Cancel()
                'Save current filter?
                If CheckFilter() Then
                    ' The filter is saved only after a successful command that CheckFilter
                    ' reports as changed, and the save result is ignored.
                    Call ProcessSaveCurrentFilter(CommandParameter)
                End If
            End If

        End If

        'Return what ever we have
        Return ReplyContext
    End Function

    ''' <summary>
    ''' This function will send a message to us, once it has been recieved and processed then 
    ''' the queue should call the <see cref="RecieveMessageAsync"/> function.
    ''' </summary>
    Public Async Function SendMessageAsync(ByVal CommunicationMode As CommunicationsViewModel.CommunicationModeEnum) As Task

        Dim ComsVM As CommunicationsViewModel

        'Generate a new screen message
        ComsVM = New CommunicationsViewModel(Me.RootViewModel, Me, CommunicationMode)
        ' The standard list is defined before any recipient is added. With more than one
        ' selected activity the message goes as a group SMS. Each activity adds one recipient
        ' from its debtor, loaded one at a time, and a recipient with no mobile (SMS) or no
        ' email (other modes) starts deselected. Progress advances by one per activity, so
        ' three selected activities give three steps. The message is shown only after the
        ' progress scope closes.
        ComsVM.DefineStandardContactList()
        'Show progress
        Using Update As New UnitOfScreenUpdate(Me, "Prepare Message", Me.PupilActivityViewModelCollection.SelectedList.Count, 100)
            'Define the sender mode
            ComsVM.RecipientMode = If(Me.PupilActivityViewModelCollection.SelectedList.Count > 1, CommunicationsViewModel.RecipientModeEnum.GroupSMS, CommunicationsViewModel.RecipientModeEnum.IndividualSMS)

            'Add each one to the send list
            'Get the besg contacts
            For Each VM As IPupilActivityViewModel In Me.PupilActivityViewModelCollection.SelectedList
                'We need to load the contacts (There should only be one IF, but future proofed for more)
                'We may have to add a check to make sure that the information we require is up to date. For this to happen
                'we need to request it again
                Await VM.LoadLookupDebtorAsync()

                'Okay there should only be 1 at this point
                Dim CommsInfo As New CommunicationInfoViewModel With {
                    .ContactID = VM.Debtor,
                    .Email = VM.DebtorViewModel.LKDebtorViewModel.Email,
                    .Individual = True,
                    .Title = VM.DebtorViewModel.LKDebtorViewModel.Title,
                    .FirstName = VM.DebtorViewModel.LKDebtorViewModel.FirstName,
                    .ContactName = VM.DebtorViewModel.LKDebtorViewModel.LastName,
                    .Mobile = VM.DebtorViewModel.LKDebtorViewModel.Mobile1,
                    .IsSelected = True
                }
                'Do we have the address this mode needs for all contacts
                If If(CommunicationMode = CommunicationsViewModel.CommunicationModeEnum.SMS, CommsInfo.Mobile, CommsInfo.Email) = "" Then CommsInfo.IsSelected = False
                'add pupil contact to comms
                ComsVM.Recipients.Add(CommsInfo)
                'Increment 
                Update.IncrementProgress(1)
            Next
            'Bye bye progress
        End Using

        'Notify of our message
        CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).ProcessCommunication(ComsVM)
    End Function

End Class
