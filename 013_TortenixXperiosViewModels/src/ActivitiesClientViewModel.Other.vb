Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class PupilActivityViewModelCollection
    ''' <summary>
    ''' Emails every linked teacher about the withdrawal. Sender, reply address and enquiry phone
    ''' come from the service type of the concrete view model. When a value there is empty,
    ''' configuration is used instead. Records of an unrecognised service type send nothing.
    ''' </summary>
    Private Async Function SendWithdrawalToTeacherEmailAsync(PupilActivityViewModel As IPupilActivityViewModel) As Task
        Dim ServerContextReply As ServerReplyContext

        Dim ApplicantName As String
        Dim TeacherEnquiryTelNo As String
        Dim FromEmail As String
        Dim ReplyEmail As String
        Dim CaseString As String

        ServerContextReply = Await PupilActivityViewModel.LoadLookupDebtorAsync

        TeacherEnquiryTelNo = ""
        ' The first matching flag decides which type CType casts to. If a flag does not match the
        ' runtime type of the record, CType throws InvalidCastException.
        If PupilActivityViewModel.IsAuditionServiceType Then
            ' Audition types supply no enquiry number, so it stays "" and the configured number is
            ' used below.
            With CType(PupilActivityViewModel, AuditionApplicantViewModel)
                FromEmail = .ServiceType_ServiceTypeLK.FromEmail
                ReplyEmail = .ServiceType_ServiceTypeLK.ReplyEmail
            End With
        ElseIf PupilActivityViewModel.IsAllowanceServiceType Then
            With CType(PupilActivityViewModel, EventDelegateViewModel)
                TeacherEnquiryTelNo = .ServiceType_ServiceTypeLK.EnquiryTelNo
                FromEmail = .ServiceType_ServiceTypeLK.FromEmail
                ReplyEmail = .ServiceType_ServiceTypeLK.ReplyEmail
            End With
        ElseIf PupilActivityViewModel.IsExamSessionServiceType Then
            With CType(PupilActivityViewModel, ExamSessionApplicantViewModel)
                TeacherEnquiryTelNo = .ServiceType_ServiceTypeLK.EnquiryTelNo
                FromEmail = .ServiceType_ServiceTypeLK.FromEmail
                ReplyEmail = .ServiceType_ServiceTypeLK.ReplyEmail
            End With
        ElseIf PupilActivityViewModel.IsGroupServiceType Then
            With CType(PupilActivityViewModel, GroupMemberViewModel)
                TeacherEnquiryTelNo = .ServiceType_ServiceTypeLK.EnquiryTelNo
                FromEmail = .ServiceType_ServiceTypeLK.FromEmail
                ReplyEmail = .ServiceType_ServiceTypeLK.ReplyEmail
            End With
        ElseIf PupilActivityViewModel.IsStudyServiceType Then
            With CType(PupilActivityViewModel, StudyMemberViewModel)
                TeacherEnquiryTelNo = .ServiceType_ServiceTypeLK.EnquiryTelNo
                FromEmail = .ServiceType_ServiceTypeLK.FromEmail
                ReplyEmail = .ServiceType_ServiceTypeLK.ReplyEmail
            End With
        ElseIf PupilActivityViewModel.IsDirectTuitionServiceType Then
            With CType(PupilActivityViewModel, TuitionApplicantViewModel)
                TeacherEnquiryTelNo = .ServiceType_ServiceTypeLK.EnquiryTelNo
                FromEmail = .ServiceType_ServiceTypeLK.FromEmail
                ReplyEmail = .ServiceType_ServiceTypeLK.ReplyEmail
            End With
        ElseIf PupilActivityViewModel.IsResourceHireServiceType Then
            With CType(PupilActivityViewModel, HireViewModel)
                TeacherEnquiryTelNo = .ServiceType_ServiceTypeLK.EnquiryTelNo
                FromEmail = .ServiceType_ServiceTypeLK.FromEmail
                ReplyEmail = .ServiceType_ServiceTypeLK.ReplyEmail
            End With
        Else
            ' Unrecognised service type: no teacher is emailed and nothing is reported back.
            Exit Function
        End If
        ' In VB, Nothing = "" is True, so a null value also falls back here.
        TeacherEnquiryTelNo = If(TeacherEnquiryTelNo = "", XperiosViewModel.CurrentConfiguration.EnquiryTelNo, TeacherEnquiryTelNo)
        ' The sender address falls back twice: service type, then configuration, then the current
        ' user's contact email. For example, with both addresses "" the mail goes out from the
        ' signed-in user's address. The phone and reply address fall back only to configuration,
        ' so they can still end up empty.
        FromEmail = If(FromEmail = "", If(XperiosViewModel.CurrentConfiguration.FromEmail = "", XperiosViewModel.CurrentUserModel.ContactModel.Email, XperiosViewModel.CurrentConfiguration.FromEmail), FromEmail)
        ReplyEmail = If(ReplyEmail = "", XperiosViewModel.CurrentConfiguration.ReplyEmail, ReplyEmail)

        ' The parts are joined with one space, so an empty first or last name leaves a stray
        ' space.
        ApplicantName = PupilActivityViewModel.FirstName & " " & PupilActivityViewModel.LastName

        '***
        '*** Send email to all teachers
        '***
        For Each TeacherSummaryModel In PupilActivityViewModel.TeacherSummaryList
            ' Teachers without a work email are skipped silently. A teacher who appears twice in
            ' the list is emailed twice.
            If TeacherSummaryModel.WorkEmail <> "" Then
                CaseString = $"Notification of Withdrawal from {PupilActivityViewModel.ActivityDsc} at {PupilActivityViewModel.VenueName}"
                ' The date is formatted with String.Format under the current culture, so the month
                ' abbreviation follows that culture.
                Dim Message = $"This confirms that we have processed the withdrawal of {ApplicantName} from {PupilActivityViewModel.ActivityDsc} as at {String.Format("{0:dd-MMM-yy}", PupilActivityViewModel.FinishDate)}"
                ' Mail-merge fields are positional and separated by "|": first name, message,
                ' portal address, phone, reply email, business name. Keep this order. A value that
                ' contains "|" adds an extra field.
                Dim Mailmerge = $"{TeacherSummaryModel.FirstName}|{Message}|{WebPortal.WebPortalAddress(ProxyHelper.LiveOrTest, XperiosViewModel.CurrentCustomerModel.CustomerPrefix)}|{TeacherEnquiryTelNo}|{ReplyEmail}|{XperiosViewModel.CurrentConfiguration.BusinessName}"
                ' Sends are awaited one at a time. Each reply overwrites the previous one and is
                ' not checked, so the loop carries on after a failed send.
                ServerContextReply = Await ContactActivityViewModelCollection.AddContactActivityViewModelAsync(
                                                                                        XperiosViewModel.CurrentUserModel.UserID,
                                                                                        FromEmail,
                                                                                        TeacherSummaryModel.WorkEmail,
                                                                                        CaseString,
                                                                                        MessageContentTemplateModel.MessageContentTypeEnum.TortenixMessageTemplate,
                                                                                        TeacherSummaryModel.TeacherID,
                                                                                        Nothing,
                                                                                        Nothing,
                                                                                        Mailmerge,
                                                                                        0,
                                                                                        Nothing,
                                                                                        Nothing,
                                                                                        Nothing
                                                                                        )
            End If
        Next TeacherSummaryModel

    End Function

    ''' <summary>
    ''' Opens the tuition transfer fly-in with the given date and returns an empty reply straight
    ''' away. The transfer itself runs when the dialog saves through FlyinSave. The progressed-to
    ''' warning is informational and does not stop the dialog.
    ''' </summary>
    Private Async Function PrepareTuitionTransferAsync(TuitionApplicantViewModel As TuitionApplicantViewModel, TransferDate As DateTime) As Task(Of ServerReplyContext)
        Dim ServerContextReply As ServerReplyContext

        If TuitionApplicantViewModel.LKTuitionApplicantViewModel.ProgressedTo IsNot Nothing Then
            BaseViewModel.DisplayMessage("Tranfer Tuition", "Please note this tuition record has been progressed to next year.  You may therefore also need to transfer next years information")
        End If

        ' Invoice lookup is loaded before the dialog view model is built and initialised.
        ServerContextReply = Await TuitionApplicantViewModel.LoadLookupDLInvoiceAsync
        Dim TuitionTransferViewModel As New TuitionTransferViewModel(MyBase.RootViewModel, MyBase.ParentViewModel) With
                                                                                        {.DialogName = "Transfer Tuition",
                                                                                        .PupilActivityViewModelCollection = TuitionApplicantViewModel.ParentCollection,
                                                                                        .TuitionApplicantViewModel = TuitionApplicantViewModel
                                                                                        }
        '***
        ServerContextReply = Await TuitionTransferViewModel.InitialiseDataloadAsync
        '***
        TuitionTransferViewModel.TransferTuitionApplicantViewModel.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode
        ' Set after InitialiseDataloadAsync, so the data load cannot replace the caller's date.
        TuitionTransferViewModel.TransferDate = TransferDate
        '***
        Dim DialogView As Object
        Dim DisplayPanelViewModel As DisplayPanelViewModel

        DialogView = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetDialogView("ucTuitionTransfer", TuitionTransferViewModel)
        DisplayPanelViewModel = New DisplayPanelViewModel() With
                                                {.View = DialogView,
                                                .ViewModel = TuitionTransferViewModel
                                                }
        ' Close and save actions are wired before the panel is shown.
        TuitionTransferViewModel.CloseAction = AddressOf CloseDialog
        TuitionTransferViewModel.SaveAction = AddressOf FlyinSave

        DisplayContainerViewModel.FlyinPanel = DisplayPanelViewModel
        DisplayContainerViewModel.FlyinPanelShow = True

        TuitionTransferViewModel.ToolbarCoordinator.RefreshToolbarInline()

        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Ends the old tuition the day before the transfer date and starts the new one on that date.
    ''' Both are committed through one unit of screen update.
    ''' </summary>
    Private Async Function PostTuitionTransferActivityAsync(TuitionTransferViewModel As TuitionTransferViewModel) As Task(Of ServerReplyContext)
        Dim ServerContextReply As ServerReplyContext
        Dim UnitOfScreenUpdate As UnitOfScreenUpdate
        Dim DeferredUpdate As Boolean
        Dim CaseString As String = ""
        Dim Mailmerge As String = ""
        Dim IsFuture As Boolean
        Dim InvoiceRefGuid As Guid '*** used as case GUID   
        '***
        With TuitionTransferViewModel
            ' A prolonged transfer dated after now leaves the old activity untouched and only
            ' starts the new one. The comparison is against Date.Now including the time, so a date
            ' of today at midnight is not in the future.
            IsFuture = (.IsTransferProlonged AndAlso .TransferDate > Date.Now)

            Dim EndTuitionApplicantViewModel As TuitionApplicantViewModel
            Dim NewTuitionApplicantViewModel As TuitionApplicantViewModel

            '*** Setup unit of screen update    
            UnitOfScreenUpdate = New UnitOfScreenUpdate(TuitionTransferViewModel.TransferTuitionApplicantViewModel)
            '*** 
            If .TransferPupilActivityViewModelCollection IsNot Nothing Then
                ' Only the first record in the transfer collection is used.
                NewTuitionApplicantViewModel = CType(.TransferPupilActivityViewModelCollection(0), TuitionApplicantViewModel)

                ' Copy any waiting lists
                For Each WaitingListViewModel In TuitionTransferViewModel.TuitionApplicantViewModel.WaitingListViewModelCollection
                    CopyWaitingListViewModel(WaitingListViewModel, NewTuitionApplicantViewModel, True)
                Next

            End If

            If Not IsFuture Then
                '*** Update End of existing activity
                EndTuitionApplicantViewModel = .TuitionApplicantViewModel
                ' The old record ends one day before the transfer date, so no day is covered by
                ' both records. For example, a transfer on the 10th ends the old record on the
                ' 9th.
                ServerContextReply = Await SetEndTransferViewModel(EndTuitionApplicantViewModel, TuitionTransferViewModel.TransferDate.AddDays(-1))

                ' Debt is kept only when all of these hold: the invoice is completed, or in
                ' progress with a final amount of 0; the academic year is not an active plan; and
                ' the transfer date is on or after the day before year end. For example, with year
                ' end on the 31st that means transfers from the 30th. Otherwise the debt is
                ' written off. Both branches use the same invoice GUID as the case GUID.
                If (EndTuitionApplicantViewModel.DLApplicantViewModel.InvoiceStatus_InvoiceStatusLK.IsInvoiceCompleted OrElse (EndTuitionApplicantViewModel.DLApplicantViewModel.InvoiceStatus_InvoiceStatusLK.IsInvoiceInProgress AndAlso EndTuitionApplicantViewModel.DLApplicantViewModel.FinalAmount = 0)) AndAlso
                    Not CBool(CType(TuitionTransferViewModel.TuitionApplicantViewModel, TuitionApplicantViewModel).AcademicYear_AcademicYearLK.IsYearActivePlan) AndAlso
                     CDate(CType(TuitionTransferViewModel.TuitionApplicantViewModel, TuitionApplicantViewModel).AcademicYear_AcademicYearLK.YearEnd).AddDays(-1) <= TuitionTransferViewModel.TransferDate Then

                    '*** Do not writeoff debt
                    InvoiceRefGuid = CType(TuitionTransferViewModel.TuitionApplicantViewModel, TuitionApplicantViewModel).DLApplicantViewModel.InvoiceRefGuid
                Else
                    '*** Write-off debt.
                    InvoiceRefGuid = CType(TuitionTransferViewModel.TuitionApplicantViewModel, TuitionApplicantViewModel).DLApplicantViewModel.InvoiceRefGuid
                    ' The write-off result is not used. The save below runs either way.
                    Dim Written = Await EndTuitionApplicantViewModel.ProcessWriteOffAsync(InvoiceRefGuid, True)
                End If
                ' Saved into the shared unit, so SaveScreenAsync below commits it together with
                ' the new record.
                Await EndTuitionApplicantViewModel.SaveViewModelAsync(UnitOfScreenUpdate)

            End If

            '***
            '*** Start New Tuition on Transfer date
            '***
            Await SetStartTransferViewModelAsync(NewTuitionApplicantViewModel, CType(TuitionTransferViewModel.TuitionApplicantViewModel, TuitionApplicantViewModel), .TransferDate, MoveOnlyWhole10Dates:=True)

            ' Referral details are copied to the new record only when the old record has them.
            If TuitionTransferViewModel.TuitionApplicantViewModel.ReferralSummaryViewModel IsNot Nothing Then
                '*** Copy origenal referral details
                CopyReferralSummaryViewModel(NewTuitionApplicantViewModel.ReferralSummaryViewModel, CType(TuitionTransferViewModel.TuitionApplicantViewModel, TuitionApplicantViewModel).ReferralSummaryViewModel)
            End If

            CaseString = $"{ .TuitionApplicantViewModel.LKTuitionApplicantViewModel.Customer_CustomerLK.AlternateTitle} has transferred {ContactActivityStartText}"

            '***
            '*** Save the list
            '***
            ServerContextReply = Await ParentCollection.RootViewModel.SaveScreenAsync("Transfer Tuition", UnitOfScreenUpdate)

            '***
            '*** Check if the list has been saved OK
            '***
            DeferredUpdate = False
            ' Contact summaries are reloaded, including ledger UnitSum, only when the screen save
            ' succeeded and returned a primary key but the unit reports failure.
            If ServerContextReply.Success AndAlso UnitOfScreenUpdate.PrimaryKeyValue IsNot Nothing Then
                If DeferredUpdate OrElse Not UnitOfScreenUpdate.Success Then

                    '*** Refresh the modified Contact Summaries 
                    Dim ModifiedList = ServerContextReply.GetModifiedObjectKeyList("*.ContactViewModels_ContactID", GetType(ContactSummaryModel))

                    '*** Prepare the additional fields
                    Dim Fields = "$$ContactModels{   ""ContactLedgerModels{ UnitSum() }""   }"

                    '*** Refresh the Contact Summaries 
                    ServerContextReply = Await ParentCollection.ReloadViewModelsAsync(Of ContactSummaryViewModel)(ModifiedList, Fields)
                    '***
                End If
            End If
            '***
            If ServerContextReply.Success Then
                ' The fly-in stays open when the save fails.
                DisplayContainerViewModel.FlyinPanelShow = False
            End If
            '***
            Return ServerContextReply
        End With
    End Function

    Private Async Function CancelTuitionTransferAsync(TuitionApplicantViewModel As TuitionApplicantViewModel) As Task(Of ServerReplyContext)
        Dim ServerContextReply As ServerReplyContext
        '***
        With TuitionApplicantViewModel
            ServerContextReply = Await .CancelTransferActivityAsync

        End With

    End Function

    ''' <summary>
    ''' Opens the group membership transfer fly-in. The transfer date defaults to now, clamped into
    ''' the academic year.
    ''' </summary>
    Private Async Function PrepareGroupMemberTransferAsync(GroupMemberViewModel As GroupMemberViewModel) As Task(Of ServerReplyContext)
        Dim ServerContextReply As ServerReplyContext
        '***
        If GroupMemberViewModel.LKGroupMemberViewModel.ProgressedTo IsNot Nothing Then
            BaseViewModel.DisplayMessage("Tranfer Membership", "Please note this tuition record has been progressed to next year.  You may therefore also need to transfer next years information")
        End If
        ' Prepare transfer date
        Dim TransferDate As DateTime = DateTime.Now
        ' Clamp to [YearStart, YearEnd]. Before the year starts it becomes YearStart; after the
        ' year ends it becomes YearEnd.
        If TransferDate < GroupMemberViewModel.AcademicYear_AcademicYearLK.YearStart Then
            TransferDate = GroupMemberViewModel.AcademicYear_AcademicYearLK.YearStart
        End If
        If TransferDate > GroupMemberViewModel.AcademicYear_AcademicYearLK.YearEnd Then
            TransferDate = GroupMemberViewModel.AcademicYear_AcademicYearLK.YearEnd
        End If
        ' Preload invoices data
        ServerContextReply = Await GroupMemberViewModel.LoadLookupDLInvoiceAsync
        '***
        Dim GroupMemberTransferViewModel As New GroupMemberTransferViewModel(MyBase.RootViewModel, MyBase.ParentViewModel) With
                                                                                        {.DialogName = "Transfer Group Member",
                                                                                        .PupilActivityViewModelCollection = GroupMemberViewModel.ParentCollection,
                                                                                        .GroupMemberViewModel = GroupMemberViewModel
                                                                                        }
        '***
        ServerContextReply = Await GroupMemberTransferViewModel.InitialiseDataloadAsync
        '***
        GroupMemberTransferViewModel.TransferGroupMemberViewModel.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode
        GroupMemberTransferViewModel.TransferDate = TransferDate
        '***
        Dim DialogView As Object
        Dim DisplayPanelViewModel As DisplayPanelViewModel

        DialogView = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetDialogView("ucGroupMemberTransfer", GroupMemberTransferViewModel)
        DisplayPanelViewModel = New DisplayPanelViewModel() With
                                                {.View = DialogView,
                                                .ViewModel = GroupMemberTransferViewModel
                                                }
        GroupMemberTransferViewModel.CloseAction = AddressOf CloseDialog
        GroupMemberTransferViewModel.SaveAction = AddressOf FlyinSave

        DisplayContainerViewModel.FlyinPanel = DisplayPanelViewModel
        DisplayContainerViewModel.FlyinPanelShow = True

        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Ends the old membership, starts the new one on the transfer date, moves diaries and ledger
    ''' entries, and saves everything as one unit.
    ''' </summary>
    Private Async Function PostGroupMemberTransferActivityAsync(GroupMemberTransferViewModel As GroupMemberTransferViewModel) As Task(Of ServerReplyContext)
        Dim ServerContextReply As ServerReplyContext
        Dim UnitOfScreenUpdate As UnitOfScreenUpdate
        Dim DeferredUpdate As Boolean
        Dim PreviousGroupMemberID As Guid?
        Dim CalculationOutputModel As CalculationOutput
        Dim CaseString As String = ""
        Dim Mailmerge As String = ""
        Dim IsFuture As Boolean
        '***
        With GroupMemberTransferViewModel
            IsFuture = (.IsTransferProlonged AndAlso .TransferDate > Date.Now)

            Dim EndGroupMemberViewModel As GroupMemberViewModel
            Dim NewGroupMemberViewModel As GroupMemberViewModel

            '*** Setup unit of screen update    
            UnitOfScreenUpdate = New UnitOfScreenUpdate(GroupMemberTransferViewModel.TransferGroupMemberViewModel)
            '*** 
            If .TransferPupilActivityViewModelCollection IsNot Nothing Then
                NewGroupMemberViewModel = CType(.TransferPupilActivityViewModelCollection(0), GroupMemberViewModel)
            End If

            If Not IsFuture Then
                '*** Update End of existing activity
                EndGroupMemberViewModel = .GroupMemberViewModel
                ' Kept so contact links can be refreshed after the save. It stays Nothing for a
                ' future transfer.
                PreviousGroupMemberID = EndGroupMemberViewModel.GroupMemberID
                '***
                Await SetEndTransferViewModel(EndGroupMemberViewModel, GroupMemberTransferViewModel.TransferDate.AddDays(-1))
                '***
                ServerContextReply = Await EndGroupMemberViewModel.CalculateEndDateAsync
                ' The reply must be a ServerObjectReplyContext(Of CalculationOutput), otherwise
                ' CType throws. When ending now is not allowed, the prorated end date replaces the
                ' day-before-transfer date set just above. That is why this step comes after
                ' SetEndTransferViewModel.
                CalculationOutputModel = CType(ServerContextReply, ServerObjectReplyContext(Of CalculationOutput)).Model
                If Not CalculationOutputModel.AllowEndNow Then
                    EndGroupMemberViewModel.LKGroupMemberViewModel.EndDate = CalculationOutputModel.ProratedEndDate
                End If
                ' Write-off unbilled amount in case invoice (and associated payments) was removed
                Dim writeOffSuccessful = Await EndGroupMemberViewModel.ProcessWriteOffAsync(CType(EndGroupMemberViewModel.DLApplicantViewModel.InvoiceRefGuid, System.Guid), True)
                ' The old record is saved here only when the write-off did not succeed.
                If Not writeOffSuccessful Then
                    ' DeferredUpdate is still False at this point, so the deferred save into the
                    ' unit is the branch taken.
                    If DeferredUpdate Then
                        Await EndGroupMemberViewModel.SaveViewModelAsync()
                    Else
                        Await EndGroupMemberViewModel.SaveDeferredViewModelAsync(UnitOfScreenUpdate)
                    End If
                End If

            End If

            '***
            '*** Start New Membership on Transfer date
            '***
            Await SetStartTransferViewModelAsync(NewGroupMemberViewModel, CType(.GroupMemberViewModel, GroupMemberViewModel), .TransferDate, MoveOnlyWhole10Dates:=True)

            CaseString = $"{ .GroupMemberViewModel.LKGroupMemberViewModel.Customer_CustomerLK.AlternateTitle} has transferred {ContactActivityStartText}"
            '***
            '*** Move over diaries from the old to the new record (don't save it yet)
            '***
            For Each DiaryViewModel In .GroupMemberViewModel.DiaryViewModelCollection
                ' Diaries are added to the new record and each gets a follow-up activity.
                ' CaseString is overwritten for each diary, so the transfer text set above is
                ' replaced once any diary exists.
                NewGroupMemberViewModel.DiaryViewModelCollection.AddViewModel(DiaryViewModel)
                '***
                CaseString = $"Followup Item transferred on {ContactActivityStartText}"
                ServerContextReply = Await DiaryViewModel.PostCreateDiaryFollowupActivityAsync(CaseString)
            Next

            '***
            '*** Move Contact ledger to new screen.  Do it this way as it continually uses the Collection as its updating it!
            '***
            Dim ContactLedgerViewModel As IContactLedgerViewModel
            ' Always takes index 0 and removes it, because removing inside For Each would change
            ' the collection being enumerated. The loop ends only when RemoveViewModel actually
            ' shrinks the collection.
            While .GroupMemberViewModel.ContactLedgerViewModelCollection.Count > 0
                ContactLedgerViewModel = .GroupMemberViewModel.ContactLedgerViewModelCollection(0)
                NewGroupMemberViewModel.ContactLedgerViewModelCollection.AddViewModel(ContactLedgerViewModel)
                '***
                .GroupMemberViewModel.ContactLedgerViewModelCollection.RemoveViewModel(ContactLedgerViewModel)
            End While

            '***
            '*** Save the list
            '***
            ServerContextReply = Await ParentCollection.RootViewModel.SaveScreenAsync("Transfer Group Member", UnitOfScreenUpdate)

            '***
            '*** Check if the list has been saved OK
            '***
            DeferredUpdate = False
            If ServerContextReply.Success AndAlso UnitOfScreenUpdate.PrimaryKeyValue IsNot Nothing Then
                If DeferredUpdate OrElse Not UnitOfScreenUpdate.Success Then

                    '*** Refresh the modified Contact Summaries 
                    If PreviousGroupMemberID IsNot Nothing Then
                        ' Runs only when the old record was ended in this call. It refreshes the
                        ' links that still refer to the previous member ID.
                        ServerContextReply = Await NewGroupMemberViewModel.JustOneViewModel.GroupMemberContactLinkViewModelCollection.UpdateViewModelAsync(PreviousGroupMemberID)
                    End If

                    '*** Refresh the modified Contact Summaries 
                    Dim ModifiedList = ServerContextReply.GetModifiedObjectKeyList("*.ContactViewModels_ContactID", GetType(ContactSummaryModel))

                    '*** Prepare the additional fields
                    Dim Fields = "$$ContactModels{ " &
                                   ".ContactModels{ } " &
                                   "}"

                    '*** Refresh the Contact Summaries 
                    ServerContextReply = Await ParentCollection.ReloadViewModelsAsync(Of ContactSummaryViewModel)(ModifiedList, Fields)
                    '***
                End If
            End If
            '***
            If ServerContextReply.Success Then
                ' The fly-in stays open when the save fails.
                DisplayContainerViewModel.FlyinPanelShow = False
            End If
            '***
            Return ServerContextReply
        End With
    End Function


End Class
