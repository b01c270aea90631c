' Saves a service type record through its proxy, then keeps the lookup list and the dependent
' report period entries in step with what was saved. SaveDataAsync runs the user-code hooks around
' the server update, and each reply decides whether the next step runs. After a successful update
' it clears Modified, pushes lookup data and refreshes the lists. It calls AcceptAllChanges on the
' item model only at the end, because UpdateLKDataAsync reads the model's WasAdded, WasModified
' and WasDeleted state. UpdateLKDataAsync syncs a snapshot of the view model's values and mirrors
' an add, change or delete into an optional lookup collection.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ServiceTypeViewModel

    ''' <summary>
    ''' Returns the reply of the last step that ran; a failed step skips every later step, and its
    ''' reply is returned as is.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        'use normal save

        Dim ReplyContext = Await BeforeUpdateProcessUserCodeAsync()
        ' If the before-update process hook fails, nothing is sent to the server and that failing
        ' reply is returned.
        If ReplyContext.Success Then

            ' The same proxy is later handed to UpdateLKDataAsync, so the save and the lookup sync
            ' use the same UseMaster setting.
            Dim proxy As New ServiceTypeProxy(UseMaster, False)

            ' With no pending add, change or delete, the server update is skipped, but
            ' ReplyContext still holds the successful process-hook reply, so
            ' AfterUpdateProcessUserCodeAsync still runs.
            If ItemModel.IsAddedOrModifiedOrDeleted Then

                ReplyContext = Await BeforeUpdateUserCodeAsync()
                ' UpdateStages is raised before the server call and UpdateProgress after it
                ' returns, whatever the reply says.
                UpdateStages += 1
                ReplyContext = Await proxy.UpdateServiceTypeModelAsync(ItemModel)
                UpdateProgress += 1

                ' The after-update hook runs only when the server accepted the update.
                If ReplyContext.Success Then

                    ReplyContext = Await AfterUpdateUserCodeAsync()
                End If

                ' If either the update or the after-update hook failed, this block is skipped, so
                ' AcceptAllChanges is not called and the item model keeps its pending state.
                If ReplyContext.Success Then
                    'have to set modified= false before the UpdateLKData so whichever of the lk/rcvm gets called first will call the other
                    Modified = False

                    'update the lookup list item if necessary and set as current item
                    Dim LKViewModelCollection As LKServiceTypeViewModelCollection = Nothing

                    'take a copy of the LKViewModelCollection if currently running otherwise it gets destroyed when the next page opens
                    If TypeOf (XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection) Is LKServiceTypeViewModelCollection Then
                        ' If the displayed lookup collection is of another type, the variable
                        ' stays Nothing, and UpdateLKDataAsync then only does the sync work and
                        ' touches no list.
                        LKViewModelCollection = XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection
                    End If

                    ' This must run before AcceptAllChanges, since UpdateLKDataAsync picks its
                    ' add, modify or delete path from the model's Was flags.
                    Await Me.UpdateLKDataAsync(proxy, LKViewModelCollection)

                    If LKViewModelCollection IsNot Nothing Then
                        ' Refreshed only after UpdateLKDataAsync has added, updated or removed the
                        ' entry, so the list shows the saved state.
                        LKViewModelCollection.RefreshLookupList()
                    End If

                    ' Report periods get a proxy of their own, built with the same UseMaster
                    ' setting.
                    Dim ReportPeriodProxy As New ReportPeriodProxy(UseMaster, False)

                    ' Each filtered report period refreshes its own lookup data; entries with no
                    ' ItemModel are skipped.
                    For Each Record In ReportPeriodViewModelCollection.VmFilteredList
                        If Record.ItemModel IsNot Nothing Then
                            Await Record.UpdateLKDataAsync(ReportPeriodProxy)
                        End If
                    Next

                    'update the display lists
                    ReportPeriodViewModelCollection.RefreshDependantList()

                    ' Notifies bindings on LKViewModel so they read the lookup values again after
                    ' the update.
                    Me.RaisePropertyChanged("LKViewModel")

                    'now AcceptChanges, after the LKData has been refreshed
                    ItemModel.AcceptAllChanges()

                End If

            End If

            ' Reached with a successful reply both after a full save and when nothing needed
            ' saving.
            If ReplyContext.Success Then
                'raise the processusercode and return false if any failed
                ReplyContext = Await AfterUpdateProcessUserCodeAsync()
            End If
        End If

        Return ReplyContext

    End Function


    ''' <summary>
    ''' The lookup collection may be Nothing; then an add or change only syncs the snapshot, and a
    ''' delete only runs the sync delete.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ServiceTypeProxy As ServiceTypeProxy, LKServiceTypeViewModelCollection As LKServiceTypeViewModelCollection) As Task

        '---- Lookup Item Update -------------------------------------------------------------------
        'Common code that handles updating the record card view model lookup values
        'to match changed values. 
        'Includes updating of the lookup table record and updating the viewmodel if the lookup is current.

        If ItemModel.WasAddedOrModified Then
            'not deleted or same model is the record card model 
            'Code to update any changes between Model and RecordCardModel datasource after _Saved indicator i.e. LKData that is used everywhere
            '(names,icons,translations, changes are replicated to lookup model i.e. via tree, searchbox, account banner etc)

            Dim LKModelReplyContext As ServerLKModelReplyContext(Of LKServiceTypeModel)

            ' The snapshot is built from the view model's own properties rather than from
            ' ItemModel, so it carries the values as currently shown.
            Dim ServiceTypeModel As New ServiceTypeModel With
                {
                 .ServiceType = Me.ServiceType,
                 .ServiceTypeDsc = Me.ServiceTypeDsc,
                 .ServiceTypeTitle = Me.ServiceTypeTitle,
                 .ServiceTypeSubTitle = Me.ServiceTypeSubTitle,
                 .ServiceTypeCategory = Me.ServiceTypeCategory,
                 .ServiceTypeFullDsc = Me.ServiceTypeFullDsc,
                 .LedgerCode = Me.LedgerCode,
                 .Department = Me.Department,
                 .TermsAndConditionsURL = Me.TermsAndConditionsURL,
                 .TermsAndConditions = Me.TermsAndConditions,
                 .FromEmail = Me.FromEmail,
                 .ReplyEmail = Me.ReplyEmail,
                 .EnquiryTelNo = Me.EnquiryTelNo,
                 .OfferDiscountCodes = Me.OfferDiscountCodes,
                 .DaysOffersOpen = Me.DaysOffersOpen,
                 .OfferOpenPeriodText = Me.OfferOpenPeriodText,
                 .OfferNotificationFrequency = Me.OfferNotificationFrequency,
                 .DaysInvitesOpen = Me.DaysInvitesOpen,
                 .InviteOpenPeriodText = Me.InviteOpenPeriodText,
                 .InviteNotificationFrequency = Me.InviteNotificationFrequency,
                 .Manager = Me.Manager,
                 .AssistantManager = Me.AssistantManager,
                 .BookingType = Me.BookingType.Value,
                 .DelegateType1 = Me.DelegateType1,
                 .DelegateType2 = Me.DelegateType2,
                 .DelegateType3 = Me.DelegateType3,
                 .DelegateType4 = Me.DelegateType4,
                 .ShowInCatalog = Me.ShowInCatalog,
                 .NoteOfInterestArea = Me.NoteOfInterestArea,
                 .RequestAdditionalContactsIfAdult = Me.RequestAdditionalContactsIfAdult,
                 .MultiActivityDiscountType = Me.MultiActivityDiscountType,
                 .MultiActivityDiscountValue = Me.MultiActivityDiscountValue,
                 .MultiActivityAdultDiscount = Me.MultiActivityAdultDiscount,
                 .MultiActivityDiscountMaxNo = Me.MultiActivityDiscountMaxNo,
                 .SendWithdrawalEmail = Me.SendWithdrawalEmail,
                 .SendTransferEmail = Me.SendTransferEmail,
                 .SendNextLessonEmail = Me.SendNextLessonEmail,
                 .SendWithdrawalAndTransferToTeacherEmail = Me.SendWithdrawalAndTransferToTeacherEmail,
                 .SendResourceAssignedEmail = Me.SendResourceAssignedEmail,
                 .ResourceServiceType = Me.ResourceServiceType,
                 .AssignmentInfo = Me.AssignmentInfo,
                 .ApplicationText = Me.ApplicationText,
                 .AcceptedText = Me.AcceptedText,
                 .OfferAcceptanceInfo = Me.OfferAcceptanceInfo,
                 .WithdrawalEmailText = Me.WithdrawalEmailText,
                 .DirectPurchase = Me.DirectPurchase,
                 .UseOfferProcess = Me.UseOfferProcess,
                 .ProgressSchedules = Me.ProgressSchedules,
                 .ProgressActivities = Me.ProgressActivities,
                 .ProgressActivitiesAutomatically = Me.ProgressActivitiesAutomatically,
                 .ProgressActivitiesReminderPeriod = Me.ProgressActivitiesReminderPeriod,
                 .ProgressActivitiesTimeLimit = Me.ProgressActivitiesTimeLimit,
                 .StartDateOption = Me.StartDateOption,
                 .StartDateOverrun = Me.StartDateOverrun,
                 .StartDateUnderrun = Me.StartDateUnderrun,
                 .InvoiceFrequency = Me.InvoiceFrequency,
                 .AutoSchedule = Me.AutoSchedule,
                 .ProgressActivitiesDiscountsReApply = Me.ProgressActivitiesDiscountsReApply,
                 .IncludeTimeInOfferEmails = Me.IncludeTimeInOfferEmails,
                 .AllowOrganisations = Me.AllowOrganisations,
                 .AllowIndividuals = Me.AllowIndividuals,
                 .TeacherActivityType = Me.TeacherActivityType,
                 .SendNewApplicationToTeacherEmail = Me.SendNewApplicationToTeacherEmail,
                 .SendScheduleChangeEmail = Me.SendScheduleChangeEmail,
                 .SendCancelEmail = Me.SendCancelEmail,
                 .SendNewApplicationEmail = Me.SendNewApplicationEmail,
                 .WithdrawalRequestText = Me.WithdrawalRequestText,
                 .SignTandCsText = Me.SignTandCsText,
                 .Requires2ndContact = Me.Requires2ndContact,
                 .RequiresDoctorDetails = Me.RequiresDoctorDetails,
                 .AutoGenerateCredits = Me.AutoGenerateCredits,
                 .PupilAbsentSessionsEmailsTrigger = Me.PupilAbsentSessionsEmailsTrigger,
                 .PupilAbsentSessionsMax = Me.PupilAbsentSessionsMax,
                 .RequestDOBIfAdult = Me.RequestDOBIfAdult,
                 .ProgressPlansStatus = Me.ProgressPlansStatus,
                 .RequestChangeInfoText = Me.RequestChangeInfoText,
                 .SendServiceRequestAndChangeEmail = Me.SendServiceRequestAndChangeEmail,
                 .AllowRequestWithdrawal = Me.AllowRequestWithdrawal,
                 .AllowRequestModification = Me.AllowRequestModification,
                 .SLABased = Me.SLABased,
                 .Area = Me.Area,
                 .InvoiceFrom = Me.InvoiceFrom,
                 .ProgressActivitiesToNewActivityPlan = Me.ProgressActivitiesToNewActivityPlan,
                 .ProgressWhenNoSchool = Me.ProgressWhenNoSchool,
                 .Archive = Me.Archive
            }
            ' Runs for every add or change, before and regardless of any lookup list work below.
            Await ServiceTypeProxy.UpdateServiceTypeToSyncAsync(True, ServiceTypeModel)

            If (LKServiceTypeViewModelCollection IsNot Nothing) Then
                ' The lookup item is fetched by the ServiceType key only when there is a list to
                ' update; a failed fetch or an empty model leaves the list as it is.
                LKModelReplyContext = Await ServiceTypeProxy.ServiceTypeLookupItemAsync(ServiceType)
                If LKModelReplyContext.Success AndAlso LKModelReplyContext.Model IsNot Nothing Then
                    Dim LKModel = LKModelReplyContext.Model
                    Dim LKListItem As LKServiceTypeViewModel

                    ' An added record gets a new list entry; a modified one has its existing entry
                    ' updated in place.
                    If ItemModel.WasAdded Then
                        If LKServiceTypeViewModelCollection.VMLK Is Nothing Then
                            ' With no VMLK list there is nowhere to add the entry, and nothing
                            ' follows this branch, so leaving early skips only the add.
                            Exit Function
                        End If
                        'add the lookup value to the list and set selected
                        LKListItem = New LKServiceTypeViewModel() With {.LKServiceTypeModel = LKModel}

                        'add item and set selected
                        LKServiceTypeViewModelCollection.VMLK.Add(LKListItem)
                        ' The new entry becomes the current lookup item, so the list points at the
                        ' record that was just saved.
                        Await LKServiceTypeViewModelCollection.SetCurrentLKViewModelAsync(LKListItem)
                    Else
                        ' The collection was already checked above, so in practice only a missing
                        ' VMLK list ends the method here.
                        If LKServiceTypeViewModelCollection Is Nothing OrElse LKServiceTypeViewModelCollection.VMLK Is Nothing Then
                            Exit Function
                        End If
                        'update the lookup value in the list and set selected,  triggers binding refresh
                        LKListItem = LKServiceTypeViewModelCollection.VMLK.Where(Function(obs) obs.ID = ServiceType).FirstOrDefault
                        ' A record that is not in the list, for example one filtered out, is left
                        ' alone and is not added.
                        If LKListItem IsNot Nothing Then
                            ' The entry keeps its place in the list; only its model is swapped for
                            ' the freshly fetched one.
                            LKListItem.LKServiceTypeModel = LKModel
                        End If

                    End If
                End If
            End If
        Else
            ' A deleted record leaves the list first, and its sync copy is deleted afterwards.
            If ItemModel.WasDeleted Then
                Dim LKListItem As LKServiceTypeViewModel = Nothing

                'remove the item from the lookup list and reset the current selection
                If LKServiceTypeViewModelCollection IsNot Nothing Then
                    LKListItem = LKServiceTypeViewModelCollection.VMLK.Where(Function(obs) obs.ID = ServiceType).FirstOrDefault

                    Dim NewLKViewModel = LKListItem.LKServiceTypeModel

                    ' The entry comes out of VMLK before the filtered count is checked, so that
                    ' count no longer includes it.
                    LKServiceTypeViewModelCollection.VMLK.Remove(LKListItem)

                    'set selected item/count to 0. value=null sets selecteditem to null without selectionchanged event
                    If LKServiceTypeViewModelCollection.VMFilteredLK.Count = 0 Then
                        ' When the filtered list is now empty, there is no item to select, so the
                        ' current lookup item is set to Nothing.
                        Await LKServiceTypeViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                    Else
                        ' Otherwise the selection is cleared with index -1 rather than moved to
                        ' another entry; with one entry still in the filtered list the count is 1,
                        ' so this path runs.
                        Await LKServiceTypeViewModelCollection.SetSelectedAsync(-1)
                    End If
                End If

                ' The sync delete by ServiceType key runs even when no lookup collection was
                ' passed.
                Await ServiceTypeProxy.DeleteServiceTypeToSyncAsync(True, ServiceType)
            End If
        End If

    End Function
End Class
