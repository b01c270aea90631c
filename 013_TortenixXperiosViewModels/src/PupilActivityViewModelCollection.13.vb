Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class PupilActivityViewModelCollection
    Inherits ListBaseViewModelCollection(Of IPupilActivityViewModel)
    Implements IPupilActivityViewModelCollection, IActivityClientViewModel

    Implements IExcelViewModel

#Region "Methods"

    ''' <summary>
    ''' Opens the reject-withdrawal dialog in the fly-in panel and returns at once. The reject
    ''' itself is done by the dialog, not here.
    ''' </summary>
    Private Async Function PrepareWithdrawalRejectPupilActivityAsync(PupilActivityViewModel As IPupilActivityViewModel) As Task(Of ServerReplyContext)

        ' With no current item, item 0 is loaded first so the dialog has a record to work on.
        If Me.CurrentListViewModel.ItemModelBase Is Nothing Then

            'ensure there is a currently selected item
            Await PupilActivityViewModel.GetItemAsync(0)

        End If

        ' The heading reads "Withdraw <PupilName> from <ActivityDsc>". Title is left empty.
        Dim RejectWithdrawalViewModel As New RejectWithdrawalViewModel(Me.RootViewModel, Me.ParentViewModel) With {
                                            .DialogName = "Withdraw " & PupilActivityViewModel.PupilName & " from " & PupilActivityViewModel.ActivityDsc,
                                            .Title = "",
                                            .PupilActivityViewModel = PupilActivityViewModel
                                        }

        ' Get dialog view for the RejectWithdrawalViewModel, create new DisplayPanelViewModel for flyinPanel,
        ' display the dialog (using the View and ViewModel properties of DisplayPanelViewModel).
        Dim poView = DirectCast(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetDialogView("ucRejectWithdrawalRequest", RejectWithdrawalViewModel)
        Dim dvm As New DisplayPanelViewModel With {.View = poView, .ViewModel = RejectWithdrawalViewModel}
        ' Close and save both just hide the fly-in panel; any saving is the dialog's own work.
        RejectWithdrawalViewModel.CloseAction = AddressOf Me.DisplayContainerViewModel.HideFlyInPanel
        RejectWithdrawalViewModel.SaveAction = AddressOf Me.DisplayContainerViewModel.HideFlyInPanel
        Me.DisplayContainerViewModel.FlyinPanel = dvm
        Me.DisplayContainerViewModel.FlyinPanelShow = True
        ' Runs after the panel is shown so the toolbar reflects the dialog now on screen.
        RejectWithdrawalViewModel.ToolbarCoordinator.RefreshToolbarInline()

        ' This empty reply comes back before the user has chosen anything in the dialog.
        Return New ServerReplyContext()

    End Function

    ''' <summary>
    ''' Withdraws directly, without a dialog. Any open fly-in is hidden both before and after
    ''' the withdrawal.
    ''' </summary>
    Private Async Function PrepareWithdrawalPupilActivityAsync(PupilActivityViewModel As IPupilActivityViewModel) As Task(Of ServerReplyContext)
        'This method calls the WithdrawalAsync method        
        If Me.CurrentListViewModel.ItemModelBase Is Nothing Then

            'ensure there is a currently selected item
            Await PupilActivityViewModel.GetItemAsync()

        End If

        If Not Me.DisplayContainerViewModel Is Nothing AndAlso Not Me.DisplayContainerViewModel.FlyinPanel Is Nothing Then
            Call Me.DisplayContainerViewModel.HideFlyInPanel()
        End If

        ' Stays Nothing here, so the withdrawal below adds no folio item, changes no
        ' transaction date and posts no transaction.
        Dim PostTransactionViewModel As PostTransactionViewModel = Nothing

        Await Me.WithdrawalPupilActivityAsync(PostTransactionViewModel, PupilActivityViewModel)

        If Not Me.DisplayContainerViewModel Is Nothing AndAlso Not Me.DisplayContainerViewModel.PopupDisplayViewModel Is Nothing Then
            Me.DisplayContainerViewModel.PopupDisplayViewModel.Hide()
        End If
        If Not Me.DisplayContainerViewModel Is Nothing AndAlso Not Me.DisplayContainerViewModel.FlyinPanel Is Nothing Then
            Call Me.DisplayContainerViewModel.HideFlyInPanel()
        End If

    End Function

    ''' <summary>
    ''' Withdraws the pupil on the server, optionally with a transaction, then reloads the
    ''' contact activity lists.
    ''' </summary>
    Private Async Function WithdrawalPupilActivityAsync(PostTransactionViewModel As PostTransactionViewModel, PupilActivityViewModel As PupilActivityViewModel) As Task(Of ServerReplyContext)
        Dim ServerReplyContext As ServerReplyContext

        ' Read before the post and reload, so the message below does not depend on the state
        ' afterwards.
        Dim ActivityDsc As String = PupilActivityViewModel.ActivityDsc
        Dim ServiceName As String = PupilActivityViewModel.ServiceName

        ' For resource hire, every diary in the parent loses its hired resource and is checked
        ' again, so validation errors match the freed resource.
        If PupilActivityViewModel.IsResourceHireServiceType Then

            For Each dvm In Me.ParentViewModel.DiaryViewModelCollection

                dvm.DiaryModel.HiredResource = Nothing
                dvm.ClearErrors()
                dvm.Validate()

            Next

        End If

        Dim poItemModel = PupilActivityViewModel.PupilActivityModel

        ' Stays Nothing for every type except direct tuition.
        Dim TuitionProspectusItemID As Guid?

        ' The implicit cast below throws unless the direct-tuition flag is only set on a
        ' TuitionApplicantViewModel.
        If PupilActivityViewModel.IsDirectTuitionServiceType Then

            'if a delegate is being withdrawn then they should retain their pupil id
            'so that they can appear in the pupil drop down as available for use
            'in making a booking for another applicant

            Dim TuitionApplicantViewModel = DirectCast(PupilActivityViewModel, TuitionApplicantViewModel)

            'show folio transaction for withdrawal
            If Not PostTransactionViewModel Is Nothing Then Call Me.TuitionApplicantFolioItemViewModelCollection.AddTuitionApplicantFolioItemViewModel(TuitionApplicantViewModel, PostTransactionViewModel)

            'now set attendancestatus to excluded
            If TuitionApplicantViewModel.ActivityID.HasValue Then Call Me.TuitionApplicantFolioItemViewModelCollection.ChangeAttendanceStatusByActivityID(TuitionApplicantViewModel.ActivityID.Value, GeneralAttendanceStatusSwitchTypeEnum.Excluded)

            ' Passed to the reload so it can refresh the right prospectus item.
            TuitionProspectusItemID = TuitionApplicantViewModel.ProspectusItemID

        End If

        'withdraw client

        'note that there may not be any other "Post" happening in this method that would include the user selecting a date
        'or there may be;
        'at this point we dont know - it is only part way through as each activity type has its own methods that are 
        'called from the method that calls this one
        'but as a result, we change any debit TransactionDate
        'to the same as the ActivityDate

        If Not PostTransactionViewModel Is Nothing _
                            AndAlso PostTransactionViewModel.TransactionType = TransactionTypeEnum.Debit _
                            AndAlso PostTransactionViewModel.TransactionDate <> PostTransactionViewModel.ActivityDate Then

            ' Only debit transactions are moved, to the activity date. Credits keep the date
            ' they were given.
            PostTransactionViewModel.TransactionDate = PostTransactionViewModel.ActivityDate

        End If

        ' The ?. sends Nothing as the transaction when there is none.
        ServerReplyContext = Await Me.RootViewModel.WebProxy.PostAsync(Of ActivityModel)(
                                               Me.ContactWebProxyController,
                                               "WithdrawContactFromActivity",
                                               poItemModel,
                                               PostTransactionViewModel?.PostTransactionModel
                                                )

        Dim PupilActivityModel = DirectCast(ServerReplyContext.WebResult, PupilActivityModel)
        Me.RootViewModel.AddToMessagePanel(ActivityDsc & " has been withdrawn.", If(Me.ParentViewModel Is Nothing, Nothing, Me.ParentViewModel), System.Drawing.Color.Blue)

        ' Awaited, so the transaction save below begins only once this reload has finished.
        Await Me.SaveAndReloadContactActivityViewModelCollectionsAsync(
            ServerReplyContext,
            TuitionProspectusItemID,
            ContactActivityTypeEnum.Withdraw)

        If Not PostTransactionViewModel Is Nothing Then

            ' Also awaited. It runs only after the server withdrawal has returned.
            Await PostTransactionViewModel.SaveItemAsync()

        End If

    End Function

#End Region

End Class
